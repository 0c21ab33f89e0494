Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Principal

Public Class dbInstall
    ''' <summary>
    ''' status first holds the localized String6 text and ends as String5, whether setup succeeded
    ''' or not. Progress moves through step numbers: 2 to 9 while the main database is attached and
    ''' its logins are set up, then 10 and 11 for the reporting database.
    ''' </summary>
    Public status As String = "Idle"
    Public Progress As Integer = 1
    ''' <summary>
    ''' Stays True for the whole of startinstall, including the five-second pause at the end. It
    ''' turns False earlier only when the first connection test fails, where it is set together with
    ''' Progress = 9.
    ''' </summary>
    Public running As Boolean = True
    Public DBCONSTRING As String = ""
    Public REPORTDBCONSTRING As String = ""
    Public instloc As String = ""
    ''' <summary>
    ''' Assigned at the top of startinstall, before the Try, so the outer error handler can always
    ''' read localized strings from it.
    ''' </summary>
    Dim resmgr As System.Resources.ResourceManager

    ''' <summary>
    ''' Declares the ANSI variant of the Win32 account lookup. startinstall resolves group SIDs with
    ''' SecurityIdentifier.Translate instead.
    ''' </summary>
    Public Declare Function LookupAccountSid Lib "advapi32.dll" Alias "LookupAccountSidA" (ByVal systemName As String, ByVal psid() As Byte, ByVal accountName As String, ByRef cbAccount As Integer, ByVal domainName As String, ByRef cbDomainName As Integer, ByRef use As Integer) As Boolean

    Public Sub startinstall()
        ' CurrentCulture.ToString gives the culture name, for example "zh-HK". The Traditional and
        ' Simplified Chinese names pick their own resource sets, and every other culture falls
        ' back to the en-GB resources.
        Select Case System.Globalization.CultureInfo.CurrentCulture.ToString
            Case "zh-CHT" 'Chinese Traditional
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly)
            Case "zh-CHS" 'Chinese Simpled
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly)
            Case "zh-TW" 'Taiwan
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly)
            Case "zh-ST" 'Taiwan
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly)
            Case "zh-MO" 'Macau S.A.R.
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly)
            Case "zh-HK" 'Hong Kong S.A.R. China
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hant", System.Reflection.Assembly.GetExecutingAssembly)
            Case "zh-CN" 'Simplified Chinese 
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_zh-Hans", System.Reflection.Assembly.GetExecutingAssembly)
            Case Else 'Resource_en-GB as default
                resmgr = New System.Resources.ResourceManager("DBInstall.Resource_en-GB", System.Reflection.Assembly.GetExecutingAssembly)
        End Select
        status = resmgr.GetString("String6")

        Try
            Dim blnWorked As Boolean = False
            Dim CanAttach As Boolean = False
            ' master exists on every SQL Server instance, so a successful open only proves that
            ' .\SQLEXPRESS answers, whatever state the application databases are in.
            Dim sConn As New SqlConnection("Data Source=.\SQLEXPRESS;Initial Catalog=master;Integrated Security=True")
            'see if we can connect to .\SQLExpress
            Try
                sConn.Open()
                sConn.Close()
                blnWorked = True
            Catch ex As Exception
                blnWorked = False
            End Try
            ' If the instance cannot be reached, nothing is attached. The method still falls
            ' through to the final status, the pause and running = False.
            If blnWorked.Equals(False) Then
                MessageBox.Show("An attempt to connect to the local SQL Express instance using '.\SQLExpress' failed. Once the install has completed please install SQL Express 2008 R2 or later and run 'DBInstall.exe' from the Archive Manager program folder.", "Cannot Contact Local SQL Express Instance", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Progress = 9
                running = False
            Else
                'check if we can connect to my normal DBCONSTRING
                'do not attach a copy if one already exists
                sConn.ConnectionString = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "DBCONSTRING", "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBv3;Integrated Security=True"), "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBv3;Integrated Security=True")
                Try
                    sConn.Open()
                    sConn.Close()
                    ' True here means the existing database already answered, so the attach block
                    ' below is skipped and Progress stays at 1 until the reporting step.
                    CanAttach = True
                Catch ex As Exception
                    CanAttach = False
                End Try

                If CanAttach = False Then
                    ' When INSTLOC is absent, the literal "NotInstalled" becomes the folder part
                    ' of the file paths built below.
                    Dim instlocation As String = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "NotInstalled"), "NotInstalled")
                    Progress = 2
                    sConn = New SqlConnection("Data Source=.\SQLEXPRESS;Database=Master;Integrated Security=True;User Instance=False")
                    ' Single quotes in the folder are doubled to fit inside the N'...' literals.
                    ' For example, C:\O'Neil becomes N'C:\O''Neil\AMDBv3.mdf'. A failure of this
                    ' attach is not caught locally, so it goes to the outer handler and the
                    ' reporting database is not attempted.
                    Dim sCmd As New SqlCommand("EXEC sp_attach_db @dbname = N'AMDBv3', @filename1 = N'" & Replace(instlocation, "'", "''") & "\AMDBv3.mdf', @filename2 = N'" & Replace(instlocation, "'", "''") & "\AMDBv3_log.ldf'", sConn)
                    Progress = 3
                    sConn.Open()
                    sCmd.ExecuteNonQuery()
                    ' create login for BUILTIN\Administrators
                    Dim GroupAccount As String = ""
                    Try
                        ' The well-known SID is translated into the account name for this
                        ' machine's language, so the CREATE LOGIN text matches the group's real
                        ' local name. Each login step has its own empty Catch, so a failing step,
                        ' such as a login that already exists, does not stop the steps after it.
                        GroupAccount = New SecurityIdentifier("S-1-5-32-544").Translate(GetType(NTAccount)).ToString
                        ' A "]" in the account name is doubled so that it stays inside the
                        ' bracketed identifier.
                        sCmd.CommandText = "CREATE LOGIN [" & Replace(GroupAccount, "]", "]]") & "] FROM WINDOWS WITH DEFAULT_DATABASE=[master]"
                        sCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    Progress = 4
                    ' add login to sysadmin server role
                    Try
                        GroupAccount = New SecurityIdentifier("S-1-5-32-544").Translate(GetType(NTAccount)).ToString
                        ' This runs even when the CREATE LOGIN above failed, so an existing login
                        ' is still added to sysadmin.
                        sCmd.CommandText = "sp_addsrvrolemember N'" & Replace(GroupAccount, "'", "''") & "', N'sysadmin'"
                        sCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    Progress = 5
                    ' create login for BUILTIN\Users
                    Try
                        GroupAccount = New SecurityIdentifier("S-1-5-32-545").Translate(GetType(NTAccount)).ToString
                        sCmd.CommandText = "CREATE LOGIN [" & Replace(GroupAccount, "]", "]]") & "] FROM WINDOWS WITH DEFAULT_DATABASE=[master]"
                        sCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    Progress = 6
                    ' give the login the job database alone, as its owner
                    Try
                        GroupAccount = New SecurityIdentifier("S-1-5-32-545").Translate(GetType(NTAccount)).ToString
                        ' The three-part names run both procedures in the AMDBv3 database while
                        ' the connection stays on master. The login goes in as a parameter, so no
                        ' manual quoting is needed here.
                        sCmd.CommandText = "EXEC [AMDBv3].sys.sp_grantdbaccess @login; EXEC [AMDBv3].sys.sp_addrolemember N'db_owner', @login"
                        sCmd.Parameters.Clear()
                        sCmd.Parameters.AddWithValue("@login", GroupAccount)
                        sCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    Progress = 7
                    ' create login for NT AUTHORITY\Authenticated Users
                    Try
                        GroupAccount = New SecurityIdentifier("S-1-5-11").Translate(GetType(NTAccount)).ToString
                        sCmd.CommandText = "CREATE LOGIN [" & Replace(GroupAccount, "]", "]]") & "] FROM WINDOWS WITH DEFAULT_DATABASE=[master]"
                        sCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    Progress = 8
                    ' give the login the job database alone, as its owner
                    Try
                        GroupAccount = New SecurityIdentifier("S-1-5-11").Translate(GetType(NTAccount)).ToString
                        sCmd.CommandText = "EXEC [AMDBv3].sys.sp_grantdbaccess @login; EXEC [AMDBv3].sys.sp_addrolemember N'db_owner', @login"
                        sCmd.Parameters.Clear()
                        sCmd.Parameters.AddWithValue("@login", GroupAccount)
                        sCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try

                    Progress = 9
                    sConn.Close()
                End If

                'check if we can connect to my normal REPORTDBCONSTRING
                'do not attach a copy if one already exists
                CanAttach = False
                sConn.ConnectionString = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "REPORTDBCONSTRING", "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3REPORTING;Integrated Security=True"), "Data Source=.\SQLEXPRESS;Initial Catalog=AMDBV3REPORTING;Integrated Security=True")
                Try
                    sConn.Open()
                    sConn.Close()
                    CanAttach = True
                Catch ex As Exception
                    CanAttach = False
                End Try
                If Not CanAttach Then
                    Dim instlocation As String = If(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LansaVik\AMV3", "INSTLOC", "NotInstalled"), "NotInstalled")
                    Progress = 10
                    ' Only a closed SqlConnection accepts a new ConnectionString. The connection
                    ' is closed here whether or not the probe above succeeded.
                    sConn.ConnectionString = "Data Source=.\SQLEXPRESS;Database=Master;Integrated Security=True;User Instance=False"
                    ' The quote-doubling rule is the same as for the main database. Only an attach
                    ' is done here; no logins or role memberships are set up for the reporting
                    ' database.
                    Dim sCmd As New SqlCommand("EXEC sp_attach_db @dbname = N'AMDBv3REPORTING', @filename1 = N'" & Replace(instlocation, "'", "''") & "\AMDBv3Reporting.mdf', @filename2 = N'" & Replace(instlocation, "'", "''") & "\AMDBv3Reporting_log.ldf'", sConn)
                    Progress = 11
                    sConn.Open()
                    sCmd.ExecuteNonQuery()
                    sConn.Close()
                End If
            End If

        Catch ex As Exception
            ' String3 becomes the message text, and the caption joins String4 with the exception
            ' message.
            MessageBox.Show(resmgr.GetString("String3"), resmgr.GetString("String4") & ":" & ex.Message, MessageBoxButtons.OK)
        End Try

        status = resmgr.GetString("String5")

        ' The final status stays visible for five seconds while running is still True, and only
        ' then does the flag drop to False.
        Threading.Thread.Sleep(5000)
        running = False

    End Sub

End Class
