''' <summary>
''' Holds two plain data structures: one for a job's settings, including its name, folder lists,
''' migration type, archive text, root and two flags, and one for a size.
''' </summary>
Public Class Utility


    Public Structure JobObj
        Public jobname As String
        Public livefolders As Array
        Public archivefolders As Array
        Public migratetype As Integer
        Public archivetext As String
        Public archiveroot As String
        Public BESecurity As Boolean
        Public SyncPermissions As Boolean
    End Structure

    Public Structure LicenceTrackerAddObj
        Public Size As Long
    End Structure

End Class
