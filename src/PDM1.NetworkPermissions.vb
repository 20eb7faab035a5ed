' Enumerates the computers in the local machine's domain into a list box, checks names against
' that list, and changes folder and file access rules on shared data. LoadComputersOnNetwork fills
' frmNull.lstCompsOnline, and IsComputerOnNetwork reads it back, so the list must be loaded before
' names are checked. SetFolderPermissionsShell resolves the folder path with GetUnivPath and then
' calls SetFolderPermissions, first as the logged-on user and then, if that fails, under the
' configured admin account. SetFilePermissions and SetFolderPermissions report progress through
' the shared frmProgress form. SetFilePermissions first adjusts the parent folder's rules and then
' the rules on each file that shares the target's base name.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.IO

Partial Module PDM1
    ''' <summary>
    ''' Repopulates the computer list from Active Directory. The tcheck flag lets a stored setting
    ''' in doc suppress the lookup, and in that case the list is still cleared.
    ''' </summary>
    Sub LoadComputersOnNetwork(ByVal tcheck As Boolean, ByVal tindex As Integer, ByVal tappid As Integer)

        ' Load an array with computer names
        '
        Dim co As Management.ManagementObject
        Dim ms As Management.ManagementScope
        Dim searcher As Management.ManagementObjectSearcher
        Dim wmq As String
        Dim q As Management.SelectQuery
        Dim oc As Management.ManagementObjectCollection

        ' Declared but never filled. Names go straight into the list box.
        Dim mylist As IList = New List(Of String)

        ' Win32_ComputerSystem describes the machine running this code. Its Domain property
        ' supplies the directory to search, so the results cover this machine's own domain only.
        wmq = "SELECT * FROM Win32_ComputerSystem"
        ms = New Management.ManagementScope("root\cimv2")
        q = New Management.SelectQuery(wmq)

        ' From here on, any failure is skipped without a message. Examples are a workgroup
        ' machine, an unreachable domain controller or a failed bind. The list may then be partial
        ' or empty, and the cursor is still reset at the end.
        On Error Resume Next

        ' Clearing comes before the early exit, so a suppressed lookup leaves an empty list rather
        ' than stale names.
        frmNull.lstCompsOnline.Items.Clear()

        If tcheck And doc(tindex, tappid, 17) = "0" Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        searcher = New Management.ManagementObjectSearcher(ms, q)
        oc = searcher.Get()

        ' Version 1.12, 02/01/12 - Enumerate all domains, list 
        ' all computers in AD for each domain, then add them to frmNull listbox.

        For Each co In oc
            Dim ent As System.DirectoryServices.DirectoryEntry
            ent = New System.DirectoryServices.DirectoryEntry(String.Format("LDAP://{0}", co("Domain")))

            Using NtEntry As System.DirectoryServices.DirectoryEntry = ent
                ' This person/user searcher is created and disposed but never run. Only
                ' NtSearchEng below produces results.
                Using search As System.DirectoryServices.DirectorySearcher = New System.DirectoryServices.DirectorySearcher(ent, "(&(objectCategory=person)(objectClass=user))", New String() {"Computer"})
                ' The filter matches every computer object under the domain root. The default
                ' search scope covers the whole subtree, so computers in nested OUs are included.
                Using NtSearchEng As System.DirectoryServices.DirectorySearcher = New System.DirectoryServices.DirectorySearcher(NtEntry) With {.Filter = "(objectClass=computer)"}
                ' FindAll returns every match in one collection. Disposing it through Using
                ' releases the unmanaged search handle.
                Using results As System.DirectoryServices.SearchResultCollection = NtSearchEng.FindAll()

                Dim mycomp As String
                For Each searchres As System.DirectoryServices.SearchResult In results
                    Using resEntry As System.DirectoryServices.DirectoryEntry = searchres.GetDirectoryEntry
                        ' The entry's Name is its relative name, such as "CN=PC01". The entry is
                        ' disposed as soon as the name string is read.
                        mycomp = resEntry.Name.ToString
                    End Using
                    ' If the object is in a child OU then it is prepended with "CN="
                    ' if in the immediate root OU the "CN=" is not present. Anyway, remove it.
                    If InStr(mycomp, "CN=") > 0 Then mycomp = GetRightOf(mycomp, "CN=")
                    ' Duplicates are not filtered. Each directory object adds one row.
                    frmNull.lstCompsOnline.Items.Add(mycomp)
                Next
                End Using
                End Using
                End Using
            End Using
            ent = Nothing
        Next

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True when the name is this machine or appears in the list that
    ''' LoadComputersOnNetwork filled. If the list was never loaded, only the local name matches.
    ''' </summary>
    Function IsComputerOnNetwork(ByVal tcompname As String) As Boolean
        '
        ' Check if computer is registered in domain

        Dim i As Integer
        IsComputerOnNetwork = True
        On Error Resume Next
        ' This shortcut uses an exact, case-sensitive comparison with computername. A different
        ' casing of the local name falls through to the list search below.
        If tcompname = computername Then Exit Function

        IsComputerOnNetwork = False
        For i = 0 To frmNull.lstCompsOnline.Items.Count - 1
            ' The list search trims and upper-cases both sides, so " pc01 " matches a list entry
            ' of "PC01". The first hit ends the loop.
            If UCase(Trim(frmNull.lstCompsOnline.Items(i).ToString)) = UCase(Trim(tcompname)) Then
                IsComputerOnNetwork = True
                Exit For
            End If
        Next

    End Function
    ''' <summary>
    ''' Reports whether another process holds the file. A path ending in a backslash is treated as a
    ''' folder, and a missing file returns False.
    ''' </summary>
    Function FileInUse(ByVal tfile As String) As Boolean
        FileInUse = False
        If Right(tfile, 1) = "\" Then Exit Function
        ' The file is opened for reading with FileShare.None, which needs no other open handle on
        ' it. Any failure counts as "in use", including access denied.
        If (File.Exists(tfile)) Then
            Try
                'An exclusive non-shared lock is obtained as 
                Dim fStream As FileStream = _
                   File.Open(tfile, FileMode.Open, FileAccess.Read, FileShare.None)
                fStream.Close()

            Catch ex As Exception
                FileInUse = True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Adds or removes one Deny rule for permname on a folder. The result is True unless an
    ''' exception occurs, and verbose controls whether the error text is shown.
    ''' </summary>
    Public Function SetFolderPermissions(ByVal inpath As String, ByVal readonlybool As Boolean, ByVal permname As String, ByVal verbose As Boolean) As Boolean
        Dim dInfo As IO.DirectoryInfo
        Dim dSecurity As Security.AccessControl.DirectorySecurity
        Dim rules As Security.AccessControl.AuthorizationRuleCollection
        Dim Rule As Security.AccessControl.FileSystemAccessRule
        Dim inrule As Security.AccessControl.FileSystemAccessRule
        Dim myerr As Exception

        Dim mypath As String

        mypath = inpath
        ' Starts as True, so the two early exits below both report success: the Deny rule is
        ' already present, or there is no Deny rule to remove.
        SetFolderPermissions = True

        Try
            dInfo = New IO.DirectoryInfo(mypath)
            dSecurity = dInfo.GetAccessControl()
            ' Includes inherited rules and translates identities to "DOMAIN\name" strings, which
            ' makes the case-insensitive comparison with permname possible.
            rules = dSecurity.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
            frmProgress.Prog1.Value = 0
            frmProgress.Prog1.Maximum = 100
            If readonlybool Then
                ' Set the access to read only

                For Each Rule In rules
                    ' If any Deny rule already exists for this identity, nothing is changed.
                    ' Repeated calls therefore do not stack rules.
                    If UCase(Rule.IdentityReference.ToString) = UCase(permname) And Rule.AccessControlType = Security.AccessControl.AccessControlType.Deny Then
                        Cursor.Current = Cursors.Default
                        Exit Function
                    End If
                Next
                frmProgress.Show()
                frmProgress.Prog1.Value = 50
                frmProgress.Text = "Please wait - setting folder restrictions..."
                frmProgress.Focus()
                ' Denies writing, appending, changing attributes, executing, deleting, changing
                ' permissions and taking ownership. The rule inherits to subfolders and files, so
                ' read access survives. SetAccessRule replaces any existing Deny rule for the same
                ' identity.
                dSecurity.SetAccessRule(New System.Security.AccessControl.FileSystemAccessRule(permname, Security.AccessControl.FileSystemRights.WriteData Or Security.AccessControl.FileSystemRights.AppendData Or _
                    Security.AccessControl.FileSystemRights.WriteExtendedAttributes Or Security.AccessControl.FileSystemRights.ExecuteFile Or _
                    Security.AccessControl.FileSystemRights.DeleteSubdirectoriesAndFiles Or Security.AccessControl.FileSystemRights.WriteAttributes Or _
                    Security.AccessControl.FileSystemRights.Delete Or Security.AccessControl.FileSystemRights.ChangePermissions Or _
                    Security.AccessControl.FileSystemRights.TakeOwnership, _
                    Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit, Security.AccessControl.PropagationFlags.None, Security.AccessControl.AccessControlType.Deny))
                ' Nothing reaches the disk until the modified DirectorySecurity is written back
                ' here.
                IO.Directory.SetAccessControl(dInfo.FullName, dSecurity)
                frmProgress.Close()
            Else
                ' On the unlock path, only the first Deny rule found for the identity triggers the
                ' removal. Removing that rule's rights covers all matching Deny entries.
                For Each Rule In rules
                    If UCase(Rule.IdentityReference.ToString) = UCase(permname) And Rule.AccessControlType = Security.AccessControl.AccessControlType.Deny Then

                        frmProgress.Show()
                        frmProgress.Prog1.Value = 50
                        frmProgress.Text = "Please wait - removing folder restrictions..."
                        frmProgress.Focus()
                        ' RemoveAccessRule takes away exactly this rights mask from matching Deny
                        ' entries, so the mask must stay identical to the one added above.
                        dSecurity.RemoveAccessRule(New System.Security.AccessControl.FileSystemAccessRule(permname, Security.AccessControl.FileSystemRights.WriteData Or Security.AccessControl.FileSystemRights.AppendData Or _
                            Security.AccessControl.FileSystemRights.WriteExtendedAttributes Or Security.AccessControl.FileSystemRights.ExecuteFile Or _
                            Security.AccessControl.FileSystemRights.DeleteSubdirectoriesAndFiles Or Security.AccessControl.FileSystemRights.WriteAttributes Or _
                            Security.AccessControl.FileSystemRights.Delete Or Security.AccessControl.FileSystemRights.ChangePermissions Or _
                            Security.AccessControl.FileSystemRights.TakeOwnership, _
                            Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit, Security.AccessControl.PropagationFlags.None, Security.AccessControl.AccessControlType.Deny))
                        IO.Directory.SetAccessControl(dInfo.FullName, dSecurity)
                        frmProgress.Close()
                        ' The exit skips the rest of the loop. Rules were read before the change
                        ' and are not re-read.
                        Exit Function
                    End If
                Next
                ' Do nothing - we just wanted to remove something that was never there
            End If
        Catch myerr
            ' The progress form may already be open when the failure happens, so it is closed here
            ' to avoid leaving it on screen.
            If frmProgress.Visible Then frmProgress.Close()
            SetFolderPermissions = False
            If verbose Then MsgBox(myerr.Message)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Locks or unlocks a folder for the logged-on user, using the admin credentials only as a
    ''' fallback. The result is False if the folder is missing or every attempt fails.
    ''' </summary>
    Public Function SetFolderPermissionsShell(ByVal inpath As String, ByVal readonlybool As Boolean) As Boolean
        Dim myname As String
        Dim mypath As String
        Dim worked As Boolean
        ' Wraps the impersonation used by the admin fallback below.
        Dim runasuser As New RunAs_Impersonator
        ' Any unexpected error is skipped, and the function then returns whatever worked holds,
        ' which is False unless a call succeeded.
        On Error Resume Next
        worked = False

        Cursor.Current = Cursors.WaitCursor
        '
        ' Try running set permission under logged-in user account

        myname = System.Security.Principal.WindowsIdentity.GetCurrent().Name

        mypath = inpath
        ' The trailing separator is removed before resolving, for example "S:\Data\" becomes
        ' "S:\Data".
        If Right(mypath, 1) = "\" Then mypath = Left(mypath, mypath.Length - 1)

        ' If path to folder is disconnected then get univseral network path

        mypath = GetUnivPath(mypath)
        If Not Directory.Exists(mypath) Then
            MsgBox("Can't find folder; " + inpath)
            Exit Function
        End If
        '
        ' If "AdminAccount" and "AdminPass" are not set or if admin account doesn't start with a domain, then try logged-on acct
        '
        If Trim(AdminAccount) = "" Or Trim(AdminPass) = "" Or InStr(AdminAccount, "\") = 0 Then
            ' The identity that receives the Deny rule is always myname, captured before any
            ' impersonation. An impersonated retry therefore still targets the logged-on user.
            worked = SetFolderPermissions(mypath, readonlybool, myname, True)
        Else
            '
            ' Else - try administrator account if it is set
            worked = SetFolderPermissions(mypath, readonlybool, myname, False)
            If Not worked Then
                If runasuser.ImpersonateStart(AdminAccount, AdminPass) Then
                    ' Only the retry under admin credentials reports its error to the user.
                    worked = SetFolderPermissions(mypath, readonlybool, myname, True)
                    ' Impersonation is ended only if it was started. Later code runs under the
                    ' original identity.
                    runasuser.ImpersonateStop()
                End If
            End If
        End If
        Cursor.Current = Cursors.Default
        SetFolderPermissionsShell = worked
    End Function
    ''' <summary>
    ''' Grants BUILTIN\Users inheritable read, write and delete rights on a folder. The result is
    ''' True only when a new rule was written. An existing Modify grant or an error gives False.
    ''' </summary>
    Function SetFolderPermissiontoUsersModify(ByVal tpath As String) As Boolean

        Dim dSecurity As Security.AccessControl.DirectorySecurity
        Dim dInfo As IO.DirectoryInfo
        Dim inrule As Security.AccessControl.FileSystemAccessRule
        Dim myerr As Exception

        SetFolderPermissiontoUsersModify = False
        Try
            dInfo = New IO.DirectoryInfo(tpath)
            dSecurity = dInfo.GetAccessControl()
            ' A second descriptor limited to the access section, used only to check for an
            ' existing grant.
            Dim fs As Security.AccessControl.DirectorySecurity = dInfo.GetAccessControl(Security.AccessControl.AccessControlSections.Access)

            For Each myrule As Security.AccessControl.FileSystemAccessRule In fs.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
                ' The check matches on the text of the rights enum. Combined values print like
                ' "Modify, Synchronize", so InStr catches them too.
                If myrule.IdentityReference.ToString = "BUILTIN\Users" And InStr(myrule.FileSystemRights.ToString, "Modify") > 0 Then Exit Function
            Next
            ' The account name "Users" is resolved by the system to the built-in group.
            ' SetAccessRule replaces any other Allow rule that group already has on the folder.
            dSecurity.SetAccessRule(New System.Security.AccessControl.FileSystemAccessRule("Users", Security.AccessControl.FileSystemRights.ReadData Or Security.AccessControl.FileSystemRights.WriteData Or Security.AccessControl.FileSystemRights.AppendData Or _
                Security.AccessControl.FileSystemRights.ReadExtendedAttributes Or Security.AccessControl.FileSystemRights.WriteExtendedAttributes Or Security.AccessControl.FileSystemRights.ExecuteFile Or _
                Security.AccessControl.FileSystemRights.DeleteSubdirectoriesAndFiles Or Security.AccessControl.FileSystemRights.ReadAttributes Or Security.AccessControl.FileSystemRights.WriteAttributes Or _
                Security.AccessControl.FileSystemRights.Delete Or Security.AccessControl.FileSystemRights.ReadPermissions, _
                Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit, Security.AccessControl.PropagationFlags.None, Security.AccessControl.AccessControlType.Allow))
            ' Errors from here, such as lack of rights to change the ACL, fall to the empty Catch
            ' and leave the result False.
            IO.Directory.SetAccessControl(dInfo.FullName, dSecurity)
            SetFolderPermissiontoUsersModify = True
        Catch myerr
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the parent folder's rules and then every file sharing the target's base name. Each
    ''' identity is set to ReadAndExecute when readonlybool is True, or FullControl otherwise.
    ''' </summary>
    Public Function SetFilePermissions(ByVal inpath As String, ByVal readonlybool As Boolean) As Boolean
        Dim dInfo As IO.DirectoryInfo
        Dim dSecurity As Security.AccessControl.DirectorySecurity
        Dim rules As Security.AccessControl.AuthorizationRuleCollection
        Dim Rule As Security.AccessControl.FileSystemAccessRule
        Dim Rule1 As System.Security.AccessControl.AccessRule
        Dim di As IO.DirectoryInfo
        Dim d As IO.FileInfo
        Dim dFileInfos() As IO.FileInfo
        Dim fSecurity As Security.AccessControl.FileSecurity
        Dim fileinfo As System.IO.FileInfo
        Dim myname As String, filename As String
        Dim mypath As String

        ' Any runtime error jumps to ReturnBad, which closes the progress form, shows the error
        ' and returns False.
        On Error GoTo ReturnBad

        ' Check the file exists
        SetFilePermissions = False
        If Not File.Exists(inpath) Then
            MsgBox("Can't find file: " + inpath)
            Exit Function
        End If
        '
        ' Get the path only and strip out trailing "\" if present
        '
        mypath = getpathfromfile(inpath)
        ' Removes the trailing separator so the folder path is used consistently in the calls
        ' below.
        If Right(mypath, 1) = "\" Then mypath = Left(mypath, Len(mypath) - 1)
        '
        ' Get file name only and strip extension
        '
        filename = getfilefrompath(inpath)
        ' With inpath "\\srv\db\Parts.accdb", mypath is "\\srv\db", filename is "Parts.accdb" and
        ' myname is "Parts".
        myname = GetFileWithoutExtension(filename)

        Cursor.Current = Cursors.WaitCursor

        ' Version 2.5.3 - setting correct permissions
        ' Now add file system directories first

        dInfo = New IO.DirectoryInfo(mypath)
        dSecurity = dInfo.GetAccessControl()
        rules = dSecurity.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
        frmProgress.Prog1.Value = 0
        frmProgress.Prog1.Maximum = 100

        Dim IsInheriting As Boolean = False
        For Each Rule In rules
            ' A single inherited entry is enough to trigger the conversion below.
            If Rule.IsInherited Then IsInheriting = True
        Next
        ' If File permissions are inherited - then remove inheritance and ask to convert to explicit
        frmProgress.Show()
        frmProgress.Text = ""
        ' Inherited entries cannot be changed in place. The folder is first made protected, with
        ' its inherited entries copied as explicit ones, and then reloaded so the loop below sees
        ' those copies.
        If IsInheriting Then
            frmProgress.Text = "Please wait - setting folder permissions..."
            frmProgress.Prog1.Value = 33
            frmProgress.Focus()
            System.Windows.Forms.Application.DoEvents()
            ' Remove inheritance and convert all to explicit (i.e.  - set to false means remove everything)
            dSecurity.SetAccessRuleProtection(True, True)
            ' Set new security rule set
            IO.Directory.SetAccessControl(mypath, dSecurity)
            ' Reload permissions
            dSecurity = dInfo.GetAccessControl()
            rules = dSecurity.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
        End If
        '
        ' Check to see if folder is specifically set as "DeleteSubdirectoriesandFiles" - if so set this flag
        '
        IsInheriting = False
        ' Reuses the flag to record whether any folder rule was rewritten, so the folder is
        ' written back only if needed.
        For Each Rule In rules
            ' Each identity holding DeleteSubdirectoriesAndFiles gets a replacement Allow rule
            ' that lacks that right but keeps read, write, delete, permission and ownership
            ' rights. The identity's own inheritance flags are kept.
            If (Rule.FileSystemRights And Security.AccessControl.FileSystemRights.DeleteSubdirectoriesAndFiles) = Security.AccessControl.FileSystemRights.DeleteSubdirectoriesAndFiles Then
                ' 02/2012 version 1.11 - set full control to full control, others to readdata and read execute
                dSecurity.SetAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Rule.IdentityReference, Security.AccessControl.FileSystemRights.ReadData Or Security.AccessControl.FileSystemRights.WriteData Or Security.AccessControl.FileSystemRights.AppendData Or _
                Security.AccessControl.FileSystemRights.ReadExtendedAttributes Or Security.AccessControl.FileSystemRights.WriteExtendedAttributes Or Security.AccessControl.FileSystemRights.ExecuteFile Or _
                 Security.AccessControl.FileSystemRights.ReadAttributes Or Security.AccessControl.FileSystemRights.WriteAttributes Or _
                Security.AccessControl.FileSystemRights.Delete Or Security.AccessControl.FileSystemRights.ReadPermissions Or Security.AccessControl.FileSystemRights.ChangePermissions _
                 Or Security.AccessControl.FileSystemRights.TakeOwnership, Rule.InheritanceFlags, Rule.PropagationFlags, Security.AccessControl.AccessControlType.Allow))
                IsInheriting = True
            End If
        Next
        If IsInheriting Then
            frmProgress.Text = "Please wait - setting folder permissions..."
            frmProgress.Prog1.Value = 66
            frmProgress.Focus()
            System.Windows.Forms.Application.DoEvents()
            IO.Directory.SetAccessControl(mypath, dSecurity)
        End If
        ' The read-only file attribute is set before the ACLs change. Clearing it for the unlock
        ' waits until the end, as noted below.
        If readonlybool Then SetFileAttribs(inpath, True)

        di = New IO.DirectoryInfo(mypath)
        ' The pattern covers every extension, so "Parts.*" matches Parts.accdb and Parts.mdb
        ' alike. inpath was confirmed to exist, so at least one file is found.
        dFileInfos = di.GetFiles(myname + ".*")
        d = New IO.FileInfo(dFileInfos(0).FullName)

        fSecurity = d.GetAccessControl()
        rules = fSecurity.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))

        ' Get the permissions and set them to simpler form

        frmProgress.Prog1.Value = 0
        ' Version 2.2 - now set file permissions on ALL files with this name - regardless of extension
        ' This is just in case files are located in path but ACCDB version takes precedence

        frmProgress.Text = "Please wait - setting file permissions..."
        ' The bar's maximum is estimated from the first file's rule count times the file count.
        ' The guard at the increment below stops the value from passing the maximum if other files
        ' have more rules.
        frmProgress.Prog1.Maximum = rules.Count * dFileInfos.Length
        System.Windows.Forms.Application.DoEvents()
        '
        ' Cycle through all files and set permissions
        '
        ' Version 1.11 - change filepermissions if inherited - otherwise set all files to deny delete access

        For Each fileinfo In dFileInfos
            d = New IO.FileInfo(fileinfo.FullName)
            ' Get the access controls for this file
            fSecurity = d.GetAccessControl()
            ' Each file is read fresh. The rule set changed by the previous file is not reused.
            rules = fSecurity.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
            ' For each control for each file - set permissions on folder
            For Each Rule1 In rules
                ' If inherited then make explicit
                If Rule1.IsInherited Then
                    ' Same conversion as the folder: protect the file and keep its inherited
                    ' entries as explicit ones, write it, then reload.
                    fSecurity.SetAccessRuleProtection(True, True)
                    frmProgress.Focus()
                    System.Windows.Forms.Application.DoEvents()
                    IO.File.SetAccessControl(fileinfo.FullName, fSecurity)
                    ' 10/21/11, added this code so all permissions are set, not just first entry
                    fSecurity = d.GetAccessControl()
                    ' The loop keeps enumerating the collection it started with. Reassigning rules
                    ' only affects what later code would see, while fSecurity now holds the
                    ' explicit copies that SetAccessRule below modifies.
                    rules = fSecurity.GetAccessRules(True, True, GetType(Security.Principal.NTAccount))
                End If
                If readonlybool Then
                    ' SetAccessRule replaces each identity's Allow entry, so every account listed
                    ' on the file ends up with exactly ReadAndExecute, or FullControl in the Else
                    ' branch.
                    fSecurity.SetAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Rule1.IdentityReference, Security.AccessControl.FileSystemRights.ReadAndExecute, Rule1.InheritanceFlags, Rule1.PropagationFlags, Security.AccessControl.AccessControlType.Allow))
                Else
                    fSecurity.SetAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Rule1.IdentityReference, Security.AccessControl.FileSystemRights.FullControl, Rule1.InheritanceFlags, Rule1.PropagationFlags, Security.AccessControl.AccessControlType.Allow))
                End If
                ' Bounded increment, for the case where a file has more rules than the first one
                ' used to size the bar.
                If frmProgress.Prog1.Value < frmProgress.Prog1.Maximum Then frmProgress.Prog1.Value = frmProgress.Prog1.Value + 1
                System.Windows.Forms.Application.DoEvents()
            Next
            ' Set the permissions to the file
            System.IO.File.SetAccessControl(fileinfo.FullName, fSecurity)
        Next
        '
        ' Version 2.6.2 =  if not readonly then reset file attributes to normal, must be done after set permission
        '
        If Not readonlybool Then SetFileAttribs(inpath, False)
        ' The result is set only after every file was written. An error on a later file still
        ' reports False, even though earlier files were already changed.
        SetFilePermissions = True
        '
        ' All done
        '
        Cursor.Current = Cursors.Default
        frmProgress.Close()
        Exit Function

