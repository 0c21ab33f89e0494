Imports System.IO
Imports DBInstall
Imports Xunit

Public Class DBInstallTests

    Private Const Job As String = "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBv3;Integrated Security=True"
    ''' <summary>
    ''' The master store compares database names without case, so this upper-case catalog still
    ''' finds a database attached as AMDBv3Reporting.
    ''' </summary>
    Private Const Reporting As String = "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3REPORTING;Integrated Security=True"

    ''' <summary>
    ''' Opens the install window as the program does and waits for it to close itself.
    ''' </summary>
    Private Shared Sub RunInstall()
        Messages()
        Dim window As New Form1
        window.Show()
        ' The install is expected to close its own window. The assertion fails if the window is
        ' not disposed within the limit of 120 given to WaitFor.
        Assert.True(WaitFor(Function() window.IsDisposed, 120))
    End Sub

    <Fact>
    Public Sub Install_AttachesBothDatabasesOnceAndCreatesTheLogins()
        Dim instloc As String = UseInstloc()
        CreateDatabase(Path.Combine(instloc, "AMDBv3.mdf"), "AMDBv3")
        CreateDatabase(Path.Combine(instloc, "AMDBv3Reporting.mdf"), "AMDBv3Reporting")
        SetRegistry("DBCONSTRING", Job)
        SetRegistry("REPORTDBCONSTRING", Reporting)

        RunInstall()
        Assert.Empty(Messages())
        ' Reading zero rows shows that each connection string reaches an attached database holding
        ' that table, and that both tables start empty.
        Assert.Equal(0, Query(Job, "SELECT Job_Name FROM JOBS_SCHEDULED").Rows.Count)
        Assert.Equal(0, Query(Reporting, "SELECT _ID FROM _FILES").Rows.Count)
        Dim logins = Query(Master, "SELECT name FROM logins WHERE sysadmin = @p0", 1).Rows.Cast(Of DataRow).Select(Function(row) CStr(row("name")))
        Assert.Equal({"BUILTIN\Administrators"}, logins)
        ' The Users groups own the job database and have no server role.
        Dim owners = Query(Master, "SELECT name FROM members WHERE db = @p0 AND role = @p1", "AMDBv3", "db_owner").Rows.Cast(Of DataRow).Select(Function(row) CStr(row("name")))
        ' The names are sorted so that the comparison does not depend on the order in which the
        ' members were added.
        Assert.Equal({"BUILTIN\Users", "NT AUTHORITY\Authenticated Users"}, owners.OrderBy(Function(name) name))

        ' A second run finds both databases connecting and attaches nothing, so no error is shown.
        RunInstall()
        Assert.Empty(Messages())
    End Sub

    <Fact>
    Public Sub Install_WithAMissingDatabaseFile_ShowsTheSqlError()
        UseInstloc()
        SetRegistry("DBCONSTRING", "Data Source=.\SQLEXPRESS;Initial Catalog=NotAttached;Integrated Security=True")
        RunInstall()
        ' NotAttached has no .mdf in the install folder, so attaching it is expected to hit the
        ' engine's 5120 file check, shown after the "SQL Error:" prefix.
        Assert.Contains(Messages(), Function(text) text.StartsWith("SQL Error:Unable to open the physical file"))
    End Sub

    <Fact>
    Public Sub Install_WithoutSqlExpress_WarnsAndAttachesNothing()
        Dim instloc As String = UseInstloc()
        CreateDatabase(Path.Combine(instloc, "AMDBv3.mdf"), "AMDBv3")
        SetRegistry("DBCONSTRING", "Data Source=.\SQLEXPRESS;Initial Catalog=NotAttached;Integrated Security=True")
        RunScript("stop.sh")
        Try
            RunInstall()
        Finally
            ' Restarting in Finally keeps the server up for later tests even when the install
            ' assertion fails.
            RunScript("start.sh")
        End Try
        ' Only the text before each message's first colon is compared, so exactly one message with
        ' that title is expected.
        Assert.Equal({"Cannot Contact Local SQL Express Instance"}, Messages().Select(Function(text) text.Split(":"c)(0)))
        Assert.Equal(0, Query(Master, "SELECT name FROM databases WHERE path = @p0", Path.Combine(instloc, "AMDBv3.mdf")).Rows.Count)
    End Sub

End Class
