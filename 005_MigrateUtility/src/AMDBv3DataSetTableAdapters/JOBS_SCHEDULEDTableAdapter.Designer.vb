Option Strict Off
Option Explicit On

Namespace AMDBv3DataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class JOBS_SCHEDULEDTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _transaction As Global.System.Data.SqlClient.SqlTransaction
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.SqlClient.SqlTransaction
            Get
                Return Me._transaction
            End Get
            Set
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "JOBS_SCHEDULED"
            tableMapping.ColumnMappings.Add("Job_Name", "Job_Name")
            tableMapping.ColumnMappings.Add("Job_Sources", "Job_Sources")
            tableMapping.ColumnMappings.Add("Job_Destinations", "Job_Destinations")
            tableMapping.ColumnMappings.Add("Job_ArchiveLocation", "Job_ArchiveLocation")
            tableMapping.ColumnMappings.Add("Control_ArchiveDays", "Control_ArchiveDays")
            tableMapping.ColumnMappings.Add("Control_ArchiveMonths", "Control_ArchiveMonths")
            tableMapping.ColumnMappings.Add("Control_ArchiveYears", "Control_ArchiveYears")
            tableMapping.ColumnMappings.Add("Control_UseModified", "Control_UseModified")
            tableMapping.ColumnMappings.Add("Control_MigrateType", "Control_MigrateType")
            tableMapping.ColumnMappings.Add("Control_DeleteEmpty", "Control_DeleteEmpty")
            tableMapping.ColumnMappings.Add("Control_Utilization", "Control_Utilization")
            tableMapping.ColumnMappings.Add("Control_Archivetext", "Control_Archivetext")
            tableMapping.ColumnMappings.Add("Control_Schedule_Type", "Control_Schedule_Type")
            tableMapping.ColumnMappings.Add("Control_Schedule_Time", "Control_Schedule_Time")
            tableMapping.ColumnMappings.Add("Control_Schedule_Weekly_Days", "Control_Schedule_Weekly_Days")
            tableMapping.ColumnMappings.Add("Control_Schedule_Once_Date", "Control_Schedule_Once_Date")
            tableMapping.ColumnMappings.Add("Control_Schedule_Monthly_DayInst", "Control_Schedule_Monthly_DayInst")
            tableMapping.ColumnMappings.Add("Control_Schedule_Monthly_Day", "Control_Schedule_Monthly_Day")
            tableMapping.ColumnMappings.Add("Control_RunNow", "Control_RunNow")
            tableMapping.ColumnMappings.Add("Control_Notify_Addresses", "Control_Notify_Addresses")
            tableMapping.ColumnMappings.Add("Control_Job_Type", "Control_Job_Type")
            tableMapping.ColumnMappings.Add("Control_TestRun", "Control_TestRun")
            tableMapping.ColumnMappings.Add("Control_ArchiveNoExten", "Control_ArchiveNoExten")
            tableMapping.ColumnMappings.Add("Stats_LastRunResult", "Stats_LastRunResult")
            tableMapping.ColumnMappings.Add("Control_ArchiveAllFiles", "Control_ArchiveAllFiles")
            tableMapping.ColumnMappings.Add("Control_MaxSize", "Control_MaxSize")
            tableMapping.ColumnMappings.Add("Control_MinSize", "Control_MinSize")
            tableMapping.ColumnMappings.Add("Control_Exclusions", "Control_Exclusions")
            tableMapping.ColumnMappings.Add("Control_BESecurity", "Control_BESecurity")
            tableMapping.ColumnMappings.Add("Control_FolderArchiveFlag", "Control_FolderArchiveFlag")
            tableMapping.ColumnMappings.Add("Control_FolderArchiveFlagText", "Control_FolderArchiveFlagText")
            tableMapping.ColumnMappings.Add("Control_MinimumFolderDepth", "Control_MinimumFolderDepth")
            tableMapping.ColumnMappings.Add("Control_MaximumFolderDepth", "Control_MaximumFolderDepth")
            tableMapping.ColumnMappings.Add("Control_LogLevel", "Control_LogLevel")
            tableMapping.ColumnMappings.Add("Control_ReportingEnabled", "Control_ReportingEnabled")
            tableMapping.ColumnMappings.Add("Control_ReportingID", "Control_ReportingID")
            tableMapping.ColumnMappings.Add("Control_UseGlobalExtensionsList", "Control_UseGlobalExtensionsList")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.SqlClient.SqlCommand()
            Me._adapter.DeleteCommand.Connection = Me.Connection
            Me._adapter.DeleteCommand.CommandText = "DELETE FROM [JOBS_SCHEDULED] WHERE (([Job_Name] = @Original_Job_Name))"
            Me._adapter.DeleteCommand.CommandType = Global.System.Data.CommandType.Text
            Me._adapter.DeleteCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Original_Job_Name", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Name", Global.System.Data.DataRowVersion.Original, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand = New Global.System.Data.SqlClient.SqlCommand()
            Me._adapter.InsertCommand.Connection = Me.Connection
            Me._adapter.InsertCommand.CommandText = "INSERT INTO [JOBS_SCHEDULED] ([Job_Name], [Job_Sources], [Job_Destinations], [Job" & _ 
                "_ArchiveLocation], [Control_ArchiveDays], [Control_ArchiveMonths], [Control_Arch" & _ 
                "iveYears], [Control_UseModified], [Control_MigrateType], [Control_DeleteEmpty], " & _ 
                "[Control_Utilization], [Control_Archivetext], [Control_Schedule_Type], [Control_" & _ 
                "Schedule_Time], [Control_Schedule_Weekly_Days], [Control_Schedule_Once_Date], [C" & _ 
                "ontrol_Schedule_Monthly_DayInst], [Control_Schedule_Monthly_Day], [Control_RunNo" & _ 
                "w], [Control_Notify_Addresses], [Control_Job_Type], [Control_TestRun], [Control_" & _ 
                "ArchiveNoExten], [Stats_LastRunResult], [Control_ArchiveAllFiles], [Control_MaxS" & _ 
                "ize], [Control_MinSize], [Control_Exclusions], [Control_BESecurity], [Control_Fo" & _ 
                "lderArchiveFlag], [Control_FolderArchiveFlagText], [Control_MinimumFolderDepth],"& _ 
                " [Control_MaximumFolderDepth], [Control_LogLevel], [Control_ReportingEnabled], [C" & _ 
                "ontrol_ReportingID], [Control_UseGlobalExtensionsList]) VALUES (@Job_Name, @Job_" & _ 
                "Sources, @Job_Destinations, @Job_ArchiveLocation, @Control_ArchiveDays, @Control" & _ 
                "_ArchiveMonths, @Control_ArchiveYears, @Control_UseModified, @Control_MigrateTyp" & _ 
                "e, @Control_DeleteEmpty, @Control_Utilization, @Control_Archivetext, @Control_Sc" & _ 
                "hedule_Type, @Control_Schedule_Time, @Control_Schedule_Weekly_Days, @Control_Sch" & _ 
                "edule_Once_Date, @Control_Schedule_Monthly_DayInst, @Control_Schedule_Monthly_Da" & _ 
                "y, @Control_RunNow, @Control_Notify_Addresses, @Control_Job_Type, @Control_TestR" & _ 
                "un, @Control_ArchiveNoExten, @Stats_LastRunResult, @Control_ArchiveAllFiles, @Co" & _ 
                "ntrol_MaxSize, @Control_MinSize, @Control_Exclusions, @Control_BESecurity, @Cont" & _ 
                "rol_FolderArchiveFlag, @Control_FolderArchiveFlagText, @Control_MinimumFolderDep" & _ 
                "th, @Control_MaximumFolderDepth, @Control_LogLevel, @Control_ReportingEnabled, @" & _ 
                "Control_ReportingID, @Control_UseGlobalExtensionsList);" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SELECT Job_Name, Job_Sources, Job_Destination" & _ 
                "s, Job_ArchiveLocation, Control_ArchiveDays, Control_ArchiveMonths, Control_Arch" & _ 
                "iveYears, Control_UseModified, Control_MigrateType, Control_DeleteEmpty, Control" & _ 
                "_Utilization, Control_Archivetext, Control_Schedule_Type, Control_Schedule_Time," & _ 
                " Control_Schedule_Weekly_Days, Control_Schedule_Once_Date, Control_Schedule_Month" & _ 
                "ly_DayInst, Control_Schedule_Monthly_Day, Control_RunNow, Control_Notify_Address" & _ 
                "es, Control_Job_Type, Control_TestRun, Control_ArchiveNoExten, Stats_LastRunResu" & _ 
                "lt, Control_ArchiveAllFiles, Control_MaxSize, Control_MinSize, Control_Exclusions" & _ 
                ", Control_BESecurity, Control_FolderArchiveFlag, Control_FolderArchiveFlagText, " & _ 
                "Control_MinimumFolderDepth, Control_MaximumFolderDepth, Control_LogLevel, Contro" & _ 
                "l_ReportingEnabled, Control_ReportingID, Control_UseGlobalExtensionsList FROM JO" & _ 
                "BS_SCHEDULED WHERE (Job_Name = @Job_Name)"
            Me._adapter.InsertCommand.CommandType = Global.System.Data.CommandType.Text
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_Name", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Name", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_Sources", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Sources", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_Destinations", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Destinations", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_ArchiveLocation", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_ArchiveLocation", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveDays", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveDays", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveMonths", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveMonths", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveYears", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveYears", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_UseModified", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_UseModified", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MigrateType", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MigrateType", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_DeleteEmpty", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_DeleteEmpty", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Utilization", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Utilization", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Archivetext", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Archivetext", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Type", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Type", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Time", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Time", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Weekly_Days", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Weekly_Days", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Once_Date", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Once_Date", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Monthly_DayInst", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Monthly_DayInst", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Monthly_Day", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Monthly_Day", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_RunNow", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_RunNow", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Notify_Addresses", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Notify_Addresses", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Job_Type", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Job_Type", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_TestRun", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_TestRun", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveNoExten", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveNoExten", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Stats_LastRunResult", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Stats_LastRunResult", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveAllFiles", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveAllFiles", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MaxSize", Global.System.Data.SqlDbType.BigInt, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MaxSize", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MinSize", Global.System.Data.SqlDbType.BigInt, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MinSize", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Exclusions", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Exclusions", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_BESecurity", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_BESecurity", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_FolderArchiveFlag", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_FolderArchiveFlag", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_FolderArchiveFlagText", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_FolderArchiveFlagText", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MinimumFolderDepth", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MinimumFolderDepth", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MaximumFolderDepth", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MaximumFolderDepth", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_LogLevel", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_LogLevel", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ReportingEnabled", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ReportingEnabled", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ReportingID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ReportingID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_UseGlobalExtensionsList", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_UseGlobalExtensionsList", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand = New Global.System.Data.SqlClient.SqlCommand()
            Me._adapter.UpdateCommand.Connection = Me.Connection
            Me._adapter.UpdateCommand.CommandText = "UPDATE [JOBS_SCHEDULED] SET [Job_Name] = @Job_Name, [Job_Sources] = @Job_Sources, "& _ 
                "[Job_Destinations] = @Job_Destinations, [Job_ArchiveLocation] = @Job_ArchiveLoca"& _ 
                "tion, [Control_ArchiveDays] = @Control_ArchiveDays, [Control_ArchiveMonths] = @C"& _ 
                "ontrol_ArchiveMonths, [Control_ArchiveYears] = @Control_ArchiveYears, [Control_U"& _ 
                "seModified] = @Control_UseModified, [Control_MigrateType] = @Control_MigrateType,"& _ 
                " [Control_DeleteEmpty] = @Control_DeleteEmpty, [Control_Utilization] = @Control_"& _ 
                "Utilization, [Control_Archivetext] = @Control_Archivetext, [Control_Schedule_Typ"& _ 
                "e] = @Control_Schedule_Type, [Control_Schedule_Time] = @Control_Schedule_Time, [C"& _ 
                "ontrol_Schedule_Weekly_Days] = @Control_Schedule_Weekly_Days, [Control_Schedule_"& _ 
                "Once_Date] = @Control_Schedule_Once_Date, [Control_Schedule_Monthly_DayInst] = @C"& _ 
                "ontrol_Schedule_Monthly_DayInst, [Control_Schedule_Monthly_Day] = @Control_Schedu"& _ 
                "le_Monthly_Day, [Control_RunNow] = @Control_RunNow, [Control_Notify_Addresses] = "& _ 
                "@Control_Notify_Addresses, [Control_Job_Type] = @Control_Job_Type, [Control_Test"& _ 
                "Run] = @Control_TestRun, [Control_ArchiveNoExten] = @Control_ArchiveNoExten, [Sta"& _ 
                "ts_LastRunResult] = @Stats_LastRunResult, [Control_ArchiveAllFiles] = @Control_Ar"& _ 
                "chiveAllFiles, [Control_MaxSize] = @Control_MaxSize, [Control_MinSize] = @Control"& _ 
                "_MinSize, [Control_Exclusions] = @Control_Exclusions, [Control_BESecurity] = @Con"& _ 
                "trol_BESecurity, [Control_FolderArchiveFlag] = @Control_FolderArchiveFlag, [Contr"& _ 
                "ol_FolderArchiveFlagText] = @Control_FolderArchiveFlagText, [Control_MinimumFolde"& _ 
                "rDepth] = @Control_MinimumFolderDepth, [Control_MaximumFolderDepth] = @Control_Ma"& _ 
                "ximumFolderDepth, [Control_LogLevel] = @Control_LogLevel, [Control_ReportingEnabl"& _ 
                "ed] = @Control_ReportingEnabled, [Control_ReportingID] = @Control_ReportingID, [C"& _ 
                "ontrol_UseGlobalExtensionsList] = @Control_UseGlobalExtensionsList WHERE (([Job_"& _ 
                "Name] = @Original_Job_Name));" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SELECT Job_Name, Job_Sources, Job_Destination" & _ 
                "s, Job_ArchiveLocation, Control_ArchiveDays, Control_ArchiveMonths, Control_Arch" & _ 
                "iveYears, Control_UseModified, Control_MigrateType, Control_DeleteEmpty, Control" & _ 
                "_Utilization, Control_Archivetext, Control_Schedule_Type, Control_Schedule_Time," & _ 
                " Control_Schedule_Weekly_Days, Control_Schedule_Once_Date, Control_Schedule_Month" & _ 
                "ly_DayInst, Control_Schedule_Monthly_Day, Control_RunNow, Control_Notify_Address" & _ 
                "es, Control_Job_Type, Control_TestRun, Control_ArchiveNoExten, Stats_LastRunResu" & _ 
                "lt, Control_ArchiveAllFiles, Control_MaxSize, Control_MinSize, Control_Exclusions" & _ 
                ", Control_BESecurity, Control_FolderArchiveFlag, Control_FolderArchiveFlagText, " & _ 
                "Control_MinimumFolderDepth, Control_MaximumFolderDepth, Control_LogLevel, Contro" & _ 
                "l_ReportingEnabled, Control_ReportingID, Control_UseGlobalExtensionsList FROM JO" & _ 
                "BS_SCHEDULED WHERE (Job_Name = @Job_Name)"
            Me._adapter.UpdateCommand.CommandType = Global.System.Data.CommandType.Text
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_Name", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Name", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_Sources", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Sources", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_Destinations", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Destinations", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Job_ArchiveLocation", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_ArchiveLocation", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveDays", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveDays", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveMonths", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveMonths", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveYears", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveYears", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_UseModified", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_UseModified", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MigrateType", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MigrateType", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_DeleteEmpty", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_DeleteEmpty", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Utilization", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Utilization", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Archivetext", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Archivetext", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Type", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Type", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Time", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Time", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Weekly_Days", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Weekly_Days", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Once_Date", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Once_Date", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Monthly_DayInst", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Monthly_DayInst", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Schedule_Monthly_Day", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Schedule_Monthly_Day", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_RunNow", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_RunNow", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Notify_Addresses", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Notify_Addresses", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Job_Type", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Job_Type", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_TestRun", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_TestRun", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveNoExten", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveNoExten", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Stats_LastRunResult", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Stats_LastRunResult", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ArchiveAllFiles", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ArchiveAllFiles", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MaxSize", Global.System.Data.SqlDbType.BigInt, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MaxSize", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MinSize", Global.System.Data.SqlDbType.BigInt, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MinSize", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_Exclusions", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_Exclusions", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_BESecurity", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_BESecurity", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_FolderArchiveFlag", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_FolderArchiveFlag", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_FolderArchiveFlagText", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_FolderArchiveFlagText", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MinimumFolderDepth", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MinimumFolderDepth", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_MaximumFolderDepth", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_MaximumFolderDepth", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_LogLevel", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_LogLevel", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ReportingEnabled", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ReportingEnabled", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_ReportingID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_ReportingID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Control_UseGlobalExtensionsList", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Control_UseGlobalExtensionsList", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@Original_Job_Name", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, 0, 0, "Job_Name", Global.System.Data.DataRowVersion.Original, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.MigrateUtility.My.MySettings.Default.AMDBv3ConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT JOBS_SCHEDULED.*"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM   JOBS_SCHEDULED"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As AMDBv3DataSet.JOBS_SCHEDULEDDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As AMDBv3DataSet.JOBS_SCHEDULEDDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As AMDBv3DataSet.JOBS_SCHEDULEDDataTable = New AMDBv3DataSet.JOBS_SCHEDULEDDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataTable As AMDBv3DataSet.JOBS_SCHEDULEDDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataSet As AMDBv3DataSet) As Integer
            Return Me.Adapter.Update(dataSet, "JOBS_SCHEDULED")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(dataRows)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overloads Overridable Function Delete(ByVal Original_Job_Name As String) As Integer
            If (Original_Job_Name Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_Job_Name")
            Else
                Me.Adapter.DeleteCommand.Parameters(0).Value = CType(Original_Job_Name,String)
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.DeleteCommand.Connection.State
            If ((Me.Adapter.DeleteCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.DeleteCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.DeleteCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.DeleteCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal Job_Name As String, ByVal Job_Sources As String, ByVal Job_Destinations As String, ByVal Job_ArchiveLocation As String, ByVal Control_ArchiveDays As Integer, ByVal Control_ArchiveMonths As Integer, ByVal Control_ArchiveYears As Integer, ByVal Control_UseModified As Boolean, ByVal Control_MigrateType As Integer, ByVal Control_DeleteEmpty As Boolean, ByVal Control_Utilization As Integer, ByVal Control_Archivetext As String, ByVal Control_Schedule_Type As Integer, ByVal Control_Schedule_Time As Date, ByVal Control_Schedule_Weekly_Days As String, ByVal Control_Schedule_Once_Date As Global.System.Nullable(Of Date), ByVal Control_Schedule_Monthly_DayInst As Global.System.Nullable(Of Integer), ByVal Control_Schedule_Monthly_Day As Global.System.Nullable(Of Integer), ByVal Control_RunNow As Global.System.Nullable(Of Boolean), ByVal Control_Notify_Addresses As String, ByVal Control_Job_Type As Integer, ByVal Control_TestRun As Boolean, ByVal Control_ArchiveNoExten As Boolean, ByVal Stats_LastRunResult As Integer, ByVal Control_ArchiveAllFiles As Global.System.Nullable(Of Boolean), ByVal Control_MaxSize As Global.System.Nullable(Of Long), ByVal Control_MinSize As Global.System.Nullable(Of Long), ByVal Control_Exclusions As String, ByVal Control_BESecurity As Global.System.Nullable(Of Boolean), ByVal Control_FolderArchiveFlag As Global.System.Nullable(Of Boolean), ByVal Control_FolderArchiveFlagText As String, ByVal Control_MinimumFolderDepth As Global.System.Nullable(Of Integer), ByVal Control_MaximumFolderDepth As Global.System.Nullable(Of Integer), ByVal Control_LogLevel As Global.System.Nullable(Of Integer), ByVal Control_ReportingEnabled As Global.System.Nullable(Of Boolean), ByVal Control_ReportingID As Global.System.Nullable(Of Integer), ByVal Control_UseGlobalExtensionsList As Global.System.Nullable(Of Boolean)) As Integer
            If (Job_Name Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Job_Name")
            Else
                Me.Adapter.InsertCommand.Parameters(0).Value = CType(Job_Name,String)
            End If
            If (Job_Sources Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(1).Value = CType(Job_Sources,String)
            End If
            If (Job_Destinations Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(2).Value = CType(Job_Destinations,String)
            End If
            If (Job_ArchiveLocation Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(3).Value = CType(Job_ArchiveLocation,String)
            End If
            Me.Adapter.InsertCommand.Parameters(4).Value = CType(Control_ArchiveDays,Integer)
            Me.Adapter.InsertCommand.Parameters(5).Value = CType(Control_ArchiveMonths,Integer)
            Me.Adapter.InsertCommand.Parameters(6).Value = CType(Control_ArchiveYears,Integer)
            Me.Adapter.InsertCommand.Parameters(7).Value = CType(Control_UseModified,Boolean)
            Me.Adapter.InsertCommand.Parameters(8).Value = CType(Control_MigrateType,Integer)
            Me.Adapter.InsertCommand.Parameters(9).Value = CType(Control_DeleteEmpty,Boolean)
            Me.Adapter.InsertCommand.Parameters(10).Value = CType(Control_Utilization,Integer)
            If (Control_Archivetext Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(11).Value = CType(Control_Archivetext,String)
            End If
            Me.Adapter.InsertCommand.Parameters(12).Value = CType(Control_Schedule_Type,Integer)
            Me.Adapter.InsertCommand.Parameters(13).Value = CType(Control_Schedule_Time,Date)
            If (Control_Schedule_Weekly_Days Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(14).Value = CType(Control_Schedule_Weekly_Days,String)
            End If
            If (Control_Schedule_Once_Date.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(15).Value = CType(Control_Schedule_Once_Date.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
            End If
            If (Control_Schedule_Monthly_DayInst.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(16).Value = CType(Control_Schedule_Monthly_DayInst.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(16).Value = Global.System.DBNull.Value
            End If
            If (Control_Schedule_Monthly_Day.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(17).Value = CType(Control_Schedule_Monthly_Day.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
            End If
            If (Control_RunNow.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(18).Value = CType(Control_RunNow.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
            End If
            If (Control_Notify_Addresses Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(19).Value = CType(Control_Notify_Addresses,String)
            End If
            Me.Adapter.InsertCommand.Parameters(20).Value = CType(Control_Job_Type,Integer)
            Me.Adapter.InsertCommand.Parameters(21).Value = CType(Control_TestRun,Boolean)
            Me.Adapter.InsertCommand.Parameters(22).Value = CType(Control_ArchiveNoExten,Boolean)
            Me.Adapter.InsertCommand.Parameters(23).Value = CType(Stats_LastRunResult,Integer)
            If (Control_ArchiveAllFiles.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(24).Value = CType(Control_ArchiveAllFiles.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
            End If
            If (Control_MaxSize.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(25).Value = CType(Control_MaxSize.Value,Long)
            Else
                Me.Adapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (Control_MinSize.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(26).Value = CType(Control_MinSize.Value,Long)
            Else
                Me.Adapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
            End If
            If (Control_Exclusions Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(27).Value = CType(Control_Exclusions,String)
            End If
            If (Control_BESecurity.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(28).Value = CType(Control_BESecurity.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
            End If
            If (Control_FolderArchiveFlag.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(29).Value = CType(Control_FolderArchiveFlag.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
            End If
            If (Control_FolderArchiveFlagText Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(30).Value = CType(Control_FolderArchiveFlagText,String)
            End If
            If (Control_MinimumFolderDepth.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(31).Value = CType(Control_MinimumFolderDepth.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
            End If
            If (Control_MaximumFolderDepth.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(32).Value = CType(Control_MaximumFolderDepth.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
            End If
            If (Control_LogLevel.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(33).Value = CType(Control_LogLevel.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(33).Value = Global.System.DBNull.Value
            End If
            If (Control_ReportingEnabled.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(34).Value = CType(Control_ReportingEnabled.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(34).Value = Global.System.DBNull.Value
            End If
            If (Control_ReportingID.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(35).Value = CType(Control_ReportingID.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(35).Value = Global.System.DBNull.Value
            End If
            If (Control_UseGlobalExtensionsList.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(36).Value = CType(Control_UseGlobalExtensionsList.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(36).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal Job_Name As String, ByVal Job_Sources As String, ByVal Job_Destinations As String, ByVal Job_ArchiveLocation As String, ByVal Control_ArchiveDays As Integer, ByVal Control_ArchiveMonths As Integer, ByVal Control_ArchiveYears As Integer, ByVal Control_UseModified As Boolean, ByVal Control_MigrateType As Integer, ByVal Control_DeleteEmpty As Boolean, ByVal Control_Utilization As Integer, ByVal Control_Archivetext As String, ByVal Control_Schedule_Type As Integer, ByVal Control_Schedule_Time As Date, ByVal Control_Schedule_Weekly_Days As String, ByVal Control_Schedule_Once_Date As Global.System.Nullable(Of Date), ByVal Control_Schedule_Monthly_DayInst As Global.System.Nullable(Of Integer), ByVal Control_Schedule_Monthly_Day As Global.System.Nullable(Of Integer), ByVal Control_RunNow As Global.System.Nullable(Of Boolean), ByVal Control_Notify_Addresses As String, ByVal Control_Job_Type As Integer, ByVal Control_TestRun As Boolean, ByVal Control_ArchiveNoExten As Boolean, ByVal Stats_LastRunResult As Integer, ByVal Control_ArchiveAllFiles As Global.System.Nullable(Of Boolean), ByVal Control_MaxSize As Global.System.Nullable(Of Long), ByVal Control_MinSize As Global.System.Nullable(Of Long), ByVal Control_Exclusions As String, ByVal Control_BESecurity As Global.System.Nullable(Of Boolean), ByVal Control_FolderArchiveFlag As Global.System.Nullable(Of Boolean), ByVal Control_FolderArchiveFlagText As String, ByVal Control_MinimumFolderDepth As Global.System.Nullable(Of Integer), ByVal Control_MaximumFolderDepth As Global.System.Nullable(Of Integer), ByVal Control_LogLevel As Global.System.Nullable(Of Integer), ByVal Control_ReportingEnabled As Global.System.Nullable(Of Boolean), ByVal Control_ReportingID As Global.System.Nullable(Of Integer), ByVal Control_UseGlobalExtensionsList As Global.System.Nullable(Of Boolean), ByVal Original_Job_Name As String) As Integer
            If (Job_Name Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Job_Name")
            Else
                Me.Adapter.UpdateCommand.Parameters(0).Value = CType(Job_Name,String)
            End If
            If (Job_Sources Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(1).Value = CType(Job_Sources,String)
            End If
            If (Job_Destinations Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(2).Value = CType(Job_Destinations,String)
            End If
            If (Job_ArchiveLocation Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(3).Value = CType(Job_ArchiveLocation,String)
            End If
            Me.Adapter.UpdateCommand.Parameters(4).Value = CType(Control_ArchiveDays,Integer)
            Me.Adapter.UpdateCommand.Parameters(5).Value = CType(Control_ArchiveMonths,Integer)
            Me.Adapter.UpdateCommand.Parameters(6).Value = CType(Control_ArchiveYears,Integer)
            Me.Adapter.UpdateCommand.Parameters(7).Value = CType(Control_UseModified,Boolean)
            Me.Adapter.UpdateCommand.Parameters(8).Value = CType(Control_MigrateType,Integer)
            Me.Adapter.UpdateCommand.Parameters(9).Value = CType(Control_DeleteEmpty,Boolean)
            Me.Adapter.UpdateCommand.Parameters(10).Value = CType(Control_Utilization,Integer)
            If (Control_Archivetext Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(11).Value = CType(Control_Archivetext,String)
            End If
            Me.Adapter.UpdateCommand.Parameters(12).Value = CType(Control_Schedule_Type,Integer)
            Me.Adapter.UpdateCommand.Parameters(13).Value = CType(Control_Schedule_Time,Date)
            If (Control_Schedule_Weekly_Days Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(14).Value = CType(Control_Schedule_Weekly_Days,String)
            End If
            If (Control_Schedule_Once_Date.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(15).Value = CType(Control_Schedule_Once_Date.Value,Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(15).Value = Global.System.DBNull.Value
            End If
            If (Control_Schedule_Monthly_DayInst.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(16).Value = CType(Control_Schedule_Monthly_DayInst.Value,Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(16).Value = Global.System.DBNull.Value
            End If
            If (Control_Schedule_Monthly_Day.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(17).Value = CType(Control_Schedule_Monthly_Day.Value,Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(17).Value = Global.System.DBNull.Value
            End If
            If (Control_RunNow.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(18).Value = CType(Control_RunNow.Value,Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(18).Value = Global.System.DBNull.Value
            End If
            If (Control_Notify_Addresses Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(19).Value = CType(Control_Notify_Addresses,String)
            End If
            Me.Adapter.UpdateCommand.Parameters(20).Value = CType(Control_Job_Type,Integer)
            Me.Adapter.UpdateCommand.Parameters(21).Value = CType(Control_TestRun,Boolean)
            Me.Adapter.UpdateCommand.Parameters(22).Value = CType(Control_ArchiveNoExten,Boolean)
            Me.Adapter.UpdateCommand.Parameters(23).Value = CType(Stats_LastRunResult,Integer)
            If (Control_ArchiveAllFiles.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(24).Value = CType(Control_ArchiveAllFiles.Value,Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(24).Value = Global.System.DBNull.Value
            End If
            If (Control_MaxSize.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(25).Value = CType(Control_MaxSize.Value,Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (Control_MinSize.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(26).Value = CType(Control_MinSize.Value,Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(26).Value = Global.System.DBNull.Value
            End If
            If (Control_Exclusions Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(27).Value = CType(Control_Exclusions,String)
            End If
            If (Control_BESecurity.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(28).Value = CType(Control_BESecurity.Value,Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(28).Value = Global.System.DBNull.Value
            End If
            If (Control_FolderArchiveFlag.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(29).Value = CType(Control_FolderArchiveFlag.Value,Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(29).Value = Global.System.DBNull.Value
            End If
            If (Control_FolderArchiveFlagText Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(30).Value = CType(Control_FolderArchiveFlagText,String)
            End If
            If (Control_MinimumFolderDepth.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(31).Value = CType(Control_MinimumFolderDepth.Value,Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(31).Value = Global.System.DBNull.Value
            End If
            If (Control_MaximumFolderDepth.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(32).Value = CType(Control_MaximumFolderDepth.Value,Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(32).Value = Global.System.DBNull.Value
            End If
            If (Control_LogLevel.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(33).Value = CType(Control_LogLevel.Value,Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(33).Value = Global.System.DBNull.Value
            End If
            If (Control_ReportingEnabled.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(34).Value = CType(Control_ReportingEnabled.Value,Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(34).Value = Global.System.DBNull.Value
            End If
            If (Control_ReportingID.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(35).Value = CType(Control_ReportingID.Value,Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(35).Value = Global.System.DBNull.Value
            End If
            If (Control_UseGlobalExtensionsList.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(36).Value = CType(Control_UseGlobalExtensionsList.Value,Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(36).Value = Global.System.DBNull.Value
            End If
            If (Original_Job_Name Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_Job_Name")
            Else
                Me.Adapter.UpdateCommand.Parameters(37).Value = CType(Original_Job_Name,String)
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.UpdateCommand.Connection.State
            If ((Me.Adapter.UpdateCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.UpdateCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.UpdateCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.UpdateCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal Job_Sources As String, ByVal Job_Destinations As String, ByVal Job_ArchiveLocation As String, ByVal Control_ArchiveDays As Integer, ByVal Control_ArchiveMonths As Integer, ByVal Control_ArchiveYears As Integer, ByVal Control_UseModified As Boolean, ByVal Control_MigrateType As Integer, ByVal Control_DeleteEmpty As Boolean, ByVal Control_Utilization As Integer, ByVal Control_Archivetext As String, ByVal Control_Schedule_Type As Integer, ByVal Control_Schedule_Time As Date, ByVal Control_Schedule_Weekly_Days As String, ByVal Control_Schedule_Once_Date As Global.System.Nullable(Of Date), ByVal Control_Schedule_Monthly_DayInst As Global.System.Nullable(Of Integer), ByVal Control_Schedule_Monthly_Day As Global.System.Nullable(Of Integer), ByVal Control_RunNow As Global.System.Nullable(Of Boolean), ByVal Control_Notify_Addresses As String, ByVal Control_Job_Type As Integer, ByVal Control_TestRun As Boolean, ByVal Control_ArchiveNoExten As Boolean, ByVal Stats_LastRunResult As Integer, ByVal Control_ArchiveAllFiles As Global.System.Nullable(Of Boolean), ByVal Control_MaxSize As Global.System.Nullable(Of Long), ByVal Control_MinSize As Global.System.Nullable(Of Long), ByVal Control_Exclusions As String, ByVal Control_BESecurity As Global.System.Nullable(Of Boolean), ByVal Control_FolderArchiveFlag As Global.System.Nullable(Of Boolean), ByVal Control_FolderArchiveFlagText As String, ByVal Control_MinimumFolderDepth As Global.System.Nullable(Of Integer), ByVal Control_MaximumFolderDepth As Global.System.Nullable(Of Integer), ByVal Control_LogLevel As Global.System.Nullable(Of Integer), ByVal Control_ReportingEnabled As Global.System.Nullable(Of Boolean), ByVal Control_ReportingID As Global.System.Nullable(Of Integer), ByVal Control_UseGlobalExtensionsList As Global.System.Nullable(Of Boolean), ByVal Original_Job_Name As String) As Integer
            Return Me.Update(Original_Job_Name, Job_Sources, Job_Destinations, Job_ArchiveLocation, Control_ArchiveDays, Control_ArchiveMonths, Control_ArchiveYears, Control_UseModified, Control_MigrateType, Control_DeleteEmpty, Control_Utilization, Control_Archivetext, Control_Schedule_Type, Control_Schedule_Time, Control_Schedule_Weekly_Days, Control_Schedule_Once_Date, Control_Schedule_Monthly_DayInst, Control_Schedule_Monthly_Day, Control_RunNow, Control_Notify_Addresses, Control_Job_Type, Control_TestRun, Control_ArchiveNoExten, Stats_LastRunResult, Control_ArchiveAllFiles, Control_MaxSize, Control_MinSize, Control_Exclusions, Control_BESecurity, Control_FolderArchiveFlag, Control_FolderArchiveFlagText, Control_MinimumFolderDepth, Control_MaximumFolderDepth, Control_LogLevel, Control_ReportingEnabled, Control_ReportingID, Control_UseGlobalExtensionsList, Original_Job_Name)
        End Function
    End Class
    
End Namespace
