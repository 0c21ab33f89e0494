' Stand-in for the symbolic-link library that 005's MigrateClass imports, with only the members it
' calls, doing the work with Mono.Posix: a real symbolic link, its own times, its target read back.
' Windows paths are taken as MONO_IOMAP takes them: "\" is "/", and "\\server\share" "/server/share".
Imports Mono.Unix
Imports Mono.Unix.Native

Namespace LansaVikSymLinkClass
    Public Class UtilityClass

        Public Overridable Sub CreateSymLink(link As String, target As String)
            Call New UnixFileInfo(UnixPath(target)).CreateSymbolicLink(UnixPath(link))
        End Sub

        ''' <summary>
        ''' Gives the link itself the access and write times of the source file.
        ''' </summary>
        Public Overridable Sub CopyDates(source As String, link As String)
            Dim info As New UnixFileInfo(UnixPath(source))
            Dim times As Timeval() = {New Timeval With {.tv_sec = NativeConvert.ToTimeT(info.LastAccessTime)}, New Timeval With {.tv_sec = NativeConvert.ToTimeT(info.LastWriteTime)}}
            If Syscall.lutimes(UnixPath(link), times) <> 0 Then UnixMarshal.ThrowExceptionForLastError()
        End Sub

        Public Overridable Function GetSymlinkTarget(link As String) As String
            Return New UnixSymbolicLinkInfo(UnixPath(link)).ContentsPath
        End Function

        Protected Overridable Function UnixPath(windowsPath As String) As String
            Dim result As String = windowsPath.Replace("\"c, "/"c)
            Do While result.StartsWith("//")
                result = result.Substring(1)
            Loop
            Return result
        End Function
    End Class

    ''' <summary>
    ''' The same for extended-length paths ("\\?\UNC\server\share\...").
    ''' </summary>
    Public Class UtilityClassL
        Inherits UtilityClass

        Protected Overrides Function UnixPath(windowsPath As String) As String
            Return MyBase.UnixPath(windowsPath.Replace("\\?\UNC\", "\\"))
        End Function
    End Class
End Namespace
