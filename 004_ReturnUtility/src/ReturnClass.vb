' Moves files back from archive folder trees into their matching live folders, then removes
' archive folders that end up empty. startjob reads an XML config to pick the path-length limit
' and the IO helper, picks a resource manager by culture and opens an HTML log. It then hands each
' archive/live folder pair to new_folder. new_folder works depth first: it handles the files of
' one folder by the mode in migratetype, recurses into the subfolders, then deletes the folder if
' nothing is left in it. Every file system call goes through IOUtilityObj, and the log methods
' need logfile, so startjob must set both before new_folder, startlog, writelog or endlog run.
Imports System.IO
''' <summary>
''' Callers fill the public settings (archivefolders, livefolders, migratetype, filterfolder,
''' archivetext, StartFolder, ReturnIfLinkExists) before calling startjob. status, currentitem,
''' ErrorCount and ReturnedCount change while the job runs.
''' </summary>
Public Class ReturnClass
    Public openedby As Form1
    Public jobname As String = ""
    Public status As String = "Idle"
    Public currentitem As String = "None"
    ''' <summary>
    ''' Paired by index with livefolders: entry x of archivefolders is returned into entry x of
    ''' livefolders, so livefolders needs at least as many elements as archivefolders.
    ''' </summary>
    Public archivefolders As Array
    Public livefolders As Array
    ''' <summary>
    ''' Selects the branch taken for each file in new_folder, 0 to 4. Any other value matches no
    ''' Case, so files are neither logged nor counted, but the recursion and the empty-folder
    ''' deletion still run.
    ''' </summary>
    Public migratetype As Integer
    ''' <summary>
    ''' When not empty, only folders whose path plus a backslash starts with this value plus a
    ''' backslash, ignoring case, have their files returned. Folders outside it are still walked so
    ''' that matching folders below them are reached.
    ''' </summary>
    Public filterfolder As String = ""
    ''' <summary>
    ''' Used only in mode 2, where the link file livefolder\archivetext.lnk is removed once an
    ''' archive folder has no files left.
    ''' </summary>
    Public archivetext As String = ""
    Public instloc As String = ""
    ''' <summary>
    ''' Full path of the HTML log for the current run. startjob builds it, and every log method
    ''' reopens it by this path.
    ''' </summary>
    Public logfile As String = ""
    ''' <summary>
    ''' Each log method opens its own writer, writes and closes it, so every line is on disk as soon
    ''' as it is written and no handle stays open between calls.
    ''' </summary>
    Private writestream As StreamWriter
    Private resmgr As Resources.ResourceManager
    Public ErrorCount As Integer = 0
    Public ReturnedCount As Integer = 0
    Public StartFolder As String = ""
    ''' <summary>
    ''' Starts at 250 and startjob sets it to 250 or 30000. Here it only decides which IO helper
    ''' class is created.
    ''' </summary>
    Private MaxPathlength As Integer = 250
    ''' <summary>
    ''' Nothing until startjob runs. Every existence check, copy, delete, listing and ACL write in
    ''' this class goes through it.
    ''' </summary>
    Public IOUtilityObj As IOFunctions
    ''' <summary>
    ''' Used by modes 3 and 4. When True, a file is returned only if a link or placeholder was found
    ''' for it in the live folder. When False, every file is returned whether or not one was found.
    ''' </summary>
    Public ReturnIfLinkExists As Boolean = False
    ''' <summary>
    ''' Runs one whole job. The order matters: resolve the install folder, read the config, create
    ''' the IO helper, pick the resources, reset the counters, start the log, walk the folders, end
    ''' the log. Log and file calls need the helper and logfile to exist first.
    ''' </summary>
    Public Sub startjob()
        ' If the registry value or its key is missing, the default path is used. The log folder
        ' sits under this location, and so does the config read next.
        instloc = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "C:\Program Files\ArchiverFS"), "C:\Program Files\ArchiverFS")
        Try
            ' The config file sits directly in the install folder. A missing file makes Load
            ' throw, which leaves the limit at 250.
            Dim location As String = instloc & "\MigrateUtility.exe.config"
            Dim migratereader As New System.Xml.XmlDocument
            Dim valuenodes As Xml.XmlNodeList
            Dim tmp As String = ""

            migratereader.Load(location)

            ' If the root has no runtime child, SelectSingleNode returns Nothing and the chained
            ' call throws, which the Catch turns into 250. When several AppContextSwitchOverrides
            ' nodes exist, only the last one's value attribute is kept in tmp.
            valuenodes = migratereader.DocumentElement.SelectSingleNode("runtime").SelectNodes("AppContextSwitchOverrides")
            For Each startnode As Xml.XmlNode In valuenodes
                tmp = startnode.Attributes.GetNamedItem("value").Value
            Next

            ' The whole lowercased value must match exactly. For example,
            ' "Switch.System.IO.UseLegacyPathHandling=false;Switch.System.IO.BlockLongPaths=false"
            ' gives 30000, but the same two switches in the other order, or with a third switch
            ' added, give 250.
            If tmp.ToLower.Equals("switch.system.io.uselegacypathhandling=false;switch.system.io.blocklongpaths=false") Then
                MaxPathlength = 30000
            Else
                MaxPathlength = 250
            End If
            valuenodes = Nothing
        Catch ex As Exception
            MaxPathlength = 250
        End Try

        ' The 30000 setting creates IOFunctionsL and anything else creates IOFunctions. Both are
        ' used only through the IOFunctions type of IOUtilityObj.
        If MaxPathlength = 30000 Then
            IOUtilityObj = New IOFunctionsL
        Else
            IOUtilityObj = New IOFunctions
        End If

        ' The culture name comes from the current thread's culture, for example "zh-TW" or
        ' "en-GB", and is compared case-sensitively below.
        Dim langversion As String = Globalization.CultureInfo.CurrentCulture.ToString()
        ' zh-CHT, zh-TW, zh-ST, zh-MO and zh-HK select the Traditional resources, zh-CHS and zh-CN
        ' the Simplified ones, and every other culture falls back to en-GB.
        If langversion.Equals("zh-CHT") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf langversion.Equals("zh-CHS") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf langversion.Equals("zh-TW") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf langversion.Equals("zh-ST") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf langversion.Equals("zh-MO") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf langversion.Equals("zh-HK") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly())
        ElseIf langversion.Equals("zh-CN") Then
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly())
        Else
            resmgr = New System.Resources.ResourceManager("ReturnUtility.Resource_en-GB", System.Reflection.Assembly.GetExecutingAssembly())
        End If

        ' Reset so that calling startjob again on the same object reports counts for this run
        ' only.
        ErrorCount = 0
        ReturnedCount = 0
        ' The file name is the current date and time in the culture's default format. Colons and
        ' slashes, which are not allowed in file names, become dashes, so a time of 14:05:09
        ' appears as 14-05-09. Other separators and spaces are kept.
        Dim logname As String = Date.Now.ToString
        logname = logname.Replace(":", "-")
        logname = logname.Replace("/", "-")
        logfile = Me.instloc & "\Logs\Returns\" & logname & ".html"
        ' status and currentitem are set from the chosen resource set, so their text follows the
        ' culture picked above.
        status = resmgr.GetString("String3")
        startlog()
        Dim x As Integer = 0
        ' With no StartFolder, every archive root is walked in full into its paired live root.
        If StartFolder.Equals("") Then
            Do While x < archivefolders.Length
                new_folder(archivefolders(x), livefolders(x))
                x += 1
            Loop
        Else
            Do While x < archivefolders.Length
                ' StartFolder is used only with the roots it begins with, ignoring case. The live
                ' path is StartFolder with the archive root text replaced by the live root, both
                ' lowercased. For example, StartFolder "D:\Arch\Sales", archive "D:\Arch" and live
                ' "E:\Data" call new_folder("d:\arch\sales", "e:\data\sales").
                If StartFolder.ToLower.IndexOf(archivefolders(x).ToLower) = 0 Then
                    new_folder(StartFolder.ToLower, StartFolder.ToLower.Replace(archivefolders(x).ToLower, livefolders(x).ToLower))
                End If
                x += 1
            Loop
        End If
        ' Runs after every folder pair is finished, so the totals cover the whole job.
        endlog()
        status = resmgr.GetString("String4")
        currentitem = resmgr.GetString("String5")
    End Sub
    ''' <summary>
    ''' Returns the path unchanged if nothing exists there. Otherwise it inserts "(n)" before the
    ''' extension, using the smallest n from 1 up that is free. For example, with report.docx and
    ''' report(1).docx present, it returns folder\report(2).docx.
    ''' </summary>
    Private Function alternate_name(ByVal file As String)
        Dim dfile As String = ""

        Dim indexfound As Integer = 0
        Dim fileextension As String = ""
        Dim folder As String = IO.Path.GetDirectoryName(file)
        Dim i As Integer = 1
        Dim filename As String = ""
        If IOUtilityObj.FileExists(file) Then
            'Alternate name required.
            filename = IO.Path.GetFileName(file)
            ' The dot is looked for in the file name only, so dots in folder names never count as
            ' an extension.
            indexfound = filename.LastIndexOf(".")
            ' With no dot, or only a leading one as in ".profile", the whole name is kept and the
            ' counter is appended at the end, giving ".profile(1)".
            If indexfound.Equals(-1) = False And indexfound.Equals(0) = False Then
                ' fileextension keeps the dot, e.g. ".docx", and filename loses it, so the counter
                ' lands between them.
                fileextension = filename.Remove(0, indexfound)
                filename = filename.Remove(indexfound, filename.Length - indexfound)
                dfile = folder & "\" & filename & "(" & i & ")" & fileextension
                Do While IOUtilityObj.FileExists(dfile)
                    i += 1
                    dfile = folder & "\" & filename & "(" & i & ")" & fileextension
                Loop
            Else
                dfile = folder & "\" & filename & "(" & i & ")"
                Do While IOUtilityObj.FileExists(dfile)
                    i += 1
                    dfile = folder & "\" & filename & "(" & i & ")"
                Loop
            End If

        Else
            'Alternative name not required.
            dfile = file
        End If
        Return dfile
    End Function
    ''' <summary>
    ''' Creates the Logs\Returns folder if needed, then opens the log with append False, so an
    ''' existing file of the same name is replaced before the header is written.
    ''' </summary>
    Private Sub startlog()
        If IOUtilityObj.DirectoryExists(instloc & "\Logs\Returns\").Equals(False) Then
            IOUtilityObj.CreateDirectory(instloc & "\Logs\Returns\")
        End If
        writestream = New IO.StreamWriter(logfile, False)
        writestream.WriteLine("Starting Return Process:" & jobname)
        writestream.WriteLine("Start Time:" & DateTime.Now.ToString & "<br>")
        writestream.Close()
    End Sub
    ''' <summary>
    ''' Appends one entry. The &lt;br&gt; tag makes each entry show on its own line when the .html
    ''' log is viewed in a browser.
    ''' </summary>
    Private Sub writelog(ByVal Text As String)
        writestream = New IO.StreamWriter(logfile, True)
        writestream.WriteLine(Text & "<br>")
        writestream.Close()
    End Sub
    ''' <summary>
    ''' Appends the totals and end time. ReturnedCount counts every file that reached a mode branch,
    ''' including ones whose copy then failed.
    ''' </summary>
    Private Sub endlog()
        writestream = New IO.StreamWriter(logfile, True)
        writestream.WriteLine("Files Returned:" & ReturnedCount & "<br>")
        writestream.WriteLine("Error Count:" & ErrorCount & "<br>")
        writestream.WriteLine("Job Complete:" & DateTime.Now.ToString & "<br>")
        writestream.Close()
    End Sub
    ''' <summary>
    ''' Handles one archive folder and, through recursion, everything below it. livefolder is where
    ''' this folder's files go, whether or not it exists yet. A folder named dfsrprivate, in any
    ''' case, is skipped along with its whole subtree.
    ''' </summary>
    Private Sub new_folder(ByVal archivefolder As String, ByVal livefolder As String)
        Dim archivefilesaccess As Boolean = False
        Dim archivefiles() As String
        Dim fileinfo As IO.FileInfo
        Dim destfileinfo As IO.FileInfo, destfileinfo2 As IO.FileInfo
        Dim destfile As String = ""
        Dim linkfile As String = ""
        Dim SDDLstr As String = ""
        Dim filterapply As Boolean = False
        Dim filestring1 As String = ""
        Dim filestring2 As String = ""
        Dim stringfound As Integer
        If Not Path.GetFileName(archivefolder).ToLower.Equals("dfsrprivate") Then
            If filterfolder.Equals("") Then
                filterapply = True
            Else
                filestring1 = archivefolder & "\"
                filestring2 = filterfolder & "\"
                ' The trailing backslashes stop partial-name matches. For example, filter
                ' "D:\Arch\Sales" matches "D:\Arch\Sales" and "D:\Arch\Sales\2020", but not
                ' "D:\Arch\SalesOld".
                stringfound = filestring1.ToLower.IndexOf(filestring2.ToLower)
                If stringfound.Equals(0) Then
                    filterapply = True
                End If
            End If
            If filterapply.Equals(True) Then
                currentitem = archivefolder

                Try
                    ' If listing fails, including a path that is too long, this folder's files are
                    ' skipped without an error count, but its subfolders are still processed
                    ' below.
                    archivefiles = IOUtilityObj.GetFiles(archivefolder)
                    archivefilesaccess = True
                Catch psex As PathTooLongException
                    archivefilesaccess = False
                Catch ex As Exception
                    archivefilesaccess = False
                End Try
                Dim link_exists As Boolean = False
                If archivefilesaccess.Equals(True) Then
                    For Each archivefile In archivefiles
                        ' Items named dfsrprivate are never returned and are left in the archive.
                        If Not Path.GetFileName(archivefile).ToLower.Equals("dfsrprivate") Then
                            Try
                                SDDLstr = ""
                                destfileinfo2 = Nothing
                                ' Every mode logs and counts the file first, then aims it at
                                ' livefolder under the same name. If a file with the same last
                                ' write time and length is already there, it is treated as the
                                ' same file and only the archive copy is deleted. Otherwise the
                                ' archive file is copied to a free alternate name, given its
                                ' timestamps, and then deleted.
                                Select Case migratetype
                                    Case 0
                                        writelog("Returning File: " & archivefile)
                                        ReturnedCount += 1
                                        destfile = livefolder & "\" & IO.Path.GetFileName(archivefile)
                                        If IOUtilityObj.FileExists(destfile) Then
                                            fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                            destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                            ' A matching live file needs both the last write time
                                            ' and the length to be equal. A difference in either
                                            ' one keeps the live file and places the archive
                                            ' version beside it.
                                            If destfileinfo.LastWriteTime = fileinfo.LastWriteTime And destfileinfo.Length = fileinfo.Length Then
                                                'Same file. delete the source file.
                                                Try
                                                    ' The live copy takes the archive's last access
                                                    ' time, since the archive file is about to be
                                                    ' removed.
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    ' Attributes are reset to Normal first so that a
                                                    ' read-only or otherwise flagged archive file can
                                                    ' still be deleted.
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            Else
                                                ' The live file that differs is kept. The archive
                                                ' version goes to the first free "name(n).ext" next
                                                ' to it.
                                                destfile = alternate_name(destfile)
                                                Try
                                                    fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                    If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                        IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                    End If
                                                    ' Overwrite is False, so if a file takes the chosen
                                                    ' name in the meantime, the copy throws and the
                                                    ' archive file is kept.
                                                    IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                    destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    ' Timestamps are set after the copy so that the live
                                                    ' file shows the archive file's times and not the
                                                    ' time of the copy.
                                                    destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    ' The archive file is deleted only after the copy
                                                    ' and timestamp steps succeed. Any exception earlier
                                                    ' in this Try leaves it in place and counts one
                                                    ' error.
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        Else
                                            'file does not exist. copy the file from the archive.
                                            Try
                                                fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                    IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                End If
                                                ' The target folder is created first, so a live
                                                ' subfolder that no longer exists is rebuilt from
                                                ' the archive layout.
                                                IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                IOUtilityObj.DeleteFile(archivefile)
                                            Catch ex As Exception
                                                ErrorCount += 1
                                                writelog(ex.Message)
                                            End Try
                                        End If
                                    ' Mode 1 takes the same steps as mode 0.
                                    Case 1
                                        writelog("Returning File: " & archivefile)
                                        ReturnedCount += 1
                                        destfile = livefolder & "\" & Path.GetFileName(archivefile)
                                        If IOUtilityObj.FileExists(destfile) Then
                                            fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                            destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                            If destfileinfo.LastWriteTime = fileinfo.LastWriteTime And destfileinfo.Length = fileinfo.Length Then
                                                Try
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            Else
                                                destfile = alternate_name(destfile)
                                                Try
                                                    fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                    If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                        IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                    End If
                                                    IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                    destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        Else
                                            'file does not exist. copy the file from the archive.
                                            Try
                                                fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                    IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                End If
                                                IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                IOUtilityObj.DeleteFile(archivefile)
                                            Catch ex As Exception
                                                ErrorCount += 1
                                                writelog(ex.Message)
                                            End Try
                                        End If
                                    ' Mode 2 returns files like mode 0, then checks after each
                                    ' file whether the archive folder has run out of files.
                                    Case 2
                                        writelog("Returning File: " & archivefile)
                                        ReturnedCount += 1
                                        destfile = livefolder & "\" & Path.GetFileName(archivefile)
                                        If IOUtilityObj.FileExists(destfile) Then
                                            fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                            destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                            If destfileinfo.LastWriteTime = fileinfo.LastWriteTime And destfileinfo.Length = fileinfo.Length Then
                                                Try
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            Else
                                                destfile = alternate_name(destfile)
                                                Try
                                                    fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                    If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                        IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                    End If
                                                    IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                    destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        Else
                                            Try
                                                fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                    IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                End If
                                                IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                IOUtilityObj.DeleteFile(archivefile)
                                            Catch ex As Exception
                                                ErrorCount += 1
                                                writelog(ex.Message)
                                            End Try
                                        End If
                                        ' This listing is outside the inner Try blocks, so a
                                        ' failure here is caught by the per-file handler, which
                                        ' counts and logs it. Once the folder is empty, the
                                        ' folder-level link livefolder\archivetext.lnk is removed.
                                        If IOUtilityObj.GetFiles(archivefolder).Length = 0 Then
                                            linkfile = livefolder & "\" & archivetext & ".lnk"
                                            If IOUtilityObj.FileExists(linkfile) Then
                                                Try
                                                    IOUtilityObj.SetFileAttributes(linkfile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(linkfile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        End If
                                    ' Mode 3 looks for a per-file link named like the file plus
                                    ' ".lnk" (report.docx.lnk) in the live folder. The log line
                                    ' and count above run before the test below, so a file skipped
                                    ' by it is still logged and counted.
                                    Case 3
                                        writelog("Returning File: " & archivefile)
                                        ReturnedCount += 1
                                        destfile = livefolder & "\" & Path.GetFileName(archivefile)
                                        link_exists = IOUtilityObj.FileExists(destfile & ".lnk")
                                        ' True when a link exists, or when no link exists and
                                        ' ReturnIfLinkExists is False. It is False only when there
                                        ' is no link and ReturnIfLinkExists is True.
                                        If link_exists.Equals(True) = True Or (ReturnIfLinkExists.Equals(False) = True And link_exists.Equals(False) = True) Then
                                            If IOUtilityObj.FileExists(destfile) Then
                                                fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                If destfileinfo.LastWriteTime = fileinfo.LastWriteTime And destfileinfo.Length = fileinfo.Length Then
                                                    Try
                                                        IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                        IOUtilityObj.DeleteFile(archivefile)
                                                    Catch ex As Exception
                                                        ErrorCount += 1
                                                        writelog(ex.Message)
                                                    End Try
                                                Else
                                                    destfile = alternate_name(destfile)
                                                    Try
                                                        fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                        ' The per-file link path is built before the copy
                                                        ' because it decides where the new file's
                                                        ' permissions come from.
                                                        linkfile = livefolder & "\" & Path.GetFileName(archivefile) & ".lnk"
                                                        If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                            IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                        End If
                                                        IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                        destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                        ' Permissions come from the link when one exists,
                                                        ' otherwise from the archive file. Failures here are
                                                        ' ignored and not counted, so the copy and delete
                                                        ' still go ahead.
                                                        If IOUtilityObj.FileExists(linkfile) = True Then
                                                            Try
                                                                destfileinfo2 = IOUtilityObj.GetFileInfo(linkfile)
                                                                copy_permissions_file(destfileinfo2, destfileinfo)
                                                            Catch ex As Exception
                                                            End Try
                                                        Else
                                                            Try
                                                                copy_permissions_file(fileinfo, destfileinfo)
                                                            Catch ex As Exception
                                                            End Try
                                                        End If
                                                        destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                        destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                        IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                        IOUtilityObj.DeleteFile(archivefile)
                                                        ' The link is removed only once the archive file is
                                                        ' really gone, so a failed delete leaves both the
                                                        ' archive file and its link.
                                                        If IOUtilityObj.FileExists(linkfile) = True And IOUtilityObj.FileExists(archivefile) = False Then
                                                            Try
                                                                IOUtilityObj.SetFileAttributes(linkfile, FileAttributes.Normal)
                                                                IOUtilityObj.DeleteFile(linkfile)
                                                            Catch ex As Exception
                                                                ErrorCount += 1
                                                                writelog(ex.Message)
                                                            End Try
                                                        End If
                                                    Catch ex As Exception
                                                        ErrorCount += 1
                                                        writelog(ex.Message)
                                                    End Try
                                                End If
                                            Else
                                                'file does not exist. copy the file from the archive.
                                                Try
                                                    fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                    linkfile = livefolder & "\" & Path.GetFileName(archivefile) & ".lnk"
                                                    If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                        IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                    End If
                                                    IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                    destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                    If IOUtilityObj.FileExists(linkfile) = True Then
                                                        Try
                                                            destfileinfo2 = IOUtilityObj.GetFileInfo(linkfile)
                                                            copy_permissions_file(destfileinfo2, destfileinfo)
                                                        Catch ex As Exception
                                                        End Try
                                                    Else
                                                        Try
                                                            copy_permissions_file(fileinfo, destfileinfo)
                                                        Catch ex As Exception
                                                        End Try
                                                    End If
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                            ' Rebuilt here because the alternate-name path may
                                            ' have left linkfile holding another value. This also
                                            ' cleans up links after the same-file and plain-copy
                                            ' paths, which do not remove them themselves.
                                            linkfile = livefolder & "\" & Path.GetFileName(archivefile) & ".lnk"
                                            If IOUtilityObj.FileExists(linkfile) = True And IOUtilityObj.FileExists(archivefile) = False Then
                                                Try
                                                    IOUtilityObj.SetFileAttributes(linkfile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(linkfile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        End If
                                    ' Mode 4 treats an existing live file with the reparse-point
                                    ' attribute as a placeholder. It saves the placeholder's
                                    ' security descriptor as SDDL, deletes the placeholder and
                                    ' marks a link as found. Otherwise the descriptor is taken
                                    ' from the archive file and no link is marked.
                                    Case 4
                                        writelog("Returning File: " & archivefile)
                                        ReturnedCount += 1
                                        destfile = livefolder & "\" & Path.GetFileName(archivefile)
                                        If IOUtilityObj.FileExists(destfile) Then
                                            ' The attribute bits are masked so the test holds
                                            ' whatever other attributes the live file has.
                                            If (IOUtilityObj.GetFileAttributes(destfile) And FileAttributes.ReparsePoint) = FileAttributes.ReparsePoint Then
                                                Try
                                                    destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                    SDDLstr = destfileinfo.GetAccessControl(Security.AccessControl.AccessControlSections.All).GetSecurityDescriptorSddlForm(Security.AccessControl.AccessControlSections.All)
                                                    ' Because the placeholder is deleted here, the
                                                    ' FileExists check below is False and the archive
                                                    ' file is copied under its original name.
                                                    IOUtilityObj.SetFileAttributes(destfile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(destfile)
                                                    destfileinfo = Nothing
                                                    link_exists = True
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            Else
                                                Try
                                                    fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                    SDDLstr = fileinfo.GetAccessControl(Security.AccessControl.AccessControlSections.All).GetSecurityDescriptorSddlForm(Security.AccessControl.AccessControlSections.All)
                                                    destfileinfo = Nothing
                                                    link_exists = False
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        Else
                                            Try
                                                fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                SDDLstr = fileinfo.GetAccessControl(Security.AccessControl.AccessControlSections.All).GetSecurityDescriptorSddlForm(Security.AccessControl.AccessControlSections.All)
                                                fileinfo = Nothing
                                                link_exists = False
                                            Catch ex As Exception
                                                ErrorCount += 1
                                                writelog(ex.Message)
                                            End Try
                                        End If
                                        ' Same gate as mode 3: return when a placeholder was
                                        ' found, or when none was found and ReturnIfLinkExists is
                                        ' False.
                                        If link_exists.Equals(True) = True Or (link_exists.Equals(False) = True And ReturnIfLinkExists.Equals(False) = True) Then
                                            If IOUtilityObj.FileExists(destfile) Then
                                                fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                If destfileinfo.LastWriteTime = fileinfo.LastWriteTime And destfileinfo.Length = fileinfo.Length Then
                                                    Try
                                                        destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                        IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                        IOUtilityObj.DeleteFile(archivefile)
                                                    Catch ex As Exception
                                                        ErrorCount += 1
                                                        writelog(ex.Message)
                                                    End Try
                                                Else
                                                    destfile = alternate_name(destfile)
                                                    Try
                                                        fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                        If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                            IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                        End If
                                                        IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                        destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                        Try
                                                            ' Applies the descriptor saved above. If capturing
                                                            ' it failed, SDDLstr may still be empty, and any
                                                            ' failure here is silently ignored.
                                                            copy_permissions_fileSDDL(SDDLstr, destfileinfo)
                                                        Catch ex As Exception
                                                        End Try
                                                        destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                        destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                        IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                        IOUtilityObj.DeleteFile(archivefile)
                                                    Catch ex As Exception
                                                        ErrorCount += 1
                                                        writelog(ex.Message)
                                                    End Try
                                                End If
                                            Else
                                                Try
                                                    fileinfo = IOUtilityObj.GetFileInfo(archivefile)
                                                    If IOUtilityObj.DirectoryExists(IO.Path.GetDirectoryName(destfile)).Equals(False) Then
                                                        IOUtilityObj.CreateDirectory(IO.Path.GetDirectoryName(destfile))
                                                    End If
                                                    IOUtilityObj.CopyFile(archivefile, destfile, False)
                                                    destfileinfo = IOUtilityObj.GetFileInfo(destfile)
                                                    Try
                                                        copy_permissions_fileSDDL(SDDLstr, destfileinfo)
                                                    Catch ex As Exception
                                                    End Try
                                                    destfileinfo.LastAccessTime = fileinfo.LastAccessTime
                                                    destfileinfo.LastWriteTime = fileinfo.LastWriteTime
                                                    IOUtilityObj.SetFileAttributes(archivefile, FileAttributes.Normal)
                                                    IOUtilityObj.DeleteFile(archivefile)
                                                Catch ex As Exception
                                                    ErrorCount += 1
                                                    writelog(ex.Message)
                                                End Try
                                            End If
                                        End If
                                End Select
                            Catch ex As Exception
                                ErrorCount += 1
                                writelog(ex.Message)
                            End Try
                        End If
                    Next
                End If
            Else
                ' Shows that the walk is only passing through folders outside filterfolder on its
                ' way down.
                currentitem = "Scanning"
            End If
            Dim dirsaccess As Boolean = False
            Dim archivesubdirs() As String
            Try
                ' Subfolders are walked even when this folder's files were filtered out or could
                ' not be listed. Each one maps to livefolder plus the subfolder's name.
                archivesubdirs = IOUtilityObj.GetDirectories(archivefolder)
                dirsaccess = True
            Catch psex As PathTooLongException
                dirsaccess = False
            Catch ex As Exception
                dirsaccess = False
            End Try
            If dirsaccess.Equals(True) Then
                For Each archivesubdir In archivesubdirs
                    ' Recursing before the emptiness check below lets child folders be emptied and
                    ' deleted first, so a parent whose whole tree was returned can be removed in
                    ' the same pass.
                    new_folder(archivesubdir, livefolder & "\" & Path.GetFileName(archivesubdir))
                Next
            End If

            'Delete source folder.
            'Make sure there are no files or folders within to be deleted.
            dirsaccess = False
            Try
                ' Listed again because the recursion may have deleted subfolders since the first
                ' listing.
                archivesubdirs = IOUtilityObj.GetDirectories(archivefolder)
                dirsaccess = True
            Catch psex As PathTooLongException
                dirsaccess = False
            Catch ex As Exception
                dirsaccess = False
            End Try
            Try
                archivefiles = IOUtilityObj.GetFiles(archivefolder)
                archivefilesaccess = True
            Catch psex As PathTooLongException
                archivefilesaccess = False
            Catch ex As Exception
                archivefilesaccess = False
            End Try
            ' AndAlso skips the Length checks when either listing failed, so an array that was
            ' never filled is not read. The folder is deleted only when both listings succeeded
            ' and both are empty. A failed delete is neither counted nor logged.
            If archivefilesaccess.Equals(True) And dirsaccess.Equals(True) AndAlso (archivefiles.Length = 0 And archivesubdirs.Length = 0) Then
                Try
                    IOUtilityObj.DeleteDirectory(archivefolder, True)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a FileSecurity from an SDDL string and writes it to the destination file through the
    ''' IO helper. Every exception is swallowed, so callers never see a failure from here and the
    ''' destination keeps whatever security it already had.
    ''' </summary>
    Private Sub copy_permissions_fileSDDL(ByVal sourcesddl As String, ByRef destfileinfo As IO.FileInfo)
        Try
            Dim objNewFileSecurity As New Security.AccessControl.FileSecurity

            ' Set security descriptor to, essentially, a string of text.
            objNewFileSecurity.SetSecurityDescriptorSddlForm(sourcesddl)

            IOUtilityObj.SetFileAccessControl(destfileinfo.FullName, objNewFileSecurity)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the source file's whole security descriptor, including owner, group, access and audit
    ''' sections, to the destination by reading it as SDDL and writing it back. Reading the audit
    ''' section needs the security privilege, and any failure is swallowed so the return goes on.
    ''' </summary>
    Private Sub copy_permissions_file(ByVal sourcefileinfo As IO.FileInfo, ByVal destfileinfo As IO.FileInfo)
        ' check read filesecurity
        Dim sddlstr As String
        Dim objNewFileSecurity As Security.AccessControl.FileSecurity

        Try
            sddlstr = sourcefileinfo.GetAccessControl(Security.AccessControl.AccessControlSections.All).GetSecurityDescriptorSddlForm(Security.AccessControl.AccessControlSections.All)

            objNewFileSecurity = New Security.AccessControl.FileSecurity

            ' Set security descriptor to, essentially, a string of text.
            objNewFileSecurity.SetSecurityDescriptorSddlForm(sddlstr)

            IOUtilityObj.SetFileAccessControl(destfileinfo.FullName, objNewFileSecurity)
        Catch ex As Exception
        Finally
            sddlstr = Nothing
            objNewFileSecurity = Nothing
        End Try
    End Sub
End Class
