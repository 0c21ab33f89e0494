''' <summary>
''' The typed data set of the reporting database: the _FILES, _JOBS and _ACTIONS tables as the table
''' adapters map them. Each _ID is the key and counts down from -1 until the database gives it.
''' </summary>
Public Class AMDBv3ReportingDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Each table is built with the data set and can never be replaced, so these are the same
    ''' instances that Tables holds.
    ''' </summary>
    Public ReadOnly Property _FILES As New _FILESDataTable
    Public ReadOnly Property _JOBS As New _JOBSDataTable
    Public ReadOnly Property _ACTIONS As New _ACTIONSDataTable

    Public Sub New()
        Me.Tables.Add(Me._FILES)
        Me.Tables.Add(Me._JOBS)
        Me.Tables.Add(Me._ACTIONS)
    End Sub

    ''' <summary>
    ''' Takes alternating name and type arguments, so the count must be even; the list must include
    ''' a column named "_ID", because the key setup below looks it up by name.
    ''' </summary>
    Private Shared Sub AddColumns(table As Global.System.Data.DataTable, ParamArray columns As Object())
        For i As Integer = 0 To columns.Length - 1 Step 2
            table.Columns.Add(CStr(columns(i)), CType(columns(i + 1), Global.System.Type))
        Next
        With table.Columns("_ID")
            .AutoIncrement = True
            ' Added rows get -1, then -2, -3 and so on; a row filled with an explicit _ID keeps
            ' that value.
            .AutoIncrementSeed = -1
            .AutoIncrementStep = -1
        End With
        ' As the key, _ID becomes unique and non-null, so Rows.Find takes an _ID, and a second row
        ' with the same _ID throws ConstraintException.
        table.PrimaryKey = New Global.System.Data.DataColumn() {table.Columns("_ID")}
    End Sub

    Public Class _FILESDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("_FILES")
            AddColumns(Me, "_ID", GetType(Long), "_FILENAME", GetType(String), "_PATH", GetType(String), "_TYPE", GetType(String))
        End Sub
    End Class

    Public Class _JOBSDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("_JOBS")
            AddColumns(Me, "_ID", GetType(Long), "_NAME", GetType(String), "_LASTIMPORT", GetType(Date), "_EXISTS", GetType(Boolean))
        End Sub
    End Class

    Public Class _ACTIONSDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("_ACTIONS")
            AddColumns(Me, "_ID", GetType(Long), "_ACTIONID", GetType(Long), "_FILEID", GetType(Long), "_DATE", GetType(Date))
        End Sub
    End Class

End Class
