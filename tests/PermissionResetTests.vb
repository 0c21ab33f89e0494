Imports System.IO
Imports Permission_Reset
Imports Xunit

''' <summary>
''' Drives the permission reset program through its window and its Worker. Each test calls
''' UseInstloc for a fresh install folder, so results logs from one test never count in another.
''' </summary>
Public Class PermissionResetTests

    ''' <summary>
    ''' The three log line shapes fed to the program. {0} appears twice, so one path fills both the
    ''' location and the quoted path. Lines of this shape and the next give folder entries, and the
    ''' third gives file entries.
    ''' </summary>
    Private Const FilesLine As String = "Error - Cannot access the files in {0}. Reason = Access to the path '{0}' is denied.<br>"
    Private Const FoldersLine As String = "Error - Cannot access the Sub-Directories in {0}. Reason = Access to the path '{0}' is denied.<br>"
    Private Const FileLine As String = "EXTENDED ERROR TRAP - 15 - Access to the path '{0}' is denied.<br>"

    ''' <summary>
    ''' Each call writes job.log into a new temporary folder, so every test reads only its own log.
    ''' </summary>
    Private Shared Function WriteLog(ParamArray lines As String()) As String
        Dim log As String = Path.Combine(NewFolder(), "job.log")
        File.WriteAllLines(log, lines)
        Return log
    End Function

    <Fact>
    Public Sub Start_ResetsEachLoggedPathAndWritesTheResultLog()
        Dim instloc As String = UseInstloc()
        ' Five lines but three distinct paths, because b and c.txt each appear twice. The found
        ' count of 3 therefore shows that repeated folder and file lines are dropped.
        Dim log As String = WriteLog(String.Format(FilesLine, "\\srv\data\a"), String.Format(FoldersLine, "\\srv\data\b"), String.Format(FoldersLine, "\\srv\data\b"),
                                     String.Format(FileLine, "\\srv\data\c.txt"), String.Format(FileLine, "\\srv\data\c.txt"))
        Using window As New Form1
            window.Show()
            window.txtbx_logfile.Text = log
            window.txtbx_domain.Text = "DOMAIN"
            window.txtbx_user.Text = "user"
            window.btn_start.PerformClick()
            ' The run counts as finished once the form clears WorkObj. WaitFor pumps messages for
            ' up to 60 seconds, so a hung run fails here instead of blocking.
            Assert.True(WaitFor(Function() window.WorkObj Is Nothing))
            Assert.Equal("3", window.lbl_FoundCount.Text)
            Assert.True(window.btn_start.Enabled)
        End Using
        ' Assert.Single requires exactly one results file for the run.
        Dim results As String() = Directory.GetFiles(Path.Combine(instloc, "Logs", "PermissionReset"))
        Dim lines As String() = File.ReadAllLines(Assert.Single(results))
        Assert.Equal(3, lines.Length)
        For Each item In {"\\srv\data\a", "\\srv\data\b", "\\srv\data\c.txt"}
            ' Each path must sit on exactly one line, after " :".
            Assert.Single(lines, Function(line) line.Contains(" :" & item))
        Next
        ' The results file name must match digits_digits_four digits-digits;digits;digits.txt,
        ' with semicolons between the last three groups.
        Assert.Matches("^\d+_\d+_\d{4}-\d+;\d+;\d+\.txt$", Path.GetFileName(results(0)))
    End Sub

    <Fact>
    Public Sub ScanLog_TakesTheThreeKindsAndDeduplicatesAllButFolderFiles()
        UseInstloc()
        ' Nine lines: two identical folder-files lines for a, one sub-directories line for a, two
        ' for b, two file lines for c.txt, a trap line with another reason, and an Information
        ' line.
        Dim worker As New Worker With {.LogFile = WriteLog(
            String.Format(FilesLine, "\\srv\data\a"),
            String.Format(FilesLine, "\\srv\data\a"),
            String.Format(FoldersLine, "\\srv\data\a"),
            String.Format(FoldersLine, "\\srv\data\b"),
            String.Format(FoldersLine, "\\srv\data\b"),
            String.Format(FileLine, "\\srv\data\c.txt"),
            String.Format(FileLine, "\\srv\data\c.txt"),
            "EXTENDED ERROR TRAP - 15 - Access to the path '\\srv\data\d.txt' could not be read.<br>",
            "Information - Archived \\srv\data\e.txt<br>")}
        Assert.True(worker.Scan_Log())
        Dim found = worker.ResetObjList.Cast(Of ResetObj).ToList()
        ' Those nine lines give four items. a appears twice, and b and c.txt once each. The trap
        ' line with a different reason and the Information line give nothing.
        Assert.Equal({"\\srv\data\a", "\\srv\data\a", "\\srv\data\b", "\\srv\data\c.txt"}, found.Select(Function(item) item.Path))
        ' Only the file-line kind yields IsFolder False.
        Assert.Equal({True, True, True, False}, found.Select(Function(item) item.IsFolder))
        Assert.Equal(4, worker.EntriesFound)
    End Sub

    <Fact>
    Public Sub StartRun_WithAnEmptyLogPath_ShowsAMessageAndProcessesNothing()
        UseInstloc()
        ' This first call empties the list of shown boxes, so the later check sees only this run's
        ' messages.
        Messages()
        Dim worker As New Worker With {.LogFile = ""}
        worker.StartRun()
        ' Even with no log path the run reaches RunComplete with nothing found.
        Assert.True(worker.RunComplete)
        Assert.Equal(0, worker.EntriesFound)
        Assert.Empty(worker.ResetObjList)
        Assert.Contains(Messages(), Function(text) text.Contains("Action:Parsing Log File"))
    End Sub

    <Fact>
    Public Sub Stop_EndsTheRunAtTheNextItemAndLogsOnlyWhatWasFound()
        Dim instloc As String = UseInstloc()
        ' 20000 sub-directory lines, f0 to f19999, keep the run busy long enough for Stop to land
        ' mid-run.
        Dim log As String = WriteLog(Enumerable.Range(0, 20000).Select(Function(i) String.Format(FoldersLine, "\\srv\data\f" & i)).ToArray())
        Using window As New Form1
            window.Show()
            window.txtbx_logfile.Text = log
            window.btn_start.PerformClick()
            ' Clears the message from Start, so the check below sees the stop confirmation. The
            ' background thread answers it Yes.
            Messages()
            window.btn_stop.PerformClick()
            Assert.Contains(Messages(), Function(text) text.StartsWith("Stop command issued"))
            Assert.True(WaitFor(Function() window.WorkObj Is Nothing))
            ' At most 19999 of the 20000 entries may be found, which shows the run ended early.
            Assert.InRange(CInt(window.lbl_FoundCount.Text), 0, 19999)
            Assert.True(window.btn_start.Enabled)
            Dim results As String = Path.Combine(instloc, "Logs", "PermissionReset")
            ' The line total across all results files must equal the found count, so only entries
            ' found before the stop are written.
            Assert.Equal(CInt(window.lbl_FoundCount.Text), Directory.GetFiles(results).Sum(Function(result) File.ReadAllLines(result).Length))
        End Using
    End Sub

    <Fact>
    Public Sub Close_IsRefusedWhileARunIsInProgress()
        Using window As New Form1
            window.Show()
            Messages()
            ' A Worker whose RunComplete is False makes the form see a run in progress without one
            ' being started.
            window.WorkObj = New Worker With {.RunComplete = False}
            window.btn_close.PerformClick()
            Assert.False(window.IsDisposed)
            Assert.Contains(Messages(), Function(text) text.StartsWith("Run in progress"))
            ' Once RunComplete is True, the same click closes and disposes the form.
            window.WorkObj.RunComplete = True
            window.btn_close.PerformClick()
            Assert.True(window.IsDisposed)
        End Using
    End Sub

End Class
