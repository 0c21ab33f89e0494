' Lets the user pick a scheduled archive job and a new archive root, then runs a migration for
' that job on a worker thread. Form load picks a resource set from the current culture, fills
' JOBS_SCHEDULED from the database named by a registry connection string, and lists the names of
' jobs whose Control_Job_Type is 0. The return button copies the selected row's fields into
' migrateobj and starts its startjob on a new thread. A timer then polls migrateobj's status and
' currentitem to update the labels, and it locks the controls while the status reads "Running".
Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports System.ServiceProcess
Imports System.Threading
Imports MigrateUtility.AMDBv3DataSetTableAdapters

Public Class Form1


    ''' <summary>
    ''' One instance shared by the UI thread and the worker thread; its status string is the only
    ''' thing the form reads to know whether a job is in progress.
    ''' </summary>
    Public migrateobj As New MigrateClass
    ''' <summary>
    ''' Assigned once in Form1_Load; every message box text and caption is looked up through it.
    ''' </summary>
    Private resmgr As ResourceManager

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Const DefaultDBConString As String = "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3;Integrated Security=True"
        Dim CurrentCulture As String = CultureInfo.CurrentCulture.ToString

        ' Exact comparison of the culture name: "zh-TW", "zh-HK" and "zh-MO" pick zh-Hant, "zh-CN"
        ' picks zh-Hans, and any other name, including a neutral "zh", falls through to en-GB.
        If CurrentCulture.Equals("zh-CHT") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hant", Assembly.GetExecutingAssembly)
        ElseIf CurrentCulture.Equals("zh-CHS") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hans", Assembly.GetExecutingAssembly)
        ElseIf CurrentCulture.Equals("zh-TW") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hant", Assembly.GetExecutingAssembly)
        ElseIf CurrentCulture.Equals("zh-ST") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hant", Assembly.GetExecutingAssembly)
        ElseIf CurrentCulture.Equals("zh-MO") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hant", Assembly.GetExecutingAssembly)
        ElseIf CurrentCulture.Equals("zh-HK") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hant", Assembly.GetExecutingAssembly)
        ElseIf CurrentCulture.Equals("zh-CN") Then
            resmgr = New ResourceManager("MigrateUtility.Resource_zh-Hans", Assembly.GetExecutingAssembly)
        Else
            resmgr = New ResourceManager("MigrateUtility.Resource_en-GB", Assembly.GetExecutingAssembly)
        End If

        Control.CheckForIllegalCrossThreadCalls = False
        ' GetValue returns the default when the value is missing but Nothing when the key itself
        ' is absent; the If(...) coalesce covers that case, so the adapter always gets a non-null
        ' string.
        Dim DBConString As String = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "DBCONSTRING", DefaultDBConString), DefaultDBConString)
        JOBS_SCHEDULEDTableAdapter.Connection.ConnectionString = DBConString
        JOBS_SCHEDULEDTableAdapter.Fill(AMDBv3DataSet.JOBS_SCHEDULED)

        For Each row As DataRow In AMDBv3DataSet.JOBS_SCHEDULED.Rows

            ' Item returns Object, so Equals compares boxed values, type included: it is true only
            ' for an Integer 0, and a DBNull or a 0 of another numeric type is skipped.
            If row.Item("Control_Job_Type").Equals(0) Then

                ListBox1.Items.Add(row.Item("Job_Name"))

            End If

        Next

        ' Setting the index raises SelectedIndexChanged, which clears TextBox1.
        If ListBox1.Items.Count > 0 Then
            ListBox1.SelectedIndex = 0
        End If

        Timer1.Enabled = True
        Timer1.Start()


    End Sub

    Private Sub btn_browse_Click(sender As Object, e As EventArgs) Handles btn_browse.Click

        If ListBox1.SelectedItem IsNot Nothing Then
            ' The selected job name is passed to Find as the primary-key value; Find returns
            ' Nothing when no row has that key.
            Dim selectedJob As DataRow = AMDBv3DataSet.JOBS_SCHEDULED.Rows.Find(ListBox1.SelectedItem)
            If selectedJob IsNot Nothing Then
                ' The dialog opens at the job's current archive location until a new root has been
                ' chosen, and at the chosen root after that.
                If TextBox1.Text.Equals("") Then
                    FolderBrowserDialog1.SelectedPath = selectedJob.Item("Job_ArchiveLocation")
                Else
                    FolderBrowserDialog1.SelectedPath = TextBox1.Text
                End If

                If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
                    If FolderBrowserDialog1.SelectedPath IsNot Nothing Then
                        ' A path is accepted only if it exists and starts with "\\" (a UNC share).
                        ' For "D:\Archive", IndexOf returns -1 and the warning is shown. And
                        ' evaluates both operands.
                        If (IO.Directory.Exists(FolderBrowserDialog1.SelectedPath)) And (FolderBrowserDialog1.SelectedPath.IndexOf("\\").Equals(0)) Then
                            TextBox1.Text = FolderBrowserDialog1.SelectedPath
                        Else
                            MessageBox.Show(resmgr.GetString("String1"), resmgr.GetString("String2"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and reads fields that the worker thread writes.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        lbl_status.Text = migrateobj.status
        lbl_currentitem.Text = migrateobj.currentitem

        ' Only the exact string "Running" locks the controls. Any other status re-enables them,
        ' including the buttons that btn_return_Click disabled, if a tick comes before startjob
        ' sets that status.
        If migrateobj.status = "Running" Then
            btn_browse.Enabled = False
            btn_close.Enabled = False
            btn_return.Enabled = False
            ListBox1.Enabled = False
        Else
            btn_browse.Enabled = True
            btn_close.Enabled = True
            btn_return.Enabled = True
            ListBox1.Enabled = True
        End If

    End Sub

    Private Sub btn_return_Click(sender As Object, e As EventArgs) Handles btn_return.Click
        If Not TextBox1.Text.Equals("") Then

            ' Prevents starting a second job on the same migrateobj while one is running.
            If migrateobj.status = "Running" Then
                Exit Sub
            End If

            Dim AFSEngine As ServiceController = New ServiceController("ArchiverFSJobEngine")


            ' Any state other than Stopped aborts, including StartPending and StopPending.
            If Not AFSEngine.Status = ServiceControllerStatus.Stopped Then
                MessageBox.Show(resmgr.GetString("String3"), resmgr.GetString("String4"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else

                If Not My.Computer.FileSystem.DirectoryExists(TextBox1.Text) Then
                    MessageBox.Show(resmgr.GetString("String5"), resmgr.GetString("String6"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' The target counts as non-empty if it holds files or, failing that,
                    ' subdirectories. A non-empty target needs a Yes from the user before the job
                    ' starts.
                    Dim files As ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(TextBox1.Text)
                    If files.Count = 0 Then
                        files = My.Computer.FileSystem.GetDirectories(TextBox1.Text)
                    End If
                    If files.Count > 0 Then
                        If MessageBox.Show(resmgr.GetString("String7"), resmgr.GetString("String8"), MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
                            Dim selectedJob As DataRow = AMDBv3DataSet.JOBS_SCHEDULED.Rows.Find(ListBox1.SelectedItem)
                            If selectedJob IsNot Nothing Then
                                ' Both columns are semicolon-separated lists: "A;B" gives two
                                ' entries, while an empty value or a trailing semicolon gives an
                                ' empty entry.
                                migrateobj.archivefolders = selectedJob.Item("Job_Destinations").ToString.Split(";"c)

                                migrateobj.livefolders = selectedJob.Item("Job_Sources").ToString.Split(";"c)

                                migrateobj.newarchiveroot = TextBox1.Text

                                migrateobj.oldarchiveroot = selectedJob.Item("Job_ArchiveLocation")

                                migrateobj.migratetype = selectedJob.Item("Control_Job_Type")

                                migrateobj.archivetext = selectedJob.Item("Control_Archivetext")

                                ' This second assignment overwrites the Control_Job_Type value
                                ' above, so startjob sees Control_MigrateType.
                                migrateobj.migratetype = selectedJob.Item("Control_MigrateType")

                                migrateobj.jobname = ListBox1.SelectedItem

                                migrateobj.maxerrors = Convert.ToInt32(NumericUpDown1.Value)

                                ' Gives the worker a reference back to this form.
                                migrateobj.openedby = Me

                                ' The thread keeps the default IsBackground of False, so the
                                ' process stays alive until startjob returns, even after the form
                                ' closes.
                                Dim migrateThread As New Thread(AddressOf migrateobj.startjob) With {
                                    .Priority = ThreadPriority.BelowNormal
                                }
                                migrateThread.Start()

                                ' Disabled at once rather than waiting for the next timer tick.
                                btn_close.Enabled = False
                                btn_return.Enabled = False
                            End If
                        End If
                    Else
                        ' An empty target starts the same setup with no confirmation prompt.
                        Dim selectedJob As DataRow = AMDBv3DataSet.JOBS_SCHEDULED.Rows.Find(ListBox1.SelectedItem)
                        If selectedJob IsNot Nothing Then
                            migrateobj.archivefolders = selectedJob.Item("Job_Destinations").ToString.Split(";"c)

                            migrateobj.livefolders = selectedJob.Item("Job_Sources").ToString.Split(";"c)

                            migrateobj.newarchiveroot = TextBox1.Text

                            migrateobj.oldarchiveroot = selectedJob.Item("Job_ArchiveLocation")

                            migrateobj.migratetype = selectedJob.Item("Control_Job_Type")

                            migrateobj.archivetext = selectedJob.Item("Control_Archivetext")

                            migrateobj.migratetype = selectedJob.Item("Control_MigrateType")

                            migrateobj.jobname = ListBox1.SelectedItem

                            migrateobj.maxerrors = Convert.ToInt32(NumericUpDown1.Value)

                            migrateobj.openedby = Me

                            Dim migrateThread As New Thread(AddressOf migrateobj.startjob) With {
                                .Priority = ThreadPriority.BelowNormal
                            }
                            migrateThread.Start()

                            btn_close.Enabled = False
                            btn_return.Enabled = False
                        End If
                    End If
                End If

            End If

        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

        ' A root chosen for one job is discarded when the selection changes. With the text empty,
        ' btn_return_Click does nothing until a new root is browsed.
        TextBox1.Text = ""

    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click

        ' Reachable only while the timer keeps this button enabled, which it does whenever the
        ' status is not "Running".
        Me.Close()

    End Sub


End Class
