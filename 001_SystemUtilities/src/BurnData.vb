Namespace Global.IMAPI2
    ''' <summary>What the disc burn is doing, as reported to the progress handler.</summary>
    Public Enum BURN_MEDIA_TASK
        IMAPI_BURN_MEDIA_TASK_FILE_SYSTEM
        IMAPI_BURN_MEDIA_TASK_WRITING
    End Enum

    ''' <summary>Progress of a disc burn, handed from the burn worker to its progress handler.</summary>
    Public Class BurnData
        Public uniqueRecorderId As String
        Public statusMessage As String
        Public task As BURN_MEDIA_TASK
        Public currentAction As IMAPI2.Interop.IMAPI_FORMAT2_DATA_WRITE_ACTION
        Public elapsedTime As Long
        Public remainingTime As Long
        Public totalTime As Long
        Public startLba As Long
        Public sectorCount As Long
        Public lastReadLba As Long
        Public lastWrittenLba As Long
        Public totalSystemBuffer As Long
        Public usedSystemBuffer As Long
        Public freeSystemBuffer As Long
    End Class
End Namespace
