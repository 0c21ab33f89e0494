Imports System.IO
Imports ReturnUtility
Imports Xunit

''' <summary>
''' Returns files from archive folders to live folders, either through the window or by calling
''' ReturnClass.startjob directly.
''' </summary>
Public Class ReturnUtilityTests

    ''' <summary>
    ''' A return of one archive folder to one live folder, set up as Form1 sets it.
    ''' </summary>
    Private Shared Function NewReturn(archive As String, live As String, migrateType As Integer) As ReturnClass
        ' archivetext "Archived" also names the folder shortcut that type 2 removes (Archived.lnk
        ' below).
        Return New ReturnClass With {.jobname = "Finance", .archivefolders = {archive}, .livefolders = {live}, .migratetype = migrateType, .archivetext = "Archived"}
    End Function

    <Fact>
    Public Sub Return_FromTheWindow_MovesFilesBackAndLogsTheCounts()
        Dim instloc As String = UseInstloc()
        Dim root As String = NewFolder()
        Dim archive As String = Path.Combine(root, "arch", "fin")
        Dim live As String = Path.Combine(root, "live", "fin")
        ' AttachNew sets file to the database file through its ByRef argument.
        Dim file As String = Nothing
        Dim jobs As String = AttachNew("AMDBv3", file)
        ' Both jobs share the same folders. Only the one with job type 0 is expected in the
        ' window's list, while Scan, with job type 1, is left out.
        AddJob(jobs, "Finance", live, archive, Path.Combine(root, "arch"), 0, 0)
        AddJob(jobs, "Scan", live, archive, Path.Combine(root, "arch"), 1, 0)
        ' Points the program's DBCONSTRING at the newly attached database.
        SetRegistry("DBCONSTRING", jobs)
        WriteFile(Path.Combine(archive, "a.txt"), "archived")
        ' a.txt differs between archive and live. The live copy is kept, and the archived copy
        ' comes back as a(1).txt.
        WriteFile(Path.Combine(live, "a.txt"), "changed since")
        WriteFile(Path.Combine(archive, "same.txt"), "same")
        WriteFile(Path.Combine(live, "same.txt"), "same")
        ' same.txt matches in both content and last write time, and live keeps "same".
        IO.File.SetLastWriteTime(Path.Combine(live, "same.txt"), IO.File.GetLastWriteTime(Path.Combine(archive, "same.txt")))
        WriteFile(Path.Combine(archive, "sub", "b.txt"), "b")
        ' The long-path config goes into the install folder, where the utility reads it.
        WriteFile(Path.Combine(instloc, "MigrateUtility.exe.config"), LongPathConfig)

        Using window As New Form1
            window.Show()
            Assert.Equal({"Finance"}, window.ListBox1.Items.Cast(Of Object))
            window.btn_return.PerformClick()
            ' With that config present, the utility object must be IOFunctionsL.
            Assert.True(WaitFor(Function() window.returnobj.status = "Complete"))
            Assert.IsType(Of IOFunctionsL)(window.returnobj.IOUtilityObj)
            ' The label and button update after returnobj finishes, so a second wait is needed.
            Assert.True(WaitFor(Function() window.lbl_status.Text = "Complete" AndAlso window.btn_return.Enabled))
        End Using

        Assert.Equal("changed since", IO.File.ReadAllText(Path.Combine(live, "a.txt")))
        Assert.Equal("archived", IO.File.ReadAllText(Path.Combine(live, "a(1).txt")))
        Assert.Equal("same", IO.File.ReadAllText(Path.Combine(live, "same.txt")))
        Assert.Equal("b", IO.File.ReadAllText(Path.Combine(live, "sub", "b.txt")))
        ' The emptied archive folder itself is removed.
        Assert.False(Directory.Exists(archive))
        Dim log As String = IO.File.ReadAllText(Assert.Single(Directory.GetFiles(Path.Combine(instloc, "Logs", "Returns"))))
        ' All three archive files (a.txt, same.txt, sub\b.txt) count as returned, with no errors.
        Assert.Contains("Files Returned:3<br>", log)
        Assert.Contains("Error Count:0<br>", log)
    End Sub

    <Fact>
    Public Sub FolderFilter_ReturnsOnlyThatFolderNotItsNamesakes()
        UseInstloc()
        Dim root As String = NewFolder()
        WriteFile(Path.Combine(root, "arch", "top.txt"), "t")
        WriteFile(Path.Combine(root, "arch", "pro", "a.txt"), "a")
        WriteFile(Path.Combine(root, "arch", "project", "c.txt"), "c")
        Dim job As ReturnClass = NewReturn(Path.Combine(root, "arch"), Path.Combine(root, "live"), 0)
        ' "project" starts with "pro", so a plain prefix match would also pull it in. Only
        ' arch\pro must come back.
        job.filterfolder = Path.Combine(root, "arch", "pro")
        job.startjob()
        ' Exactly one file, a.txt, returns. top.txt at the root and project\c.txt stay archived.
        Assert.Equal(1, job.ReturnedCount)
        Assert.True(IO.File.Exists(Path.Combine(root, "live", "pro", "a.txt")))
        Assert.True(IO.File.Exists(Path.Combine(root, "arch", "top.txt")))
        Assert.True(IO.File.Exists(Path.Combine(root, "arch", "project", "c.txt")))
    End Sub

    <Fact>
    Public Sub LinkTypes_RemoveTheirLinksAndHonourReturnIfLinkExists()
        UseInstloc()
        Dim root As String = NewFolder()
        ' Type 2: the folder shortcut goes once the archive folder is empty.
        WriteFile(Path.Combine(root, "arch2", "x.txt"), "x")
        ' Named after archivetext, this shortcut is removed once x.txt has left the archive.
        WriteFile(Path.Combine(root, "live2", "Archived.lnk"), "link")
        NewReturn(Path.Combine(root, "arch2"), Path.Combine(root, "live2"), 2).startjob()
        Assert.True(IO.File.Exists(Path.Combine(root, "live2", "x.txt")))
        Assert.False(IO.File.Exists(Path.Combine(root, "live2", "Archived.lnk")))

        ' Type 3: with ReturnIfLinkExists only files with a shortcut come back, and it is removed.
        WriteFile(Path.Combine(root, "arch3", "p.txt"), "p")
        WriteFile(Path.Combine(root, "arch3", "q.txt"), "q")
        ' A file shortcut is the file name plus .lnk, and only p.txt has one.
        WriteFile(Path.Combine(root, "live3", "p.txt.lnk"), "link")
        Dim type3 As ReturnClass = NewReturn(Path.Combine(root, "arch3"), Path.Combine(root, "live3"), 3)
        type3.ReturnIfLinkExists = True
        type3.startjob()
        Assert.True(IO.File.Exists(Path.Combine(root, "live3", "p.txt")))
        Assert.False(IO.File.Exists(Path.Combine(root, "live3", "p.txt.lnk")))
        ' q.txt has no shortcut, so under ReturnIfLinkExists it stays in the archive.
        Assert.True(IO.File.Exists(Path.Combine(root, "arch3", "q.txt")))
        Assert.False(IO.File.Exists(Path.Combine(root, "live3", "q.txt")))

        ' Type 4: a file with no link at the live path stays archived under ReturnIfLinkExists.
        WriteFile(Path.Combine(root, "arch4", "r.txt"), "r")
        Dim type4 As ReturnClass = NewReturn(Path.Combine(root, "arch4"), Path.Combine(root, "live4"), 4)
        type4.ReturnIfLinkExists = True
        type4.startjob()
        Assert.True(IO.File.Exists(Path.Combine(root, "arch4", "r.txt")))
        Assert.False(IO.File.Exists(Path.Combine(root, "live4", "r.txt")))
        ' Running the same job again with ReturnIfLinkExists False brings r.txt back even without
        ' a link.
        type4.ReturnIfLinkExists = False
        type4.startjob()
        Assert.Equal("r", IO.File.ReadAllText(Path.Combine(root, "live4", "r.txt")))
    End Sub

    <Fact>
    Public Sub StartFolder_WalksOnlyThatFolderUnderItsLiveRoot()
        UseInstloc()
        Dim root As String = NewFolder()
        WriteFile(Path.Combine(root, "arch", "one", "a.txt"), "a")
        WriteFile(Path.Combine(root, "arch", "two", "b.txt"), "b")
        Dim job As ReturnClass = NewReturn(Path.Combine(root, "arch"), Path.Combine(root, "live"), 0)
        ' arch\one maps to live\one under the live root, and arch\two is never walked.
        job.StartFolder = Path.Combine(root, "arch", "one")
        job.startjob()
        Assert.True(IO.File.Exists(Path.Combine(root, "live", "one", "a.txt")))
        Assert.True(IO.File.Exists(Path.Combine(root, "arch", "two", "b.txt")))
        Assert.False(Directory.Exists(Path.Combine(root, "live", "two")))
    End Sub

    <Fact>
    Public Sub DfsrPrivate_IsLeftAlone()
        UseInstloc()
        Dim root As String = NewFolder()
        ' Anything under a DfsrPrivate folder stays in the archive, while its sibling y.txt is
        ' returned.
        WriteFile(Path.Combine(root, "arch", "DfsrPrivate", "x.txt"), "x")
        WriteFile(Path.Combine(root, "arch", "y.txt"), "y")
        NewReturn(Path.Combine(root, "arch"), Path.Combine(root, "live"), 0).startjob()
        Assert.True(IO.File.Exists(Path.Combine(root, "arch", "DfsrPrivate", "x.txt")))
        Assert.True(IO.File.Exists(Path.Combine(root, "live", "y.txt")))
        Assert.False(Directory.Exists(Path.Combine(root, "live", "DfsrPrivate")))
    End Sub

End Class
