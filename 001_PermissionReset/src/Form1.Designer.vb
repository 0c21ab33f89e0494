<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtbx_logfile = New System.Windows.Forms.TextBox()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChkBx_Ownership = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtbx_user = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtbx_domain = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbl_ProcessedCount = New System.Windows.Forms.Label()
        Me.lbl_FoundCount = New System.Windows.Forms.Label()
        Me.lbl_action = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_CurrentItem = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_start = New System.Windows.Forms.Button()
        Me.btn_stop = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtbx_logfile)
        Me.GroupBox1.Controls.Add(Me.btn_browse)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 419)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(668, 127)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Log File"
        '
        'txtbx_logfile
        '
        Me.txtbx_logfile.Location = New System.Drawing.Point(187, 53)
        Me.txtbx_logfile.Name = "txtbx_logfile"
        Me.txtbx_logfile.Size = New System.Drawing.Size(443, 26)
        Me.txtbx_logfile.TabIndex = 4
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(28, 48)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(138, 37)
        Me.btn_browse.TabIndex = 3
        Me.btn_browse.Text = "Browse"
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(668, 164)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 120)
        Me.Label5.MaximumSize = New System.Drawing.Size(620, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(430, 20)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "This utility will run using the credentials of the logged in user."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 45)
        Me.Label1.MaximumSize = New System.Drawing.Size(620, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(606, 60)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChkBx_Ownership)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtbx_user)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtbx_domain)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 182)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(668, 231)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Account"
        '
        'ChkBx_Ownership
        '
        Me.ChkBx_Ownership.AutoSize = True
        Me.ChkBx_Ownership.Location = New System.Drawing.Point(109, 173)
        Me.ChkBx_Ownership.Name = "ChkBx_Ownership"
        Me.ChkBx_Ownership.Size = New System.Drawing.Size(363, 24)
        Me.ChkBx_Ownership.TabIndex = 6
        Me.ChkBx_Ownership.Text = "Take ownership and re-try if initial attempt fails."
        Me.ChkBx_Ownership.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(299, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 20)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "User Name:"
        '
        'txtbx_user
        '
        Me.txtbx_user.Location = New System.Drawing.Point(398, 113)
        Me.txtbx_user.Name = "txtbx_user"
        Me.txtbx_user.Size = New System.Drawing.Size(165, 26)
        Me.txtbx_user.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Domain:"
        '
        'txtbx_domain
        '
        Me.txtbx_domain.Location = New System.Drawing.Point(109, 113)
        Me.txtbx_domain.Name = "txtbx_domain"
        Me.txtbx_domain.Size = New System.Drawing.Size(165, 26)
        Me.txtbx_domain.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 41)
        Me.Label2.MaximumSize = New System.Drawing.Size(620, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(605, 40)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Specify the user account that you want to add the to ACL's below, this should be " &
    "the account that you are using for the ArchiverFS service."
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbl_ProcessedCount)
        Me.GroupBox4.Controls.Add(Me.lbl_FoundCount)
        Me.GroupBox4.Controls.Add(Me.lbl_action)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.lbl_CurrentItem)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 552)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(668, 239)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Progress"
        '
        'lbl_ProcessedCount
        '
        Me.lbl_ProcessedCount.AutoSize = True
        Me.lbl_ProcessedCount.Location = New System.Drawing.Point(577, 45)
        Me.lbl_ProcessedCount.Name = "lbl_ProcessedCount"
        Me.lbl_ProcessedCount.Size = New System.Drawing.Size(18, 20)
        Me.lbl_ProcessedCount.TabIndex = 7
        Me.lbl_ProcessedCount.Text = "0"
        '
        'lbl_FoundCount
        '
        Me.lbl_FoundCount.AutoSize = True
        Me.lbl_FoundCount.Location = New System.Drawing.Point(334, 45)
        Me.lbl_FoundCount.Name = "lbl_FoundCount"
        Me.lbl_FoundCount.Size = New System.Drawing.Size(18, 20)
        Me.lbl_FoundCount.TabIndex = 6
        Me.lbl_FoundCount.Text = "0"
        '
        'lbl_action
        '
        Me.lbl_action.AutoSize = True
        Me.lbl_action.Location = New System.Drawing.Point(82, 45)
        Me.lbl_action.Name = "lbl_action"
        Me.lbl_action.Size = New System.Drawing.Size(47, 20)
        Me.lbl_action.TabIndex = 5
        Me.lbl_action.Text = "None"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(439, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(122, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Items Changed:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(225, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 20)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Items Found:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Action:"
        '
        'lbl_CurrentItem
        '
        Me.lbl_CurrentItem.AutoSize = True
        Me.lbl_CurrentItem.Location = New System.Drawing.Point(132, 113)
        Me.lbl_CurrentItem.MaximumSize = New System.Drawing.Size(400, 0)
        Me.lbl_CurrentItem.Name = "lbl_CurrentItem"
        Me.lbl_CurrentItem.Size = New System.Drawing.Size(47, 20)
        Me.lbl_CurrentItem.TabIndex = 1
        Me.lbl_CurrentItem.Text = "None"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Current Item:"
        '
        'btn_start
        '
        Me.btn_start.Location = New System.Drawing.Point(22, 807)
        Me.btn_start.Name = "btn_start"
        Me.btn_start.Size = New System.Drawing.Size(138, 37)
        Me.btn_start.TabIndex = 2
        Me.btn_start.Text = "Start"
        Me.btn_start.UseVisualStyleBackColor = True
        '
        'btn_stop
        '
        Me.btn_stop.Enabled = False
        Me.btn_stop.Location = New System.Drawing.Point(166, 807)
        Me.btn_stop.Name = "btn_stop"
        Me.btn_stop.Size = New System.Drawing.Size(138, 37)
        Me.btn_stop.TabIndex = 4
        Me.btn_stop.Text = "Stop"
        Me.btn_stop.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(542, 807)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(138, 37)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 856)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_stop)
        Me.Controls.Add(Me.btn_start)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ArchiverFS - Permission Reset"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ChkBx_Ownership As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtbx_user As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtbx_domain As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lbl_CurrentItem As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents btn_start As Button
    Friend WithEvents btn_stop As Button
    Friend WithEvents btn_close As Button
    Friend WithEvents txtbx_logfile As TextBox
    Friend WithEvents btn_browse As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents lbl_ProcessedCount As Label
    Friend WithEvents lbl_FoundCount As Label
    Friend WithEvents lbl_action As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Timer1 As Timer
End Class
