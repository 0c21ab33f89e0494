Imports System.IO
Imports System.Security.AccessControl

''' <summary>
''' Overrides each IOFunctions member so that the same System.IO call runs on an extended-length
''' path, which lets network paths longer than the usual limit still work. Every method applies the
''' same rewrite before its single call.
''' </summary>
Public Class IOFunctionsL : Inherits IOFunctions

    ''' <summary>
    ''' Copy File
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <param name="Destination"></param>
    ''' <param name="Overwrite"></param>
    Public Overrides Sub CopyFile(Source As String, Destination As String, Overwrite As Boolean)
        ' A path is rewritten only if it does not already contain the "\\?\UNC\" prefix, so it is
        ' never prefixed twice. Without the check, "\\?\UNC\srv\s" would become
        ' "\\?\UNC\?\UNC\srv\s". Every "\\" is replaced, so "\\srv\share\a.txt" becomes
        ' "\\?\UNC\srv\share\a.txt". A drive path such as "C:\a.txt" has no "\\" and passes
        ' through unchanged. A Nothing path throws here, before any file call.
        If (Source.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Source = (Source.Replace("\\", "\\" & "?" & "\UNC\"))
        If (Destination.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Destination = (Destination.Replace("\\", "\\" & "?" & "\UNC\"))

        ' With Overwrite False, an existing Destination makes File.Copy throw.
        File.Copy(Source, Destination, Overwrite)
    End Sub

    ''' <summary>
    ''' Move File
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <param name="Destination"></param>
    Public Overrides Sub MoveFile(Source As String, Destination As String)
        If (Source.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Source = (Source.Replace("\\", "\\" & "?" & "\UNC\"))
        If (Destination.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Destination = (Destination.Replace("\\", "\\" & "?" & "\UNC\"))

        File.Move(Source, Destination)
    End Sub

    ''' <summary>
    ''' Delete File
    ''' </summary>
    ''' <param name="Target"></param>
    Public Overrides Sub DeleteFile(Target As String)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        File.Delete(Target)
    End Sub

    ''' <summary>
    ''' Delete Directory
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="Recursive"></param>
    Public Overrides Sub DeleteDirectory(Target As String, Recursive As Boolean)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        ' With Recursive False, only an empty directory can be deleted.
        Directory.Delete(Target, Recursive)
    End Sub

    ''' <summary>
    ''' Check File Exists
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function FileExists(Target As String) As Boolean
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        ' File.Exists returns False instead of throwing when the path is invalid or cannot be
        ' read.
        Return File.Exists(Target)
    End Function

    ''' <summary>
    ''' Check Directory Exists
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function DirectoryExists(Target As String) As Boolean
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Return Directory.Exists(Target)
    End Function

    ''' <summary>
    ''' Set File Attributes
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="Attribute"></param>
    Public Overrides Sub SetFileAttributes(Target As String, Attribute As System.IO.FileAttributes)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        File.SetAttributes(Target, Attribute)
    End Sub

    ''' <summary>
    ''' Get File Attributes
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetFileAttributes(Target As String) As System.IO.FileAttributes
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Return File.GetAttributes(Target)
    End Function

    ''' <summary>
    ''' Get File Information
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetFileInfo(Target As String) As FileInfo
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        ' Unlike GetFiles and GetDirectories, this does not remove the prefix; the returned object
        ' is built on the rewritten path.
        Return New FileInfo(Target)
    End Function

    ''' <summary>
    ''' Get Directory Information
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetDirectoryInfo(Target As String) As DirectoryInfo
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Return New DirectoryInfo(Target)
    End Function

    ''' <summary>
    ''' Create Directory
    ''' </summary>
    ''' <param name="Target"></param>
    Public Overrides Sub CreateDirectory(Target As String)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        ' Creates any missing parent folders and does nothing if the directory already exists.
        Directory.CreateDirectory(Target)
    End Sub

    ''' <summary>
    ''' Get File Access Control
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetFileAccessControl(Target As String) As FileSecurity
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Return File.GetAccessControl(Target)
    End Function

    ''' <summary>
    ''' Get Directory Access Control
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetDirectoryAccessControl(Target As String) As DirectorySecurity
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Return Directory.GetAccessControl(Target)
    End Function

    ''' <summary>
    ''' Set File Access Control
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="TargetFileSecurity"></param>
    Public Overrides Sub SetFileAccessControl(Target As String, TargetFileSecurity As FileSecurity)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        File.SetAccessControl(Target, TargetFileSecurity)
    End Sub

    ''' <summary>
    ''' Set Directory Access Control
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="TargetFileSecurity"></param>
    Public Overrides Sub SetDirectoryAccessControl(Target As String, TargetFileSecurity As DirectorySecurity)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Directory.SetAccessControl(Target, TargetFileSecurity)
    End Sub

    ''' <summary>
    ''' Get Files
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetFiles(Target As String) As String()
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        ' The entries come back as full paths that carry the prefix of the rewritten Target.
        Dim Lst = Directory.GetFiles(Target).ToList()

        For I = 0 To Lst.Count - 1
            ' Removes the prefix so callers get "\\srv\share\a.txt" and can pass it back to any
            ' method here, which adds the prefix again. An empty folder gives an empty array.
            Lst(I) = Lst(I).Replace("\\" & "?" & "\UNC\", "\\")
        Next

        Return Lst.ToArray()
    End Function

    ''' <summary>
    ''' Get Directories
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <returns></returns>
    Public Overrides Function GetDirectories(Target As String) As String()
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        Dim Lst = Directory.GetDirectories(Target).ToList()

        For I = 0 To Lst.Count - 1
            Lst(I) = Lst(I).Replace("\\" & "?" & "\UNC\", "\\")
        Next

        Return Lst.ToArray()
    End Function

    ''' <summary>
    ''' Write All File Bytes
    ''' </summary>
    ''' <param name="Target"></param>
    ''' <param name="Bytes"></param>
    Public Overrides Sub WriteAllFileBytes(Target As String, Bytes() As Byte)
        If (Target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then Target = (Target.Replace("\\", "\\" & "?" & "\UNC\"))

        File.WriteAllBytes(Target, Bytes)
    End Sub


    ''' <summary>
    ''' Sets the date and time the file was created.
    ''' </summary>
    ''' <param name="target"></param>
    ''' <param name="CreationTime"></param>
    Public Overrides Sub SetFileCreatedTime(target As String, ByVal CreationTime As DateTime)
        If (target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then target = (target.Replace("\\", "\\" & "?" & "\UNC\"))
        ' CreationTime is taken as local time.
        System.IO.File.SetCreationTime(target, CreationTime)
    End Sub

    ''' <summary>
    ''' Sets the date and time that the specified file was last written to.
    ''' </summary>
    ''' <param name="target"></param>
    ''' <param name="LastWriteTime"></param>
    Public Overrides Sub SetFileLastWriteTime(target As String, ByVal LastWriteTime As DateTime)
        If (target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then target = (target.Replace("\\", "\\" & "?" & "\UNC\"))
        ' LastWriteTime is taken as local time.
        System.IO.File.SetLastWriteTime(target, LastWriteTime)
    End Sub

    ''' <summary>
    ''' Sets the date and time that the specified file was last accessed.
    ''' </summary>
    ''' <param name="target"></param>
    ''' <param name="LastAccessTime"></param>
    Public Overrides Sub SetFileLastAccessTime(target As String, ByVal LastAccessTime As DateTime)
        If (target.IndexOf("\\" & "?" & "\UNC\").Equals(-1)) Then target = (target.Replace("\\", "\\" & "?" & "\UNC\"))
        ' LastAccessTime is taken as local time.
        System.IO.File.SetLastAccessTime(target, LastAccessTime)
    End Sub

End Class
