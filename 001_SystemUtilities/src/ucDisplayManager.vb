Imports System.IO

Public Class ucDisplayManager

    Private currentdoc As docInfo
    Private selectedUC As System.Windows.Forms.UserControl
    Private doPath As String

    ''' <summary>
    ''' Display the selected document in the panel
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    Public WriteOnly Property DisplayDoc() As docInfo

        Set(ByVal value As docInfo)
            ' The document is shown even when the lock fails; the user is only warned that another
            ' user has it checked out.
            currentdoc = value
            'try and get a lock on the document
            If Not currentdoc.Lock(Environment.UserName) Then

                MessageBox.Show("This documents is checked out by " & DBTools.ExecScalar("SELECT lockedBy FROM S_srdVersion WHERE srdID=" & currentdoc.ID & "") & ". This document cannot be checked out at this time.")
            End If

            doPath = currentdoc.filepath
            ' Clears read-only and other attributes on the file before a viewer opens it.
            File.SetAttributes(doPath, FileAttributes.Normal)

            'call the close action (if an office doc is open)
            If TypeOf selectedUC Is ucOfficeview Then
                ' The previous office document is closed before renderDocument loads the new path
                ' into the same office viewer.
                CType(selectedUC, ucOfficeview).closeDocument()
            End If

            renderDocument()
        End Set

    End Property

    Private Sub local_ActionClick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles emailDoc.Click, printDoc.Click, CopyDoc.Click

        If sender Is emailDoc Then
            Me.DocumentAction(0)

        ElseIf sender Is CopyDoc Then
            Me.DocumentAction(1)

        ElseIf sender Is printDoc Then
            Me.DocumentAction(2)
        End If

    End Sub

    Public Sub ClearDisplay()

        'hide the current uc if any
        If Not selectedUC Is Nothing Then
            selectedUC.Visible = False
        End If

        'removed lock if any
        If Not currentdoc Is Nothing Then
            currentdoc.UnLock(Environment.UserName)
        End If

        'no label/buttons
        showLabels(False)

        'office specific close activities 
        If TypeOf selectedUC Is ucOfficeview Then
            'ensures that the file is close for later indexing and moving stages
            CType(selectedUC, ucOfficeview).closeDocument()
        ElseIf TypeOf selectedUC Is ucImageview Then

        ElseIf TypeOf selectedUC Is ucTextview Then

        ElseIf TypeOf selectedUC Is ucWebview Then

        End If

        'kill the doc info object
        currentdoc = Nothing

    End Sub

    ''' <summary>
    ''' Codes are 0 email, 1 copy and 2 print; any other value does nothing.
    ''' </summary>
    Public Sub DocumentAction(ByVal iType As Integer)

        Select Case iType
            Case 0 'email
                emailDocument()
            Case 1 'copy to clipboard
                CopyToClipboard()
            Case 2 'print
                printDocument()
        End Select
    End Sub

#Region "Private Class Functions"

    Private Sub renderDocument()

        'hide the labels
        showLabels(False)

        'show the correct version of the control
        'uc type must match lastDocTypeID in sql

        Select Case currentdoc.TypeID

            ' Any TypeID outside 3 to 9 matches no case, so the previous viewer stays on screen.
            Case 3, 4, 5
                officeView.Display(doPath)
                showControl(officeView)
            Case 6
                imageView.Display(doPath)
                showControl(imageView)
            Case 7
                textView.Display(doPath)
                showControl(textView)
            Case 8, 9
                webView.Display(doPath)
                showControl(webView)
        End Select

        showLabels(True)

    End Sub

    Private Sub showControl(ByVal uc As System.Windows.Forms.UserControl)

        If Not selectedUC Is Nothing Then
            ' Only a change of viewer type hides the previous control; a viewer of the same type
            ' is reused in place.
            If TypeOf selectedUC Is ucOfficeview And TypeOf uc Is ucOfficeview Then

            ElseIf TypeOf selectedUC Is ucImageview And TypeOf uc Is ucImageview Then

            ElseIf TypeOf selectedUC Is ucTextview And TypeOf uc Is ucTextview Then

            ElseIf TypeOf selectedUC Is ucWebview And TypeOf uc Is ucWebview Then

            Else
                selectedUC.SendToBack()
                selectedUC.Visible = False
            End If
        End If

        uc.Visible = True
        uc.BringToFront()
        'set the current control
        selectedUC = uc

    End Sub

    ''' <summary>
    ''' show the doc labels
    ''' </summary>
    ''' <param name="visibility"></param>
    ''' <remarks></remarks>
    Private Sub ShowLabels(ByVal visibility As Boolean)
        'show the doc labels
        docIcon.Visible = visibility
        lblInfo.Visible = visibility
        tsDocActions.Visible = visibility

        If visibility = True Then
            ' The image index is TypeID minus 3, so TypeID 3 takes index 0 and TypeID 9 takes
            ' index 6. A TypeID outside 3 to 9 falls outside the seven-image list and throws.
            docIcon.Image = Me.FileImage.Images(CInt(currentdoc.TypeID) - 3)
            lblInfo.Text = "Name: " & currentdoc.Description & vbCr & "Modified: " & currentdoc.DateAdded.ToString("dd/MM/yyyy")
        End If

    End Sub

    Private Sub CopyToClipboard()
        ' Create new instance of data object.
        Dim d = New DataObject
        ' Add file path in string array format.
        Dim files(0) As String
        files(0) = doPath
        ' add data to data object
        d.SetData(DataFormats.FileDrop, files)
        ' Send to clipboard.
        Clipboard.SetDataObject(d, True)

        myLogging.AuditEvent(myLogging.AuditValues.Document_copied, currentdoc.Description & " document was copied to the clipboard")
    End Sub

    Private Sub printDocument()
        ' The print is audited before it runs, and whether or not the viewer type can print.
        myLogging.AuditEvent(myLogging.AuditValues.Document_printed, currentdoc.Description & " document was printed")

        If TypeOf selectedUC Is ucOfficeview Then
            CType(selectedUC, ucOfficeview).PrintDocument()
        End If
        If TypeOf selectedUC Is ucImageview Then
            CType(selectedUC, ucImageview).PrintDocument()
        End If
        If TypeOf selectedUC Is ucTextview Then
            CType(selectedUC, ucTextview).PrintDocument()
        End If
        If TypeOf selectedUC Is ucWebview Then
            CType(selectedUC, ucWebview).PrintDocument()
        End If
    End Sub

    Private Sub emailDocument()

        'sends the document to be emailled
        Dim myemail As New frmEmail
        myemail.FileName = doPath
        myemail.ShowDialog(Me)

    End Sub

