' Reads the target path stored in a shortcut file. GetTarget first asks the Windows Script Host
' shortcut object for TargetPath. When that throws or yields an empty string, it opens the file
' through the Shell.Application folder view and reads the link's target instead. Both attempts
' swallow errors and release their COM objects, so the caller gets either a path or an empty
' string.
Imports IWshRuntimeLibrary
Imports Shell32
Imports System.Runtime.InteropServices
Imports System.Reflection

Public Class Shortcut_GetTarget


    Overridable Sub start()

    End Sub

    Overridable Function GetTarget(ByVal shortcutpath As String) As String
        Dim retVal As String
        Dim wsh As IWshShell
        Dim shortcut As IWshShortcut
        Try
            wsh = New IWshShell_Class() '//shortcut as an object so we can initialize it
            shortcut = DirectCast(wsh.CreateShortcut(shortcutpath), IWshShortcut)
            ' An exception here sets retVal to an empty string, which triggers the Shell fallback
            ' below.
            retVal = shortcut.TargetPath.ToString
        Catch ex As Exception
            retVal = ""
        End Try
        'Release the COM objects
        Try
            ' Released in separate Try blocks, so a Nothing reference after a failed creation does
            ' not stop the other release.
            Marshal.FinalReleaseComObject(shortcut)
        Catch ex As Exception
        End Try
        Try
            Marshal.FinalReleaseComObject(wsh)
        Catch ex As Exception
        End Try
        wsh = Nothing
        shortcut = Nothing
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
                ' NameSpace is called through reflection on the late-bound Shell object, with the
                ' shortcut's folder as its only argument.
                myFolder = t.InvokeMember("NameSpace", BindingFlags.InvokeMethod, Nothing, myShell, New Object() {inputFolder})
                ' The shortcut is found by its file name inside that folder, and its link's
                ' Target.Path is read; any failure leaves an empty string.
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
        ' An empty string means neither route produced a target.
        Return retVal
    End Function

End Class
