Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the programs' registry key, folders, databases attached to the SQL Server
''' Express stand-in, a message pump, and the message boxes the programs showed (each one answered
''' Yes or OK by a background thread).
''' </summary>
Friend Module TestSupport
    Public Const Key As String = "HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3"
    Public Const Master As String = "Data Source=.\SQLEXPRESS;Database=master;Integrated Security=True"
    ''' <summary>
    ''' The programs' config with both long-path switches, as 004 and 005 read it from the install folder.
    ''' </summary>
    Public Const LongPathConfig As String = "<configuration><runtime><AppContextSwitchOverrides value=""Switch.System.IO.UseLegacyPathHandling=false;Switch.System.IO.BlockLongPaths=false"" /></runtime></configuration>"
    Private ReadOnly shown As New List(Of String)

    Sub New()
        Dim answering As New Thread(AddressOf AnswerMessageBoxes) With {.IsBackground = True}
        answering.Start()
    End Sub

    ''' <summary>
    ''' "caption: text" of each message box shown since the last call.
    ''' </summary>
    Public Function Messages() As List(Of String)
        SyncLock shown
            Dim result As New List(Of String)(shown)
            shown.Clear()
            Return result
        End SyncLock
    End Function

    Private Sub AnswerMessageBoxes()
        Do
            Thread.Sleep(100)
            Try
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If box.GetType().Name = "MessageBoxForm" AndAlso box.Tag Is Nothing AndAlso box.IsHandleCreated Then
                        box.Tag = "answered"
                        SyncLock shown
                            shown.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        End SyncLock
                        box.BeginInvoke(Sub() box.DialogResult = DialogResult.Yes)
                    End If
                Next
            Catch ex As Exception
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Runs the message loop until the condition holds; False if it did not within the time.
    ''' </summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 60) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Public Sub SetRegistry(name As String, value As String)
        Microsoft.Win32.Registry.SetValue(Key, name, value)
    End Sub

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "t" & Guid.NewGuid().ToString("N").Substring(0, 12))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' A new install folder, set as INSTLOC.
    ''' </summary>
    Public Function UseInstloc() As String
        Dim folder As String = NewFolder()
        SetRegistry("INSTLOC", folder)
        Return folder
    End Function

    Public Function RepositoryFolder() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(folder, "stubs"))
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

    Public Sub RunScript(name As String)
        Using script As Process = Process.Start(New ProcessStartInfo("bash", Path.Combine(RepositoryFolder(), "stubs", name)) With {.UseShellExecute = False})
            script.WaitForExit()
        End Using
        SqlConnection.ClearAllPools()
    End Sub

    ''' <summary>
    ''' A database file made from one of 003's schemas (AMDBv3 or AMDBv3Reporting), as an install
    ''' lays it out.
    ''' </summary>
    Public Sub CreateDatabase(file As String, schema As String, ParamArray changes As String())
        Using connection As New SqliteConnection("Data Source=" & file & ";Version=3")
            connection.Open()
            For Each statement In {IO.File.ReadAllText(Path.Combine(RepositoryFolder(), "003_DBInstall", "src", schema & ".sql"))}.Concat(changes)
                Using command As New SqliteCommand(statement, connection)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Function TableDefinition(file As String, table As String) As String
        Using connection As New SqliteConnection("Data Source=" & file & ";Version=3")
            connection.Open()
            Using command As New SqliteCommand("SELECT sql FROM sqlite_master WHERE name = @name", connection)
                command.Parameters.Add(New SqliteParameter("@name", table))
                Return CStr(command.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Attaches a new database made from the schema under a name of its own; returns its
    ''' connection string, and its file through the argument.
    ''' </summary>
    Public Function AttachNew(schema As String, ByRef file As String, ParamArray changes As String()) As String
        Dim name As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
        file = Path.Combine(NewFolder(), name & ".mdf")
        CreateDatabase(file, schema, changes)
        Execute(Master, "EXEC sp_attach_db @dbname = @p0, @filename1 = @p1", name, file)
        Return "Data Source=.\SQLEXPRESS;Initial Catalog=" & name & ";Integrated Security=True"
    End Function

    Public Function Execute(connectionString As String, sql As String, ParamArray values As Object()) As Integer
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Return Command(connection, sql, values).ExecuteNonQuery()
        End Using
    End Function

    Public Function Query(connectionString As String, sql As String, ParamArray values As Object()) As DataTable
        Dim table As New DataTable
        Using connection As New SqlConnection(connectionString)
            Call New SqlDataAdapter(Command(connection, sql, values)).Fill(table)
        End Using
        Return table
    End Function

    Private Function Command(connection As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim result As New SqlCommand(sql, connection)
        For i As Integer = 0 To values.Length - 1
            result.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Adds a scheduled job to the job database: name, sources, destinations, archive location, job
    ''' type, migrate type.
    ''' </summary>
    Public Sub AddJob(connectionString As String, name As String, sources As String, destinations As String, location As String, jobType As Integer, migrateType As Integer)
        Execute(connectionString, "INSERT INTO JOBS_SCHEDULED (Job_Name, Job_Sources, Job_Destinations, Job_ArchiveLocation, Control_Job_Type, Control_MigrateType, Control_Archivetext) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                name, sources, destinations, location, jobType, migrateType, "Archived")
    End Sub

    Public Sub WriteFile(file As String, text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, text)
    End Sub

End Module
