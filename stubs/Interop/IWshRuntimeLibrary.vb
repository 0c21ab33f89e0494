' Stand-in for the Windows Script Host COM interop (IWshRuntimeLibrary), with only what 005's
' shortcut code calls. A shortcut is written as a small shell link file (.lnk): the header, then the
' description and the target path as unicode strings.
Imports System.IO
Imports System.Text

Namespace IWshRuntimeLibrary
    Public Interface IWshShell
        Function CreateShortcut(PathLink As String) As Object
    End Interface

    Public Interface IWshShortcut
        Property TargetPath As String
        Property Description As String
        Sub Save()
    End Interface

    Public Class IWshShell_Class
        Implements IWshShell

        ''' <summary>
        ''' A shortcut at the path: read back from the file when it exists, else empty until saved.
        ''' </summary>
        Public Function CreateShortcut(PathLink As String) As Object Implements IWshShell.CreateShortcut
            ' This stub accepts any path, unlike WSH, whose CreateShortcut rejects a path that
            ' does not end in .lnk or .url.
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Friend Class WshShortcut
        Implements IWshShortcut
        Private Const HasName As Integer = &H4, HasRelativePath As Integer = &H8, IsUnicode As Integer = &H80
        Private Shared ReadOnly LinkClassId As Byte() = New Guid("00021401-0000-0000-C000-000000000046").ToByteArray()
        Private ReadOnly file As String

        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
        Public Property Description As String = "" Implements IWshShortcut.Description

        Public Sub New(file As String)
            Me.file = file
            If Not IO.File.Exists(file) Then Return
            Using reader As New BinaryReader(IO.File.OpenRead(file))
                If reader.ReadInt32() <> &H4C Then Throw New InvalidDataException(file & " is not a shortcut.")
                reader.ReadBytes(16)
                Dim flags As Integer = reader.ReadInt32()
                reader.ReadBytes(&H4C - 24)
                If (flags And &H1) <> 0 Then reader.ReadBytes(reader.ReadUInt16())
                If (flags And &H2) <> 0 Then reader.ReadBytes(reader.ReadInt32() - 4)
                If (flags And HasName) <> 0 Then Description = ReadString(reader, flags)
                If (flags And HasRelativePath) <> 0 Then TargetPath = ReadString(reader, flags)
            End Using
        End Sub

        Private Shared Function ReadString(reader As BinaryReader, flags As Integer) As String
            Dim count As Integer = reader.ReadUInt16()
            If (flags And IsUnicode) <> 0 Then Return Encoding.Unicode.GetString(reader.ReadBytes(count * 2))
            Return Encoding.Default.GetString(reader.ReadBytes(count))
        End Function

        Public Sub Save() Implements IWshShortcut.Save
            Using writer As New BinaryWriter(IO.File.Create(file))
                writer.Write(&H4C)
                writer.Write(LinkClassId)
                ' Only the description and the target are written, as plain strings, with no item
                ' ID list or link info, unlike WSH, whose Save records the target as Windows
                ' resolves it.
                writer.Write(HasName Or HasRelativePath Or IsUnicode)
                writer.Write(New Byte(&H4C - 24 - 1) {})
                For Each value In {Description, TargetPath}
                    writer.Write(CUShort(value.Length))
                    writer.Write(Encoding.Unicode.GetBytes(value))
                Next
                writer.Write(0)
            End Using
        End Sub
    End Class
End Namespace
