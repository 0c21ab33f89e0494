' Startup form that picks a resource set by the exact current culture name and reads a reporting
' connection string and a retention count from the local-machine registry, falling back to
' built-in defaults. It passes that connection string to DoUpdate, runs it, then fills the files
' table and shows a notice when the table is empty. Loading stays True for the whole load so the
' spinner's change event does not write back the value it was just given.
Imports Microsoft.Win32
Imports System.Resources
Imports System.Globalization
Imports System.Reflection


Public Class MainForm
    Public REPORTDBCONSTRING As String = ""
    Dim resmgr As ResourceManager
    Public Loading As Boolean = True

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Comparisons are exact and case-sensitive, so any culture name not listed, such as
        ' "en-US", gets the en-GB set.
        Dim currentculture As String = System.Globalization.CultureInfo.CurrentCulture.ToString
        If currentculture.Equals("zh-CHT") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hant", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf currentculture.Equals("zh-CHS") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hans", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf currentculture.Equals("zh-TW") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hant", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf currentculture.Equals("zh-ST") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hant", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf currentculture.Equals("zh-MO") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hant", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf currentculture.Equals("zh-HK") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hant", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf currentculture.Equals("zh-CN") Then
            resmgr = New ResourceManager("MineTia.Resource_zh-Hans", _
                    System.Reflection.Assembly.GetExecutingAssembly())
        Else
            resmgr = New ResourceManager("MineTia.Resource_en-GB", _
                System.Reflection.Assembly.GetExecutingAssembly())
        End If

        ' GetValue returns the default when the value is missing but Nothing when the key itself
        ' is absent, and If() turns that Nothing into the same default.
        REPORTDBCONSTRING = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "REPORTDBCONSTRING", "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3REPORTING;Integrated Security=True"), "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3REPORTING;Integrated Security=True")
        ' Integer.Parse throws on a non-integer stored value. Setting Value here raises
        ' ValueChanged while Loading is still True, so nothing is written back.
        NumericUpDown1.Value = Integer.Parse(If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "REPORTINGINFORETAIN", "30"), "30"))
        ' The updater runs with the connection string before the table adapter uses it for the
        ' fill below.
        Dim updater As New DoUpdate With {.Openedby = Me, .dbconstring = REPORTDBCONSTRING}
        updater.Go()
        Me._FILESTableAdapter.Connection.ConnectionString = REPORTDBCONSTRING
        Me._FILESTableAdapter.Fill(Me.AmdBv3ReportingDataSet._FILES)
        If Me.AmdBv3ReportingDataSet._FILES.Rows.Count.Equals(0) Then
            MessageBox.Show(resmgr.GetString("String1"), resmgr.GetString("String2"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' From here on, spinner changes are persisted.
        Loading = False
    End Sub

    ''' <summary>
    ''' Each click builds a fresh report and assigns it to the default Form1 instance, so repeated
    ''' clicks replace the source in the same viewer.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim OrderUsageReport As New CrystalReport1
        Form1.CrystalReportViewer1.ReportSource = OrderUsageReport
        Form1.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim AuditReport As New CrystalReport2
        Form1.CrystalReportViewer1.ReportSource = AuditReport
        Form1.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim PropertyStatusReport As New CrystalReport3
        Form1.CrystalReportViewer1.ReportSource = PropertyStatusReport
        Form1.Show()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If Not Loading Then
            ' Stored as a string under the same key and value name that the load parses on the
            ' next start.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "REPORTINGINFORETAIN", NumericUpDown1.Value.ToString)
        End If

    End Sub
End Class
