' Part of the SQL Server Express stand-in (see Program.vb): runs the statements the programs send on
' SQLite. The master store (master.db in the data folder) records the attached databases, the
' logins and their database roles; an attached database's .mdf is a SQLite file here.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte

    Public Sub New(number As Integer, severity As Byte, message As String)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class

Public Enum SqlKind
    NVarChar
    Int
    BigInt
    Bit
    DateTime
End Enum

''' <summary>
''' A result set (Names, Kinds and Rows set) or a row count, with the TDS command code of its DONE.
''' </summary>
Public Class SqlResult
    Public Names As List(Of String)
    Public Kinds As New List(Of SqlKind)
    Public Rows As New List(Of Object())
    Public Count As Long
    Public Command As Integer
End Class

Public Class SqlEngine
    Private Const Quoted As String = "N?'((?:[^']|'')*)'"
    Private Shared MasterPath As String
    Private ReadOnly db As SqliteConnection

    Public Shared Sub OpenMaster(folder As String)
        Directory.CreateDirectory(folder)
        MasterPath = Path.Combine(folder, "master.db")
        Using master As SqliteConnection = Open(MasterPath)
            Run(master, "CREATE TABLE IF NOT EXISTS databases (name TEXT PRIMARY KEY COLLATE NOCASE, path TEXT NOT NULL)")
            Run(master, "CREATE TABLE IF NOT EXISTS logins (name TEXT PRIMARY KEY COLLATE NOCASE, sysadmin INTEGER NOT NULL DEFAULT 0)")
            Run(master, "CREATE TABLE IF NOT EXISTS members (db TEXT COLLATE NOCASE, name TEXT COLLATE NOCASE, role TEXT COLLATE NOCASE, PRIMARY KEY (db, name, role))")
        End Using
    End Sub

    ''' <summary>
    ''' Opens the login's database: master, or one that sp_attach_db recorded.
    ''' </summary>
    Public Sub New(database As String)
        Dim file As String = MasterPath
        ' Only master opens without being attached. Any other name, tempdb, model and msdb
        ' included, must have been recorded by sp_attach_db or it fails with 4060, whereas SQL
        ' Server always has those system databases.
        If Not database.Equals("master", StringComparison.OrdinalIgnoreCase) Then
            Using master As SqliteConnection = Open(MasterPath)
                file = CStr(Run(master, "SELECT path FROM databases WHERE name = @p0", database))
            End Using
            If file Is Nothing OrElse Not IO.File.Exists(file) Then
                Throw New SqlError(4060, 11, "Cannot open database """ & database & """ requested by the login. The login failed.")
            End If
        End If
        db = Open(file)
    End Sub

    Public Sub Close()
        db.Close()
    End Sub

    ''' <summary>
    ''' Splits a batch at each ";" outside quotes and brackets.
    ''' </summary>
    Public Shared Function Split(text As String) As List(Of String)
        Dim parts As New List(Of String)
        Dim start As Integer = 0
        Dim closing As Char = Nothing
        For i As Integer = 0 To text.Length
            If i = text.Length OrElse (closing = Nothing AndAlso text(i) = ";"c) Then
                If text.Substring(start, i - start).Trim() <> "" Then parts.Add(text.Substring(start, i - start).Trim())
                start = i + 1
            ElseIf closing <> Nothing Then
                If text(i) = closing Then closing = Nothing
            ElseIf text(i) = "'"c Then
                closing = "'"c
            ElseIf text(i) = "["c Then
                closing = "]"c
            End If
        Next
        Return parts
    End Function

    Public Function Execute(statement As String, parameters As Dictionary(Of String, Object)) As SqlResult
        Dim sql As String = Regex.Replace(statement, "(\[dbo\]|\bdbo)\.", "", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "SCOPE_IDENTITY\(\)", "last_insert_rowid()", RegexOptions.IgnoreCase)
        Dim word As String = Regex.Match(sql, "^\w+").Value.ToUpperInvariant()
        If word = "EXEC" OrElse word = "EXECUTE" Then
            sql = sql.Substring(word.Length).Trim()
            word = Regex.Match(sql, "^(\[?\w+\]?\.sys\.)?(\w+)").Groups(2).Value.ToUpperInvariant()
        End If
        Try
            Select Case word
                Case "SELECT" : Return Query(sql, parameters)
                Case "INSERT" : Return New SqlResult With {.Count = Command(db, sql, parameters).ExecuteNonQuery(), .Command = &HC3}
                Case "DELETE" : Return New SqlResult With {.Count = Command(db, sql, parameters).ExecuteNonQuery(), .Command = &HC4}
                Case "UPDATE" : Return New SqlResult With {.Count = Command(db, sql, parameters).ExecuteNonQuery(), .Command = &HC5}
                Case "ALTER" : AlterColumn(sql)
                Case "SP_ATTACH_DB" : Attach(sql, parameters)
                Case "CREATE" : CreateLogin(sql)
                Case "SP_ADDSRVROLEMEMBER" : AddRoleMember(sql)
                Case "SP_GRANTDBACCESS", "SP_ADDROLEMEMBER" : AddDatabaseMember(sql, parameters)
                ' Any other statement fails here with error 156, including ones SQL Server would
                ' run.
                Case Else : Throw New SqlError(156, 15, "Incorrect syntax near '" & word & "'. This stand-in runs only the statements the programs send.")
            End Select
        Catch ex As SqliteException
            Dim missing As Match = Regex.Match(ex.Message, "no such (table|column): (\S+)")
            If missing.Success AndAlso missing.Groups(1).Value = "table" Then Throw New SqlError(208, 16, "Invalid object name '" & missing.Groups(2).Value & "'.")
            If missing.Success Then Throw New SqlError(207, 16, "Invalid column name '" & missing.Groups(2).Value & "'.")
            ' Every UNIQUE failure is reported as error 2627 with a PRIMARY KEY message. SQL
            ' Server names a UNIQUE KEY constraint in that message and raises 2601 for a unique
            ' index.
            If ex.Message.Contains("UNIQUE constraint failed") Then Throw New SqlError(2627, 14, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key. " & ex.Message)
            ' All other SQLite failures become error 50000 with SQLite's own text, where SQL
            ' Server would raise its own numbered error.
            Throw New SqlError(50000, 16, ex.Message)
        End Try
        Return New SqlResult
    End Function

    Private Function Query(sql As String, parameters As Dictionary(Of String, Object)) As SqlResult
        Dim result As New SqlResult With {.Names = New List(Of String), .Command = &HC1}
        Using reader As SqliteDataReader = Command(db, sql, parameters).ExecuteReader()
            Dim declared As New List(Of String)
            For i As Integer = 0 To reader.FieldCount - 1
                result.Names.Add(reader.GetName(i))
                declared.Add(reader.GetDataTypeName(i).ToLowerInvariant())
            Next
            Do While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                For i As Integer = 0 To reader.FieldCount - 1
                    Try
                        row(i) = reader.GetValue(i)
                    Catch ex As FormatException
                        row(i) = reader.GetString(i)
                    End Try
                Next
                result.Rows.Add(row)
            Loop
            For i As Integer = 0 To declared.Count - 1
                Dim sample As Object = If(result.Rows.Count > 0, result.Rows(0)(i), Nothing)
                result.Kinds.Add(KindOf(declared(i), sample))
            Next
        End Using
        For Each row In result.Rows
            For i As Integer = 0 To row.Length - 1
                If row(i) IsNot Nothing AndAlso Not TypeOf row(i) Is DBNull Then row(i) = Convert(row(i), result.Kinds(i))
            Next
        Next
        result.Count = result.Rows.Count
        Return result
    End Function

    ''' <summary>
    ''' The SQL Server type of a column from its declared type, or from a value when it has none.
    ''' </summary>
    Private Shared Function KindOf(declared As String, sample As Object) As SqlKind
        If declared.StartsWith("bigint") OrElse declared.StartsWith("integer") Then Return SqlKind.BigInt
        If declared.Contains("int") Then Return SqlKind.Int
        If declared.StartsWith("bit") Then Return SqlKind.Bit
        If declared.Contains("date") OrElse declared.Contains("time") Then Return SqlKind.DateTime
        If declared <> "" Then Return SqlKind.NVarChar
        If TypeOf sample Is Long OrElse TypeOf sample Is Integer Then Return SqlKind.BigInt
        Return SqlKind.NVarChar
    End Function

    Private Shared Function Convert(value As Object, kind As SqlKind) As Object
        Select Case kind
            Case SqlKind.Int : Return System.Convert.ToInt32(value)
            Case SqlKind.BigInt : Return System.Convert.ToInt64(value)
            Case SqlKind.Bit : Return System.Convert.ToInt64(value) <> 0
            Case SqlKind.DateTime : Return If(TypeOf value Is Date, value, Date.Parse(CStr(value), CultureInfo.InvariantCulture))
            Case Else : Return If(TypeOf value Is Byte(), Text.Encoding.UTF8.GetString(CType(value, Byte())), System.Convert.ToString(value, CultureInfo.InvariantCulture))
        End Select
    End Function

    ''' <summary>
    ''' ALTER TABLE t ALTER COLUMN c type: rebuilds the table with the column's new declared type.
    ''' nvarchar(MAX) is kept as nvarchar(1073741823), its largest length, since SQLite takes only
    ''' numbers there.
    ''' </summary>
    Private Sub AlterColumn(sql As String)
        Dim parts As Match = Regex.Match(sql, "^ALTER\s+TABLE\s+\[?(\w+)\]?\s+ALTER\s+COLUMN\s+\[?(\w+)\]?\s+(.+?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not parts.Success Then Throw New SqlError(102, 15, "Incorrect syntax near 'ALTER'.")
        Dim table As String = parts.Groups(1).Value
        Dim column As String = parts.Groups(2).Value
        Dim type As String = Regex.Replace(parts.Groups(3).Value, "\(\s*MAX\s*\)", "(1073741823)", RegexOptions.IgnoreCase)
        Dim definition As String = CStr(Run(db, "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE", table))
        If definition Is Nothing Then Throw New SqlError(4902, 16, "Cannot find the object """ & table & """ because it does not exist or you do not have permissions.")
        Dim pattern As String = "([(,]\s*\[?" & Regex.Escape(column) & "\]?\s+)(\w+(\s*\([^)]*\))?)"
        If Not Regex.IsMatch(definition, pattern, RegexOptions.IgnoreCase) Then
            Throw New SqlError(4924, 16, "ALTER TABLE ALTER COLUMN failed because column '" & column & "' does not exist in table '" & table & "'.")
        End If
        definition = New Regex(pattern, RegexOptions.IgnoreCase).Replace(definition, "${1}" & type, 1)
        Using change As SqliteTransaction = db.BeginTransaction()
            Run(db, "ALTER TABLE [" & table & "] RENAME TO [" & table & "__old]")
            Run(db, definition)
            Run(db, "INSERT INTO [" & table & "] SELECT * FROM [" & table & "__old]")
            Run(db, "DROP TABLE [" & table & "__old]")
            change.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' EXEC sp_attach_db @dbname = N'name', @filename1 = N'file.mdf', ...: records the file under
    ''' the name in the master store. A value may also be a parameter (@dbname = @name).
    ''' </summary>
    Private Sub Attach(sql As String, parameters As Dictionary(Of String, Object))
        Dim arguments As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each argument As Match In Regex.Matches(sql, "@(\w+)\s*=\s*(?:" & Quoted & "|(@\w+))")
            arguments(argument.Groups(1).Value) = If(argument.Groups(3).Success, CStr(parameters(argument.Groups(3).Value)), argument.Groups(2).Value.Replace("''", "'"))
        Next
        If Not arguments.ContainsKey("dbname") OrElse Not arguments.ContainsKey("filename1") Then Throw New SqlError(201, 16, "Procedure or function 'sp_attach_db' expects parameters '@dbname' and '@filename1', which were not supplied.")
        Dim file As String = LocalPath(arguments("filename1"))
        Using master As SqliteConnection = Open(MasterPath)
            If Not IO.File.Exists(file) Then
                Throw New SqlError(5120, 16, "Unable to open the physical file """ & arguments("filename1") & """. Operating system error 2: ""2(The system cannot find the file specified.)"".")
            End If
            If Run(master, "SELECT name FROM databases WHERE name = @p0", arguments("dbname")) IsNot Nothing Then
                Throw New SqlError(1801, 16, "Database '" & arguments("dbname") & "' already exists. Choose a different database name.")
            End If
            Run(master, "INSERT INTO databases (name, path) VALUES (@p0, @p1)", arguments("dbname"), file)
        End Using
    End Sub

    ''' <summary>
    ''' CREATE LOGIN [name] FROM WINDOWS ...: records the login in the master store.
    ''' </summary>
    Private Sub CreateLogin(sql As String)
        Dim login As Match = Regex.Match(sql, "^CREATE\s+LOGIN\s+\[((?:[^\]]|\]\])*)\]\s+FROM\s+WINDOWS\b", RegexOptions.IgnoreCase)
        If Not login.Success Then Throw New SqlError(156, 15, "Incorrect syntax near 'CREATE'. This stand-in creates only Windows logins.")
        Dim name As String = login.Groups(1).Value.Replace("]]", "]")
        Using master As SqliteConnection = Open(MasterPath)
            If Run(master, "SELECT name FROM logins WHERE name = @p0", name) IsNot Nothing Then
                Throw New SqlError(15025, 16, "The server principal '" & name & "' already exists.")
            End If
            ' The login is recorded without checking that the Windows account or group exists. SQL
            ' Server checks this and fails with error 15401.
            Run(master, "INSERT INTO logins (name) VALUES (@p0)", name)
        End Using
    End Sub

    ''' <summary>
    ''' sp_addsrvrolemember N'login', N'sysadmin': marks an existing login as a sysadmin.
    ''' </summary>
    Private Sub AddRoleMember(sql As String)
        Dim arguments As MatchCollection = Regex.Matches(sql, Quoted)
        If arguments.Count < 2 Then Throw New SqlError(201, 16, "Procedure or function 'sp_addsrvrolemember' expects parameters '@loginame' and '@rolename', which were not supplied.")
        Dim name As String = arguments(0).Groups(1).Value.Replace("''", "'")
        Dim role As String = arguments(1).Groups(1).Value.Replace("''", "'")
        ' Only sysadmin is accepted here. SQL Server also takes its other fixed server roles, such
        ' as serveradmin or dbcreator.
        If Not role.Equals("sysadmin", StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(15402, 16, "'" & role & "' is not a fixed server role.")
        Using master As SqliteConnection = Open(MasterPath)
            If Run(master, "UPDATE logins SET sysadmin = 1 WHERE name = @p0", name).Equals(0) Then
                Throw New SqlError(15007, 16, "'" & name & "' is not a valid login or you do not have permission.")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' [db].sys.sp_grantdbaccess @login gives an existing login a user in the database (role public);
    ''' [db].sys.sp_addrolemember N'role', @login puts that user in a database role.
    ''' </summary>
    Private Sub AddDatabaseMember(sql As String, parameters As Dictionary(Of String, Object))
        Dim procedure As Match = Regex.Match(sql, "^\[?(\w+)\]?\.sys\.(sp_\w+)\s*(?:" & Quoted & "\s*,\s*)?(@\w+)", RegexOptions.IgnoreCase)
        If Not procedure.Success Then Throw New SqlError(102, 15, "Incorrect syntax near '" & sql & "'. This stand-in takes [database].sys.procedure and a login parameter.")
        Dim database As String = procedure.Groups(1).Value
        Dim name As String = CStr(parameters(procedure.Groups(4).Value))
        Using master As SqliteConnection = Open(MasterPath)
            If Run(master, "SELECT name FROM databases WHERE name = @p0", database) Is Nothing Then Throw New SqlError(911, 16, "Database '" & database & "' does not exist.")
            If procedure.Groups(2).Value.Equals("sp_grantdbaccess", StringComparison.OrdinalIgnoreCase) Then
                If Run(master, "SELECT name FROM logins WHERE name = @p0", name) Is Nothing Then Throw New SqlError(15007, 16, "'" & name & "' is not a valid login or you do not have permission.")
                Run(master, "INSERT INTO members (db, name, role) VALUES (@p0, @p1, 'public')", database, name)
            ElseIf Run(master, "SELECT name FROM members WHERE db = @p0 AND name = @p1", database, name) Is Nothing Then
                Throw New SqlError(15410, 11, "User or role '" & name & "' does not exist in this database.")
            Else
                ' Any role name is recorded without checking that the role exists in the database,
                ' which SQL Server checks before adding the member.
                Run(master, "INSERT OR IGNORE INTO members (db, name, role) VALUES (@p0, @p1, @p2)", database, name, procedure.Groups(3).Value.Replace("''", "'"))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A Windows path as Mono's MONO_IOMAP sees it: "\" becomes "/", and "\\server\share" "/server/share".
    ''' </summary>
    Private Shared Function LocalPath(windowsPath As String) As String
        Dim unixPath As String = windowsPath.Replace("\"c, "/"c)
        Do While unixPath.StartsWith("//")
            unixPath = unixPath.Substring(1)
        Loop
        Return unixPath
    End Function

    Private Shared Function Open(file As String) As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & file & ";Version=3")
        connection.Open()
        Run(connection, "PRAGMA busy_timeout = 30000")
        Return connection
    End Function

    Private Shared Function Command(connection As SqliteConnection, sql As String, parameters As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, connection)
        For Each item In parameters
            Dim value As Object = item.Value
            If TypeOf value Is Boolean Then value = If(CBool(value), 1L, 0L)
            If TypeOf value Is Date Then value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            If Regex.IsMatch(sql, Regex.Escape(item.Key) & "\b", RegexOptions.IgnoreCase) Then cmd.Parameters.Add(New SqliteParameter(item.Key, value))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Runs one statement with the values @p0, @p1, ...: the first value of a query, or the count
    ''' of rows changed.
    ''' </summary>
    Private Shared Function Run(connection As SqliteConnection, sql As String, ParamArray values As Object()) As Object
        Dim parameters As New Dictionary(Of String, Object)
        For i As Integer = 0 To values.Length - 1
            parameters("@p" & i) = values(i)
        Next
        Dim cmd As SqliteCommand = Command(connection, sql, parameters)
        If sql.StartsWith("SELECT") Then Return cmd.ExecuteScalar()
        Return cmd.ExecuteNonQuery()
    End Function

End Class
