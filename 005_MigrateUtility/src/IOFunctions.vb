' Wraps single System.IO calls on files and directories, each passing its arguments straight to
' File or Directory and returning the result unchanged. Every member is Overridable, so a derived
' class can replace any one operation, such as copying or setting access control, without touching
' the rest; no state is kept between calls.
Imports System.IO
Imports System.Security.AccessControl

Public Class IOFunctions
    Overridable Sub CopyFile(ByVal Source As String, ByVal Destination As String, ByVal Overwrite As Boolean)
        ' With Overwrite set to False, File.Copy throws an IOException when Destination already
        ' exists.
        File.Copy(Source, Destination, Overwrite)
    End Sub

    Overridable Sub MoveFile(ByVal Source As String, ByVal Destination As String)
        File.Move(Source, Destination)
    End Sub

    Overridable Sub DeleteFile(ByVal Target As String)
        ' File.Delete does not throw when Target is absent, so callers need no existence check
        ' first.
        File.Delete(Target)
    End Sub

    Overridable Sub DeleteDirectory(ByVal Target As String, ByVal Recursive As Boolean)
        ' With Recursive set to False, Directory.Delete throws an IOException if Target still
        ' holds files or subfolders.
        Directory.Delete(Target, Recursive)
    End Sub

    Overridable Function FileExists(ByVal Target As String) As Boolean
        ' Returns False rather than throwing for a missing, invalid or inaccessible path.
        Return File.Exists(Target)
    End Function

    Overridable Function DirectoryExists(ByVal Target As String) As Boolean
        Return Directory.Exists(Target)
    End Function

    Overridable Sub SetFileAttributes(ByVal Target As String, ByVal Attribute As FileAttributes)
        ' Replaces the whole attribute set, so callers must combine flags themselves to keep
        ' existing ones.
        File.SetAttributes(Target, Attribute)
    End Sub

    Overridable Function GetFileAttributes(ByVal Target As String) As FileAttributes
        Return File.GetAttributes(Target)
    End Function

    Overridable Function GetFileInfo(ByVal Target As String) As FileInfo
        Return New FileInfo(Target)
    End Function

    Overridable Function GetDirectoryInfo(ByVal Target As String) As DirectoryInfo
        Return New DirectoryInfo(Target)
    End Function

    Overridable Sub CreateDirectory(ByVal target As String)
        ' Also creates any missing parent folders, and does nothing if Target already exists.
        Directory.CreateDirectory(target)
    End Sub

    Overridable Function GetFileAccessControl(ByVal Target As String) As FileSecurity
        Return File.GetAccessControl(Target)
    End Function

    Overridable Function GetDirectoryAccessControl(ByVal Target As String) As DirectorySecurity
        Return Directory.GetAccessControl(Target)
    End Function

    Overridable Sub SetFileAccessControl(ByVal Target As String, ByVal TargetFileSecurity As FileSecurity)
        File.SetAccessControl(Target, TargetFileSecurity)
    End Sub

    Overridable Sub SetDirectoryAccessControl(ByVal Target As String, ByVal TargetFileSecurity As DirectorySecurity)
        Directory.SetAccessControl(Target, TargetFileSecurity)
    End Sub

    Overridable Function GetFiles(ByVal Target As String) As String()
        ' Lists only the files directly inside Target, not those in subfolders.
        Return Directory.GetFiles(Target)
    End Function

    Overridable Function GetDirectories(ByVal Target As String) As String()
        Return Directory.GetDirectories(Target)
    End Function

    Overridable Sub WriteAllFileBytes(ByVal Path As String, ByVal Bytes() As Byte)
        ' Creates the file at Path, or overwrites it entirely with Bytes.
        File.WriteAllBytes(Path, Bytes)
    End Sub

    Overridable Sub SetFileCreatedTime(ByVal target As String, ByVal CreationTime As Date)
        File.SetCreationTime(target, CreationTime)
    End Sub

    Overridable Sub SetFileLastWriteTime(ByVal target As String, ByVal LastWriteTime As Date)
        File.SetLastWriteTime(target, LastWriteTime)
    End Sub

    Overridable Sub SetFileLastAccessTime(ByVal target As String, ByVal LastAccessTime As Date)
        File.SetLastAccessTime(target, LastAccessTime)
    End Sub

End Class
