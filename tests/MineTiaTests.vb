Imports MineTia
Imports MineTia.AMDBv3ReportingDataSetTableAdapters
Imports Xunit

Public Class MineTiaTests

    Private Shared Function OpenReporting(connectionString As String) As MainForm
        SetRegistry("REPORTDBCONSTRING", connectionString)
        ' Retention starts at 12, which the window is expected to show in NumericUpDown1.
        SetRegistry("REPORTINGINFORETAIN", "12")
        Messages()
        Dim window As New MainForm
        window.Show()
        Return window
    End Function

    <Fact>
    Public Sub Open_WidensTheTextColumnsAndFillsFiles()
        Dim file As String = Nothing
        Dim reporting As String = AttachNew("AMDBv3Reporting", file)
        ' One file row gives the window data, so no empty-data message should appear.
        Execute(reporting, "INSERT INTO _FILES (_FILENAME, _PATH, _TYPE) VALUES (@p0, @p1, @p2)", "a.txt", "\\srv\data", "txt")
        Using window As MainForm = OpenReporting(reporting)
            Assert.Equal("a.txt", Assert.Single(window.AmdBv3ReportingDataSet._FILES.Rows.Cast(Of DataRow))("_FILENAME"))
            Assert.Equal(12D, window.NumericUpDown1.Value)
        End Using
        Assert.Empty(Messages())
        ' Opening the window must widen these columns to nvarchar(MAX), which the engine stores as
        ' nvarchar(1073741823).
        Assert.Contains("[_FILENAME] nvarchar(1073741823)", TableDefinition(file, "_FILES"))
        Assert.Contains("[_DESCRIPTION] nvarchar(1073741823)", TableDefinition(file, "_ACTIONTYPES"))
    End Sub

    <Fact>
    Public Sub Open_WithNoFiles_TellsTheUser()
        Dim file As String = Nothing
        Using window As MainForm = OpenReporting(AttachNew("AMDBv3Reporting", file))
            Assert.Empty(window.AmdBv3ReportingDataSet._FILES.Rows)
        End Using
        Assert.Contains(Messages(), Function(text) text.StartsWith("Reporting: There is no reporting data yet"))
    End Sub

    <Fact>
    Public Sub Open_UnderTaiwanChinese_TellsTheUserInTraditionalScript()
        Dim file As String = Nothing
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is switched only around opening the window. It is restored in Finally so
        ' that later tests on this thread keep theirs.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("zh-TW")
        Try
            OpenReporting(AttachNew("AMDBv3Reporting", file)).Dispose()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Contains(Messages(), Function(text) text.StartsWith("報告: 尚無報告資料"))
    End Sub

    <Fact>
    Public Sub Retention_IsStoredWhenChangedButNotWhileLoading()
        Dim file As String = Nothing
        Using window As MainForm = OpenReporting(AttachNew("AMDBv3Reporting", file))
            ' A change made while Loading is False is written to the registry at once.
            window.NumericUpDown1.Value = 45
            Assert.Equal("45", Microsoft.Win32.Registry.GetValue(Key, "REPORTINGINFORETAIN", ""))
            window.Loading = True
            ' With Loading set, the change to 46 must not reach the registry, which still holds
            ' 45.
            window.NumericUpDown1.Value = 46
            Assert.Equal("45", Microsoft.Win32.Registry.GetValue(Key, "REPORTINGINFORETAIN", ""))
        End Using
    End Sub

    <Fact>
    Public Sub ReportButtons_HandTheirReportToTheViewer()
        Dim file As String = Nothing
        Using window As MainForm = OpenReporting(AttachNew("AMDBv3Reporting", file))
            ' Each button is paired with the report type it must hand to the shared Form1 viewer.
            For Each pair In {Tuple.Create(window.Button1, GetType(CrystalReport1)), Tuple.Create(window.Button2, GetType(CrystalReport2)), Tuple.Create(window.Button3, GetType(CrystalReport3))}
                pair.Item1.PerformClick()
                Assert.IsType(pair.Item2, MineTia.My.MyProject.Forms.Form1.CrystalReportViewer1.ReportSource)
                Assert.True(MineTia.My.MyProject.Forms.Form1.Visible)
            Next
            ' Form1 is the default instance, so it is closed here to keep it from staying open
            ' after the test.
            MineTia.My.MyProject.Forms.Form1.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TableAdapters_WriteAndReadTheirTables()
        Dim file As String = Nothing
        Dim reporting As String = AttachNew("AMDBv3Reporting", file)
        Dim jobs As New _JOBSTableAdapter
        jobs.Connection.ConnectionString = reporting
        ' Insert returns the count of rows written, and the date must come back unchanged from
        ' GetData.
        Assert.Equal(1, jobs.Insert("Finance", New Date(2026, 1, 2, 3, 4, 5), True))
        Dim table As AMDBv3ReportingDataSet._JOBSDataTable = jobs.GetData()
        Dim row As DataRow = Assert.Single(table.Rows.Cast(Of DataRow))
        Assert.Equal(New Date(2026, 1, 2, 3, 4, 5), row("_LASTIMPORT"))
        row("_EXISTS") = False
        ' _ID is left as Nothing so that the database assigns it. Update then saves one changed
        ' row and one added row, two in all.
        Dim added As DataRow = table.Rows.Add(Nothing, "Payroll", New Date(2026, 2, 1), True)
        Assert.Equal(2, jobs.Update(table))
        Assert.True(CLng(added("_ID")) > CLng(row("_ID")))
        Assert.Equal({False, True}, jobs.GetData().Rows.Cast(Of DataRow).Select(Function(r) r("_EXISTS")))

        Dim actions As New _ACTIONSTableAdapter
        actions.Connection.ConnectionString = reporting
        actions.Insert(3, CLng(row("_ID")), New Date(2026, 3, 4))
        Dim action As DataRow = Assert.Single(actions.GetData().Rows.Cast(Of DataRow))
        Assert.Equal({3L, CLng(row("_ID"))}, {action("_ACTIONID"), action("_FILEID")})
    End Sub

    <Fact>
    Public Sub DoUpdate_StopsAtAMissingTableAndKeepsTheColumnsAlreadyWidened()
        Dim file As String = Nothing
        ' The extra statement drops _JOBS after attaching, so DoUpdate meets a missing table.
        Dim reporting As String = AttachNew("AMDBv3Reporting", file, "DROP TABLE [_JOBS]")
        ' Go returns the failure rather than throwing it. TryCast leaves Nothing for anything
        ' other than a SqlException.
        Dim failure = TryCast(New DoUpdate With {.dbconstring = reporting}.Go(), SqlClient.SqlException)
        Assert.Contains("_JOBS", failure.Message)
        ' _ACTIONTYPES is expected to be widened before the failure and _FILES to keep its old
        ' length, so columns changed before _JOBS stay changed.
        Assert.Contains("[_DESCRIPTION] nvarchar(1073741823)", TableDefinition(file, "_ACTIONTYPES"))
        Assert.Contains("[_FILENAME] nvarchar(255)", TableDefinition(file, "_FILES"))
    End Sub

End Class
