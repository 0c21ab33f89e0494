Imports System.Threading

''' <summary>
''' Lists the scheduled archive jobs and starts returning one job's archived files to their live
''' folders on a background thread.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Shared by the UI and the worker thread; Timer1_Tick reads status and currentitem from it
    ''' once a second.
    ''' </summary>
    Public returnobj As New ReturnClass
    ''' <summary>
    ''' Filled once in Form1_Load and keyed on Job_Name there, so btn_return_Click can look up the
    ''' listed job by its name.
    ''' </summary>
    Private jobs As New DataTable

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Const DefaultDBConString As String = "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3;Integrated Security=True"
        ' GetValue gives Nothing when the registry key is missing and the default when only the
        ' value is missing; the outer If falls back to the default in the first case.
        Dim DBConString As String = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "DBCONSTRING", DefaultDBConString), DefaultDBConString)
        Dim adapter As New SqlClient.SqlDataAdapter("SELECT * FROM JOBS_SCHEDULED", DBConString)
        adapter.Fill(jobs)
        jobs.PrimaryKey = New DataColumn() {jobs.Columns("Job_Name")}

        For Each row As DataRow In jobs.Rows
            ' Equals compares the boxed cell with an Integer 0, so only an Int32 zero lists the
            ' job; a DBNull, or a zero of another numeric type, does not.
            If row.Item("Control_Job_Type").Equals(0) Then
                ListBox1.Items.Add(row.Item("Job_Name"))
            End If
        Next

        If ListBox1.Items.Count > 0 Then
            ListBox1.SelectedIndex = 0
        End If

        Timer1.Start()
    End Sub

    Private Sub btn_browse_Click(sender As Object, e As EventArgs) Handles btn_browse.Click
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        lbl_status.Text = returnobj.status
        lbl_currentitem.Text = returnobj.currentitem

        ' Any status except exactly "Running" unlocks the controls, and that includes Nothing,
        ' which VB compares as an empty string.
        Dim idle As Boolean = Not returnobj.status = "Running"
        btn_browse.Enabled = idle
        btn_close.Enabled = idle
        btn_return.Enabled = idle
        ListBox1.Enabled = idle
        CheckBox1.Enabled = idle
    End Sub

    Private Sub btn_return_Click(sender As Object, e As EventArgs) Handles btn_return.Click
        If ListBox1.SelectedItem Is Nothing OrElse returnobj.status = "Running" Then
            Exit Sub
        End If

        Dim selectedJob As DataRow = jobs.Rows.Find(ListBox1.SelectedItem)
        returnobj.jobname = ListBox1.SelectedItem
        ' Split keeps empty entries, so "D:\A;;D:\B" gives three folders with an empty middle one,
        ' and an empty or null cell gives one empty string.
        returnobj.archivefolders = selectedJob.Item("Job_Destinations").ToString.Split(";"c)
        returnobj.livefolders = selectedJob.Item("Job_Sources").ToString.Split(";"c)
        returnobj.migratetype = selectedJob.Item("Control_MigrateType")
        returnobj.archivetext = selectedJob.Item("Control_Archivetext").ToString
        ' An empty folder box returns everything.
        returnobj.filterfolder = TextBox1.Text
        returnobj.ReturnIfLinkExists = CheckBox1.Checked
        returnobj.openedby = Me

        ' A new Thread runs in the foreground, so the process lives until startjob returns; every
        ' job setting must already be on returnobj before Start, as done above.
        Dim returnThread As New Thread(AddressOf returnobj.startjob)
        returnThread.Start()
        btn_return.Enabled = False
        btn_close.Enabled = False
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

End Class
