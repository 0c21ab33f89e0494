''' <summary>
''' One path read from the log, with the state from ACL_Add then ACL_TakeOwnership.
''' </summary>
Public Class ResetObj

    'Public defines

    'The full path of the item to be reset.
    Public Path As String

    'Whether the item is a folder
    Public IsFolder As Boolean

    'Reset Status
    Public ACL_ChangeAttempted As Boolean
    Public ACL_ChangedOk As Boolean
    Public Ownership_ChangeAttempted As Boolean
    Public Ownership_ChangedOk As Boolean
    Public ErrorMsg As String

    Public Sub New()

    End Sub

End Class
