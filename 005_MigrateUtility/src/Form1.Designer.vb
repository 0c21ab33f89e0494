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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_status = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_currentitem = New System.Windows.Forms.Label()
        Me.btn_return = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.AMDBv3DataSet = New MigrateUtility.AMDBv3DataSet()
        Me.JOBSSCHEDULEDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.JOBS_SCHEDULEDTableAdapter = New MigrateUtility.AMDBv3DataSetTableAdapters.JOBS_SCHEDULEDTableAdapter()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.AMDBv3DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JOBSSCHEDULEDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lbl_status
        '
        resources.ApplyResources(Me.lbl_status, "lbl_status")
        Me.lbl_status.Name = "lbl_status"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lbl_currentitem
        '
        resources.ApplyResources(Me.lbl_currentitem, "lbl_currentitem")
        Me.lbl_currentitem.AutoEllipsis = True
        Me.lbl_currentitem.Name = "lbl_currentitem"
        '
        'btn_return
        '
        resources.ApplyResources(Me.btn_return, "btn_return")
        Me.btn_return.Name = "btn_return"
        Me.btn_return.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        resources.ApplyResources(Me.btn_close, "btn_close")
        Me.btn_close.Name = "btn_close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'AMDBv3DataSet
        '
        Me.AMDBv3DataSet.DataSetName = "AMDBv3DataSet"
        Me.AMDBv3DataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'JOBSSCHEDULEDBindingSource
        '
        Me.JOBSSCHEDULEDBindingSource.DataMember = "JOBS_SCHEDULED"
        Me.JOBSSCHEDULEDBindingSource.DataSource = Me.AMDBv3DataSet
        '
        'JOBS_SCHEDULEDTableAdapter
        '
        Me.JOBS_SCHEDULEDTableAdapter.ClearBeforeFill = True
        '
        'ListBox1
        '
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.MultiColumn = True
        Me.ListBox1.Name = "ListBox1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'btn_browse
        '
        resources.ApplyResources(Me.btn_browse, "btn_browse")
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'NumericUpDown1
        '
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btn_browse)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_return)
        Me.Controls.Add(Me.lbl_currentitem)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        CType(Me.AMDBv3DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JOBSSCHEDULEDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_currentitem As System.Windows.Forms.Label
    Friend WithEvents btn_return As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents AMDBv3DataSet As MigrateUtility.AMDBv3DataSet
    Friend WithEvents JOBSSCHEDULEDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents JOBS_SCHEDULEDTableAdapter As MigrateUtility.AMDBv3DataSetTableAdapters.JOBS_SCHEDULEDTableAdapter
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
