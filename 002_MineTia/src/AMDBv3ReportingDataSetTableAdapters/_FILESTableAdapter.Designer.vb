Namespace AMDBv3ReportingDataSetTableAdapters

    '''<summary>
    '''Represents the connection and command used to read the _FILES table.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true)>  _
    Public Class _FILESTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _adapter As Global.System.Data.SqlClient.SqlDataAdapter

        Private _connection As Global.System.Data.SqlClient.SqlConnection

        Private _clearBeforeFill As Boolean

        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property

        Friend ReadOnly Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "_FILES"
            tableMapping.ColumnMappings.Add("_ID", "_ID")
            tableMapping.ColumnMappings.Add("_FILENAME", "_FILENAME")
            tableMapping.ColumnMappings.Add("_PATH", "_PATH")
            tableMapping.ColumnMappings.Add("_TYPE", "_TYPE")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.SelectCommand = New Global.System.Data.SqlClient.SqlCommand("SELECT [_ID], [_FILENAME], [_PATH], [_TYPE] FROM dbo.[_FILES]", Me.Connection)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = My.MySettings.Default.AMDBv3ReportingConnectionString
        End Sub

        Public Overloads Overridable Function Fill(ByVal dataTable As AMDBv3ReportingDataSet._FILESDataTable) As Integer
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Return Me.Adapter.Fill(dataTable)
        End Function
    End Class

End Namespace
