' Moves or copies the files under each configured archive folder into a new archive root, then
' repoints the matching live folders at the new copies. startjob is the entry point: it reads the
' install location and long-path setting, picks the normal or long-path helper objects, opens the
' HTML log, and then calls new_folder once for each index shared by archivefolders and
' livefolders. new_folder recurses through the tree, handles each file according to migratetype,
' and deletes archive folders that end up empty. Errors add to errorcount, and once errorcount
' reaches maxerrors the run flag turns False, which stops further folders and prevents the job row
' from being updated. The log stream opened by startlog must stay open until endlog closes it.
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports LansaVikSymLinkClass
Imports MigrateUtility.Shortcut_Create
Imports MigrateUtility.IOFunctions
Imports MigrateUtility.Shortcut_GetTarget

Public Class MigrateClass
    ''' <summary>
    ''' Form that started the job; startjob uses its dataset and table adapter to store the new
    ''' locations and enables or disables its buttons when the job finishes.
    ''' </summary>
    Public openedby As Form1
    Public jobname As String = ""
    Public status As String = "Idle"
    Public currentitem As String = "None"
    ''' <summary>
    ''' archivefolders and livefolders are read in parallel by the same index, so livefolders needs
    ''' at least as many entries as archivefolders.
    ''' </summary>
    Public archivefolders As Array
    Public livefolders As Array
    ''' <summary>
    ''' Chooses the per-file branch in new_folder: 0 moves and copies folder permissions, 1 moves
    ''' only, 2 copies and deletes then points one folder shortcut at the new folder, 3 copies and
    ''' deletes then replaces each per-file shortcut, 4 copies and deletes then leaves a symbolic
    ''' link. Any other value moves no files, but new_folder still walks the folders and removes
    ''' empty ones.
    ''' </summary>
    Public migratetype As Integer
    ''' <summary>
    ''' The new root replaces every occurrence of oldarchiveroot in a lowercased archive path, so
    ''' the new paths are entirely lowercase.
    ''' </summary>
    Public newarchiveroot As String = ""
    Public oldarchiveroot As String = ""
    ''' <summary>
    ''' Base name of the single folder shortcut used by migratetype 2, which becomes
    ''' livefolder\archivetext.lnk.
    ''' </summary>
    Public archivetext As String = ""
    Public instloc As String = "" 'This value is updated by startjob()
    Public logfile As String = "" 'This value is updated by startjob()
    Dim writestream As StreamWriter
    ''' <summary>
    ''' Compared with &gt;= after each counted error; reaching it sets run to False.
    ''' </summary>
    Public maxerrors As Integer = 30
    ''' <summary>
    ''' Counts counted errors across the whole job, including every recursive new_folder call.
    ''' </summary>
    Dim errorcount As Object = 0
    ''' <summary>
    ''' Starts True and only becomes False when errorcount reaches maxerrors; nothing in this class
    ''' resets it.
    ''' </summary>
    Dim run As Boolean = True
    Dim resmgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Either 250 or 30000; startjob sets it, and it selects normal or long-path helper classes
    ''' here and in the symlink helpers.
    ''' </summary>
    Private MaxPathlength As Integer = 250
    Public IOUtilityObj As IOFunctions
    Public ShortcutCreateObj As Shortcut_Create
    Public ShortcutInspectObj As Shortcut_GetTarget
    ''' <summary>
    ''' Gates both copy_permissions_file (FileInfo form) and copy_permissions_folder; when False
    ''' they do nothing.
    ''' </summary>
    Public CopyPermissions As Boolean = True
    ''' <summary>
    ''' When True, the permission copies use every security descriptor section, including audit
    ''' rules; otherwise they use only the access rules.
    ''' </summary>
    Public CopyPermissions_IncludeAudit As Boolean = False
    ''' <summary>
    ''' When True, permission copy failures are ignored silently; when False, they are counted and
    ''' logged.
    ''' </summary>
    Public BESecurity As Boolean = True


    ''' <summary>
    ''' Needs jobname, openedby, archivefolders, livefolders and both roots set before it is called.
    ''' The steps run in order: configuration, helper selection, resources, log, migration loop, job
    ''' row update, result message, log close.
    ''' </summary>
    Public Sub startjob()
        Dim cultures As String
        ' Install location comes from the registry. The default applies when the value or its key
        ' is absent.
        instloc = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "C:\Program Files\LansaVik\Archive Manager v3"), "C:\Program Files\LansaVik\Archive Manager v3")
        Try
            'Set Max Path
            Dim configLocation As String
            configLocation = instloc & "\MigrateUtility.exe.config"

            Dim doc As XmlDocument
            Dim switchNodes As XmlNodeList
            Dim xn As XmlNode
            Dim SwitchSetting As String = ""
            doc = New XmlDocument()
            doc.Load(configLocation)

            ' If "runtime" is missing, SelectSingleNode returns Nothing, the chained call throws,
            ' and the Catch sets the 250 limit.
            switchNodes = doc.DocumentElement.SelectSingleNode("runtime").SelectNodes("AppContextSwitchOverrides")
            ' When there are several AppContextSwitchOverrides nodes, only the value of the last
            ' one is kept.
            For Each xn In switchNodes
                SwitchSetting = xn.Attributes.GetNamedItem("value").Value()
            Next
            ' Long paths are enabled only when the value matches both switches exactly, in this
            ' order, ignoring case. Any other text, a missing config file or a parse error leaves
            ' the limit at 250.
            If SwitchSetting.ToLower.Equals("switch.system.io.uselegacypathhandling=false;switch.system.io.blocklongpaths=false") Then
                MaxPathlength = 30000
            Else
                MaxPathlength = 250
            End If
            switchNodes = Nothing
        Catch ex As System.Exception
            MaxPathlength = 250
        End Try


        ' The classes ending in L are the long-path variants. Every later file operation goes
        ' through these three objects, so they must be assigned before the loop below runs.
        If MaxPathlength = 30000 Then
            IOUtilityObj = New IOFunctionsL
            ShortcutCreateObj = New Shortcut_CreateL
            ShortcutInspectObj = New Shortcut_GetTargetL
        Else
            IOUtilityObj = New IOFunctions
            ShortcutCreateObj = New Shortcut_Create
            ShortcutInspectObj = New Shortcut_GetTarget
        End If

        'Set resourcemanager to load from culture
        cultures = System.Globalization.CultureInfo.CurrentCulture.ToString
        ' zh-CHT, zh-TW, zh-ST, zh-MO and zh-HK use the zh-Hant resources, zh-CHS and zh-CN use
        ' zh-Hans. Everything else uses en-GB.
        If cultures.Equals("zh-CHT") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultures.Equals("zh-CHS") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultures.Equals("zh-TW") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultures.Equals("zh-ST") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultures.Equals("zh-MO") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultures.Equals("zh-HK") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf cultures.Equals("zh-CN") Then
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly())
        Else
            resmgr = New Resources.ResourceManager("MigrateUtility.Resource_en-GB", System.Reflection.Assembly.GetExecutingAssembly())
        End If

        ' The log sits in the install folder, and startlog overwrites it on every run.
        logfile = instloc & "\Migratelog.html"
        status = resmgr.GetString("String9")

        ' Must run before anything that calls writelog, because writelog uses the stream opened
        ' here.
        startlog()
        Dim counter As Integer = 0
        Dim archivefolderhold As String = ""
        Dim newarchivefolderpath As String = ""

        ' The loop does not check run, so it still visits every archive folder after the error
        ' limit is hit. new_folder then skips the file and subfolder work for each one.
        While counter < archivefolders.Length
            'Create new archive folder structure
            newarchivefolderpath = archivefolders(counter).ToString.ToLower.Replace(oldarchiveroot.ToLower, newarchiveroot.ToLower)
            ' Builds ";path1;path2"; the leading separator is removed when the job row is written.
            archivefolderhold = archivefolderhold & ";" & newarchivefolderpath
            ' Only a folder that did not already exist is created and given the source folder's
            ' permissions in fixed mode. Existing target folders keep their own permissions.
            If Not IOUtilityObj.DirectoryExists(newarchivefolderpath) Then
                Create_Folder_StepByStep(newarchivefolderpath)
                copy_permissions_folder(IOUtilityObj.GetDirectoryInfo(archivefolders(counter)), IOUtilityObj.GetDirectoryInfo(newarchivefolderpath), True)
            End If
            ' The live folder is passed twice, as the starting live folder and as the live root
            ' that deeper recursion uses for its online checks.
            new_folder(archivefolders(counter), livefolders(counter), archivefolders(counter).ToString.ToLower.Replace(oldarchiveroot.ToLower, newarchiveroot.ToLower), livefolders(counter))

            counter = counter + 1
        End While
        ' The job row is only repointed when the error limit was never reached. Rows.Find looks up
        ' jobname as the table's primary key.
        If run.Equals(True) Then
            With openedby.AMDBv3DataSet.JOBS_SCHEDULED.Rows.Find(jobname)
                .Item("Job_ArchiveLocation") = newarchiveroot
                ' Example: ";e:\new\a;e:\new\b" becomes "e:\new\a;e:\new\b". With no archive
                ' folders the string is empty and Remove(0, 1) throws, so the job needs at least
                ' one.
                .Item("Job_Destinations") = archivefolderhold.Remove(0, 1)
                .EndEdit()
            End With
            openedby.JOBS_SCHEDULEDTableAdapter.Update(openedby.AMDBv3DataSet.JOBS_SCHEDULED)
        End If
        ' run False means the error limit stopped the job. Otherwise the message depends on
        ' whether any errors were counted.
        If run.Equals(False) Then
            MessageBox.Show(resmgr.GetString("String10"), resmgr.GetString("String11"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf run.Equals(False) And errorcount > 0 Then
            MessageBox.Show(resmgr.GetString("String12"), resmgr.GetString("String13"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf run.Equals(False) And errorcount = 0 Then
            MessageBox.Show(resmgr.GetString("String14"), resmgr.GetString("String15"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf run.Equals(True) And errorcount = 0 Then
            MessageBox.Show(resmgr.GetString("String16"), resmgr.GetString("String17"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf run.Equals(True) And errorcount > 0 Then
            MessageBox.Show(resmgr.GetString("String18"), resmgr.GetString("String19"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Closes the log stream; writelog calls made after this point only reach the event log.
        endlog()
        status = resmgr.GetString("String20")
        currentitem = resmgr.GetString("String21")
        ' Disables close and enables return so the form can leave the finished job.
        openedby.btn_close.Enabled = False
        openedby.btn_return.Enabled = True

    End Sub


    ''' <summary>
    ''' Returns the path unchanged when no file is there. Otherwise it inserts "(n)" before the
    ''' extension, using the smallest free n from 1. Example: if "C:\a\report.txt" and
    ''' "C:\a\report(1).txt" exist, the result is "C:\a\report(2).txt". A name with no dot, or only
    ''' a leading dot like ".cfg", gets the suffix at the end: ".cfg(1)".
    ''' </summary>
    Private Function alternate_name(ByVal file As String)
        'Create a file name that is "available" for use. File should be a full path,filename
        Dim newname As String = ""
        Dim location As Integer = 0
        Dim extension As String = ""
        Dim filefolder As String = Path.GetDirectoryName(file)
        Dim counter As Integer = 1
        Dim filename As String = ""

        If IOUtilityObj.FileExists(file) Then
            filename = Path.GetFileName(file)
            location = filename.LastIndexOf(".")
            If Not location.Equals(-1) And Not location.Equals(0) Then
                extension = filename.Remove(0, location)
                filename = filename.Remove(location, filename.Length - location)
                newname = filefolder & "\" & filename & "(" & counter & ")" & extension
                If IOUtilityObj.FileExists(newname) Then
                    While IOUtilityObj.FileExists(newname)
                        counter = counter + 1
                        newname = filefolder & "\" & filename & "(" & counter & ")" & extension
                    End While
                End If
            Else
                newname = filefolder & "\" & filename & "(" & counter & ")"
                If IOUtilityObj.FileExists(newname) Then
                    While IOUtilityObj.FileExists(newname)
                        counter = counter + 1
                        newname = filefolder & "\" & filename & "(" & counter & ")"
                    End While
                End If
            End If
        Else
            newname = file
        End If

        Return newname

    End Function

    ''' <summary>
    ''' Opens the log with append set to False, so any previous log is replaced. If opening fails,
    ''' writestream stays Nothing, and every later writelog call fails and goes to the event log
    ''' instead.
    ''' </summary>
    Private Sub startlog()
        Try

            writestream = New StreamWriter(logfile, False)
            writestream.WriteLine("Starting Migration Process:" & jobname)
            writestream.Flush()
            writestream.WriteLine("Start Time:" & DateTime.Now.ToString & "<br>")
            writestream.Flush()
        Catch ex As Exception
            System.Diagnostics.EventLog.WriteEntry("Archive Manager", "Migrate Utility - Error initiating logfile. " & ex.Message, EventLogEntryType.Error, 1051)
        End Try
    End Sub


    ''' <summary>
    ''' Each line ends in "&lt;br&gt;" so it renders as a separate line in the HTML log. Flushing
    ''' after every line keeps the log complete even if the process stops partway.
    ''' </summary>
    Private Sub writelog(Text As String)
        Try
            writestream.WriteLine(Text & "<br>")
            writestream.Flush()
        Catch ex As Exception
            System.Diagnostics.EventLog.WriteEntry("Archive Manager", "Migrate Utility - Error writing to logfile. " & ex.Message, EventLogEntryType.Error, 1051)
        End Try
    End Sub


    ''' <summary>
    ''' Writes the completion line and closes the stream; it must be the last log call of the job.
    ''' </summary>
    Private Sub endlog()
        Try
            writestream.WriteLine("Job Complete:" & DateTime.Now.ToString() & "<br>")
            writestream.Flush()
            writestream.Close()
        Catch ex As Exception
            System.Diagnostics.EventLog.WriteEntry("Archive Manager", "Migrate Utility - Error writing to logfile. " & ex.Message, EventLogEntryType.Error, 1051)
        End Try
    End Sub


    ''' <summary>
    ''' Goes through whichever shortcut implementation startjob chose. Callers check that the .lnk
    ''' file exists rather than using the returned string.
    ''' </summary>
    Private Function create_shortcut(ByVal shortcutpath As String, ByVal target As String) As String
        Return ShortcutCreateObj.create_shortcut(shortcutpath, target)
    End Function

    Function get_shortcut_target(ByVal shortcutpath As String) As String
        Return ShortcutInspectObj.GetTarget(shortcutpath)
    End Function


    ''' <summary>
    ''' Walks up from Dest to the first existing ancestor or past the root, then creates downward.
    ''' Example: with only "E:\new" present, Dest "E:\new\a\b" creates "E:\new\a" then "E:\new\a\b".
    ''' The first failure logs and returns False; folders already made stay.
    ''' </summary>
    Private Function Create_Folder_StepByStep(ByVal Dest As String)
        Dim retval As Boolean = True
        Dim FolderTree As New ArrayList
        Dim active_folder As String = ""


        active_folder = Dest
        ' GetDirectoryName returns Nothing for a root such as "E:\", which ends the walk when even
        ' the drive is missing.
        While active_folder IsNot Nothing AndAlso Not IOUtilityObj.DirectoryExists(active_folder)
            FolderTree.Add(active_folder)
            active_folder = Path.GetDirectoryName(active_folder)
        End While

        Dim counter As Integer = FolderTree.Count - 1

        Try
            While counter >= 0
                ' FolderTree holds the deepest path first, so counting down from the end creates
                ' each parent before its child.
                IOUtilityObj.CreateDirectory(FolderTree(counter))
                counter = counter - 1
            End While
        Catch ex As Exception
            retval = False
            writelog("ERROR - Cannot create directory - " & Dest & " . " & ex.Message)
        End Try

        Return retval
    End Function


    ''' <summary>
    ''' Works on one archive folder and recurses into its subfolders. livefolder and
    ''' newarchivefolder follow the same relative path as archivefolder, while LiveFolderRoot stays
    ''' fixed. Order per folder: files, then subfolders, then removal of the folder if it is empty.
    ''' A folder named dfsrprivate, in any case, is skipped along with everything under it.
    ''' </summary>
    Private Sub new_folder(ByVal archivefolder As String, ByVal livefolder As String, ByVal newarchivefolder As String, ByVal LiveFolderRoot As String)
        If Not Path.GetFileName(archivefolder).ToLower.Equals("dfsrprivate") Then

            ' Shows progress to whoever reads the public field while the job runs.
            currentitem = archivefolder
            Dim allfiles As String()
            Dim allfoldersarray As String()
            ' This local Boolean hides the class field of the same name, so the status text shown
            ' to the user is not changed here.
            Dim status As Boolean = False
            Dim newfile As String = ""
            Dim shortfile As String = ""
            Dim secondstatus As Boolean = False
            Dim rerunfile As Boolean = True
            Dim filecopystatus As Boolean = True
            Dim folderstatus As Boolean

            'Retrieve list of files
            Try
                allfiles = IOUtilityObj.GetFiles(archivefolder)
                status = True
            Catch ex As PathTooLongException
                status = False
                errorcount += 1
            Catch ex As Exception
                status = False
                errorcount += 1
                writelog(ex.Message)
                If errorcount >= maxerrors Then
                    run = False
                End If
            End Try

            'Move each file to the new archive folder
            If status.Equals(True) Then
                ' run is checked once before the file loop, so files already listed in this folder
                ' keep being processed even after the limit is reached during the loop.
                If run.Equals(True) Then
                    For Each File As String In allfiles
                        ' Start copying files one by one
                        If Not Path.GetFileName(File).ToLower.Equals("dfsrprivate") Then
                            ' Reset for every file, so a shortcut result from one file never
                            ' affects the next.
                            rerunfile = False
                            filecopystatus = False
                            secondstatus = False

                            Select Case migratetype

                                Case Is = 0 ' Move between registered locations, copying folder permissions
                                    newfile = newarchivefolder & "\" & Path.GetFileName(File)
                                    Try
                                        ' Permissions are copied in non-fixed mode only when the
                                        ' target folder had to be created. Files that land in an
                                        ' existing folder keep that folder's permissions.
                                        If Not Directory.Exists(Path.GetDirectoryName(newfile)) Then
                                            Create_Folder_StepByStep(Path.GetDirectoryName(newfile))
                                            copy_permissions_folder(IOUtilityObj.GetDirectoryInfo(archivefolder), IOUtilityObj.GetDirectoryInfo(Path.GetDirectoryName(newfile)), False)
                                        End If
                                        IOUtilityObj.MoveFile(File, newfile)
                                    Catch ex As PathTooLongException
                                        writelog("Warning - " & File)
                                        writelog(ex.Message)
                                    Catch ex As Exception
                                        errorcount += 1
                                        writelog("Error - " & File)
                                        writelog(ex.Message)
                                        If errorcount >= maxerrors Then
                                            run = False
                                        End If
                                    End Try

                                ' Same as case 0 but without permission copying and without any
                                ' link at the live location.
                                Case Is = 1 ' Move between locations without live links
                                    newfile = newarchivefolder & "\" & Path.GetFileName(File)
                                    Try
                                        If Not IOUtilityObj.DirectoryExists(Path.GetDirectoryName(newfile)) Then
                                            Create_Folder_StepByStep(Path.GetDirectoryName(newfile))
                                        End If
                                        IOUtilityObj.MoveFile(File, newfile)
                                    Catch ex As PathTooLongException
                                        writelog("Warning - " & File)
                                        writelog(ex.Message)
                                    Catch ex As Exception
                                        errorcount += 1
                                        writelog("Error - " & File)
                                        writelog(ex.Message)
                                        If errorcount >= maxerrors Then
                                            run = False
                                        End If
                                    End Try

                                Case Is = 2 ' Copy Delete with a folder shortcut (Transfer to new Archive Manager Controlled Location)
                                    newfile = newarchivefolder & "\" & Path.GetFileName(File)


                                    Try
                                        If Not IOUtilityObj.DirectoryExists(Path.GetDirectoryName(newfile)) Then
                                            Create_Folder_StepByStep(Path.GetDirectoryName(newfile))
                                        End If
                                        ' Copy, then copy the file's access control, then delete
                                        ' the original. If any step throws, the later steps are
                                        ' skipped, so the original stays whenever the copy or the
                                        ' permission transfer fails. The overwrite flag replaces a
                                        ' file already at the target.
                                        IOUtilityObj.CopyFile(File, newfile, True)
                                        IOUtilityObj.SetFileAccessControl(newfile, IOUtilityObj.GetFileAccessControl(File))
                                        IOUtilityObj.DeleteFile(File)
                                    Catch ex As PathTooLongException
                                        writelog("Warning - " & File)
                                        writelog(ex.Message)
                                    Catch ex As Exception
                                        errorcount += 1
                                        writelog("Error - " & File)
                                        writelog(ex.Message)
                                        If errorcount >= maxerrors Then
                                            run = False
                                        End If
                                    End Try

                                    'Handle Shortcut
                                    If IOUtilityObj.GetFiles(archivefolder).Length = 0 Then
                                        shortfile = livefolder & "\" & archivetext & ".lnk"
                                        Try
                                            ' The existing folder shortcut is cleared of
                                            ' attributes and deleted before the new one is made. A
                                            ' failure at any of these steps skips creation and
                                            ' validation, and the catch decides between a warning
                                            ' and an error by testing LiveFolderRoot.
                                            IOUtilityObj.SetFileAttributes(shortfile, FileAttributes.Normal)
                                            IOUtilityObj.DeleteFile(shortfile)

                                            create_shortcut(shortfile, newarchivefolder)
                                            If IOUtilityObj.FileExists(shortfile) Then
                                                rerunfile = True
                                            Else
                                                rerunfile = False
                                            End If
                                        Catch ex As PathTooLongException
                                            writelog("Warning - " & File)
                                            writelog(ex.Message)
                                        Catch ex As Exception
                                            ' Nested because testing LiveFolderRoot can itself
                                            ' throw, for example when the share cannot be reached.
                                            ' That failure is counted as an error.
                                            Try
                                                If IOUtilityObj.DirectoryExists(LiveFolderRoot) Then
                                                    'Live Folder root exists, only log a warning
                                                    writelog("Warning - " & File)
                                                    writelog(ex.Message)
                                                    rerunfile = False
                                                Else
                                                    'Live Folder root does not exist, write an error.
                                                    errorcount += 1
                                                    writelog("Error - " & File)
                                                    writelog("Cannot find live shortcut and live folder root (" & LiveFolderRoot & ") appears to be offline: " & ex.Message)
                                                    If errorcount >= maxerrors Then
                                                        run = False
                                                    End If
                                                    rerunfile = False
                                                End If
                                            Catch ex2 As Exception
                                                errorcount += 1
                                                writelog("Error - " & File)
                                                writelog("Cannot find live shortcut and a test of the live folder root (" & LiveFolderRoot & ") failed: " & ex2.Message)
                                                If errorcount >= maxerrors Then
                                                    run = False
                                                End If
                                                rerunfile = False
                                            End Try
                                        End Try

                                        ' rerunfile is True only when the .lnk file exists after
                                        ' creation. The target is compared trimmed and lowercased,
                                        ' so a difference only in case does not count as a
                                        ' mismatch.
                                        If rerunfile = True Then
                                            Try
                                                If Not get_shortcut_target(shortfile).ToString.ToLower.Trim.Equals(newarchivefolder.ToLower.Trim) Then
                                                    errorcount += 1
                                                    writelog("Error - " & File)
                                                    writelog("Error validating shortcut (" & shortfile & ") = Shortcut target is not valid")
                                                    If errorcount >= maxerrors Then
                                                        run = False
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                errorcount += 1
                                                writelog("Error - " & File)
                                                writelog("Error validating shortcut (" & shortfile & ") = " & ex.Message)
                                                If errorcount >= maxerrors Then
                                                    run = False
                                                End If
                                            End Try
                                        End If
                                    End If
                                ' filecopystatus becomes True only if the copy, the permission
                                ' transfer and the delete all succeeded and the new file exists.
                                ' The live shortcut is only touched in that case.
                                Case Is = 3 ' Copy Delete with Shortcuts (Transfer to new Archive Manager Controlled Location with a Shortcut at the Original Item Location)
                                    newfile = newarchivefolder & "\" & Path.GetFileName(File)

                                    Try
                                        'Copy Data file to new location
                                        If Not IOUtilityObj.DirectoryExists(Path.GetDirectoryName(newfile)) Then
                                            Create_Folder_StepByStep(Path.GetDirectoryName(newfile))
                                        End If
                                        IOUtilityObj.CopyFile(File, newfile, True)
                                        IOUtilityObj.SetFileAccessControl(newfile, IOUtilityObj.GetFileAccessControl(File))
                                        IOUtilityObj.DeleteFile(File)
                                        If IOUtilityObj.FileExists(newfile) Then
                                            filecopystatus = True
                                        End If
                                    Catch ex As PathTooLongException
                                        writelog("Warning - " & File)
                                        writelog(ex.Message)
                                    Catch ex As Exception
                                        errorcount += 1
                                        filecopystatus = False
                                        writelog("Error - " & File)
                                        writelog(ex.Message)
                                        If errorcount >= maxerrors Then
                                            run = False
                                        End If
                                    End Try

                                    'Delete Shortcut
                                    If filecopystatus.Equals(True) Then
                                        ' The per-file shortcut name is the full file name plus
                                        ' ".lnk". Example: "report.txt" becomes "report.txt.lnk".
                                        shortfile = livefolder & "\" & Path.GetFileName(File) & ".lnk"
                                        Try
                                            ' Only an existing shortcut is replaced. When none
                                            ' exists, no new one is created, and the only question
                                            ' is whether the live side is reachable, which decides
                                            ' warning versus error.
                                            If IOUtilityObj.FileExists(shortfile) Then
                                                IOUtilityObj.SetFileAttributes(shortfile, FileAttributes.Normal)
                                                IOUtilityObj.DeleteFile(shortfile)
                                                secondstatus = True
                                            Else
                                                'The shortcut is not found, but we know the live file system is online.
                                                If IOUtilityObj.DirectoryExists(LiveFolderRoot) Then
                                                    writelog("Warning - " & File)
                                                    writelog("The shortcut does not exist, but the live file system is online.")
                                                    'No further action required, but do not create replacement shortcut
                                                    secondstatus = False
                                                Else
                                                    errorcount += 1
                                                    writelog("Error - " & File)
                                                    writelog("The shortcut does not exist, and cannot verify the live file system is online.")
                                                    If errorcount >= maxerrors Then
                                                        run = False
                                                    End If
                                                    secondstatus = False
                                                End If
                                            End If
                                        Catch ex As PathTooLongException
                                            writelog("Warning - " & File)
                                            writelog(ex.Message)
                                        Catch ex As Exception
                                            errorcount += 1
                                            secondstatus = False
                                            writelog("Error deleting shortcut - " & shortfile)
                                            writelog(ex.Message)
                                            If errorcount >= maxerrors Then
                                                run = False
                                            End If
                                        End Try

                                        ' A new shortcut is created only after the old one was
                                        ' deleted in this pass.
                                        If secondstatus.Equals(True) Then
                                            'Create Shortcut
                                            Try
                                                create_shortcut(shortfile, newfile)
                                                If IOUtilityObj.FileExists(shortfile) Then
                                                    rerunfile = True
                                                End If
                                            Catch ex As PathTooLongException
                                                writelog("Warning - " & File)
                                                writelog(ex.Message)
                                            Catch ex As Exception
                                                errorcount += 1
                                                rerunfile = False
                                                writelog("Error creating shortcut - " & shortfile)
                                                writelog(ex.Message)
                                                If errorcount >= maxerrors Then
                                                    run = False
                                                End If
                                            End Try
                                        End If

                                        'Validate Shortcut
                                        If rerunfile.Equals(True) Then
                                            Try
                                                If Not get_shortcut_target(shortfile).ToString.ToLower.Trim.Equals(newfile.ToLower.Trim) Then
                                                    errorcount += 1
                                                    writelog("Error validating shortcut - " & shortfile)
                                                    writelog("Target = " & get_shortcut_target(shortfile).ToString)
                                                    If errorcount >= maxerrors Then
                                                        run = False
                                                    End If
                                                End If
                                            Catch ex As PathTooLongException
                                                writelog("Warning - " & File)
                                                writelog(ex.Message)
                                            Catch ex As Exception
                                                errorcount += 1
                                                writelog("Error validating shortcut - " & shortfile)
                                                writelog(ex.Message)
                                                If errorcount >= maxerrors Then
                                                    run = False
                                                End If
                                            End Try
                                        End If 'Finish revalidating(Shortcut Check Routine)
                                    End If 'End shortcut delete and creation (Shortcut and Admin Move Check Routine)
                                ' The live entry has exactly the same file name as the archived
                                ' file, with no ".lnk" added. It is first cleared if it is a
                                ' reparse point, then recreated as a symbolic link to the new
                                ' file.
                                Case Is = 4 'Copy Delete with Local Symlink Shortcut to Original Item Location
                                    newfile = newarchivefolder & "\" & Path.GetFileName(File)
                                    shortfile = livefolder & "\" & Path.GetFileName(File)

                                    If IOUtilityObj.FileExists(shortfile) Then
                                        Dim targetattributes As FileAttributes = IOUtilityObj.GetFileAttributes(shortfile)
                                        'First remove symlink reparse point that exists at the live location
                                        If ((targetattributes) And (FileAttributes.ReparsePoint)) = FileAttributes.ReparsePoint Then
                                            Try
                                                IOUtilityObj.SetFileAttributes(shortfile, FileAttributes.Normal)
                                                IOUtilityObj.DeleteFile(shortfile)
                                            Catch ex As PathTooLongException
                                                writelog("Warning - " & File)
                                                writelog(ex.Message)
                                            Catch ex As Exception
                                                errorcount += 1
                                                writelog("Error - " & shortfile)
                                                writelog(ex.Message)
                                                If errorcount >= maxerrors Then
                                                    run = False
                                                End If
                                            End Try
                                        End If
                                    End If
                                    Try
                                        If Not IOUtilityObj.DirectoryExists(Path.GetDirectoryName(newfile)) Then
                                            Create_Folder_StepByStep(Path.GetDirectoryName(newfile))
                                        End If
                                        ' Copy, permission transfer, delete, link, then
                                        ' timestamps. An exception stops the remaining steps.
                                        ' create_symboliclink and CopyTimes_symboliclink catch
                                        ' their own exceptions, so their failures are logged by
                                        ' them and never reach this catch.
                                        IOUtilityObj.CopyFile(File, newfile, True)
                                        IOUtilityObj.SetFileAccessControl(newfile, IOUtilityObj.GetFileAccessControl(File))
                                        IOUtilityObj.DeleteFile(File)
                                        create_symboliclink(shortfile, newfile)
                                        ' Copies timestamps from the new file onto the link, so
                                        ' the live entry shows the file's dates.
                                        CopyTimes_symboliclink(newfile, shortfile)
                                    Catch ex As PathTooLongException
                                        writelog("Warning - " & File)
                                        writelog(ex.Message)
                                    Catch ex As Exception
                                        errorcount += 1
                                        writelog("Error - " & File)
                                        writelog(ex.Message)
                                        If errorcount >= maxerrors Then
                                            run = False
                                        End If
                                    End Try
                            End Select
                        End If
                    Next
                End If
            End If

            folderstatus = False
            Try
                ' Subfolders are listed after the files are processed. Failures here follow the
                ' same counting rules as the file listing above.
                allfoldersarray = IOUtilityObj.GetDirectories(archivefolder)
                folderstatus = True
            Catch ex As PathTooLongException
                folderstatus = False
                errorcount += 1
            Catch ex As Exception
                folderstatus = False
                errorcount += 1
                writelog(ex.Message)
                If errorcount >= maxerrors Then
                    run = False
                End If
            End Try

            If folderstatus.Equals(True) And run.Equals(True) Then
                Dim foldercounter As Integer = 0
                ' Each subfolder name is added to both the live path and the new archive path.
                ' Example: archive "D:\Arch\Sales\Q1" with live "L:\Sales" recurses with live
                ' "L:\Sales\Q1" and new "e:\new\sales\Q1".
                While foldercounter <= allfoldersarray.Length - 1
                    new_folder(allfoldersarray(foldercounter), livefolder & "\" & Path.GetFileName(allfoldersarray(foldercounter)), newarchivefolder & "\" & Path.GetFileName(allfoldersarray(foldercounter)), LiveFolderRoot)
                    foldercounter += 1
                End While
            End If

            ' The folder is listed again because recursion may have deleted subfolders. Failures
            ' in this cleanup are neither counted nor logged.
            If run.Equals(True) Then
                folderstatus = False
                Try
                    allfoldersarray = IOUtilityObj.GetDirectories(archivefolder)
                    folderstatus = True
                Catch ex As PathTooLongException
                    folderstatus = False
                Catch ex As Exception
                    folderstatus = False
                End Try

                Try
                    allfiles = IOUtilityObj.GetFiles(archivefolder)
                    status = True
                Catch ex As PathTooLongException
                    status = False
                Catch ex As Exception
                    status = False
                End Try

                If status.Equals(True) And folderstatus.Equals(True) Then
                    ' The archive folder is deleted only when it has no files and no subfolders
                    ' left. Any failure is ignored, so the folder simply stays.
                    If allfiles.Length = 0 And allfoldersarray.Length = 0 Then
                        Try
                            IOUtilityObj.DeleteDirectory(archivefolder, True)
                        Catch

                        End Try
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' shortcut is the link path and target is the real file. A too-long path returns False without
    ''' logging; other failures are logged and also return False.
    ''' </summary>
    Private Function create_symboliclink(ByVal shortcut As String, ByVal target As String) As Boolean
        Dim returnval As Boolean = True
        Dim mlsymlink As UtilityClass

        ' Uses the long-path helper when startjob enabled long paths, matching the choice made for
        ' IOUtilityObj.
        If MaxPathlength = 30000 Then
            mlsymlink = New UtilityClassL
        Else
            mlsymlink = New UtilityClass
        End If

        Try
            mlsymlink.CreateSymLink(shortcut, target)
        Catch ex As PathTooLongException
            returnval = False
        Catch ex As Exception
            returnval = False
            writelog("Error - Cannot create Symlink for file = " & shortcut & " Reason = " & ex.Message)
        End Try
        mlsymlink = Nothing
        Return returnval
    End Function


    ''' <summary>
    ''' Copies dates from SourceFile onto DestFile. A failure is logged only as information and
    ''' never adds to errorcount.
    ''' </summary>
    Private Function CopyTimes_symboliclink(ByVal SourceFile As String, ByVal DestFile As String)
        Dim returnval As Boolean = True
        Dim mlsymlink As UtilityClass
        If MaxPathlength = 30000 Then
            mlsymlink = New UtilityClassL
        Else
            mlsymlink = New UtilityClass
        End If
        Try
            mlsymlink.CopyDates(SourceFile, DestFile)
        Catch ex As Exception
            writelog("Information - Cannot update timestamps on symbolic link = " & DestFile & " Reason = " & ex.Message)
            returnval = False
        End Try
        mlsymlink = Nothing
        Return returnval
    End Function

    ''' <summary>
    ''' Returns either the helper's result or, on failure, the exception text, so callers get a
    ''' string in both cases.
    ''' </summary>
    Private Function get_hardlink_target(ByVal file As String)
        Dim ntfsfilelinktarget As String = ""
        Dim filelinkcount As Int16 = 0
        Dim mlsymlink As UtilityClass

        If MaxPathlength = 30000 Then
            mlsymlink = New UtilityClassL
        Else
            mlsymlink = New UtilityClass
        End If

        ' Try the first time
        Try
            ntfsfilelinktarget = mlsymlink.GetSymlinkTarget(file)
        Catch ex As Exception
            ntfsfilelinktarget = ex.Message
        End Try


        ' If the first result parses as a 16-bit integer, the method waits 500 ms and asks once
        ' more. The second result or exception text is returned as is.
        If Int16.TryParse(ntfsfilelinktarget, filelinkcount) Then
            Threading.Thread.Sleep(500)
            'Try a second time
            Try
                ntfsfilelinktarget = mlsymlink.GetSymlinkTarget(file)
                mlsymlink = Nothing
            Catch ex As Exception
                ntfsfilelinktarget = ex.Message
            End Try
        End If

        mlsymlink = Nothing
        Return ntfsfilelinktarget
    End Function

    ''' <summary>
    ''' Copies a file's security by round-tripping it through SDDL into a new FileSecurity. Which
    ''' sections are copied depends on CopyPermissions_IncludeAudit. Failures add to errorcount only
    ''' when BESecurity is False, and they never set run to False.
    ''' </summary>
    Private Sub copy_permissions_file(ByVal sourcefileinfo As FileInfo, ByVal destfileinfo As FileInfo)
        If CopyPermissions.Equals(True) Then
            Dim sddlstring As String
            Dim secfileobj As System.Security.AccessControl.FileSecurity
            Try
                If CopyPermissions_IncludeAudit.Equals(True) Then
                    sddlstring = sourcefileinfo.GetAccessControl(System.Security.AccessControl.AccessControlSections.All).GetSecurityDescriptorSddlForm(System.Security.AccessControl.AccessControlSections.All)
                Else
                    sddlstring = sourcefileinfo.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access).GetSecurityDescriptorSddlForm(System.Security.AccessControl.AccessControlSections.Access)
                End If

                secfileobj = New System.Security.AccessControl.FileSecurity
                secfileobj.SetSecurityDescriptorSddlForm(sddlstring)
                IOUtilityObj.SetFileAccessControl(destfileinfo.FullName, secfileobj) ' having saved the SDDL string that represents the permissions, the access control object (which has already been populted with the SDDL string) is now applied to the destination file
            Catch ex As Exception
                If BESecurity.Equals(False) Then
                    errorcount += 1
                    writelog("ERROR - Error encountered syncing the permissions between - " & sourcefileinfo.FullName & " and " & destfileinfo.FullName & ". " & ex.Message)
                End If
            Finally
                sddlstring = Nothing
                secfileobj = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies a ready-made SDDL string to the destination. Unlike the FileInfo overload, it runs
    ''' even when CopyPermissions is False.
    ''' </summary>
    Private Sub copy_permissions_file(ByVal sourcesddl As String, ByRef destfileinfo As FileInfo)
        Try

            Dim secfileobj As New System.Security.AccessControl.FileSecurity
            secfileobj.SetSecurityDescriptorSddlForm(sourcesddl)
            IOUtilityObj.SetFileAccessControl(destfileinfo.FullName, secfileobj) ' having saved the SDDL string that represents the permissions, the access control object (which has already been populted with the SDDL string) is now applied to the destination file

        Catch ex As Exception
            If BESecurity.Equals(False) Then
                errorcount += 1
                writelog("ERROR - Error encountered syncing the permissions on - " & destfileinfo.FullName & ". " & ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' With fixed False, the source folder's SDDL (access rules only, or all sections) replaces
    ''' those sections on the target. With fixed True, the target's current rules are also swapped
    ''' for the source's explicit and inherited rules, and inheritance is then blocked. startjob
    ''' uses fixed mode for newly created mapped folders, and case 0 uses non-fixed mode.
    ''' </summary>
    Private Sub copy_permissions_folder(ByVal orig_from_folder_info As DirectoryInfo, orig_to_folder_info As DirectoryInfo, ByVal fixed As Boolean)
        If CopyPermissions.Equals(True) Then
            Dim from_folder_info As DirectoryInfo
            Dim to_folder_info As DirectoryInfo
            Dim sddlstring As String
            Dim dirsecfileobj As System.Security.AccessControl.DirectorySecurity
            Dim existingAR As System.Security.AccessControl.AuthorizationRuleCollection
            Dim parentAR As System.Security.AccessControl.AuthorizationRuleCollection

            Try
                ' The folders are looked up again through IOUtilityObj so the long-path variant is
                ' used when it is active.
                from_folder_info = IOUtilityObj.GetDirectoryInfo(orig_from_folder_info.FullName)
                to_folder_info = IOUtilityObj.GetDirectoryInfo(orig_to_folder_info.FullName)
                If CopyPermissions_IncludeAudit.Equals(True) Then
                    sddlstring = from_folder_info.GetAccessControl(System.Security.AccessControl.AccessControlSections.All).GetSecurityDescriptorSddlForm(System.Security.AccessControl.AccessControlSections.All)
                    dirsecfileobj = to_folder_info.GetAccessControl(System.Security.AccessControl.AccessControlSections.All)
                    ' This only changes the in-memory security object. Nothing is written to disk
                    ' until SetAccessControl is called at the end.
                    dirsecfileobj.SetSecurityDescriptorSddlForm(sddlstring, System.Security.AccessControl.AccessControlSections.All)
                Else
                    sddlstring = from_folder_info.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access).GetSecurityDescriptorSddlForm(System.Security.AccessControl.AccessControlSections.Access)
                    dirsecfileobj = to_folder_info.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access)
                    dirsecfileobj.SetSecurityDescriptorSddlForm(sddlstring, System.Security.AccessControl.AccessControlSections.Access)
                End If

                If fixed.Equals(True) Then
                    ' Rules are read with both explicit and inherited entries and expressed as
                    ' SIDs, so they can be removed and added regardless of account name
                    ' resolution. A rule that cannot be removed or added is skipped silently.
                    existingAR = to_folder_info.GetAccessControl().GetAccessRules(True, True, GetType(System.Security.Principal.SecurityIdentifier))
                    For Each existingar1 As Security.AccessControl.AccessRule In existingAR
                        Try
                            dirsecfileobj.RemoveAccessRule(existingar1)
                        Catch ex2 As Exception
                        End Try
                    Next
                    parentAR = from_folder_info.GetAccessControl().GetAccessRules(True, True, GetType(System.Security.Principal.SecurityIdentifier))
                    For Each parentar1 As Security.AccessControl.AccessRule In parentAR
                        Try
                            dirsecfileobj.AddAccessRule(parentar1)
                        Catch ex2 As Exception
                        End Try
                    Next
                    ' Protects the DACL and discards inherited entries. The target then keeps only
                    ' the rules added above and no longer follows its parent's changes.
                    dirsecfileobj.SetAccessRuleProtection(True, False)
                End If

                ' The only write to disk. A failure here, or in any earlier step, is handled by
                ' the catch under the same BESecurity rule as the file copies.
                to_folder_info.SetAccessControl(dirsecfileobj)
            Catch ex As Exception
                If BESecurity.Equals(False) Then
                    errorcount += 1
                    writelog("ERROR - Error encountered syncing the permissions between - " & orig_from_folder_info.FullName & " and " & orig_to_folder_info.FullName & ". " & ex.Message)
                End If
            Finally
                from_folder_info = Nothing
                to_folder_info = Nothing
                dirsecfileobj = Nothing
                sddlstring = Nothing
                existingAR = Nothing
                parentAR = Nothing
            End Try
        End If
    End Sub

End Class
