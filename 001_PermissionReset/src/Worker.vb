Imports System.IO
Imports System.Security.AccessControl
Imports System.Xml

''' <summary>
''' Holds the state the form reads for progress, and runs the scan, ACL and ownership steps in that
''' order.
''' </summary>
Public Class Worker

    ' Threading variables
    Public ResetObjList As New ArrayList
    ''' <summary>
    ''' Must be set before StartRun; an empty or unreadable path makes Scan_Log fail, so no ACL or
    ''' ownership step runs.
    ''' </summary>
    Public LogFile As String = ""
    Public AttemptOwnershipChange As Boolean = False
    Public EntriesFound As Integer = 0
    Public EntriesProcessed As Integer = 0
    Public CurrentAction As String = "None"                 ' For the feedback to the form on the current action
    Public CurrentItem As String = ""
    ''' <summary>
    ''' Clearing this stops work between log lines or items; entries already changed stay changed.
    ''' </summary>
    Public Run As Boolean = True
    Public RunComplete As Boolean = False
    ''' <summary>
    ''' The account given full control by the rules; ownership always goes to the identity running
    ''' this process instead.
    ''' </summary>
    Public User As String = ""
    Public OpenedBy As Form1
    Public MaxPathlength As Integer = 250
    Public IOUtilityObj As IOFunctions
    Private instloc As String

#Region "Get Target Folder list to be restored"

    ''' <summary>
    ''' Each step runs only if the one before returned True and Run is still set. RunComplete is set
    ''' whether the steps succeeded or not.
    ''' </summary>
    Public Sub StartRun()
        ' Start the thread running.
        instloc = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "C:\Program Files\ArchiverFS"), "C:\Program Files\ArchiverFS").ToString()
        ' Must follow the registry read, because the config path is built from instloc.
        CheckLongPathEnabled()

        ' 30000 is only set when the service config enables long paths, so IOFunctionsL is picked
        ' only then.
        If MaxPathlength = 30000 Then
            IOUtilityObj = New IOFunctionsL
        Else
            IOUtilityObj = New IOFunctions
        End If

        ' Process the selected rule.
        Dim RunStatus As Boolean = True

        ' 1. Scan the log for entries to be processed.
        RunStatus = Scan_Log()

        ' 2. Add SELF ACL Entries.
        If RunStatus.Equals(True) And Run.Equals(True) Then RunStatus = ACL_Add()

        ' 3. Run Ownership if requested.
        If RunStatus.Equals(True) And Run.Equals(True) Then RunStatus = ACL_TakeOwnership()

        ' RunComplete is set last so the form sees the cleared action and item before it treats
        ' the run as done.
        CurrentAction = "None"
        CurrentItem = "None"
        RunComplete = True

    End Sub

    Private Sub CheckLongPathEnabled()
        Dim MachineConfig As String

        Try
            Dim appConfig As XmlNodeList
            Dim configStr As String

            MachineConfig = instloc & "\ArchiverFS Service.exe.config"

            Dim xmlDoc As XmlDocument = New XmlDocument

            configStr = ""

            xmlDoc.Load(MachineConfig)

            ' A config with no runtime element throws here, and the Catch falls back to 250.
            appConfig = xmlDoc.DocumentElement.SelectSingleNode("runtime").SelectNodes("AppContextSwitchOverrides")

            ' Get the value of each "AppContextSwitchOverrides" element
            For Each xnode As XmlNode In appConfig

                ' Only the last AppContextSwitchOverrides element counts, because each pass
                ' overwrites configStr.
                configStr = xnode.Attributes.GetNamedItem("value").Value

            Next

            ' Exact match apart from case: a space after the semicolon or the two switches in the
            ' other order gives 250.
            If configStr.ToLower.Equals("switch.system.io.uselegacypathhandling=false;switch.system.io.blocklongpaths=false") Then

                MaxPathlength = 30000
            Else
                MaxPathlength = 250

            End If

            appConfig = Nothing

        Catch ex As Exception
            ' A missing or malformed config also falls back to the short limit.
            MaxPathlength = 250
        End Try

    End Sub

    Public Function Scan_Log() As Boolean
        Dim retval As Boolean = True

        Dim reader As StreamReader = Nothing
        Dim tline As String = ""

        Dim resobj As ResetObj

        Dim exists As Boolean = False

        Try

            CurrentAction = "Parsing Log File"

            'read the log file
            'write to the object list all items to be reset with ACL

            reader = New StreamReader(LogFile)

            Do While reader.EndOfStream = False
                'Get Line

                If Run.Equals(False) Then Exit Do

                'put line of text into <tline> variable
                tline = reader.ReadLine()

                ' This branch adds without checking the list, so a repeated line gives a second
                ' entry and a second count.
                If tline.IndexOf("Error - Cannot access the files in ") > -1 Then
                    'A folder was skipped due to Access denied to files

                    tline = tline.Replace("Error - Cannot access the files in ", "")
                    tline = tline.Replace(". Reason = Access to the path ", "")
                    'Remove beginning half of string last index of '
                    tline = tline.Remove(0, tline.IndexOf("'") + 1)

                    ' Example: "X. Reason = Access to the path 'C:\a\b' is denied.<br>" is cut
                    ' through the first quote, then the suffix and tag are dropped, leaving
                    ' "C:\a\b". With no quote, IndexOf gives -1 and nothing is removed.
                    tline = tline.Replace("' is denied.", "")
                    tline = tline.Replace("<br>", "")

                    'Create an object in ArrayList
                    resobj = New ResetObj

                    'set path attribute
                    resobj.Path = tline

                    'set IsFolder attribute
                    resobj.IsFolder = True

                    'set ACL_ChangeAttempted attribute
                    resobj.ACL_ChangeAttempted = False

                    'set ACL_ChangedOk attribute
                    resobj.ACL_ChangedOk = False

                    'set Owner_ChangeAttempted
                    resobj.Ownership_ChangeAttempted = False

                    'set Ownership_ChangedOk
                    resobj.Ownership_ChangedOk = False

                    'set ErrorMsg attribute
                    resobj.ErrorMsg = ""

                    'Add to reset object list
                    ResetObjList.Add(resobj)

                    EntriesFound += 1

                ElseIf tline.IndexOf("Error - Cannot access the Sub-Directories in ") > -1 Then
                    'A folder was skipped due to Access denied for sub-directories

                    tline = tline.Replace("Error - Cannot access the Sub-Directories in ", "")
                    'Remove beginning half of string last index of '
                    tline = tline.Remove(0, tline.IndexOf("'") + 1)

                    tline = tline.Replace("' is denied.", "")

                    tline = tline.Replace("<br>", "")

                    'Check if path is already included in list
                    exists = False
                    For Each ro As ResetObj In ResetObjList

                        ' Case-sensitive exact match, and each new line scans the whole list.
                        If ro.Path.Equals(tline) Then
                            'already in the list
                            exists = True

                            Exit For
                        End If

                    Next

                    If exists.Equals(False) Then
                        'Not already added to the tobeFound list

                        'Create an object in ArrayList
                        resobj = New ResetObj

                        'set path attribute
                        resobj.Path = tline

                        'set IsFolder attribute
                        resobj.IsFolder = True

                        'set ACL_ChangeAttempted attribute
                        resobj.ACL_ChangeAttempted = False

                        'set ACL_ChangedOk attribute
                        resobj.ACL_ChangedOk = False

                        'set Owner_ChangeAttempted
                        resobj.Ownership_ChangeAttempted = False

                        'set Ownership_ChangedOk
                        resobj.Ownership_ChangedOk = False

                        'set ErrorMsg attribute
                        resobj.ErrorMsg = ""

                        'Add to reset object list
                        ResetObjList.Add(resobj)

                        EntriesFound += 1

                    End If

                ElseIf tline.IndexOf("EXTENDED ERROR TRAP - 15 - Access to the path '") > -1 And tline.IndexOf("' is denied.") > -1 Then
                    'A file was skipped due to Access denied

                    tline = tline.Replace("EXTENDED ERROR TRAP - 15 - Access to the path '", "")
                    ' Both markers must be present; these entries are files, so they get a single
                    ' rule with no inheritance.
                    tline = tline.Replace("' is denied.", "")

                    tline = tline.Replace("<br>", "")

                    'Check if path is already included in list
                    exists = False
                    For Each ro As ResetObj In ResetObjList

                        If ro.Path.Equals(tline) Then
                            'already in the list
                            exists = True

                            Exit For
                        End If

                    Next

                    If exists.Equals(False) Then
                        'Not already added to the tobeFound list

                        'Create an object in ArrayList
                        resobj = New ResetObj

                        'set path attribute
                        resobj.Path = tline

                        'set IsFolder attribute
                        resobj.IsFolder = False

                        'set ACL_ChangeAttempted attribute
                        resobj.ACL_ChangeAttempted = False

                        'set ACL_ChangedOk attribute
                        resobj.ACL_ChangedOk = False

                        'set Owner_ChangeAttempted
                        resobj.Ownership_ChangeAttempted = False

                        'set Ownership_ChangedOk
                        resobj.Ownership_ChangedOk = False

                        'set ErrorMsg attribute
                        resobj.ErrorMsg = ""

                        'Add to reset object list
                        ResetObjList.Add(resobj)

                        EntriesFound += 1

                    End If

                End If

            Loop

        Catch ex As Exception

            ' Entries added before the error stay in the list and in EntriesFound, but the later
            ' steps are skipped.
            retval = False

            MessageBox.Show("Action:" & CurrentAction & " Current Item:" & CurrentItem & " Message: " & ex.Message)
        Finally
            ' Closes the log even when reading failed part way.
            If reader Is Nothing = False Then reader.Close()

        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Acts only when AttemptOwnershipChange is set, and only on items whose ACL step was tried and
    ''' failed. Always returns True; failures are kept per item.
    ''' </summary>
    Public Function ACL_TakeOwnership() As Boolean
        Dim retVal As Boolean = True

        CurrentAction = "Taking Ownership where ACL entries failed"

        Dim dirsec As Security.AccessControl.DirectorySecurity
        Dim filesec As Security.AccessControl.FileSecurity

        If AttemptOwnershipChange.Equals(True) Then
            For Each resobj As ResetObj In ResetObjList

                If Run.Equals(False) Then Exit For

                CurrentItem = resobj.Path

                If resobj.ACL_ChangeAttempted.Equals(True) And resobj.ACL_ChangedOk.Equals(False) Then

                    Try

                        'current item = target folder
                        If resobj.IsFolder.Equals(True) Then

                            ''DIRECTORY''

                            resobj.Ownership_ChangeAttempted = True

                            ' Only the owner is written from a new descriptor, since the item's own
                            ' cannot be read here; it is read once the owner is set.
                            dirsec = New DirectorySecurity()

                            'ADD YOURSELF AS OWNER
                            dirsec.SetOwner(System.Security.Principal.WindowsIdentity.GetCurrent().User)

                            ' The owner is written before the rules because an owner can change
                            ' the DACL even when no rule grants that right.
                            IOUtilityObj.SetDirectoryAccessControl(resobj.Path, dirsec)
                            dirsec = IOUtilityObj.GetDirectoryInfo(resobj.Path).GetAccessControl()

                            'Full control
                            dirsec.AddAccessRule(New FileSystemAccessRule(User, FileSystemRights.FullControl, InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
                            ' The object-inherit rule reaches files and the container-inherit rule
                            ' reaches subfolders; both also cover the folder itself.
                            dirsec.AddAccessRule(New FileSystemAccessRule(User, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit, PropagationFlags.None, AccessControlType.Allow))

                            IOUtilityObj.SetDirectoryAccessControl(resobj.Path, dirsec)

                            resobj.Ownership_ChangedOk = True

                            ' Only items that failed in ACL_Add reach this count, so each item
                            ' adds to EntriesProcessed at most once across the two steps.
                            EntriesProcessed += 1

                        ElseIf resobj.IsFolder.Equals(False) Then

                            'FILE '' 

                            resobj.Ownership_ChangeAttempted = True

                            filesec = New FileSecurity()

                            'ADD YOURSELF AS OWNER
                            filesec.SetOwner(System.Security.Principal.WindowsIdentity.GetCurrent().User)

                            IOUtilityObj.SetFileAccessControl(resobj.Path, filesec)
                            filesec = IOUtilityObj.GetFileInfo(resobj.Path).GetAccessControl()

                            'Full control
                            filesec.AddAccessRule(New FileSystemAccessRule(User, FileSystemRights.FullControl, AccessControlType.Allow))

                            IOUtilityObj.SetFileAccessControl(resobj.Path, filesec)

                            resobj.Ownership_ChangedOk = True

                            EntriesProcessed += 1

                        End If

                    Catch ex As Exception

                        ' Ownership_ChangeAttempted stays True, and the ACL step's error text is
                        ' replaced by this one.
                        dirsec = Nothing
                        filesec = Nothing
                        resobj.Ownership_ChangedOk = False
                        resobj.ErrorMsg = ex.Message

                    Finally

                        dirsec = Nothing
                        filesec = Nothing

                    End Try

                End If

            Next

        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Always returns True, so the ownership step still runs when items fail; each failure is kept
    ''' on its ResetObj.
    ''' </summary>
    Public Function ACL_Add() As Boolean

        Dim retVal As Boolean = True

        CurrentAction = "Adding ACL Entries"

        ' Object to view and set directory permissions. 
        Dim dirsec As Security.AccessControl.DirectorySecurity
        Dim filesec As Security.AccessControl.FileSecurity

        'FOR EACH ITEM IN THE .LOG AND/OR ARCHIVE FILE ADD ACL ENTRY'
        For Each resobj As ResetObj In ResetObjList

            If Run.Equals(False) Then Exit For

            Try

                CurrentItem = resobj.Path

                'current item = target folder
                If resobj.IsFolder.Equals(True) Then

                    'DIRECTORY'
                    resobj.ACL_ChangeAttempted = True

                    dirsec = IOUtilityObj.GetDirectoryAccessControl(resobj.Path)

                    'Full control
                    dirsec.AddAccessRule(New FileSystemAccessRule(User, FileSystemRights.FullControl, InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
                    dirsec.AddAccessRule(New FileSystemAccessRule(User, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit, PropagationFlags.None, AccessControlType.Allow))

                    IOUtilityObj.SetDirectoryAccessControl(resobj.Path, dirsec)

                    ' Set only after the write succeeds; ACL_TakeOwnership picks up the items
                    ' where this stays False.
                    resobj.ACL_ChangedOk = True

                    EntriesProcessed += 1

                ElseIf resobj.IsFolder.Equals(False) Then

                    'FILE'
                    resobj.ACL_ChangeAttempted = True

                    'Full control
                    filesec = IOUtilityObj.GetFileAccessControl(resobj.Path)
                    filesec.AddAccessRule(New FileSystemAccessRule(User, FileSystemRights.FullControl, AccessControlType.Allow))

                    'Added needed rights to the given file..
                    IOUtilityObj.SetFileAccessControl(resobj.Path, filesec)

                    resobj.ACL_ChangedOk = True

                    EntriesProcessed += 1

                End If

            Catch ex As Exception

                dirsec = Nothing
                filesec = Nothing
                ' ACL_ChangeAttempted was already set, which marks this item for the ownership
                ' step.
                resobj.ACL_ChangedOk = False
                resobj.ErrorMsg = ex.Message

            Finally

                dirsec = Nothing
                filesec = Nothing

            End Try

        Next

        Return retVal
    End Function

#End Region

End Class
