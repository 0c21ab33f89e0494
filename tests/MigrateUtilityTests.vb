Imports System.IO
Imports MigrateUtility
Imports Xunit

Public Class MigrateUtilityTests

    Private Shared Function OpenJobs(connectionString As String) As Form1
        ' The connection string is put in the registry before the window is built, so the window
        ' opens on this test's job database.
        SetRegistry("DBCONSTRING", connectionString)
        Dim window As New Form1
        window.Show()
        Return window
    End Function

    ''' <summary>
    ''' Chooses the new root (an existing folder) and presses Move Archive as the user does; the
    ''' message boxes are answered Yes or OK. Waits for the run to end.
    ''' </summary>
    Private Shared Sub Migrate(window As Form1, newRoot As String, Optional maxErrors As Integer = 30)
        Directory.CreateDirectory(newRoot)
        ' The error limit is set on the form. It is 30 unless a test asks for fewer.
        window.NumericUpDown1.Value = maxErrors
        window.TextBox1.Text = newRoot
        Messages()
        window.btn_return.PerformClick()
        ' The wait is on migrateobj.status reaching Complete. A run stopped by the error limit
        ' must reach it too, since ErrorLimit relies on this wait.
        Assert.True(WaitFor(Function() window.migrateobj.status = "Complete", 120))
    End Sub

    ''' <summary>
    ''' A job database with one job of the migrate type whose archive sits under root\arch.
    ''' </summary>
    Private Shared Function JobWithArchive(root As String, migrateType As Integer) As String
        Dim file As String = Nothing
        Dim jobs As String = AttachNew("AMDBv3", file)
        ' The fourth path, root\arch, is the job's archive location. The migrate test expects both
        ' it and the destination root\arch\fin to be rewritten under the new root.
        AddJob(jobs, "Finance", Path.Combine(root, "live", "fin"), Path.Combine(root, "arch", "fin"), Path.Combine(root, "arch"), 0, migrateType)
        WriteFile(Path.Combine(root, "arch", "fin", "a.txt"), "a")
        ' A second file in a subfolder checks that nested folders move as well.
        WriteFile(Path.Combine(root, "arch", "fin", "sub", "b.txt"), "b")
        Return jobs
    End Function

    <Fact>
    Public Sub Open_ListsOnlyTypeZeroJobsAndChoosesTheFirst()
        Dim file As String = Nothing
        Dim jobs As String = AttachNew("AMDBv3", file)
        ' Scan has type 1 and must be left out of the list.
        AddJob(jobs, "Scan", "/l", "/a", "/", 1, 0)
        AddJob(jobs, "Finance", "/l", "/a", "/", 0, 0)
        Using window As Form1 = OpenJobs(jobs)
            Assert.Equal({"Finance"}, window.ListBox1.Items.Cast(Of Object))
            Assert.Equal("Finance", window.ListBox1.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub Migrate_MovesTheArchiveUnderTheNewRootAndUpdatesTheJob()
        ' With LongPathConfig in the install folder, the run is expected to use IOFunctionsL, as
        ' asserted below.
        WriteFile(Path.Combine(UseInstloc(), "MigrateUtility.exe.config"), LongPathConfig)
        Dim root As String = NewFolder()
        Dim jobs As String = JobWithArchive(root, 0)
        Using window As Form1 = OpenJobs(jobs)
            Migrate(window, Path.Combine(root, "new"))
            Assert.IsType(Of IOFunctionsL)(window.migrateobj.IOUtilityObj)
        End Using
        Assert.Equal("a", IO.File.ReadAllText(Path.Combine(root, "new", "fin", "a.txt")))
        Assert.Equal("b", IO.File.ReadAllText(Path.Combine(root, "new", "fin", "sub", "b.txt")))
        ' The old archive folder must be gone once its files have moved.
        Assert.False(Directory.Exists(Path.Combine(root, "arch", "fin")))
        Dim job As DataRow = Query(jobs, "SELECT Job_ArchiveLocation, Job_Destinations FROM JOBS_SCHEDULED WHERE Job_Name = @p0", "Finance").Rows(0)
        Assert.Equal({Path.Combine(root, "new"), Path.Combine(root, "new", "fin")}, {job("Job_ArchiveLocation"), job("Job_Destinations")})
        Assert.Contains(Messages(), Function(text) text.StartsWith("Move Complete:"))
    End Sub

    <Fact>
    Public Sub ErrorLimit_StopsTheRunAndLeavesTheJobAsItWas()
        Dim instloc As String = UseInstloc()
        Dim root As String = NewFolder()
        Dim jobs As String = JobWithArchive(root, 0)
        ' A file already at a.txt's target is expected to count as an error. With a limit of 1,
        ' the run must stop before anything moves and before the job is changed.
        WriteFile(Path.Combine(root, "new", "fin", "a.txt"), "already there")
        Using window As Form1 = OpenJobs(jobs)
            Migrate(window, Path.Combine(root, "new"), 1)
        End Using
        Assert.True(IO.File.Exists(Path.Combine(root, "arch", "fin", "a.txt")))
        Assert.True(IO.File.Exists(Path.Combine(root, "arch", "fin", "sub", "b.txt")))
        Dim job As DataRow = Query(jobs, "SELECT Job_ArchiveLocation FROM JOBS_SCHEDULED WHERE Job_Name = @p0", "Finance").Rows(0)
        Assert.Equal(Path.Combine(root, "arch"), job("Job_ArchiveLocation"))
        Assert.Contains(Messages(), Function(text) text.StartsWith("Move Stopped:"))
        ' The error must also be written to Migratelog.html in the install folder.
        Assert.Contains("Error - ", IO.File.ReadAllText(Path.Combine(instloc, "Migratelog.html")))
    End Sub

    <Fact>
    Public Sub Shortcut_InAFolderNotYetThere_IsSavedAndItsPathReturned()
        Dim root As String = NewFolder()
        ' Both creators are checked. Each writes under a folder named after its type, and that sub
        ' folder does not exist yet, so each must create it.
        For Each creator As Shortcut_Create In {New Shortcut_Create, New Shortcut_CreateL}
            Dim link As String = Path.Combine(root, creator.GetType().Name, "sub", "a.txt.lnk")
            Assert.Equal(link, creator.create_shortcut(link, Path.Combine(root, "a.txt")))
            Assert.True(IO.File.Exists(link))
        Next
    End Sub

    <Fact>
    Public Sub Type4_RemovesASymbolicLinkAtTheLivePathButNotAFile()
        UseInstloc()
        Dim root As String = NewFolder()
        Dim jobs As String = JobWithArchive(root, 4)
        Dim live As String = Path.Combine(root, "live", "fin")
        Directory.CreateDirectory(live)
        ' The live a.txt is a symbolic link to the archived file, while sub\b.txt is an ordinary
        ' file that type 4 must leave alone.
        Call New Mono.Unix.UnixFileInfo(Path.Combine(root, "arch", "fin", "a.txt")).CreateSymbolicLink(Path.Combine(live, "a.txt"))
        WriteFile(Path.Combine(live, "sub", "b.txt"), "live copy")
        Using window As Form1 = OpenJobs(jobs)
            Migrate(window, Path.Combine(root, "new"))
        End Using
        Assert.Equal("a", IO.File.ReadAllText(Path.Combine(root, "new", "fin", "a.txt")))
        ' UnixSymbolicLinkInfo looks at the link entry itself, so this holds only if the link was
        ' removed, not merely left dangling after its target moved.
        Assert.False(New Mono.Unix.UnixSymbolicLinkInfo(Path.Combine(live, "a.txt")).Exists)
        Assert.Equal("live copy", IO.File.ReadAllText(Path.Combine(live, "sub", "b.txt")))
    End Sub

End Class
