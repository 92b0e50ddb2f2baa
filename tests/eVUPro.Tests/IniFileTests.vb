Imports SystemUtilities

Public Class IniFileTests
    <Fact>
    Public Sub SavedSectionsAndKeysLoadBack()
        Dim path As String = IO.Path.GetTempFileName()
        Try
            Dim ini As New INIFile
            ' Setting db/db a second time replaces the value instead of adding a key, which the
            ' key count below checks.
            ini.SetValue("db", "db", "dbhost:3307")
            ini.SetValue("mysql", "path", "/usr/bin/")
            ini.SetValue("db", "db", "dbhost")
            ini.SaveFile(path)

            Dim back As New INIFile(path)
            ' Section and key names are matched without regard to case.
            Assert.Equal("dbhost", back.GetValue("DB", "Db"))
            ' The Shared overload reads a single value straight from the file path.
            Assert.Equal("/usr/bin/", INIFile.GetValue("mysql", "path", path))
            ' Comment lines are kept among the keys, so they are filtered out before counting.
            Assert.Equal(1, back.FindSection("db").Keys.FindAll(Function(k) Not k.IsComment).Count)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub MissingSectionAndKeyThrowTheirOwnExceptions()
        Dim ini As New INIFile
        ini.SetValue("db", "db", "localhost")
        ' A missing section throws ProcessingException. A missing key or an empty key name throws
        ' InitializationException.
        Assert.Throws(Of ProcessingException)(Function() ini.GetValue("mysql", "path"))
        Assert.Throws(Of InitializationException)(Function() ini.GetValue("db", "port"))
        Assert.Throws(Of InitializationException)(Sub() ini.SetValue("db", "", "x"))
        ' A Nothing section name holds keys outside any section, which can still be set and read.
        ini.SetValue(Nothing, "top", "1")
        Assert.Equal("1", ini.GetValue(Nothing, "top"))
    End Sub
End Class
