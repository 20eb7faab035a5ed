Option Explicit On

Imports System.IO
Imports System.Globalization

Partial Module PDM1


    ''' <summary>
    ''' Runs the start-up sequence. It checks the command-line code, works out the local app and
    ''' data folders, and records the workstation's identity in the registry. It then settles
    ''' DBPath, running the setup or database-chooser dialogs when needed, and keeps the start
    ''' executable and history file in step with the database copies. Last, it loads form layout
    ''' values and the CONFIG files into globals. Later steps read DBPath and values set by earlier
    ''' ones, so the order of the blocks matters.
    ''' </summary>
    Public Sub GlobalAssign()

        ' IDX indexes the list loops. After a For loop finishes, it holds the item count, and that
        ' count is then used as the index of the blank end marker.
        Dim IDX As Integer
        Dim idxpri As Integer
        Dim idxechg As Integer
        ' filetime2 and filetime3 hold the update stamps of the local and database copies of the
        ' start executable. They are only tested for equality, so a database copy that is older
        ' than the local one still replaces it.
        Dim filetime2 As Long
        Dim filetime3 As Long
        ' Holds the answer to each Yes/No prompt in turn.
        Dim haschk As MsgBoxResult
        ' Stays 0 unless PN.CFG's "Rev Release=" is exactly "L", in which case it becomes 1. It is
        ' passed on to InitPNglobals.
        Dim revpos As Short
        Dim p As String

        Dim dateInfo As DateTimeFormatInfo

        dateInfo = CultureInfo.CurrentCulture.DateTimeFormat

        ' From here on, any failing statement (a missing file, a registry error, a failed copy) is
        ' skipped and the next line runs. The stamp comparisons after each File.Copy are how a
        ' failed copy gets noticed.
        On Error Resume Next

        ' Command() returns the raw command-line text. Anything other than InitCode ends the
        ' process before any global is assigned.
        If Command() <> InitCode Then
            MsgBox("Wrong PDM file serial number.  Ending program.")
            End
        End If

        'Assign global variables to be used.

        systype = Environment.OSVersion.Version.Major

        ' On OS major versions below 6 the process counts as elevated without a check. Otherwise
        ' it is elevated only if the current Windows identity is in the built-in Administrators
        ' role. isElevated later decides between restarting elevated and just showing a message.
        If systype < 6 Then
            isElevated = True
        Else
            Dim principal As New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent)
            isElevated = principal.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
        End If

        ' VersionText is "V" followed by whatever GetRightOf returns to the right of "." in the
        ' product version.
        VersionText = "V" & GetRightOf(Application.ProductVersion, ".")

        ' LocalAppPath is the executable's folder. On older OS versions the data folder is the
        ' same folder; otherwise it is a subfolder of the common application data folder.
        LocalAppPath = My.Application.Info.DirectoryPath

        If systype < 6 Then
            LocalDataPath = LocalAppPath
        Else
            LocalDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "PDMLynx"
        End If

        ' Both paths get a trailing backslash so file names can be appended directly, as in
        ' LocalDataPath & "help\...".
        If Right(LocalDataPath, 1) <> "\" Then LocalDataPath = LocalDataPath & "\"
        If Right(LocalAppPath, 1) <> "\" Then LocalAppPath = LocalAppPath & "\"
        ' The installer makes the local data folder on Windows; here the program makes it.
        My.Computer.FileSystem.CreateDirectory(LocalDataPath)

        ' A data path starting with "\\" is a UNC network path, and the program stops there.
        If Left(LocalDataPath, 2) = "\\" Then
            MsgBox("Can't run PDMLynx from network.  Install program on Workstation.")
            End
        End If

        'First update the current workstation and authorization values.

        computername = GetCompName()
        ' These identity values feed the registry fallbacks below and then GetAuth.
        compusername = GetCompUserName()
        macident = GetMACs_AdaptInfo()

        ' Runs before the registry reconciliation that follows.
        PreDBPathID()

        ' The first MAC string seen is stored as MACid, and a later different one goes to MACid2
        ' while MACid stays unchanged. For example, with "A" stored and "B" read now, MACid2
        ' becomes "B" and macident stays "B". When no MAC can be read, the stored MACid is used
        ' instead, so GetAuth still gets a value.
        If macident <> "" Then
            If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid") = "" Then
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid", macident)
            Else
                If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid") <> macident Then
                    RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid2", macident)
                End If
            End If
        Else
            If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid") <> "" Then
                macident = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid")
            End If
        End If

        ' The workstation name uses the same scheme: wkstname holds the first name seen, wkstname2
        ' a differing one, and the stored name is used when none can be read.
        If computername <> "" Then
            If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname") = "" Then
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname", computername)
            Else
                If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname") <> computername Then
                    RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname2", computername)
                End If
            End If
        Else
            If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname") <> "" Then
                computername = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname")
            End If
        End If

        ' Must come after both fallbacks so that it sees the reconciled name and MAC.
        CompAuth = GetAuth(computername, macident, False)

        ' A user with no database path of their own gets the machine-wide one copied in, so a new
        ' user on a workstation that is already set up skips the setup questions.
        If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive") = "" Then
            If RegGetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Belvofen\rennenia", "NetworkDrive") <> "" Then
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", RegGetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Belvofen\rennenia", "NetworkDrive"))
            End If
        End If

        ' Still no path, so setup is needed. Each branch presets frmStartup's check boxes and then
        ' shows it modally with Command1 enabled; declining the second question ends the program.
        If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive") = "" Then
            ' Registry.GetValue returns the default "-" when the value name does not exist under
            ' the key. An existing but empty value goes to the Else branch instead.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", "-").ToString = "-" Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", "-") Is Nothing Then
                ' Yes to the first question checks only Check3. Otherwise the second answer checks
                ' exactly one of Check1 (an existing database) or Check2 and clears the other two.
                haschk = MsgBox("Is this a first-time installation of PDMLynx for your entire organization?", MsgBoxStyle.YesNo)
                If haschk = MsgBoxResult.Yes Then
                    frmStartup.Check3.CheckState = CheckState.Checked
                Else
                    haschk = MsgBox("Has this workstation ever been connected to an existing PDMLynx Database?", MsgBoxStyle.YesNo)
                    If haschk = MsgBoxResult.Yes Then
                        frmStartup.Check1.CheckState = CheckState.Checked
                        frmStartup.Check2.CheckState = CheckState.Unchecked
                        frmStartup.Check3.CheckState = CheckState.Unchecked
                    Else
                        frmStartup.Check2.CheckState = CheckState.Checked
                        frmStartup.Check1.CheckState = CheckState.Unchecked
                        frmStartup.Check3.CheckState = CheckState.Unchecked
                    End If
                End If
            Else
                haschk = MsgBox(My.Resources.cannotfind & " PDMLynx " & My.Resources.datafolder & ".  " & My.Resources.startsetupprocess, MsgBoxStyle.YesNo)
                If haschk = MsgBoxResult.Yes Then
                    frmStartup.Check1.CheckState = CheckState.Checked
                    frmStartup.Check2.CheckState = CheckState.Unchecked
                    frmStartup.Check3.CheckState = CheckState.Unchecked
                Else
                    End
                End If
            End If
            frmStartup.Command1.Enabled = True
            ' ShowDialog blocks until the form closes. DBPath is read from the registry only after
            ' this, so a path stored while the dialog is open is picked up.
            frmStartup.ShowDialog()
        End If

        ' Later code appends "CONFIG\..." straight onto DBPath, so the stored value has to end in
        ' a backslash.
        DBPath = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive")

        ' The first line of REROUTE.INI names the database to use. If it differs from DBPath
        ' (compared trimmed and upper-cased), the registry, the database list and DBPath all
        ' switch to it in upper case. If it matches, the file is deleted.
        If File.Exists(DBPath & "CONFIG\REROUTE.INI") Then
            Dim tmpdbok As String
            tmpdbok = UCase(Trim(getfirstline(DBPath & "CONFIG\REROUTE.INI")))
            If tmpdbok <> UCase(DBPath) Then
                MsgBox("NOTE - PDMLynx database has been moved or changed by admin.  Resetting to access new database.")
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", UCase(tmpdbok))
                AddDBpathToReg(tmpdbok)
                DBPath = tmpdbok
            Else
                File.Delete(DBPath & "CONFIG\REROUTE.INI")

            End If
        End If


        'Following is to activate the current DB selection list form that can show choices
        'of databases avialable to user.
        If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices") = "YES" Then
            ' With ShowDBChoices set to "YES", the chooser is shown at every start. A DBPath with
            ' no CONFIG folder sets that flag and shows the chooser, and this method never clears
            ' the flag.
            FRMDBSEL.ShowDialog()
        Else
            If Not System.IO.Directory.Exists(DBPath & "CONFIG\") Then
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices", "YES")
                FRMDBSEL.ShowDialog()
            End If
        End If

        ' A database still without a CONFIG folder after the chooser opens setup with Check1
        ' preset.
        If Not System.IO.Directory.Exists(DBPath & "CONFIG\") Then
            MsgBox("Cannot find the PDMLynx configuration directory within this database.  Starting setup window...")
            frmStartup.Check1.CheckState = CheckState.Checked
            frmStartup.Check2.CheckState = CheckState.Unchecked
            frmStartup.Check3.CheckState = CheckState.Unchecked
            frmStartup.Command1.Enabled = True
            frmStartup.ShowDialog()
        End If

        ' The sync runs only when both the local start executable and the database copy exist. A
        ' nonzero database stamp that differs from the local one triggers the copy.
        If File.Exists(LocalAppPath & STARTEXEC) And File.Exists(DBPath & "CONFIG\NVCURRENT\pdmlynx.exe") Then

            filetime2 = GetFileDateUpdated(LocalAppPath & STARTEXEC)
            filetime3 = GetFileDateUpdated(DBPath & "CONFIG\NVCURRENT\pdmlynx.exe")

            If filetime3 > 0 And filetime3 <> filetime2 Then

                Threading.Thread.Sleep(1000)
                File.Copy(DBPath & "CONFIG\NVCURRENT\pdmlynx.exe", LocalAppPath & STARTEXEC, True)

                ' The local stamp is read again to confirm the copy took effect. On OS major
                ' versions above 5, if it did not, the file is copied to LocalDataPath first and
                ' from there to LocalAppPath, but only when that intermediate copy's stamp matches
                ' the database copy.
                filetime2 = GetFileDateUpdated(LocalAppPath & STARTEXEC)

                If systype > 5 And filetime3 <> filetime2 Then
                    File.Copy(DBPath & "CONFIG\NVCURRENT\pdmlynx.exe", LocalDataPath & STARTEXEC, True)

                    If File.Exists(LocalDataPath & STARTEXEC) Then
                        filetime2 = GetFileDateUpdated(LocalDataPath & STARTEXEC)
                        If filetime3 = filetime2 Then
                            File.Copy(LocalDataPath & STARTEXEC, LocalAppPath & STARTEXEC, True)
                        End If
                    End If
                End If

                ' If the stamps still differ, an unelevated process restarts itself through
                ' elevateprocess, and an elevated one only shows a message.
                filetime2 = GetFileDateUpdated(LocalAppPath & STARTEXEC)

                If filetime3 <> filetime2 Then
                    If Not isElevated Then
                        elevateprocess("PDMLynx startup program needs to be updated.  Restarting to run 'as administrator'.")
                    Else
                        MsgBox("Could not update PDMLynx startup program in '" & LocalAppPath & ",.  Contact administrator.")
                    End If

                End If

            End If

        End If

        'Copy the updated history file if new users installed an older version that is ahead.

        If File.Exists(DBPath & "CONFIG\NVCURRENT\rennenia.hst") = False And File.Exists(LocalDataPath & NVPDMHISTORYFILE) Then File.Copy(LocalDataPath & NVPDMHISTORYFILE, DBPath & "CONFIG\NVCURRENT\rennenia.hst", True)

        ' Together with the line above, a database with no history file is seeded from the local
        ' copy, and a database copy with a greater modification value replaces the local one.
        ' Equal values copy nothing.
        If GetFileDateModifiedLong(DBPath & "CONFIG\NVCURRENT\rennenia.hst") > GetFileDateModifiedLong(LocalDataPath & NVPDMHISTORYFILE) Then File.Copy(DBPath & "CONFIG\NVCURRENT\rennenia.hst", LocalDataPath & NVPDMHISTORYFILE, True)

        ' Even after the dialogs, a nonempty DBPath whose folder is missing offers setup or ends
        ' the program. An empty DBPath skips this check.
        If DBPath <> "" And Not System.IO.Directory.Exists(DBPath) Then
            haschk = MsgBox(My.Resources.cannotfind & " PDMLynx " & My.Resources.datafolder & " '" & DBPath & "'.  " & My.Resources.startsetupprocess, MsgBoxStyle.YesNo)
            If haschk = MsgBoxResult.Yes Then
                frmStartup.Check1.CheckState = CheckState.Checked
                frmStartup.Check2.CheckState = CheckState.Unchecked
                frmStartup.Check3.CheckState = CheckState.Unchecked
                frmStartup.Command1.Enabled = True
                frmStartup.ShowDialog()
            Else
                End
            End If
        End If

        ' An empty HDir result for either security file opens setup with Check1 preset. The two
        ' files are checked one after the other, so setup can be shown twice.
        If HDir(DBPath & "CONFIG\PCHECK2.PSW") = "" Then
            MsgBox("Cannot find password security file.  Starting setup window...")
            frmStartup.Check1.CheckState = CheckState.Checked
            frmStartup.Check2.CheckState = CheckState.Unchecked
            frmStartup.Check3.CheckState = CheckState.Unchecked
            frmStartup.Command1.Enabled = True
            frmStartup.ShowDialog()
        End If

        If HDir(DBPath & "CONFIG\WRKSTN2.PSW") = "" Then
            MsgBox("Cannot find computer security file.  Starting setup window...")
            frmStartup.Check1.CheckState = CheckState.Checked
            frmStartup.Check2.CheckState = CheckState.Unchecked
            frmStartup.Check3.CheckState = CheckState.Unchecked
            frmStartup.Command1.Enabled = True
            frmStartup.ShowDialog()
        End If

        ' The resolved path becomes the machine-wide value that seeds new users in the copy step
        ' near the top.
        RegSetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Belvofen\rennenia", "NetworkDrive", DBPath)

        ' Both calls run before any CONFIG file is read below.
        UpdateDBConfigFiles()

        EstablishMinConfigs()

        ' Form geometry, column widths and the last import and export folders come from the
        ' registry as RegGetValue returns them. LastExportPath is also what makenewtarget's save
        ' dialog opens in.
        PDMHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMFormHeight")
        PDMWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMFormWidth")
        PDMTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMFormTop")
        PDMLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMFormLeft")
        InUseTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "InUseFormTop")
        InUseLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "InUseFormLeft")
        DOCHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCFormHeight")
        DOCWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCFormWidth")
        DOCTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCFormTop")
        DOCLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCFormLeft")
        DOCCenter = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCFormCenter")
        DOCPNCenter = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCFormPNCenter")
        DOCcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCcol0")
        DOCcol1 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCcol1")
        DOCcol2 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCcol2")
        DOCcol3 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCcol3")
        DOCPcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCPcol0")
        DOCXcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "DOCXcol0")
        PartPcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PartPcol0")
        PartXcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PartXcol0")
        BOMHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMFormHeight")
        BOMWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMFormWidth")
        BOMTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMFormTop")
        BOMLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMFormLeft")
        BOMCenter = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMFormCenter")
        BOMcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMcol0")
        BOMcol1 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMcol1")
        BOMcol2 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMcol2")
        BOMcol3 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMcol3")
        BOMPcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMPcol0")
        BOMXcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "BOMXcol0")
        ECRcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRcol0")
        ECRcol1 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRcol1")
        ECRcol2 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRcol2")
        WHRcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "WHRcol0")
        PFXcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PFXcol0")
        PDMNcol0 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMNcol0")
        PDMNcol1 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMNcol1")
        PDMNcol2 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMNcol2")
        PDMNcol3 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMNcol3")
        PDMNcol4 = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PDMNcol4")
        PARTHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PARTFormHeight")
        PARTWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PARTFormWidth")
        PARTTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PARTFormTop")
        PARTLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PARTFormLeft")
        PARTFrame = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "PARTFormFrame")
        WRKHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "WRKFormHeight")
        WRKWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "WRKFormWidth")
        WRKTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "WRKFormTop")
        WRKLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "WRKFormLeft")
        MyECOHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "MyECOFormHeight")
        MyECOWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "MyECOFormWidth")
        MyECOTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "MyECOFormTop")
        MyECOLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "MyECOFormLeft")
        ECRHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRFormHeight")
        ECRWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRFormWidth")
        ECRTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRFormTop")
        ECRLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECRFormLeft")
        ECOrespHeight = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECOrespFormHeight")
        ECOrespWidth = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECOrespFormWidth")
        ECOrespTop = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECOrespFormTop")
        ECOrespLeft = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms", "ECOrespFormLeft")
        LastExportPath = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastExportPath")
        LastImportPath = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath")
        NotifSortVal = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NotifSort")

        ' Each stored column width below 100 is raised to 100; for example, 40 becomes 100 and 250
        ' stays 250. The PDMNcol widths and the form sizes are not clamped.
        If DOCcol0 < 100 Then DOCcol0 = 100
        If DOCcol1 < 100 Then DOCcol1 = 100
        If DOCcol2 < 100 Then DOCcol2 = 100
        If DOCcol3 < 100 Then DOCcol3 = 100
        If DOCPcol0 < 100 Then DOCPcol0 = 100
        If DOCXcol0 < 100 Then DOCXcol0 = 100
        If PartPcol0 < 100 Then PartPcol0 = 100
        If PartXcol0 < 100 Then PartXcol0 = 100
        If BOMcol0 < 100 Then BOMcol0 = 100
        If BOMcol1 < 100 Then BOMcol1 = 100
        If BOMcol2 < 100 Then BOMcol2 = 100
        If BOMcol3 < 100 Then BOMcol3 = 100
        If BOMPcol0 < 100 Then BOMPcol0 = 100
        If BOMXcol0 < 100 Then BOMXcol0 = 100
        If ECRcol0 < 100 Then ECRcol0 = 100
        If ECRcol1 < 100 Then ECRcol1 = 100
        If ECRcol2 < 100 Then ECRcol2 = 100
        If WHRcol0 < 100 Then WHRcol0 = 100
        If PFXcol0 < 100 Then PFXcol0 = 100

        ' Each STAT2.CFG line supplies a status name (field 1) and its color (field 2), and a line
        ' with an empty first field leaves its slot unset. IDX then equals the line count, so five
        ' lines fill slots 0 to 4 and slot 5 gets the blank end marker.
        If LoadfiletoList(DBPath & "CONFIG\STAT2.CFG", frmNull.lstFile) Then
            For IDX = 0 To frmNull.lstFile.Items.Count - 1

                If Trim(GetLineArg(frmNull.lstFile.Items(IDX).ToString(), 1) <> "") Then
                    statlist(IDX) = GetLineArg(frmNull.lstFile.Items(IDX).ToString(), 1)    'Assign the part location list from STAT2.CFG
                    statcolor(IDX) = GetLineArg(frmNull.lstFile.Items(IDX).ToString(), 2)   'Assign the status color list from STAT2.CFG
                End If
            Next
            statlist(IDX) = ""  'Assign last part location in list

        End If

        ' Whole lines become source codes, with a blank entry after the last one. The compliance
        ' codes below follow the same pattern.
        If LoadfiletoList(DBPath & "CONFIG\SRCCD.CFG", frmNull.lstFile) Then
            For IDX = 0 To frmNull.lstFile.Items.Count - 1
                SrcCodeList(IDX) = frmNull.lstFile.Items(IDX).ToString     'Assign the Source code list from SRCCD.CFG
            Next
            SrcCodeList(IDX) = ""   'Assign last source code in list
        End If

        If LoadfiletoList(DBPath & "CONFIG\COMPL.CFG", frmNull.lstFile) Then
            For IDX = 0 To frmNull.lstFile.Items.Count - 1
                CompCodeList(IDX) = frmNull.lstFile.Items(IDX).ToString     'Assign the Compliance code list from COMPL.CFG
            Next
            CompCodeList(IDX) = ""   'Assign last compliant code in list
        End If

        ' ORG.CFG entries are "Key=value" lines read by key. The two admin account fields go
        ' through LoadStrPassParam instead of LoadStrParam.
        If LoadfiletoList(DBPath & "CONFIG\ORG.CFG", frmNull.lstFile) Then
            CmpnyNm = LoadStrParam("Organization=", frmNull.lstFile)
            CompAdmin = LoadStrParam("Administrator=", frmNull.lstFile)
            Loginpic = LoadStrParam("Login Image=", frmNull.lstFile)
            PDMpic = LoadStrParam("PDM Image=", frmNull.lstFile)
            PDMpic2 = LoadStrParam("PDM Image2=", frmNull.lstFile)
            EngGuideline = LoadStrParam("Eng Guide=", frmNull.lstFile)
            EngGuideline2 = LoadStrParam("Eng Guide2=", frmNull.lstFile)
            Ref1ButtonTitle = LoadStrParam("Ref Title1=", frmNull.lstFile)
            Ref2ButtonTitle = LoadStrParam("Ref Title2=", frmNull.lstFile)
            AdminAccount = LoadStrPassParam("AdmAct=", frmNull.lstFile)
            AdminPass = LoadStrPassParam("AdmPass=", frmNull.lstFile)
            DBName = LoadStrParam("DB Name=", frmNull.lstFile)
        End If

        ' The e-mail file is read through LoadPassfile. Port goes through Val, so a non-numeric
        ' port gives 0, and only an exact "Y" turns on AlwaysDef.
        If LoadPassfile(DBPath & "CONFIG\EMAIL2.CFG", frmNull.lstFile) Then
            EmailServer = LoadStrParam("Server=", frmNull.lstFile)
            EmailPort = Val(LoadStrParam("Port=", frmNull.lstFile))
            EmailUser = LoadStrParam("User=", frmNull.lstFile)
            EmailPass = LoadStrParam("Pass=", frmNull.lstFile)
            EmailDomain = LoadStrParam("Dom=", frmNull.lstFile)
            DefaultEmailFrom = LoadStrParam("From=", frmNull.lstFile)
            EmailEnabled = LoadBoolParam("Enable=", frmNull.lstFile, False)
            EmailSSL = LoadBoolParam("SSL=", frmNull.lstFile, False)
            If LoadStrParam("AlwaysDef=", frmNull.lstFile) = "Y" Then EmailAlwaysfromDefault = True Else EmailAlwaysfromDefault = False
        End If


        'Assign BOM parameters

        If LoadfiletoList(DBPath & "CONFIG\BOM.CFG", frmNull.lstFile) Then
            ' Each BOM flag defaults to False when its key is absent. BOMqtyFormat stays "No
            ' Numeric formatting" unless the file gives a nonempty value, and BOMOpen is reset to
            ' 0.
            AllowAllBMgr = LoadBoolParam("Allow All BMgr=", frmNull.lstFile, False)
            AllowAllBOMExports = LoadBoolParam("AllowAllBOMExports=", frmNull.lstFile, False)
            AlwaysOpenWithExcel = LoadBoolParam("AlwaysOpenWithExcel=", frmNull.lstFile, False)
            ChkDupRefs = LoadBoolParam("EnableChkDupRefs=", frmNull.lstFile, False)
            ChkRefCount = LoadBoolParam("EnableChkRefCount=", frmNull.lstFile, False)
            AlwaysSortBOM = LoadBoolParam("AlwaysSortBOM=", frmNull.lstFile, False)
            BOMqtyFormat = "No Numeric formatting"
            If LoadStrParam("BOMqtyFormat=", frmNull.lstFile) <> "" Then
                BOMqtyFormat = LoadStrParam("BOMqtyFormat=", frmNull.lstFile)
            End If
            BOMOpen = 0
        End If

        If LoadfiletoList(DBPath & "CONFIG\ECOS.CFG", frmNull.lstFile) Then
            ECOaprv1 = LoadStrParam("ECO Approval 1=", frmNull.lstFile)
            ECOaprv2 = LoadStrParam("ECO Approval 2=", frmNull.lstFile)
            ECOaprv3 = LoadStrParam("ECO Approval 3=", frmNull.lstFile)
            ECOaprv4 = LoadStrParam("ECO Approval 4=", frmNull.lstFile)
            ' The fifth approval label is fixed in code, although its required count is still read
            ' from the file.
            ECOaprv5 = "Engineering Mgr."
            ECOaprv1req = LoadIntParam("Approval 1 req=", frmNull.lstFile)
            ECOaprv2req = LoadIntParam("Approval 2 req=", frmNull.lstFile)
            ECOaprv3req = LoadIntParam("Approval 3 req=", frmNull.lstFile)
            ECOaprv4req = LoadIntParam("Approval 4 req=", frmNull.lstFile)
            ECOaprv5req = LoadIntParam("Approval 5 req=", frmNull.lstFile)
            ECOSecAuthReq = LoadIntParam("Second Auth req=", frmNull.lstFile)
            ECOAutoGenRefs = LoadIntParam("Auto Gen Refs=", frmNull.lstFile)
            ECOShowLatest = LoadIntParam("Show Latest=", frmNull.lstFile)
            ECOReqImpDate = LoadIntParam("Require Imp Date=", frmNull.lstFile)
            ECOReqECR = LoadIntParam("Require ECR=", frmNull.lstFile)
            ECOSeqSign = LoadIntParam("Sequence Signoffs=", frmNull.lstFile)

            CmpnyECOname = Trim(LoadStrParam("ECO Name=", frmNull.lstFile))
            CmpnyECOrefname = Trim(LoadStrParam("ECO Ref Name=", frmNull.lstFile))
        End If

        ' These defaults apply even when ECOS.CFG could not be loaded, so both names are always
        ' nonempty from here on.
        If Trim(CmpnyECOname) = "" Then
            CmpnyECOname = "ECO"
        End If

        If Trim(CmpnyECOrefname) = "" Then CmpnyECOrefname = "Reference"

        ' STAT2.CFG is loaded again into a separate list. A line containing lowercase "pending"
        ' whose upper-cased text lacks CmpnyECOname is rebuilt as the ECO name, " pending" and the
        ' text GetRightOf returns after "pending". The file is rewritten after each changed line.
        If LoadfiletoList(DBPath & "CONFIG\STAT2.CFG", frmNull.lstTemp4) Then
            'Add "PENDING" to existing ECO Title strings.

            For IDX = 0 To frmNull.lstTemp4.Items.Count - 1

                If InStr(frmNull.lstTemp4.Items(IDX).ToString, "pending") > 0 Then
                    If InStr(UCase(frmNull.lstTemp4.Items(IDX).ToString), CmpnyECOname) = 0 Then
                        p = GetRightOf(frmNull.lstTemp4.Items(IDX).ToString, "pending")
                        frmNull.lstTemp4.Items(IDX) = CmpnyECOname & " pending" & p
                        WriteFileList(DBPath & "CONFIG\STAT2.CFG", frmNull.lstTemp4, False)
                    End If
                End If
            Next
        End If

        'Assign Effect of Change codes and Priority Classes.
        'There can be several of each, so use the counter to set the list index starting at 0

        idxpri = 0  'counter for priority class list
        idxechg = 0  'counter for effect of change

        ' If no "TrivialECOoption=" entry is found, "TrivialECOoption=Y" is appended and saved, so
        ' the loop then sets ShowNOLEVELECO to True.
        If LoadfiletoList(DBPath & "CONFIG\ECOS1.CFG", frmNull.lstFile) Then
            If StringInList(frmNull.lstFile, "TrivialECOoption=", True, 0) = -1 Then
                frmNull.lstFile.Items.Add("TrivialECOoption=Y")
                WriteFileList(DBPath & "CONFIG\ECOS1.CFG", frmNull.lstFile, False)
            End If

            ' Up to seven PriClass= and EOF= lines fill their arrays from index 0, and any further
            ' ones are ignored. For the trivial option, the last Y or N line read wins; with
            ' neither present, ShowNOLEVELECO keeps its previous value.
            For IDX = 0 To frmNull.lstFile.Items.Count - 1

                p = frmNull.lstFile.Items(IDX).ToString

                If InStr(p, "PriClass=") > 0 And idxpri < 7 Then
                    PriorityClass(idxpri) = GetRightOf(p, "PriClass=")
                    idxpri = idxpri + 1
                End If

                If InStr(p, "EOF=") > 0 And idxechg < 7 Then
                    EffectOfChange(idxechg) = GetRightOf(p, "EOF=")
                    idxechg = idxechg + 1
                End If

                If InStr(p, "TrivialECOoption=Y") > 0 Then
                    ShowNOLEVELECO = True
                End If

                If InStr(p, "TrivialECOoption=N") > 0 Then
                    ShowNOLEVELECO = False
                End If
            Next
            ' Blank end markers go after the last entry; for example, three PriClass lines fill
            ' slots 0 to 2 and blank slot 3.
            PriorityClass(idxpri) = ""
            EffectOfChange(idxechg) = ""
        End If

        'Assign the part number configurations for the company to a global variable.
        '*******************************************************************************
        If LoadfiletoList(DBPath & "CONFIG\PN.CFG", frmNull.lstFile) Then
            ' prfxlen counts the prefix characters plus one for the separator. "N" as the
            ' separator means no separator at all. For example, a prefix length of 3 gives prfxlen
            ' 4 and minpnlen 6, or 3 and 5 with "N".
            prfxcharlen = LoadIntParam("Prefix Length=", frmNull.lstFile)
            prfxlen = prfxcharlen + 1
            revsepform = LoadStrParam("Rev Seperator=", frmNull.lstFile)
            revcharlen = LoadIntParam("Rev Length=", frmNull.lstFile)
            prfxsepform = LoadStrParam("Prefix Seperator=", frmNull.lstFile)

            If prfxsepform = "N" Then
                prfxsepform = ""
                prfxlen = prfxcharlen
            End If

            minpnlen = prfxlen + 2
            revrel = LoadStrParam("Rev Release=", frmNull.lstFile)
            revpos = 0
            If revrel = "L" Then revpos = 1

            ' Without revisions in part numbers, manual revisions are turned off and the revision
            ' separator is forced to "-", whatever the file says.
            If LoadBoolParam("Include Rev=", frmNull.lstFile, False) Then
                IncludeRev = True
                AllowManrev = True
            Else
                IncludeRev = False
                AllowManrev = False
                revsepform = "-"
            End If
            topprefix = LoadStrParam("Finished Product=", frmNull.lstFile)
            assyprefix = LoadStrParam("Finished Assembly=", frmNull.lstFile)
            hardwareprefix = LoadStrParam("Hardware Part=", frmNull.lstFile)
            OptPrefixA = LoadStrParam("OptPrefixA=", frmNull.lstFile)
            OptPrefixB = LoadStrParam("OptPrefixB=", frmNull.lstFile)
            OptPrefixC = LoadStrParam("OptPrefixC=", frmNull.lstFile)
            AllowRevZero = LoadBoolParam("RevZero=", frmNull.lstFile, False)
            ShowPartsIcons = LoadBoolParam("ShowIcons=", frmNull.lstFile, True)
            AllowAllPNExports = LoadBoolParam("AllowAlltoExport=", frmNull.lstFile, True)
            AllowAllPMgr = LoadBoolParam("Allow All PMgr=", frmNull.lstFile, False)

            ' Called only after every part-number value above is set.
            InitPNglobals(revcharlen, revpos)
        End If

        If LoadfiletoList(DBPath & "CONFIG\ASS.CFG", frmNull.lstFile) Then

            NoAssNoEdit = False
            If frmNull.lstFile.Items(0).ToString = "NOASSNOEDIT" Then NoAssNoEdit = True

            AutoAssign = False
            If frmNull.lstFile.Items.Count > 1 Then If frmNull.lstFile.Items(1).ToString = "AUTOASSIGN=TRUE" Then AutoAssign = True

            ExportSepRev = False
            ' EXPORTSEPREV is honoured only when revisions are not part of part numbers.
            If IncludeRev = False And frmNull.lstFile.Items.Count > 2 Then If frmNull.lstFile.Items(2).ToString = "EXPORTSEPREV=TRUE" Then ExportSepRev = True

            ShowTreeStatColors = False
            If frmNull.lstFile.Items.Count > 3 Then If frmNull.lstFile.Items(3).ToString = "SHOWTREESTATCOLOR=TRUE" Then ShowTreeStatColors = True

            ' The default status starts as the first status from STAT2.CFG, which is why that file
            ' is loaded earlier.
            DefaultStatus = statlist(0)

            If frmNull.lstFile.Items.Count > 4 Then If InStr(frmNull.lstFile.Items(4).ToString, "DEFAULTSTATUS=") > 0 Then DefaultStatus = GetRightOf(frmNull.lstFile.Items(4).ToString, "DEFAULTSTATUS=")

        End If

        ' Both separators are fixed after the files are read. getpath and getpathNOLEVEL build
        ' folder names with them; for example, prefix ABC and body 1234 give "ABC_1234\".
        StdPrfxSepChar = "_"
        StdRevSepChar = "_"

        MultiLanguage = False
        SingleUserPerWkstn = True

        IncludeSupply = True
        IncludeQuikSpec = False

        searchinprogress = False

        ' These run last, after every global above has been set.
        SetForCompany()
        UpdateDBDataFiles()

        ' If the database's current-program folder has no executable matching the search pattern,
        ' this program's own executable is copied there.
        If My.Computer.FileSystem.GetFiles(DBPath & ConfigCurrentPath, FileIO.SearchOption.SearchTopLevelOnly, "RENNENIA*.EXE").Count = 0 Then
            File.Copy(LocalAppPath & My.Application.Info.AssemblyName & ".EXE", DBPath & ConfigCurrentPath & My.Application.Info.AssemblyName & ".EXE", True)
        End If

        ' A database without the start executable gets the local copy, which the stamp check near
        ' the top then compares against on later starts.
        If Not File.Exists(DBPath & "CONFIG\NVCURRENT\pdmlynx.exe") And File.Exists(LocalAppPath & STARTEXEC) Then
            File.Copy(LocalAppPath & STARTEXEC, DBPath & "CONFIG\NVCURRENT\pdmlynx.exe", True)
        End If

    End Sub

End Module
