' Runs a database install on a background thread while the form shows its progress, then closes
' itself. On load it picks localized resources by culture name and starts the install. A timer
' copies the install object's status and progress into the label and bar, and closes the form once
' the object stops running. If setup fails, an error box is shown and the exception message is
' written to a log in the install folder.
Imports System.Threading
Public Class Form1
    
    Public installobj As New dbInstall
    Public closeme As Boolean = False

    ''' <summary>
    ''' The default folder covers two cases: a missing value under an existing key, and a missing
    ''' key, where GetValue returns Nothing and If falls back.
    ''' </summary>
    Public instloc As String = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "C:\Program Files\Archiver.FS"), "C:\Program Files\Archiver.FS")

    Public dbconstring As String = "Data Source=.\SQLEXPRESS;Database=Master;Integrated Security=True;User Instance=False"
    Public reportdbconstring As String = "Data Source=.\SQLEXPRESS;Database=Master;Integrated Security=True;User Instance=False"

    Dim resmgr As System.Resources.ResourceManager

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cultureinfo As String = System.Globalization.CultureInfo.CurrentCulture.ToString

        ' These are exact name matches, so any culture not listed, such as "zh-SG", gets the en-GB
        ' resources.
        If cultureinfo.Equals("zh-CHT") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultureinfo.Equals("zh-CHS") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultureinfo.Equals("zh-TW") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultureinfo.Equals("zh-ST") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultureinfo.Equals("zh-MO") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultureinfo.Equals("zh-HK") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultureinfo.Equals("zh-CN") = True Then
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly())
        Else
            resmgr = New System.Resources.ResourceManager("DBInstall.Resource_en-GB", System.Reflection.Assembly.GetExecutingAssembly())
        End If

        ' The install is started only after resmgr is set, because the error path in Do_Install
        ' reads its messages from it.
        Do_Install()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        lbl_status.Text = installobj.status
        ProgressBar1.Value = installobj.Progress
        ' The form closes on the first tick that finds running False.
        If installobj.running = False Then
            Me.Close()
        End If

    End Sub

    Private Sub Do_Install()

        Try
            ' An old log is removed so that any log left afterward comes from this run; failures
            ' here are ignored so the install still proceeds.
            If My.Computer.FileSystem.FileExists(instloc & "\SQLError.log") Then

                My.Computer.FileSystem.DeleteFile(instloc & "\SQLError.log")
            End If
        Catch ex As Exception

        End Try

        Try
            ' These values are set before the thread starts, so startinstall reads them already
            ' filled in.
            installobj.DBCONSTRING = dbconstring
            installobj.REPORTDBCONSTRING = reportdbconstring

            installobj.instloc = instloc

            Dim installproc As New Threading.Thread(AddressOf installobj.startinstall)
            installproc.Start()

            Timer1.Enabled = True
            Timer1.Start()
        Catch ex As Exception
            MessageBox.Show(resmgr.GetString("String1"), resmgr.GetString("String2"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim errorlog As New System.IO.StreamWriter(instloc & "\SQLError.log")
            errorlog.WriteLine(ex.Message)
            errorlog.Close()
            Me.Close()
        End Try


    End Sub
End Class
