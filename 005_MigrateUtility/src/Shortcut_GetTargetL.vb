' Reads a shortcut's target as the base class does, converting paths that contain two backslashes
' to the extended "\\?\UNC\" form. The shortcut path is converted before either lookup. The Script
' Host attempt runs first, and the Shell.Application route runs only when that gives an empty
' string. The target found is converted the same way before it is returned.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports IWshRuntimeLibrary
Imports Shell32

Public Class Shortcut_GetTargetL
    Inherits Shortcut_GetTarget
    Overrides Function GetTarget(ByVal shortcutpath As String) As String
        'Options stated in 
        'https://msdn.microsoft.com/en-us/library/windows/desktop/aa365247(v=vs.85).aspx
        If shortcutpath.IndexOf("\\?\UNC\").Equals(-1) Then
            ' Example: "\\nas\vol\links\a.lnk" becomes "\\?\UNC\nas\vol\links\a.lnk"; a path
            ' already holding the prefix, or a drive path such as "C:\a.lnk", is left unchanged.
            shortcutpath = shortcutpath.Replace("\\", "\\?\UNC\")
        End If
        Dim retVal As String
        Dim wsh As IWshShell
        Dim shortcut As IWshShortcut
        Try
            wsh = New IWshShell_Class() '//shortcut as an object so we can initialize it
            shortcut = DirectCast(wsh.CreateShortcut(shortcutpath), IWshShortcut)
            retVal = shortcut.TargetPath.ToString
        Catch ex As Exception
            retVal = ""
        End Try
        'Release the COM objects
        Try
            Marshal.FinalReleaseComObject(shortcut)
        Catch ex As Exception
        End Try
        Try
            Marshal.FinalReleaseComObject(wsh)
        Catch ex As Exception
        End Try
        wsh = Nothing
        shortcut = Nothing
        ' An empty TargetPath, not only an exception, sends the lookup to the Shell route.
        If retVal.Equals("") Then
            Dim inputFolder As String
            Dim myShell As Object
            Dim myFolder As Shell32.Folder
            Dim myFolderItem As Object
            Dim myShellLinkObj As Object
            Try
                inputFolder = IO.Path.GetDirectoryName(shortcutpath)

                Dim t As Type = Type.GetTypeFromProgID("Shell.Application")
                myShell = Activator.CreateInstance(t)
                ' The folder passed to NameSpace comes from the converted path, so the Shell
                ' lookup also uses the extended form.
                myFolder = t.InvokeMember("NameSpace", BindingFlags.InvokeMethod, Nothing, myShell, New Object() {inputFolder})
                myFolderItem = myFolder.Items.Item(System.IO.Path.GetFileName(shortcutpath))
                myShellLinkObj = CType(myFolderItem.GetLink, Shell32.ShellLinkObject)
                retVal = myShellLinkObj.Target.Path.ToString
            Catch ex As Exception
                retVal = ""
            End Try

            'Release COM objects
            Try
                Marshal.FinalReleaseComObject(myShellLinkObj)
            Catch ex As Exception

            End Try
            Try
                Marshal.FinalReleaseComObject(myFolderItem)
            Catch ex As Exception

            End Try
            Try
                Marshal.FinalReleaseComObject(myFolder)
            Catch ex As Exception

            End Try

            Try
                Marshal.FinalReleaseComObject(myShell)
            Catch ex As Exception

            End Try
            myShellLinkObj = Nothing
            myFolderItem = Nothing
            myFolder = Nothing
            myShell = Nothing
            inputFolder = Nothing
        End If
        ' UNC results are converted to the extended form before being returned; an empty string
        ' passes through unchanged and still signals failure.
        If retVal.IndexOf("\\?\UNC\").Equals(-1) Then
            retVal = retVal.Replace("\\", "\\?\UNC\")
        End If
        Return retVal
    End Function

End Class
