' Derives from Shortcut_Create and repeats its shortcut logic, but first rewrites paths containing
' two backslashes into the extended "\\?\UNC\" form. create_shortcut converts both the link path
' and the target, runs the same routine selection and fallback as the base class, and converts the
' returned path as well. Calls from the shortcut routines to Create_Folder_StepByStep and
' RemoveFileReadonly dispatch to the converting overrides in this class, so folders and attributes
' are also handled in the extended form.
Imports IWshRuntimeLibrary
Imports Shell32
Imports System.Runtime.InteropServices

Public Class Shortcut_CreateL
    Inherits Shortcut_Create


    ''' <summary>
    ''' Same test as the base class: any character above code 255 makes it True. The prefix added
    ''' elsewhere is plain ASCII, so converting a path never changes this answer.
    ''' </summary>
    Overrides Function ContainsUnicode(inputstr As String) As Boolean
        Dim tmparray As Char() = inputstr.ToCharArray
        For x = 0 To tmparray.Length - 1
            If (AscW(tmparray(x)) > 255) Then
                ContainsUnicode = True
                Exit Function
            End If
        Next
        ContainsUnicode = False
    End Function

    Overrides Function Create_Shortcut_NonUnicode(ByVal shortcutpath As String, ByVal target As String) As String
        'DEPRECATED OLD VERSION WITH 1 BYTE PLACEHOLDER
        Dim wsh As IWshShell = Nothing
        Dim shortcut As IWshShortcut = Nothing
        create_shortcut_NonUnicode = ""
        Try
            Dim foldcre As Boolean = True
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(shortcutpath)) Then
                ' Create_Folder_StepByStep resolves to the override below, so the missing folder
                ' path is converted to the extended form before it is built.
                foldcre = Create_Folder_StepByStep(System.IO.Path.GetDirectoryName(shortcutpath))
            End If
            If foldcre Then
                wsh = New IWshShell_Class() '//shortcut as an object so we can initialize it
                shortcut = DirectCast(wsh.CreateShortcut(shortcutpath), IWshShortcut)
                shortcut.TargetPath = target
                shortcut.Description = "Archived By ArchiverFS"
                shortcut.Save() 'Save shortcut
                ' A shortcut counts as made only if a file exists at shortcutpath after Save;
                ' otherwise the empty string set above is returned.
                If System.IO.File.Exists(shortcutpath) _
                Then
                    Create_Shortcut_NonUnicode = shortcutpath.ToString
                End If
            End If
        Catch ex As Exception
        End Try

        'Release the COM objects
        Try
            ' Each object is released in its own Try, so a Nothing left by an earlier failure does
            ' not prevent releasing the other.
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

    Overrides Function Create_Shortcut_Unicode(ByVal shortcutpath As String, ByVal target As String) As String
        Dim myShell As Object = Activator.CreateInstance(Type.GetTypeFromProgID("Shell.Application"))
        Dim myFolder As Shell32.Folder
        Dim myFolderItem As Shell32.FolderItem
        Dim myShellLinkObj As Shell32.ShellLinkObject
        Dim inputDescription As String
        Dim inputArguments As String
        Dim foldcre As Boolean = True
        create_shortcut_unicode = ""

        Try
            If System.IO.File.Exists(shortcutpath) Then
                ' RemoveFileReadonly resolves to this class's override, which converts the path
                ' again only if it still lacks the prefix.
                RemoveFileReadonly(shortcutpath) : System.IO.File.Delete(shortcutpath)
            End If
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(shortcutpath)) Then
                foldcre = Create_Folder_StepByStep(System.IO.Path.GetDirectoryName(shortcutpath))
            End If
            If foldcre Then
                ' The zero-byte file gives the Shell folder view an item with this name to open
                ' with GetLink and then overwrite through Save.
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


                ' When no file exists under the given name, the same path with "pif" in place of
                ' its last three characters is tried instead.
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

    Overrides Function create_shortcut(ByVal shortcutpath As String, ByVal target As String) As String
        ' Any two backslashes become "\\?\UNC\" unless the prefix is already present, e.g.
        ' "\\srv\share\a.lnk" becomes "\\?\UNC\srv\share\a.lnk", while "C:\x\a.lnk" has no double
        ' backslash and is left as is.
        Dim retVal As String = ""
        'Options stated in 
        'https://msdn.microsoft.com/en-us/library/windows/desktop/aa365247(v=vs.85).aspx
        If shortcutpath.IndexOf("\\?\UNC\").Equals(-1) Then
            shortcutpath = shortcutpath.Replace("\\", "\\?\UNC\")
        End If
        If target.IndexOf("\\?\UNC\").Equals(-1) Then
            ' The target receives the same conversion, so the saved shortcut stores the extended
            ' form.
            target = target.Replace("\\", "\\?\UNC\")
        End If
        ' Routine choice and the single Shell retry for plain paths match the base class.
        Dim hasUnicode As Boolean = ContainsUnicode(shortcutpath)
        If Not hasUnicode Then
            retVal = Create_Shortcut_NonUnicode(shortcutpath, target)
        Else
            retVal = Create_Shortcut_Unicode(shortcutpath, target)
        End If
        If Not hasUnicode And retVal = "" Then
            retVal = Create_Shortcut_Unicode(shortcutpath, target)
        End If
        ' The returned path is converted too; an empty result stays empty, so callers can still
        ' detect failure by comparing with an empty string.
        If retVal.IndexOf("\\?\UNC\").Equals(-1) Then
            retVal = retVal.Replace("\\", "\\?\UNC\")
        End If

        Return retVal
    End Function

    Overrides Sub RemoveFileReadonly(ByVal File As String)
        ' Converting here as well means a path passed in ordinary UNC form still reaches FileInfo
        ' in the extended form.
        If File.IndexOf("\\?\UNC\").Equals(-1) Then
            File = File.Replace("\\", "\\?\UNC\")
        End If
        If IsFileReadOnly(File) Then
            Dim MyFileInfo As New System.IO.FileInfo(File)
            MyFileInfo.Attributes = MyFileInfo.Attributes And Not IO.FileAttributes.ReadOnly
        End If
    End Sub

    Overrides Function IsFileReadOnly(ByVal File As String) As Boolean
        ' This check converts the path on its own, so it works when called directly and not only
        ' through RemoveFileReadonly; an already converted path is left unchanged by the IndexOf
        ' test.
        If File.IndexOf("\\?\UNC\").Equals(-1) Then
            File = File.Replace("\\", "\\?\UNC\")
        End If
        Dim MyFileInfo As System.IO.FileInfo = New System.IO.FileInfo(File)
        Return (MyFileInfo.Attributes And System.IO.FileAttributes.ReadOnly) <> 0
    End Function

    Overrides Function Create_Folder_StepByStep(ByVal Dest As String) As Boolean
        Dim TreeArr As New ArrayList
        ' Conversion happens before the upward walk, so every parent collected and created, and
        ' the final existence check, use the extended form.
        If Dest.IndexOf("\\?\UNC\").Equals(-1) Then
            Dest = Dest.Replace("\\", "\\?\UNC\")
        End If
        Dim tempstr As String = Dest
        While tempstr IsNot Nothing AndAlso Not System.IO.Directory.Exists(tempstr)
            Call TreeArr.Add(tempstr)
            tempstr = System.IO.Path.GetDirectoryName(tempstr)
        End While
        Dim i As Integer
        ' Folders are created from the outermost missing one inward; any exception ends the loop
        ' silently, and the result comes from Directory.Exists on the converted Dest.
        i = TreeArr.Count - 1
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