#End Region

    ''' <summary>
    ''' handles the ocr event in the viewer
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub ocrOffice() Handles officeView.officeDocSaved

        Dim strTxt As String
        Dim dID As Long

        'ocr the document
        Dim ocr As New Indexing.OfficeIndexing
        ' The ID is kept here because ClearDisplay sets currentdoc to Nothing before the document
        ' is reloaded.
        dID = currentdoc.ID

        'close all microsoft Office apps
        closeOffice()

        'ocr the file
        ocr.FileName = doPath
        strTxt = ocr.OCROfficeDoc

        ' The content is updated from doPath before the file is deleted below.
        currentdoc.UpdateContent(doPath)

        'update the db with content
        DBTools.ExecNonQuery("UPDATE S_srdIndex SET content = '" & Replace(strTxt, "'", "''") & "' WHERE ID = " & dID)

        ' delete the file
        Try
            If File.Exists(doPath) Then
                ' A failed delete is ignored and the reload still goes ahead.
                File.Delete(doPath)
            End If
        Catch ex As Exception

        End Try

        'kill the current docinfo object
        Me.ClearDisplay()

        'treat it as a new file
        currentdoc = New docInfo(dID)
        ' Setting DisplayDoc takes the lock again, which ClearDisplay released, and renders the
        ' reloaded document.
        Me.DisplayDoc = currentdoc

    End Sub
    ''' <summary>
    ''' Closes all the open Microsoft Office applications
    ''' </summary>
    ''' <remarks>
    ''' To be used before a save operation or during an error to release the file lock from
    ''' the temp file created by Explorer
    ''' </remarks>
    Private Sub closeOffice()

        'we need to kill the word process if it is running.
        'this is the easiest way to ensure that the .docx files are really ejected from the control
        If InStr(doPath, "Microsoft Office") Then

            ' Every process named WINWORD is ended, not only the one behind the viewer, and only
            ' when the path contains "Microsoft Office".
            For Each p As Process In Process.GetProcessesByName("WINWORD")
                p.Kill()
            Next
        End If

    End Sub

End Class