' Reached only through On Error. Err.Description carries the message of whichever call failed.
ReturnBad:
        SetFilePermissions = False
        frmProgress.Close()
        MsgBox(Err.Description)
    End Function
    ''' <summary>
    ''' Returns the universal (network) form of a path, or the input unchanged if the lookup yields
    ''' nothing or fails.
    ''' </summary>
    Function GetUnivPath(ByVal inpath As String) As String
        '
        ' Version 2.9.1 - get universal path name for drive
        '
        Dim myversobj As MPR_DotNET_Version
        On Error Resume Next
        myversobj = New MPR_DotNET_Version(inpath)
        GetUnivPath = myversobj.GetUnivseralName
        ' A failed constructor or call leaves the result as Nothing. In Visual Basic, Nothing
        ' compares equal to "", so the input path is returned.
        If GetUnivPath = "" Then GetUnivPath = inpath
        '
    End Function
    ''' <summary>
    ''' Opens a connection to a UNC share under explicit credentials and reports success as a
    ''' Boolean. Failures are written to the console, not shown to the user.
    ''' </summary>
    Function NetUseWithCredentials(ByVal strUNCPath As String, ByVal strUser As String, ByVal strDomain As String, ByVal strPass As String) As Boolean

        Dim lngRetVal As UInt32
        Dim lngResult As UInt32
        Dim tCon As ADVAPI32.USE_INFO_2

        'Check for valid string 
        If Not (strUNCPath.Length > 1 And strUser.Length > 1) Then
            ' Both the path and the user name must be longer than one character. The log line
            ' shows the path and user but never the password.
            Console.WriteLine("Remote_Logon." + New System.Diagnostics.StackFrame().GetMethod().Name + " Invalid path or user: " + strUNCPath + " | " + strUser)
            Return False
        End If

        Try
            'Initialize 
            tCon = New ADVAPI32.USE_INFO_2()

            'Set remote resource for connection 
            tCon.ui2_remote = strUNCPath
            tCon.ui2_username = strUser
            tCon.ui2_domainname = strDomain
            tCon.ui2_password = strPass
            ' These two fields are filled with fixed values before the call. The domain, password
            ' and remote path come from the arguments.
            tCon.ui2_asg_type = 0
            tCon.ui2_usecount = 1

            'Map drive with specified user 
            lngRetVal = ADVAPI32.NetUseAdd(Nothing, 2, tCon, lngResult)

            ' NetUseAdd returns 0 on success. Any other status is logged with its numeric value,
            ' and lngResult receives the index of a rejected field, which is not used.
            If lngRetVal = 0 Then
                Return True
            Else
                Console.WriteLine("Remote_Logon." + New System.Diagnostics.StackFrame().GetMethod().Name + " Unable to logon: " + strUNCPath + " | " + strUser + " | " + CStr(lngRetVal))
                Return False

            End If

        Catch ex As Exception
            ' Exceptions such as a failed native call are logged in full and turned into a False
            ' result.
            Console.WriteLine("Remote_Logon." + New System.Diagnostics.StackFrame().GetMethod().Name + " " + ex.ToString())
            Return False
        End Try

    End Function

End Module
