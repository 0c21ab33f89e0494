' Runs a background job from a Windows form. Start copies the form's fields into a new Worker,
' runs its StartRun on its own thread, and starts Timer1. Each tick copies the worker's progress
' into the labels. Once RunComplete is true, the tick restores the buttons and writes every
' ResetObj to a timestamped log. start_log sets the log path and close_log clears it, so write_log
' only has a target between those calls.
Imports System.IO

Public Class Form1
    Public InstLoc As String = ""
    Public LogDirectory As String = ""
    Public logfile As String = ""

    Public writestream As StreamWriter
    Public WorkObj As Worker

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default is used when the INSTLOC value or its key is absent.
        InstLoc = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "C:\Program Files\ArchiverFS"), "C:\Program Files\ArchiverFS").ToString
        ' LogDirectory is derived from InstLoc, so a different INSTLOC value moves the log folder
        ' with it.
        LogDirectory = InstLoc & "\Logs\PermissionReset"
    End Sub

    Private Sub btn_browse_Click(sender As Object, e As EventArgs) Handles btn_browse.Click
        OpenFileDialog1.InitialDirectory = InstLoc & "\Logs"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' In VB, a string compared with Nothing is treated as an empty string, so this also
            ' skips a blank file name.
            If OpenFileDialog1.FileName <> Nothing Then
                txtbx_logfile.Text = OpenFileDialog1.FileName
            End If
        End If
    End Sub

    Private Sub btn_start_Click(sender As Object, e As EventArgs) Handles btn_start.Click
        btn_stop.Enabled = True
        btn_start.Enabled = False
        start_log()
        lbl_action.Text = "None"
        lbl_FoundCount.Text = "0"
        lbl_ProcessedCount.Text = "0"
        lbl_CurrentItem.Text = "None"
        dim WorkObject As New Worker
        With WorkObject
            .AttemptOwnershipChange = ChkBx_Ownership.Checked
            .CurrentAction = "None"
            .CurrentItem = "None"
            .EntriesFound = 0
            .EntriesProcessed = 0
            .LogFile = txtbx_logfile.text
            .User = txtbx_domain.Text & "\" & txtbx_user.Text
            .OpenedBy = Me
            ' Run is set true before the thread starts; btn_stop_Click later clears it to request
            ' a stop.
            .Run = True
        End With

        ' WorkObj is assigned before the thread and timer start, so the tick, Stop and Close
        ' handlers all see this worker.
        WorkObj = WorkObject
        Dim workThreadStart As Threading.ThreadStart
        workThreadStart = AddressOf WorkObj.StartRun

        Dim ChangeThread As New Threading.Thread(workThreadStart)
        ChangeThread.Start()
        Timer1.Start()
    End Sub

    Private Sub start_log()
        ' Parts are not zero-padded, so day 5, month 3 at 14:07:09 gives "5_3_<year>-14;7;9.txt".
        ' Semicolons replace colons, which Windows file names do not allow.
        logfile = LogDirectory & "\" & My.Computer.Clock.LocalTime.Day & "_" & My.Computer.Clock.LocalTime.Month & "_" & My.Computer.Clock.LocalTime.Year & "-" & My.Computer.Clock.LocalTime.Hour & ";" & My.Computer.Clock.LocalTime.Minute & ";" & My.Computer.Clock.LocalTime.Second & ".txt"
        If Not Directory.Exists(LogDirectory) Then
            My.Computer.FileSystem.CreateDirectory(LogDirectory)
        End If
    End Sub

    Private Sub write_log(ByVal text As String)
        Try
            ' The file is opened in append mode and closed on each call, so every line is written
            ' at once. A failure shows a message box instead of raising.
            Dim thetext As New StreamWriter(logfile, True)
            thetext.WriteLine(My.Computer.Clock.LocalTime & " - " & text)
            thetext.Close()
        Catch ex As Exception
            MessageBox.Show("Error writing to logfile. " & "Message = " & ex.Message, "ArchiverFS - Permission Reset")
        End Try
    End Sub

    Private Sub close_log()
        ' Only the path is cleared; nothing stays open, because write_log closes its writer each
        ' time.
        logfile = ""
    End Sub

    ''' <summary>
    ''' Sets controls directly, so it must run on the UI thread.
    ''' </summary>
    Public Sub UpdateScreen(ByVal Action As String, ByVal CurrentItem As String, ByVal ItemsFound As Integer, ByVal ItemsProcessed As Integer)
        lbl_action.Text = Action
        lbl_CurrentItem.Text = CurrentItem
        lbl_FoundCount.Text = ItemsFound.ToString
        lbl_ProcessedCount.Text = ItemsProcessed.ToString
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        'Sweep Through results and write to log
        If Not WorkObj Is Nothing Then
            lbl_action.Text = WorkObj.CurrentAction
            lbl_CurrentItem.Text = WorkObj.CurrentItem
            ' The integer counts are converted to text implicitly.
            lbl_FoundCount.Text = WorkObj.EntriesFound
            lbl_ProcessedCount.Text = WorkObj.EntriesProcessed
            If WorkObj.RunComplete = True Then
                Timer1.Stop()
                btn_stop.Enabled = False
                btn_start.Enabled = True
                ' Successes are written in a first pass and failures in a second. An item counts
                ' as set if either the ACL or the ownership change succeeded.
                For Each item As ResetObj In WorkObj.ResetObjList
                    If item.ACL_ChangedOk.Equals(True) Or item.Ownership_ChangedOk.Equals(True) Then
                        write_log("Permissions set on :" & item.Path)
                    End If
                Next
                For Each item As ResetObj In WorkObj.ResetObjList
                    If item.ACL_ChangedOk.Equals(False) And item.Ownership_ChangedOk.Equals(False) Then
                        write_log("Permissions not set on :" & item.Path & " - " & item.ErrorMsg)
                    End If
                Next
                close_log()
                ' Clearing WorkObj makes later ticks do nothing and lets Stop and Close take their
                ' Nothing branch.
                Me.WorkObj = Nothing
            End If
        End If

    End Sub

    Private Sub btn_stop_Click(sender As Object, e As EventArgs) Handles btn_stop.Click
        If WorkObj Is Nothing Then
            btn_stop.Enabled = False
            btn_start.Enabled = True
            Exit Sub
        Else
            If WorkObj.RunComplete.Equals(True) Then
                btn_stop.Enabled = False
                btn_start.Enabled = True
            Else
                ' This only requests a stop; the buttons are restored by the tick once RunComplete
                ' becomes true.
                Me.WorkObj.Run = False
                MessageBox.Show("The running process has been sent a stop command and should end shortly.", "Stop command issued")
            End If
        End If
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        If WorkObj Is Nothing Then
            Me.Close()
        Else
            ' Closing is allowed only when no worker exists or its run has finished.
            If WorkObj.RunComplete.Equals(True) Then
                Me.Close()
            Else
                MessageBox.Show("Please either wait for the current run to complete, or stop it first.", "Run in progress")
            End If
        End If
    End Sub
End Class
