' Stand-in for the Shell32 COM interop types. Mono cannot create Shell.Application from its ProgID,
' so nothing here is ever created: these are the types that 005's shortcut code names, only.
Namespace Shell32
    Public Interface Folder
        Function Items() As FolderItems
    End Interface

    Public Interface FolderItems
        Function Item(Optional index As Object = Nothing) As FolderItem
    End Interface

    Public Interface FolderItem
        ReadOnly Property Path As String
        ReadOnly Property GetLink As Object
    End Interface

    Public Interface ShellLinkObject
        Property Path As String
        Property Description As String
        Property Arguments As String
        Property WorkingDirectory As String
        ReadOnly Property Target As FolderItem
        Sub Save(Optional vWhere As Object = Nothing)
    End Interface
End Namespace
