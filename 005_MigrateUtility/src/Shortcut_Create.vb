' Creates Windows shortcut files pointing at a target path, with one routine for link paths whose
' characters all fit in one byte and another for paths with wider characters. create_shortcut
' picks the routine: for plain paths it tries the Windows Script Host route first and falls back
' to the Shell.Application route when that returns an empty string. Both routines build any
' missing parent folders through Create_Folder_StepByStep and swallow errors. Both release their
' COM objects and report success by returning the path of the file that exists afterwards, or an
' empty string.
Imports IWshRuntimeLibrary
Imports Shell32
Imports System.Runtime.InteropServices

Public Class Shortcut_Create


    Sub start()

    End Sub

    ''' <summary>
    ''' Returns True as soon as any character's code is above 255, e.g. "Ω" (937); "café" stays
    ''' False because "é" is 233, and an empty string gives False.
    ''' </summary>
    Overridable Function ContainsUnicode(inputstr As String) As Boolean
        Dim tmparray As Char() = inputstr.ToCharArray
        For x = 0 To tmparray.Length - 1
            If (AscW(tmparray(x)) > 255) Then
                ContainsUnicode = True
                Exit Function
            End If
        Next
        ContainsUnicode = False
    End Function

    Overridable Function Create_Shortcut_NonUnicode(ByVal shortcutpath As String, ByVal target As String) As String
        'DEPRECATED OLD VERSION WITH 1 BYTE PLACEHOLDER
        Dim wsh As IWshShell = Nothing
        Dim shortcut As IWshShortcut = Nothing
        ' The empty string set here remains the result if the folder cannot be made, saving fails
        ' or any exception is swallowed below.
        create_shortcut_NonUnicode = ""
        Try
            Dim foldcre As Boolean = True
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(shortcutpath)) Then
                foldcre = Create_Folder_StepByStep(System.IO.Path.GetDirectoryName(shortcutpath))
            End If
            If foldcre Then
                wsh = New IWshShell_Class() '//shortcut as an object so we can initialize it
                shortcut = DirectCast(wsh.CreateShortcut(shortcutpath), IWshShortcut)
                shortcut.TargetPath = target
                shortcut.Description = "Archived By ArchiverFS"
                shortcut.Save() 'Save shortcut
                ' Success is judged only by the file existing after Save, and the value returned
                ' is the path exactly as given.
                If System.IO.File.Exists(shortcutpath) _
                Then
                    Create_Shortcut_NonUnicode = shortcutpath.ToString
                End If
            End If
        Catch ex As Exception
        End Try

        'Release the COM objects
        Try
            ' Each release has its own Try, so a Nothing left by an early failure, which makes
            ' FinalReleaseComObject throw, does not skip releasing the other object.
            Marshal.FinalReleaseComObject(shortcut)
        Catch ex As Exception
        End Try
        Try
            Marshal.FinalReleaseComObject(wsh)
        Catch ex As Exception
        End Try
        wsh = Nothing
        shortcut = Nothing
    End Function

    Overridable Function Create_Shortcut_Unicode(ByVal shortcutpath As String, ByVal target As String) As String
        Dim myShell As Object = Activator.CreateInstance(Type.GetTypeFromProgID("Shell.Application"))
        Dim myFolder As Shell32.Folder
        Dim myFolderItem As Shell32.FolderItem
        Dim myShellLinkObj As Shell32.ShellLinkObject
        Dim inputDescription As String
        Dim inputArguments As String
        Dim foldcre As Boolean = True
        create_shortcut_unicode = ""

        Try
            ' An existing file is cleared of its read-only flag and deleted first, so the empty
            ' placeholder below can be written in its place.
            If System.IO.File.Exists(shortcutpath) Then
                RemoveFileReadonly(shortcutpath) : System.IO.File.Delete(shortcutpath)
            End If
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(shortcutpath)) Then
                foldcre = Create_Folder_StepByStep(System.IO.Path.GetDirectoryName(shortcutpath))
            End If
            If foldcre Then
                ' A zero-byte file is written so the Shell folder listing below has an item with
                ' this name on which to call GetLink.
                System.IO.File.WriteAllBytes(shortcutpath, {})

                inputDescription = ("Archived By ArchiverFS")
                inputArguments = ""

                myFolder = myShell.NameSpace(System.IO.Path.GetDirectoryName(shortcutpath))
                myFolderItem = myFolder.Items.Item(System.IO.Path.GetFileName(shortcutpath))
                myShellLinkObj = myFolderItem.GetLink
                myShellLinkObj.Path = target 'The target path, document, application, etc.
                myShellLinkObj.Description = inputDescription
                myShellLinkObj.Arguments = inputArguments 'The command line arguments to the app at the target
                myShellLinkObj.WorkingDirectory = System.IO.Path.GetDirectoryName(target) 'The app working dir
                myShellLinkObj.Save(shortcutpath)


                ' Checks the given path first; otherwise it checks the same path with its last
                ' three characters replaced by "pif", e.g. "D:\a\doc.lnk" becomes "D:\a\doc.pif",
                ' and returns that path if it exists.
                If System.IO.File.Exists(shortcutpath) _
                Then
                    Create_Shortcut_Unicode = shortcutpath.ToString
                ElseIf System.IO.File.Exists(shortcutpath.Substring(0, shortcutpath.Length - 3) + "pif") _
                Then
                    Create_Shortcut_Unicode = shortcutpath.ToString.Substring(0, shortcutpath.Length - 3) + "pif"
                End If
            Else
                Create_Shortcut_Unicode = ""
            End If
        Catch ex As Exception
            Create_Shortcut_Unicode = ""
        End Try
        'Release the COM objects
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
    End Function

    Overridable Function create_shortcut(ByVal shortcutpath As String, ByVal target As String) As String

        create_shortcut = ""

        ' Only the link path, not the target, decides which routine runs. The Shell routine gets a
        ' second chance only for plain paths whose first attempt returned an empty string, while
        ' paths with wide characters get a single attempt.
        Dim hasUnicode As Boolean = ContainsUnicode(shortcutpath)
        If Not hasUnicode Then
            create_shortcut = Create_Shortcut_NonUnicode(shortcutpath, target)
        Else
            create_shortcut = Create_Shortcut_Unicode(shortcutpath, target)
        End If
        If Not hasUnicode And create_shortcut = "" Then
            create_shortcut = Create_Shortcut_Unicode(shortcutpath, target)
        End If
    End Function


    Overridable Sub RemoveFileReadonly(ByVal File As String)
        ' Only the ReadOnly bit is cleared; the And Not mask keeps every other attribute as it
        ' was.
        If IsFileReadOnly(File) Then
            Dim MyFileInfo As New System.IO.FileInfo(File)
            MyFileInfo.Attributes = MyFileInfo.Attributes And Not IO.FileAttributes.ReadOnly
        End If
    End Sub

    Overridable Function IsFileReadOnly(ByVal File As String) As Boolean
        Dim MyFileInfo As System.IO.FileInfo = New System.IO.FileInfo(File)
        Return (MyFileInfo.Attributes And System.IO.FileAttributes.ReadOnly) <> 0
    End Function

    Overridable Function Create_Folder_StepByStep(ByVal Dest As String) As Boolean
        ' Walks upward from Dest, collecting each folder that does not exist, until it reaches one
        ' that does or GetDirectoryName returns Nothing at the root; e.g. with only "D:\a"
        ' present, "D:\a\b\c" yields "D:\a\b\c" then "D:\a\b".
        Dim TreeArr As New ArrayList
        Dim tempstr As String = Dest
        While tempstr IsNot Nothing AndAlso Not System.IO.Directory.Exists(tempstr)
            Call TreeArr.Add(tempstr)
            tempstr = System.IO.Path.GetDirectoryName(tempstr)
        End While
        Dim i As Integer
        ' Creates the folders from the last entry back to the first, so each parent is made before
        ' its child.
        i = TreeArr.Count - 1
        ' Any exception, including a too-long path, stops creation silently, and the result is
        ' decided by the final existence check instead.
        Try
            While i >= 0
                System.IO.Directory.CreateDirectory(TreeArr(i))
                i -= 1
            End While
        Catch exP As IO.PathTooLongException
        Catch ex As Exception
        End Try
        TreeArr = Nothing
        tempstr = Nothing
        Return System.IO.Directory.Exists(Dest)
    End Function

End Class
