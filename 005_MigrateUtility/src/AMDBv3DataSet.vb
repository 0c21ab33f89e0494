''' <summary>
''' The typed data set of the job database: JOBS_SCHEDULED and JOBS_RUNNING as the table adapters
''' map them, each keyed on Job_Name so that Rows.Find takes a job name.
''' </summary>
Public Class AMDBv3DataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Both tables are built with the data set and are the same instances that Tables holds.
    ''' </summary>
    Public ReadOnly Property JOBS_SCHEDULED As New JOBS_SCHEDULEDDataTable
    Public ReadOnly Property JOBS_RUNNING As New JOBS_RUNNINGDataTable

    Public Sub New()
        Me.Tables.Add(Me.JOBS_SCHEDULED)
        Me.Tables.Add(Me.JOBS_RUNNING)
    End Sub

    ''' <summary>
    ''' Adds the columns given as name and type pairs; the first one is the key.
    ''' </summary>
    Private Shared Sub AddColumns(table As Global.System.Data.DataTable, ParamArray columns As Object())
        ' Reads the arguments two at a time: columns(0) and columns(1) make the first column,
        ' columns(2) and columns(3) the second, and so on in the order given.
        For i As Integer = 0 To columns.Length - 1 Step 2
            table.Columns.Add(CStr(columns(i)), CType(columns(i + 1), Global.System.Type))
        Next
        ' Setting the key makes that column unique and non-null, so Rows.Find returns the row for
        ' a name or Nothing, and adding a second row with the same name throws
        ' ConstraintException.
        table.PrimaryKey = New Global.System.Data.DataColumn() {table.Columns(0)}
    End Sub

    Public Class JOBS_SCHEDULEDDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("JOBS_SCHEDULED")
            ' Job_Name is listed first, so it becomes the key; sources, destinations and weekly
            ' days are each a single string, and the size limits are Long.
            AddColumns(Me, "Job_Name", GetType(String), "Job_Sources", GetType(String), "Job_Destinations", GetType(String),
                "Job_ArchiveLocation", GetType(String), "Control_ArchiveDays", GetType(Integer), "Control_ArchiveMonths", GetType(Integer),
                "Control_ArchiveYears", GetType(Integer), "Control_UseModified", GetType(Boolean), "Control_MigrateType", GetType(Integer),
                "Control_DeleteEmpty", GetType(Boolean), "Control_Utilization", GetType(Integer), "Control_Archivetext", GetType(String),
                "Control_Schedule_Type", GetType(Integer), "Control_Schedule_Time", GetType(Date), "Control_Schedule_Weekly_Days", GetType(String),
                "Control_Schedule_Once_Date", GetType(Date), "Control_Schedule_Monthly_DayInst", GetType(Integer), "Control_Schedule_Monthly_Day", GetType(Integer),
                "Control_RunNow", GetType(Boolean), "Control_Notify_Addresses", GetType(String), "Control_Job_Type", GetType(Integer),
                "Control_TestRun", GetType(Boolean), "Control_ArchiveNoExten", GetType(Boolean), "Stats_LastRunResult", GetType(Integer),
                "Control_ArchiveAllFiles", GetType(Boolean), "Control_MaxSize", GetType(Long), "Control_MinSize", GetType(Long),
                "Control_Exclusions", GetType(String), "Control_BESecurity", GetType(Boolean), "Control_FolderArchiveFlag", GetType(Boolean),
                "Control_FolderArchiveFlagText", GetType(String), "Control_MinimumFolderDepth", GetType(Integer), "Control_MaximumFolderDepth", GetType(Integer),
                "Control_LogLevel", GetType(Integer), "Control_ReportingEnabled", GetType(Boolean), "Control_ReportingID", GetType(Integer),
                "Control_UseGlobalExtensionsList", GetType(Boolean))
        End Sub
    End Class

    ''' <summary>
    ''' Keyed on the same Job_Name as JOBS_SCHEDULED, but no DataRelation is declared here, so rows
    ''' of the two tables match only by equal name values.
    ''' </summary>
    Public Class JOBS_RUNNINGDataTable
        Inherits Global.System.Data.DataTable
        Public Sub New()
            MyBase.New("JOBS_RUNNING")
            ' The counters and byte totals are Long, so totals above Int32.MaxValue (2147483647)
            ' still fit.
            AddColumns(Me, "Job_Name", GetType(String), "Control_ArchiveDate", GetType(Date), "Control_ShouldRun", GetType(Boolean),
                "Control_IsRunning", GetType(Boolean), "Stats_StartTime", GetType(Date), "Stats_Status", GetType(String),
                "Stats_CurrentItem", GetType(String), "Stats_ErrorCount", GetType(Long), "Stats_FileCountChecked", GetType(Long),
                "Stats_FileCountMigrated", GetType(Long), "Stats_FileSizeChecked", GetType(Long), "Stats_FileSizeMigrated", GetType(Long))
        End Sub
    End Class

End Class
