' Stand-in for SQL Server Express, instance SQLEXPRESS, on this machine (there is no SQL Server here).
' It answers the SQL Browser request on UDP 127.0.0.1:1434 with its TCP port and speaks enough TDS
' on 127.0.0.1 for SqlClient under Mono: PRELOGIN without encryption, LOGIN7 (the SSPI token is not
' checked), SQL batches and sp_executesql calls. SqlEngine.vb runs the statements on SQLite files.
' Usage: mono SqlExpress.exe <data folder> [tcp port]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program

    Sub Main(args As String())
        SqlEngine.OpenMaster(Path.GetFullPath(If(args.Length > 0, args(0), ".")))
        ' Binds only the loopback address, so no other machine can connect, unlike SQL Server,
        ' which listens on the interfaces it is configured for; port 0 lets the system pick a free
        ' port.
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 1, Integer.Parse(args(1)), 0))
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
        Dim browser As New Thread(Sub() Browse(udp, port)) With {.IsBackground = True}
        browser.Start()
        Console.WriteLine("SQLEXPRESS stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() Call New TdsSession(client).Run()) With {.IsBackground = True}
            session.Start()
        Loop
    End Sub

    ''' <summary>
    ''' The SQL Browser part: 0x04 + instance name in, 0x05 + length + "...;tcp;PORT;;" out.
    ''' </summary>
    Private Sub Browse(udp As UdpClient, port As Integer)
        Do
            Dim remote As New IPEndPoint(IPAddress.Any, 0)
            Dim request As Byte() = udp.Receive(remote)
            ' Only the single-instance request for SQLEXPRESS gets an answer; the broadcast and
            ' all-instance requests that SQL Browser also answers are ignored here.
            If request.Length > 1 AndAlso request(0) = 4 AndAlso Encoding.ASCII.GetString(request, 1, request.Length - 1).TrimEnd(ChrW(0)).Equals("SQLEXPRESS", StringComparison.OrdinalIgnoreCase) Then
                ' The version is a fixed string here, not the version of an installed engine.
                Dim text As Byte() = Encoding.ASCII.GetBytes("ServerName;" & Environment.MachineName & ";InstanceName;SQLEXPRESS;IsClustered;No;Version;15.0.2000.5;tcp;" & port & ";;")
                Dim answer(text.Length + 2) As Byte
                answer(0) = 5
                answer(1) = CByte(text.Length And 255)
                answer(2) = CByte(text.Length >> 8)
                text.CopyTo(answer, 3)
                udp.Send(answer, answer.Length, remote)
            End If
        Loop
    End Sub

End Module

''' <summary>
''' One client connection: reads TDS messages and writes the token stream of each reply.
''' </summary>
Public Class TdsSession
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private reply As New MemoryStream
    Private engine As SqlEngine

    Public Sub New(client As TcpClient)
        Me.client = client
        stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Dim type As Byte
            Dim message As Byte() = ReadMessage(type)
            Do While message IsNot Nothing
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10 : Login(message)
                    Case &H1 : Batch(message)
                    Case &H3 : Rpc(message)
                    Case &H6 : Done(&HFD, &H20, 0, 0)
                    Case Else
                        WriteError(New SqlError(50000, 16, "TDS message type " & type & " is not supported by this stand-in."))
                        Done(&HFD, 2, 0, 0)
                End Select
                Send()
                message = ReadMessage(type)
            Loop
        Catch ex As IOException
        Finally
            If engine IsNot Nothing Then engine.Close()
            client.Close()
        End Try
    End Sub

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            type = header(0)
            Dim body((header(2) * 256 + header(3)) - 9) As Byte
            If Not ReadExactly(body) Then Return Nothing
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Function ReadExactly(buffer As Byte()) As Boolean
        Dim done As Integer = 0
        Do While done < buffer.Length
            Dim n As Integer = stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Sends the reply in packets of at most 4096 bytes, the size every client accepts.
    ''' </summary>
    Private Sub Send()
        Dim data As Byte() = reply.ToArray()
        reply = New MemoryStream
        Dim offset As Integer = 0
        Dim packet As Integer = 1
        Do
            Dim size As Integer = Math.Min(4088, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            ' Bytes 4 and 5 are the SPID, which is always 51 here, whereas SQL Server gives each
            ' connection its own.
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And 255), 0, 51, CByte(packet And 255), 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, size)
            offset += size
            packet += 1
        Loop Until offset >= data.Length
    End Sub

    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT and MARS (off), then the terminator.
        Dim options As Byte()() = {New Byte() {0, 15, 0, 7, &HD0, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {4, 0}}
        Dim offset As Integer = options.Length * 5 + 1
        For Each item In options
            Put(item(0), CByte(offset >> 8), CByte(offset And 255), 0, CByte(item.Length - 1))
            offset += item.Length - 1
        Next
        Put(&HFF)
        For Each item In options
            reply.Write(item, 1, item.Length - 1)
        Next
    End Sub

    Private Sub Login(message As Byte())
        Dim version As UInteger = BitConverter.ToUInt32(message, 4)
        Dim packetSize As Integer = BitConverter.ToInt32(message, 8)
        Dim user As String = LoginText(message, 40)
        Dim database As String = LoginText(message, 68)
        If database = "" Then database = "master"
        If user = "" Then user = Environment.UserName
        Try
            engine = New SqlEngine(database)
        Catch ex As SqlError
            WriteError(ex)
            WriteError(New SqlError(18456, 14, "Login failed for user '" & user & "'."))
            Done(&HFD, 2, 0, 0)
            Return
        End Try
        EnvChange(1, BVarChar(database), BVarChar("master"))
        EnvChange(7, Join(New Byte() {5}, Collation), New Byte() {0})
        EnvChange(4, BVarChar(packetSize.ToString), BVarChar("4096"))
        Dim ack As New MemoryStream
        ack.WriteByte(1)
        ack.Write(BitConverter.GetBytes(version).Reverse().ToArray(), 0, 4)
        Dim name As Byte() = BVarChar("SQL Server Express stand-in")
        ack.Write(name, 0, name.Length)
        ack.Write(New Byte() {15, 0, 7, &HD0}, 0, 4)
        Token(&HAD, ack.ToArray())
        Done(&HFD, 0, 0, 0)
    End Sub

    Private Shared Function LoginText(message As Byte(), position As Integer) As String
        Return Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, position), BitConverter.ToUInt16(message, position + 2) * 2)
    End Function

    Private Sub Batch(message As Byte())
        Dim start As Integer = BitConverter.ToInt32(message, 0)
        Execute(Encoding.Unicode.GetString(message, start, message.Length - start), New Dictionary(Of String, Object), False)
    End Sub

    ''' <summary>
    ''' Runs an RPC call of sp_executesql: @stmt, @params, then the named values.
    ''' </summary>
    Private Sub Rpc(message As Byte())
        Dim position As Integer = BitConverter.ToInt32(message, 0)
        Dim nameLength As Integer = BitConverter.ToUInt16(message, position)
        Dim procedure As String
        If nameLength = &HFFFF Then
            procedure = If(BitConverter.ToUInt16(message, position + 2) = 10, "sp_executesql", "procedure " & BitConverter.ToUInt16(message, position + 2))
            position += 4
        Else
            procedure = Encoding.Unicode.GetString(message, position + 2, nameLength * 2)
            position += 2 + nameLength * 2
        End If
        position += 2
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Try
            Do While position < message.Length
                Dim name As String = Encoding.Unicode.GetString(message, position + 1, message(position) * 2)
                position += 1 + message(position) * 2 + 1
                values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(message, position)))
            Loop
            ' Only sp_executesql runs, whether named or given as procedure id 10; SQL Server runs
            ' any stored procedure, while this returns its not-found error 2812 for every other
            ' one.
            If Not procedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then
                Throw New SqlError(2812, 16, "Could not find stored procedure '" & procedure & "'.")
            End If
        Catch ex As SqlError
            WriteError(ex)
            Done(&HFE, 2, 0, 0)
            Return
        End Try
        Dim parameters As New Dictionary(Of String, Object)
        ' The first two values are taken as @stmt and @params by position, and the declarations in
        ' @params are never checked against the values, unlike SQL Server.
        For Each item In values.Skip(2)
            parameters(item.Key) = item.Value
        Next
        Execute(CStr(values(0).Value), parameters, True)
    End Sub

    Private Function ReadValue(message As Byte(), ByRef position As Integer) As Object
        Dim type As Byte = message(position)
        position += 1
        Select Case type
            Case &H26, &H68, &H6F
                Dim length As Integer = message(position + 1)
                position += 2
                If length = 0 Then Return DBNull.Value
                Dim at As Integer = position
                position += length
                If type = &H68 Then Return message(at) <> 0
                If type = &H6F Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(message, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(message, at + 4) / 0.3))
                If length = 4 Then Return BitConverter.ToInt32(message, at)
                Return BitConverter.ToInt64(message, at)
            Case &HE7
                Dim maxLength As Integer = BitConverter.ToUInt16(message, position)
                position += 7
                Dim data As New MemoryStream
                If maxLength = &HFFFF Then
                    If BitConverter.ToUInt64(message, position) = ULong.MaxValue Then
                        position += 8
                        Return DBNull.Value
                    End If
                    position += 8
                    Dim chunk As Integer = BitConverter.ToInt32(message, position)
                    position += 4
                    Do While chunk > 0
                        data.Write(message, position, chunk)
                        position += chunk
                        chunk = BitConverter.ToInt32(message, position)
                        position += 4
                    Loop
                Else
                    Dim length As Integer = BitConverter.ToUInt16(message, position)
                    position += 2
                    If length = &HFFFF Then Return DBNull.Value
                    data.Write(message, position, length)
                    position += length
                End If
                Return Encoding.Unicode.GetString(data.ToArray())
            Case Else
                ' Only the INTN, BITN, DATETIMEN and NVARCHAR parameter types are read; SQL Server
                ' accepts every type.
                Throw New SqlError(8016, 16, "Parameter type 0x" & Hex(type) & " is not supported by this stand-in.")
        End Select
    End Function

    ''' <summary>
    ''' Runs each statement of the text and writes its result set or row count; the first error
    ''' ends the text and goes back as an ERROR token.
    ''' </summary>
    Private Sub Execute(text As String, parameters As Dictionary(Of String, Object), inProc As Boolean)
        Dim doneToken As Byte = CByte(If(inProc, &HFF, &HFD))
        Try
            For Each statement In SqlEngine.Split(text)
                Dim result As SqlResult = engine.Execute(statement, parameters)
                If result.Names IsNot Nothing Then WriteRows(result)
                Done(doneToken, If(result.Command = 0, 1, &H11), result.Command, result.Count)
            Next
        Catch ex As SqlError
            ' Any error ends the whole text here, whereas after many severity 16 errors SQL Server
            ' goes on with the next statement.
            WriteError(ex)
            Done(CByte(If(inProc, &HFE, &HFD)), 2, 0, 0)
            Return
        End Try
        If inProc Then
            ' A return status of 0 is always sent and output parameters never come back, unlike
            ' SQL Server.
            Put(&H79, 0, 0, 0, 0)
            Done(&HFE, 0, 0, 0)
        Else
            Done(&HFD, 0, 0, 0)
        End If
    End Sub

    Private Sub WriteRows(result As SqlResult)
        Put(&H81, CByte(result.Names.Count And 255), CByte(result.Names.Count >> 8))
        For i As Integer = 0 To result.Names.Count - 1
            Put(0, 0, 0, 0, 1, 0)
            Select Case result.Kinds(i)
                Case SqlKind.Int : Put(&H26, 4)
                Case SqlKind.BigInt : Put(&H26, 8)
                Case SqlKind.Bit : Put(&H68, 1)
                Case SqlKind.DateTime : Put(&H6F, 8)
                Case Else
                    ' Every column that is not int, bigint, bit or datetime is sent as
                    ' nvarchar(max) in chunked PLP form, whatever type the column was declared
                    ' with.
                    Put(&HE7, &HFF, &HFF)
                    Put(Collation)
            End Select
            Put(BVarChar(result.Names(i)))
        Next
        For Each row In result.Rows
            Put(&HD1)
            For i As Integer = 0 To row.Length - 1
                Dim value As Object = row(i)
                Dim isNull As Boolean = value Is Nothing OrElse TypeOf value Is DBNull
                Select Case result.Kinds(i)
                    Case SqlKind.Int : PutValue(If(isNull, Nothing, BitConverter.GetBytes(CInt(value))))
                    Case SqlKind.BigInt : PutValue(If(isNull, Nothing, BitConverter.GetBytes(CLng(value))))
                    Case SqlKind.Bit : PutValue(If(isNull, Nothing, New Byte() {CByte(If(CBool(value), 1, 0))}))
                    Case SqlKind.DateTime
                        If isNull Then
                            PutValue(Nothing)
                        Else
                            Dim d As Date = CDate(value)
                            Dim days As Integer = (d.Date - New Date(1900, 1, 1)).Days
                            Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                            If ticks >= 25920000 Then
                                days += 1
                                ticks = 0
                            End If
                            PutValue(Join(BitConverter.GetBytes(days), BitConverter.GetBytes(CUInt(ticks))))
                        End If
                    Case Else
                        If isNull Then
                            Put(BitConverter.GetBytes(ULong.MaxValue))
                        Else
                            Dim data As Byte() = Encoding.Unicode.GetBytes(CStr(value))
                            Put(BitConverter.GetBytes(CLng(data.Length)))
                            If data.Length > 0 Then
                                Put(BitConverter.GetBytes(data.Length))
                                Put(data)
                            End If
                            Put(0, 0, 0, 0)
                        End If
                End Select
            Next
        Next
    End Sub

    Private Sub PutValue(data As Byte())
        If data Is Nothing Then
            Put(0)
        Else
            Put(CByte(data.Length))
            Put(data)
        End If
    End Sub

    Private Sub WriteError(e As SqlError)
        Dim body As New MemoryStream
        body.Write(BitConverter.GetBytes(e.Number), 0, 4)
        body.WriteByte(1)
        body.WriteByte(e.Severity)
        Dim message As Byte() = Encoding.Unicode.GetBytes(e.Message)
        body.Write(BitConverter.GetBytes(CUShort(e.Message.Length)), 0, 2)
        body.Write(message, 0, message.Length)
        Dim server As Byte() = BVarChar("SQLEXPRESS")
        body.Write(server, 0, server.Length)
        body.WriteByte(0)
        ' The line number is always 1 and the procedure name is empty, whereas SQL Server reports
        ' the actual ones.
        body.Write(BitConverter.GetBytes(1), 0, 4)
        Token(&HAA, body.ToArray())
    End Sub

    Private Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        Token(&HE3, Join(New Byte() {type}, Join(newValue, oldValue)))
    End Sub

    Private Sub Done(token As Byte, status As Integer, command As Integer, count As Long)
        Put(token, CByte(status And 255), CByte(status >> 8), CByte(command And 255), CByte(command >> 8))
        Put(BitConverter.GetBytes(count))
    End Sub

    Private Sub Token(type As Byte, body As Byte())
        Put(type, CByte(body.Length And 255), CByte(body.Length >> 8))
        Put(body)
    End Sub

    Private Sub Put(ParamArray data As Byte())
        reply.Write(data, 0, data.Length)
    End Sub

    ''' <summary>
    ''' A B_VARCHAR: the length in characters as one byte, then UTF-16.
    ''' </summary>
    Private Shared Function BVarChar(value As String) As Byte()
        Return Join(New Byte() {CByte(value.Length)}, Encoding.Unicode.GetBytes(value))
    End Function

    Private Shared Function Join(first As Byte(), second As Byte()) As Byte()
        Return first.Concat(second).ToArray()
    End Function

End Class
