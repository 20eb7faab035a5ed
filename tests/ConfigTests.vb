Imports System.Reflection

''' <summary>
''' The administration window (frmConfig), opened from the main window as an administrator: each
''' job through the window's own controls and handlers, checked in the database folder and by the
''' program's own readers (LoadPassfile, LoadDocArray, GlobalAssign ...). Jobs that share a path
''' share one scenario run (ConfigRuns keeps its output for the tests that read it).
''' </summary>
Public Class ConfigTests
    Implements IClassFixture(Of ConfigRuns)
    ''' <summary>
    ''' The one fixture instance that xUnit shares across this class's tests; it keeps each
    ''' scenario's output, so several tests read one run.
    ''' </summary>
    Private ReadOnly runs As ConfigRuns

    ''' <summary>
    ''' xUnit passes the same ConfigRuns to every test of the class, so a scenario that one test has
    ''' started is not run again for the next.
    ''' </summary>
    Public Sub New(runs As ConfigRuns)
        Me.runs = runs
    End Sub

    ''' <summary>
    ''' Gets the scenario's output, running it on first use, and asserts that each part occurs in it
    ''' as a substring. The parts' order is not checked. A failure message carries the whole output.
    ''' For example, Has("ConfigUsers", "about: True") passes wherever "about: True" appears.
    ''' </summary>
    Private Sub Has(scenario As String, ParamArray parts() As String)
        Dim o = runs.Output(scenario)
        For Each p In parts
            Assert.True(o.Contains(p), "missing '" & p & "' in " & o)
        Next
    End Sub

    ''' <summary>
    ''' The rights values fit each Check1(i) adding 2^i. Boxes 3 and 1 give 8+2=10. Ticking box 2 in
    ''' the edit gives 14, and the reopened user shows boxes 1,2,3 checked. The delete check is True
    ''' when the user's line is gone.
    ''' </summary>
    <Fact>
    Public Sub UsersAreAddedCopiedEditedAndDeleted()
        Has("ConfigUsers", "add:  BOB,pw,10,Bob Builder,", "copy:  DAVE,pd,4,", "edit:  BOB,pw,14,Robert Builder,",
            "delete:  True", "reopened: ADMIN,BOB,CAROL Robert Builder 1,2,3 2")
    End Sub

    ''' <summary>
    ''' Ticking boxes 3 and 2 for the second user leaves only 4, so the editor box was refused with
    ''' the licence message. The administrator's own line keeps its value after it tries to clear
    ''' its admin box and after it tries to delete itself.
    ''' </summary>
    <Fact>
    Public Sub AdministratorKeepsOwnRightsAndEditorLicencesAreLimited()
        Has("ConfigUsers", "add over licence: Document Editor license limit. CAROL,pc,4,",
            "own admin bit: Current administrator cannot remove themselves", "ADMIN,secret,143390,",
            "delete self: Can't delete current administrative user.  Have another administrator remove you. True")
    End Sub

    ''' <summary>
    ''' The two help IDs come from the Help button on the first tab and from F1 on the third. Exit
    ''' raises no prompt and hides the window.
    ''' </summary>
    <Fact>
    Public Sub HelpAboutAndExit()
        Has("ConfigUsers", "help: ConfigUsers AccessLogs", "about: True", "exit:  False", "closed; guide colour back: True")
    End Sub

    ''' <summary>
    ''' Add writes CAT.CFG and creates the category's part file. Rename carries the part list into
    ''' the new file and removes the old file. Delete removes the category's file. The reopened list
    ''' and the main window's category list both show the renamed entry.
    ''' </summary>
    <Fact>
    Public Sub CategoriesAreAddedMovedRenamedDeletedAndApplied()
        Has("ConfigCategoriesLogsFolders", "category add:  PRODUCTS|TOOLS True", "category move:  TOOLS|PRODUCTS",
            "category rename:  TOOLS|GOODS AB_1000_A False", "category delete:  GOODS False", "categories reopened: GOODS GOODS")
    End Sub

    ''' <summary>
    ''' Archiving, answered Yes, moves usr.DAT to USR1.DAT and lists it, and the archive shows the
    ''' same single ADMIN row as the live log.
    ''' </summary>
    <Fact>
    Public Sub AccessLogIsViewedArchivedAndTheArchiveViewed()
        Has("ConfigCategoriesLogsFolders", "log view:  True 1 ADMIN", "Continue? False True USR1.DAT", "archive view:  True 1 ADMIN")
    End Sub

    ''' <summary>
    ''' Removing a database leaves one grid row and keeps its files. A wrong password keeps one row.
    ''' The admin password of the target adds it back. Rerouting asks for a restart and writes the
    ''' chosen folder to REROUTE.INI.
    ''' </summary>
    <Fact>
    Public Sub DatabasesAreCreatedListedAndSwitchedWithTheTargetsAdminPassword()
        Has("ConfigCategoriesLogsFolders", "data folder: True", "True Second DB" & vbLf, "DB\,Second DB=", "CONTINUE? 1 True",
            "not valid.  Cancelling selection of database. 1", "to obtain access to the chosen database. Test DB,Second DB",
            "reroute: Restart RENNENIA to access new data folder. True")
    End Sub

    ''' <summary>
    ''' Each entry reads name:path plus extensions. The add prompt to create the folder is answered
    ''' Yes. The edit appends the second extension, the move puts the new type first, and the delete
    ''' leaves only Drawing.
    ''' </summary>
    <Fact>
    Public Sub DocumentTypesAreAddedEditedMovedAndDeleted()
        Has("ConfigDocsPartNumbers", "Create? True Drawing:DWG\.TXT,Spec:SPEC\.PDF" & vbLf, "doc type edit:  Drawing:DWG\.TXT,Spec:SPEC\.PDF.DOC",
            "doc type move:  Spec:SPEC\.PDF.DOC,Drawing:DWG\.TXT", "doc types reopened: Spec,Drawing", "Document Type? Drawing:DWG\.TXT" & vbLf)
    End Sub

    ''' <summary>
    ''' Declining the warning leaves "Prefix Length=2" in PN.CFG and puts 2 back in the box.
    ''' Accepting writes 3, and the global read back is also 3.
    ''' </summary>
    <Fact>
    Public Sub PartNumberFormatIsAppliedOnlyWhenTheWarningIsAccepted()
        Has("ConfigDocsPartNumbers", "pn declined: WARNING:", "Continue? True 2" & vbLf, "Continue? True 3" & vbLf, "pn reopened: 3 3")
    End Sub

    <Fact>
    Public Sub CustomPartAttributeNamesAreApplied()
        ' CUSTPNATT.CFG holds twelve attribute names, with only the first one filled in.
        Has("ConfigDocsPartNumbers", "attributes:  CustPNAttrib1=Colour|CustPNAttrib2=|", "|CustPNAttrib12=" & vbLf, "attributes reopened: Colour")
    End Sub

    <Fact>
    Public Sub StatusesCodesDefaultAndAssignmentOptionsAreApplied()
        ' The status line carries the chosen colour after a tab. The source code, the compliance
        ' code, the default status and the assignment options land in their files and survive a
        ' reread and a reopen.
        Has("ConfigStatusesOrg", "|REVIEW" & vbTab & " 255 ", "|SUBCONTRACT|KIT ROHS NOASSNOEDIT|AUTOASSIGN=TRUE|", "|DEFAULTSTATUS=REVIEW" & vbLf,
            "statuses read: REVIEW= 255 True True REVIEW True True", "statuses reopened: True True True REVIEW True True",
            "assignment options rewritten: REVIEW True")
    End Sub

    <Fact>
    Public Sub OrganisationImagesAndReferenceFoldersAreApplied()
        ' ORG.CFG gets the organisation name and reference title. The main window shows the new
        ' name. The login image is copied under CONFIG as LOGO.JPG.
        Has("ConfigStatusesOrg", "|Organization=New Org|", "|Ref Title1=Specs|", "|DB Name=Test DB True Specs True",
            "organisation read: New Org True Specs Test DB", "CONFIG\LOGO.JPG True True", "organisation reopened: New Org Specs True Test DB")
    End Sub

    <Fact>
    Public Sub WorkstationsAreVerifiedRelocatedAuthorizedAndDeleted()
        ' Verification sets status V and the computed code. A wrong keycode is refused. Once the
        ' list reloads, Delete is disabled, and the last verified workstation cannot be removed.
        Has("ConfigWorkstationsVersions", "workstations: ", ",OTHERPC", "verify:  True", "relocated: Lab 2 True", "code accepted:  2 True",
            "auth code: Keycode accepted.", "wrong code: Keycode not accepted.", "copied to clipboard. True True",
            "Continue with removal of this verified workstation? True ", "delete enabled after the list reloads: False", "delete last: ERROR:  A minimum of one verified workstation must remain")
    End Sub

    ' Rule: a numbered update is named by the program's whole name: one numbered 799 or lower is
    ' refused and the running RENNENIA.EXE stays; the history is found for the program's files.
    <Fact>
    Public Sub ProgramVersionsAreDistributedRestoredMovedAndDeleted()
        ' Each expected string follows the Versions layout: the current list / the previous list ;
        ' NVCURRENT files / NVHISTORY files. Distributing 802 moves 801 to the previous list. The
        ' old-numbered file is refused and nothing moves.
        Has("ConfigWorkstationsVersions", "Look in: RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE /  ; RENNENIA.EXE,RENNENIA.Tests.EXE,RENNENIA801.EXE,rennenia.hst / " & vbLf,
            "history: True",
            "Look in: RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA802.EXE / RENNENIA801.EXE ; RENNENIA.EXE,RENNENIA.Tests.EXE,RENNENIA802.EXE,rennenia.hst / RENNENIA801.EXE" & vbLf,
            "must be installed from within that program. RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA802.EXE / RENNENIA801.EXE ;",
            "restore:  RENNENIA801.EXE / RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE,RENNENIA802.EXE ; RENNENIA801.EXE,rennenia.hst / RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE,RENNENIA802.EXE",
            "? RENNENIA801.EXE / RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE ; RENNENIA801.EXE,rennenia.hst / RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE" & vbLf,
            "move to previous:   / RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE ; rennenia.hst / RENNENIA.EXE,RENNENIA.TESTS.EXE,RENNENIA801.EXE")
    End Sub

    <Fact>
    Public Sub ApprovalLevelsAreEncodedAndReadBack()
        ' Approval n is stored in boxes n, n+5, n+10 and n+15. The reopened strings give their
        ' check states in that order; for example, approval 1 checks boxes 1 and 16, giving 1001.
        Has("ConfigEcoMailBom", "Approval 1 req=1,Approval 2 req=5,Approval 3 req=3,Approval 4 req=4,Approval 5 req=2",
            "approvals read: 1 5 3 4 2 Purchasing Production", "approvals reopened: 1001,0110,0010,1010,0101",
            "columns: Optional=1 Required=2 Sub-assy only=3")
    End Sub

    <Fact>
    Public Sub EcoAttributesAreApplied()
        ' PriClass gains Urgent, and the EOF list loses one entry and gains Cost.
        ' TrivialECOoption=N follows from unticking the no-level box, and ShowNOLEVELECO reads
        ' back False.
        Has("ConfigEcoMailBom", "|PriClass=Urgent|", "|EOF=Agency Aprvl.|EOF=Cost|TrivialECOoption=N", "eco attributes read: True True False")
    End Sub

    <Fact>
    Public Sub MailSettingsAreAppliedAndReadBack()
        ' Enabling mail with empty fields is refused and no EMAIL2.CFG is written. Filled fields
        ' are written as one pass-file line and read back by GlobalAssign.
        Has("ConfigEcoMailBom", "must all be filled in. False",
            "mail applied:  Server=127.0.0.1|Port=2525|User=mailer|Pass=mpw|Dom=|From=pdm@example.com|Enable=Y|AlwaysDef=N|SSL=N",
            "mail read: 127.0.0.1 2525 mailer mpw pdm@example.com True", "mail reopened: 127.0.0.1 2525 True")
    End Sub

    <Fact>
    Public Sub BomOptionsAreApplied()
        ' Raising the all-BOMs click writes "Allow All BMgr=Y", and the chosen quantity format
        ' reads back.
        Has("ConfigEcoMailBom", "bom:  Allow All BMgr=Y|", "|BOMqtyFormat=1.00", "bom read: True 1.00")
    End Sub

    <Fact>
    Public Sub DatabaseAndTemporaryFilesAreCleaned()
        ' Two Yes answers delete the stray category file and the unlisted user's notification
        ' file, while the listed category's file stays. The special conversion writes the BOM copy
        ' with its appended NOTE line.
        Has("ConfigMaintenanceLink", "Category 'STRAY' is not in the current category list.  DELETE?", "username 'GHOST' is not listed", "DELETE Notification file? | Finished with database cleanup. False True False" & vbLf,
            "clean temporary: Cleanup of RENNENIA temporary files complete. 0 True", "special: This utility converts parts", "AB_2000_A,2,R1" & vbLf & "NOTE True",
            "clean without a folder: Database cleanup stopped:", "parts list kept: True")
    End Sub

    <Fact>
    Public Sub ImportExportLinkIsOnlyForALicenceHoldingIt()
        ' The trial licence does not hold the link, so its menu stays disabled.
        Has("ConfigMaintenanceLink", "link menu enabled: False")
    End Sub
End Class

''' <summary>Runs each scenario once, in a database of its own, for the tests that read its output.</summary>
Public Class ConfigRuns
    ''' <summary>
    ''' Maps a scenario name to its output with CRLF turned into LF, so the expected strings can use
    ''' vbLf on any platform.
    ''' </summary>
    Private ReadOnly done As New Dictionary(Of String, String)

    ''' <summary>
    ''' Runs a scenario only on its first request. Later calls return the stored text, so the tests
    ''' of one scenario see the same run.
    ''' </summary>
    Public Function Output(scenario As String) As String
        If Not done.ContainsKey(scenario) Then
            Using db As New TestDb
                ' Each run gets a fresh TestDb, which is disposed after the run, and logs in as
                ' ADMIN with password secret.
                done(scenario) = db.Run(scenario, "USER=ADMIN", "PASS=secret").ToString().Replace(vbCrLf, vbLf)
            End Using
        End If
        Return done(scenario)
    End Function
End Class

''' <summary>
''' Each public scenario drives frmConfig through its own controls and handlers. It reports "label:
''' values" lines through Say, which the tests then look for.
''' </summary>
Public Class ConfigScenarios
    ''' <summary>Logs in as ADMIN, opens the window with the main window's Configuration button
    ''' and runs body once the window has set itself up; then closes it.</summary>
    Private Shared Sub InConfig(body As Action(Of frmConfig))
        ' Logging in first makes the main window's Configuration button available.
        StartScenarios.LogIn()
        ' The timer starts before the click that opens the window. The click's handler holds
        ' control while the window is open, so the body can only run from a timer tick.
        Dim ready As New Timer With {.Interval = 50}
        AddHandler ready.Tick, Sub()
            ' Runs once the window's own set-up (its Timer2) has filled it.
            Dim f = Forms.frmConfig
            ' Ticks that arrive before the set-up has filled the document types are skipped. Once
            ' the window has closed, Visible is False, so later ticks do nothing either.
            If Not f.Visible OrElse f.cmbDocType.Items.Count = 0 Then Return
            ' Stopping first keeps the body to one run, even though its prompts pump messages and
            ' let more ticks through.
            ready.Stop()
            Try
                body(f)
            Catch ex As Exception
                ' An exception becomes an "error:" line, so the run goes on and the failing test
                ' shows its missing parts instead.
                Say("error:", ex)
            End Try
            ' Scenarios that close the window themselves, such as exit, are left alone.
            If f.Visible Then f.Close()
        End Sub
        ready.Start()
        Forms.frmPDM.cmdGuide.PerformClick()
        ' This line is reached only after the window has closed, and it checks that the guide
        ' button no longer shows the highlight colour.
        Say("closed; guide colour back:", Forms.frmPDM.cmdGuide.BackColor <> SystemColors.Highlight)
    End Sub

    ''' <summary>Runs action while the prompts it raises are answered in turn (cancelled when no answer
    ''' is left) and the folder, password, file and colour windows as set below; gives the prompts.</summary>
    Private Shared Function Act(action As Action, ParamArray answers() As Object) As String
        ' Dialogs answers the prompts in the order of answers and records each one it sees. The
        ' handlers set below fill in the program's folder window and its password window.
        Using d As New Dialogs(answers)
            d.Handle(Of frmDirBrowse)(Sub(b)
                b.txtPath.Text = BrowseTo
                b.cmdOK.PerformClick()
            End Sub)
            d.Handle(Of frmInput)(Sub(i)
                i.TextBox1.Text = InputText
                i.cmdOK.PerformClick()
            End Sub)
            ' The file window and the colour window are CommonDialog's non-public nested
            ' DialogForm type. That type cannot be named in source, so Handle(Of DialogForm) is
            ' built by reflection and bound to PickFile.
            GetType(Dialogs).GetMethod("Handle").MakeGenericMethod(GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)).Invoke(d, {New Action(Of Form)(AddressOf PickFile)})
            action()
            ' Entries that start with "frmConfig:" are dropped, leaving only the prompts that the
            ' action raised, joined with " | ".
            Return String.Join(" | ", d.Seen.Where(Function(x) Not x.StartsWith("frmConfig:")))
        End Using
    End Function

    ''' <summary>What the folder window, the password window and the file window are answered with.</summary>
    Private Shared BrowseTo, InputText, OpenFile As String

    ''' <summary>Mono's file window gets OpenFile typed in; its colour window is accepted as it is.</summary>
    Private Shared Sub PickFile(f As Form)
        ' The file window is told apart by its "File name:" label. The colour window has no such
        ' label and is accepted with whatever colour was preset.
        Dim c = Dialogs.Controls(f)
        If c.OfType(Of Label).Any(Function(l) l.Text = "File name:") Then c.OfType(Of ComboBox).First(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown).Text = OpenFile
        c.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "OK").PerformClick()
    End Sub

    ''' <summary>A file of the database folder as the program's reader sees it.</summary>
    Private Shared Function Lines(file As String) As String
        ' The program's own LoadfiletoList fills a throwaway list, and the lines are joined with
        ' "|". Expected text such as "|PriClass=Urgent|" therefore matches an entry between two
        ' neighbouring lines. DBPath ends in a backslash.
        Dim l As New ListBox
        LoadfiletoList(DBPath & file, l)
        Return String.Join("|", l.Items.Cast(Of Object))
    End Function

    Private Shared Sub Tab(f As frmConfig, n As Integer)
        ' Tab numbers are 1-based. Setting the index alone does not run the window's tab code, so
        ' a left click is raised on the strip too.
        f.TabStrip1.SelectedIndex = n - 1
        Raise(f.TabStrip1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>A click on a check box: it toggles, then MouseUp.</summary>
    Private Shared Sub Tick(c As CheckBox)
        ' The state is flipped by hand, and a MouseUp follows because that is the event the
        ' window's box handlers act on.
        c.CheckState = If(c.CheckState = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Private Shared Sub Check(c As CheckBox)
        ' Ticks only an unchecked box, so repeated calls leave it checked.
        If c.CheckState <> CheckState.Checked Then Tick(c)
    End Sub

    ''' <summary>A click on a push-button check box (checks itself, its handler unchecks it and acts).</summary>
    Private Shared Sub Push(c As CheckBox)
        ' Setting Checked fires the box's state-change handler. That handler unchecks the box
        ' again, so the next Push on the same box fires it once more.
        c.CheckState = CheckState.Checked
    End Sub

    ''' <summary>A click on a button (a disabled one does nothing, as for the user).</summary>
    Private Shared Sub Press(b As Button)
        ' A "disabled:" line marks the attempt in the output. PerformClick on a disabled button
        ' does nothing.
        If Not b.Enabled Then Say("disabled:", b.Name)
        b.PerformClick()
    End Sub

    ''' <summary>Typing into a text box: its key handlers see the last key.</summary>
    Private Shared Sub Type(t As TextBox, text As String)
        ' The key handlers see the last character before the text is set, then a KeyUp after it.
        ' The text must not be empty, since Last needs a character.
        Raise(t, "OnKeyPress", New KeyPressEventArgs(text.Last()))
        t.Text = text
        Raise(t, "OnKeyUp", New KeyEventArgs(Keys.A))
    End Sub

    Private Shared Sub Pick(l As ListBox, item As String)
        ' Clearing the selection first makes the change event fire even when the item is already
        ' selected. If the item is missing, FindStringExact gives -1 and nothing is selected.
        l.SelectedIndex = -1
        l.SelectedIndex = l.FindStringExact(item)
    End Sub

    ''' <summary>The lines of a pass file (those of one key) as the program's LoadPassfile reads them back.</summary>
    Private Shared Function PassLine(file As String, Optional key As String = "") As String
        Dim l As New ListBox
        LoadPassfile(DBPath & "CONFIG\" & file, l)
        ' With a key, only lines that begin with the key and a tab are kept. Tabs become commas,
        ' so "ADMIN<TAB>secret<TAB>…" reads "ADMIN,secret,…". An empty key keeps every line, and
        ' no match gives "".
        Return String.Join("|", l.Items.Cast(Of Object).Select(Function(x) x.ToString()).Where(Function(x) key = "" OrElse x.StartsWith(key & TB)).Select(Function(x) x.Replace(TB, ",")))
    End Function

    Public Shared Sub ConfigUsers()
        InConfig(Sub(f)
            Tab(f, 1)
            Say("add:", Act(Sub()
                ' The first press opens a blank user entry. The fields are filled, and Apply
                ' writes the line.
                Push(f.cmdUserAdd)
                f.txtUsername.Text = "BOB" : Type(f.txtPassword, "pw") : Type(f.txtPassword2, "pw")
                f.txtFullName.Text = "Bob Builder"
                Tick(f.Check1(3)) : Tick(f.Check1(1))
                Press(f.cmdUserApply)
            End Sub), PassLine("PCHECK2.PSW", "BOB"))
            ' Adds box 3 again for a second user, which takes the editor licence over its limit.
            Say("add over licence:", Act(Sub()
                Push(f.cmdUserAdd)
                f.txtUsername.Text = "CAROL" : Type(f.txtPassword, "pc") : Type(f.txtPassword2, "pc")
                Tick(f.Check1(3)) : Tick(f.Check1(2))
                Press(f.cmdUserApply)
            End Sub), PassLine("PCHECK2.PSW", "CAROL"))
            ' Copying takes the selected user's rights into a new entry that gets its own name and
            ' password.
            Say("copy:", Act(Sub()
                Pick(f.lstUser, "CAROL")
                Push(f.cmdUserCopy)
                f.txtUsername.Text = "DAVE" : Type(f.txtPassword, "pd") : Type(f.txtPassword2, "pd")
                Press(f.cmdUserApply)
            End Sub), PassLine("PCHECK2.PSW", "DAVE"))
            Say("edit:", Act(Sub()
                Pick(f.lstUser, "BOB")
                Type(f.txtFullName, "Robert Builder") : Tick(f.Check1(2))
                Press(f.cmdUserApply)
            End Sub), PassLine("PCHECK2.PSW", "BOB"))
            Say("delete:", Act(Sub()
                Pick(f.lstUser, "DAVE")
                Push(f.cmdUserDel)
            End Sub), PassLine("PCHECK2.PSW", "DAVE") = "")
            Say("own admin bit:", Act(Sub()
                Pick(f.lstUser, "ADMIN")
                ' Box 14 on the administrator's own line is the one the window refuses to clear
                ' for the current administrator.
                Tick(f.Check1(14))
                Press(f.cmdUserApply)
            End Sub), PassLine("PCHECK2.PSW", "ADMIN"))
            ' ADMIN is still selected from the step before, so this is an attempt to delete
            ' itself.
            Say("delete self:", Act(Sub() Push(f.cmdUserDel)), PassLine("PCHECK2.PSW", "ADMIN") <> "")
            Act(Sub()
                ' Leaving the tab and coming back reloads the user list from the file. Act answers
                ' any prompt that the reload raises.
                Tab(f, 2) : Tab(f, 1)
                Pick(f.lstUser, "BOB")
            End Sub)
            ' Indices 0 to 16 cover all seventeen rights boxes. The result ends with the
            ' licensed-editor count.
            Say("reopened:", String.Join(",", f.lstUser.Items.Cast(Of Object)), f.txtFullName.Text, String.Join(",", Enumerable.Range(0, 17).Where(Function(i) f.Check1(i).CheckState = CheckState.Checked)), f.lblEditCount.Text)
            Act(Sub() Press(f.cmdHelp))
            ' HelpID keeps the topic that the last help request set, so it is read after each of
            ' the two requests.
            Dim help1 = HelpID
            Tab(f, 3)
            Act(Sub() Raise(f.TabStrip1, "OnKeyUp", New KeyEventArgs(Keys.F1)))
            Say("help:", help1, HelpID)
            Act(Sub() f.mnuAbout.PerformClick())
            Say("about:", Forms.frmAbout.Visible)
            Forms.frmAbout.Close()
            ' Exit raises no prompt, and the window is hidden afterwards.
            Say("exit:", Act(Sub() Push(f.cmdExit)), f.Visible)
        End Sub)
    End Sub

    Public Shared Sub ConfigCategoriesLogsFolders()
        InConfig(Sub(f)
            ' Replaces the last three characters of DBPath, a two-letter folder and its backslash,
            ' so a path ending "…DB\" becomes "…DB2\" beside it. Chr(92) is the backslash.
            Dim db2 = Strings.Left(DBPath, Len(DBPath) - 3) & "DB2" & Chr(92)
            Tab(f, 2)
            Say("category add:", Act(Sub()
                ' The first press opens the name field and the second adds the name. Apply then
                ' writes CAT.CFG and the category's part file.
                Press(f.cmdAddCat)
                f.txtCat.Text = "TOOLS"
                Press(f.cmdAddCat)
                Press(f.cmdCatApply)
            End Sub), Lines("CONFIG\CAT.CFG"), File.Exists(DBPath & "CONFIG\Categories\TOOLS.TXT"))
            Say("category move:", Act(Sub()
                Pick(f.lstCategory, "TOOLS")
                ' Moves the selected category up, ahead of PRODUCTS.
                Press(f.Command11)
                Press(f.cmdCatApply)
            End Sub), Lines("CONFIG\CAT.CFG"))
            Say("category rename:", Act(Sub()
                Pick(f.lstCategory, "PRODUCTS")
                Type(f.txtCat, "GOODS")
                Press(f.cmdUpdate)
                Press(f.cmdCatApply)
            End Sub), Lines("CONFIG\CAT.CFG"), Lines("CONFIG\Categories\GOODS.TXT"), File.Exists(DBPath & "CONFIG\Categories\PRODUCTS.TXT"))
            Say("category delete:", Act(Sub()
                Pick(f.lstCategory, "TOOLS")
                Press(f.cmdDelCat)
                Press(f.cmdCatApply)
            End Sub), Lines("CONFIG\CAT.CFG"), File.Exists(DBPath & "CONFIG\Categories\TOOLS.TXT"))
            ' Going to another tab and back reloads the categories from the files.
            Tab(f, 3) : Tab(f, 2)
            Say("categories reopened:", String.Join(",", f.lstCategory.Items.Cast(Of Object)), String.Join(",", Forms.frmNull.lstCats.Items.Cast(Of Object)))
            Say("log view:", Act(Sub() Push(f.cmdViewLog(3))), Forms.frmMyECOs.Visible, Forms.frmMyECOs.Grid.Rows.Count, Forms.frmMyECOs.Grid.Rows(0).Cells(0).Value)
            Forms.frmMyECOs.Close()
            ' Archiving asks for confirmation. The second field of each log-list line gives the
            ' archive names.
            Say("log archive:", Act(Sub() Push(f.cmdViewLog(7)), "Yes"), File.Exists(DBPath & "CONFIG\logs\usr.DAT"), File.Exists(DBPath & "CONFIG\logs\USR1.DAT"), String.Join(",", f.lstLog.Items.Cast(Of Object).Select(Function(x) GetLineArg(x.ToString(), 1))))
            Say("archive view:", Act(Sub()
                ' The window's selection is set directly before pressing View Archive.
                f.lstLog.SelectedIndex = 0
                Push(f.cmdViewArchive)
            End Sub), Forms.frmMyECOs.Visible, Forms.frmMyECOs.Grid.Rows.Count, Forms.frmMyECOs.Grid.Rows(0).Cells(0).Value)
            Forms.frmMyECOs.Close()
            Tab(f, 4)
            Say("data folder:", f.txtNetDrv.Text = DBPath)
            BrowseTo = db2
            ' The answers follow the new-database prompts in order, ending with the database's
            ' name. Creation is confirmed by ORG.CFG in the new folder and by GetDBName.
            Say("new database:", Act(Sub() Press(f.cmdNewDB), "OK", "Yes", "No", "No", "No", "No", "No", "No", "=Second DB"), File.Exists(db2 & "CONFIG\ORG.CFG"), GetDBName(db2))
            Say("listed:", String.Join(",", f.gridDB.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value)))
            Say("remove:", Act(Sub()
                f.gridDB.Rows(1).Selected = True
                ' The row is selected and a content click on its first cell is raised, because the
                ' window acts on the clicked row.
                Raise(f.gridDB, "OnCellContentClick", New DataGridViewCellEventArgs(0, 1))
                Press(f.cmdRemoveDB)
            End Sub, "Yes"), f.gridDB.Rows.Count, File.Exists(db2 & "CONFIG\PCHECK2.PSW"))
            InputText = "wrong"
            ' InputText answers the password window for the target database. The wrong one leaves
            ' the grid at one row.
            Say("find, wrong password:", Act(Sub() Press(f.cmdFindDB)), f.gridDB.Rows.Count)
            InputText = "secret"
            Say("find, admin password:", Act(Sub() Press(f.cmdFindDB)), String.Join(",", f.gridDB.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value)))
            Say("reroute:", Act(Sub()
                f.gridDB.Rows(1).Selected = True
                Raise(f.gridDB, "OnCellContentClick", New DataGridViewCellEventArgs(0, 1))
                ' Rerouting stores the selected database's folder, and REROUTE.INI read back
                ' equals that path.
                Press(f.cmdMoveOrg)
            End Sub), Lines("CONFIG\REROUTE.INI") = db2)
        End Sub)
    End Sub

    Public Shared Sub ConfigDocsPartNumbers()
        InConfig(Sub(f)
            Tab(f, 5)
            Say("doc type add:", Act(Sub()
                ' The first press clears the entry fields and the second saves them. The "Yes"
                ' creates the SPEC folder.
                Press(f.CmdAdd)
                f.txtDefBut.Text = "Spec" : f.cmbADocDir.Text = "FPNfile" : f.txtAButLbl.Text = "Spec"
                f.txtAPath.Text = "SPEC" : f.txtAExt1.Text = ".PDF"
                Press(f.CmdAdd)
            End Sub, "Yes"), Directory.Exists(DBPath & "SPEC"), Docs())
            Say("doc type edit:", Act(Sub()
                Pick(f.lstButtons, "Spec")
                ' A double click loads the selected type into the edit fields, and Command4 saves
                ' the added extension.
                Raise(f.lstButtons, "OnDoubleClick", EventArgs.Empty)
                f.txtAExt2.Text = ".DOC"
                Press(f.Command4)
            End Sub), Docs())
            Say("doc type move:", Act(Sub()
                Pick(f.lstButtons, "Spec")
                ' Command2 moves the selected type up.
                Press(f.Command2)
            End Sub), Docs())
            ' Leaving and returning reloads the list from DOCS.CFG.
            Tab(f, 6) : Tab(f, 5)
            Say("doc types reopened:", String.Join(",", f.lstButtons.Items.Cast(Of Object)))
            Say("doc type delete:", Act(Sub()
                Pick(f.lstButtons, "Spec")
                Press(f.Command6)
            End Sub, "Yes"), Docs())
            Tab(f, 6)
            Say("pn declined:", Act(Sub()
                ' Declining the warning leaves PN.CFG at prefix length 2 and puts 2 back in the
                ' box.
                Type(f.txtPrfxLen, "3")
                Press(f.cmdPNApply)
            End Sub, "No"), Lines("CONFIG\PN.CFG").Contains("Prefix Length=2"), f.txtPrfxLen.Text)
            Say("pn applied:", Act(Sub()
                Type(f.txtPrfxLen, "3")
                Press(f.cmdPNApply)
            End Sub, "Yes"), Lines("CONFIG\PN.CFG").Contains("Prefix Length=3"), prfxcharlen)
            ' Clearing the global and rereading through GlobalAssign shows the value came from
            ' PN.CFG rather than memory.
            prfxcharlen = 0 : GlobalAssign()
            Tab(f, 8) : Tab(f, 6)
            Say("pn reopened:", f.txtPrfxLen.Text, prfxcharlen)
            Tab(f, 8)
            ' The custom-attribute boxes are created at run time, so the first one is found by
            ' name among the tab's controls.
            Dim custom = f.TabPage5.Controls.Find("txtCustom0", True).Cast(Of TextBox).Single()
            Say("attributes:", Act(Sub()
                Type(custom, "Colour")
                Press(f.cmdPN2Apply)
            End Sub), Lines("CONFIG\CUSTPNATT.CFG"))
            Tab(f, 6) : Tab(f, 8)
            Say("attributes reopened:", custom.Text)
        End Sub)
    End Sub

    ''' <summary>The document types as the program's LoadDocArray reads DOCS.CFG back.</summary>
    Private Shared Function Docs() As String
        LoadDocArray()
        ' LoadDocArray fills doc; rows 0 to 19 with an empty name are skipped. Each row reads
        ' name:path plus two extensions, so DWG\ with .TXT and no second extension gives
        ' "Drawing:DWG\.TXT".
        Return String.Join(",", Enumerable.Range(0, 20).Where(Function(i) doc(i, 0, 1) <> "").Select(Function(i) doc(i, 0, 1) & ":" & doc(i, 0, 3) & doc(i, 0, 5) & doc(i, 0, 6)))
    End Function

    Public Shared Sub ConfigStatusesOrg()
        InConfig(Sub(f)
            Tab(f, 7)
            ' PickFile accepts the colour window unchanged, so the status gets this preset red.
            f.ColorDialog1.Color = Color.Red
            Say("statuses:", Act(Sub()
                ' The first press opens the status field and the second adds the status. Source
                ' and compliance codes follow the same two-press pattern.
                Press(f.cmdAddStat)
                f.txtStat.Text = "REVIEW"
                Press(f.cmdStatColor)
                Press(f.cmdAddStat)
                Press(f.cmdAddSrccd) : f.txtSrcCode.Text = "KIT" : Press(f.cmdAddSrccd)
                Press(f.cmdAddComp) : f.txtComp.Text = "ROHS" : Press(f.cmdAddComp)
                Pick(f.lstStat, "REVIEW")
                Press(f.cmdSetDefStat)
                f.chkAutoAssign.Checked = True
                f.optNoAssEdit(0).Checked = True
                Press(f.cmdStatApply)
            End Sub), Lines("CONFIG\STAT2.CFG"), Lines("CONFIG\SRCCD.CFG"), Lines("CONFIG\COMPL.CFG"), Lines("CONFIG\ASS.CFG"))
            ' The globals are emptied before GlobalAssign, so each value printed next comes from
            ' the files.
            statlist(0) = "" : DefaultStatus = "" : AutoAssign = False : GlobalAssign()
            Say("statuses read:", statlist(Array.IndexOf(statlist, "REVIEW")) & "=" & statcolor(Array.IndexOf(statlist, "REVIEW")), SrcCodeList.Contains("KIT"), CompCodeList.Contains("ROHS"), DefaultStatus, AutoAssign, NoAssNoEdit)
            Tab(f, 8) : Tab(f, 7)
            Say("statuses reopened:", f.lstStat.Items.Contains("REVIEW"), f.lstSrcCode.Items.Contains("KIT"), f.lstComp.Items.Contains("ROHS"), f.txtDefStat.Text, f.chkAutoAssign.Checked, f.optNoAssEdit(0).Checked)
            ' With ASS.CFG deleted, reopening the tab writes it again with the default status
            ' still taken as REVIEW.
            File.Delete(DBPath & "CONFIG\ASS.CFG")
            Tab(f, 8) : Tab(f, 7)
            Say("assignment options rewritten:", f.txtDefStat.Text, Lines("CONFIG\ASS.CFG").Contains("|DEFAULTSTATUS=REVIEW"))
            Tab(f, 9)
            ' Another folder beside the database's, built as for the second database; the "Yes"
            ' answer lets the apply create it.
            Dim ref1 = Strings.Left(DBPath, Len(DBPath) - 3) & "REF1" & Chr(92)
            Say("organisation:", Act(Sub()
                Type(f.txtOrg, "New Org")
                f.txtRef1.Text = "Specs"
                f.txtEngGuide.Text = ref1
                Press(f.cmdOrgApply)
            End Sub, "Yes"), Lines("CONFIG\ORG.CFG"), Directory.Exists(ref1), Forms.frmPDM.cmdOrg.Text, Forms.frmPDM.Text.Contains("New Org"))
            CmpnyNm = "" : EngGuideline = "" : GlobalAssign()
            Say("organisation read:", CmpnyNm, EngGuideline = ref1, Ref1ButtonTitle, DBName)
            ' An 8×8 JPEG is saved for the file window to pick. Command7 opens that window, and
            ' the apply copies the image under CONFIG.
            OpenFile = Strings.Left(DBPath, Len(DBPath) - 3) & "logo.jpg"
            Using b As New Bitmap(8, 8)
                b.Save(OpenFile, Imaging.ImageFormat.Jpeg)
            End Using
            Say("login image:", Act(Sub()
                Press(f.Command7)
                Press(f.cmdOrgApply)
            End Sub, "Yes"), f.txtLoginImg.Text, File.Exists(f.txtLoginImg.Text), f.Picture1.Image IsNot Nothing)
            Tab(f, 7) : Tab(f, 9)
            Say("organisation reopened:", f.txtOrg.Text, f.txtRef1.Text, f.txtEngGuide.Text = ref1, f.txtDBName.Text)
        End Sub)
    End Sub

    Public Shared Sub ConfigWorkstationsVersions()
        ' These lines are written before login, through RENNENIA_TEST_DB, so the window's first
        ' load lists an unverified second workstation and the registration text.
        WritePassFileLine(Environment.GetEnvironmentVariable("RENNENIA_TEST_DB") & "CONFIG\WRKSTN2.PSW", "OTHERPC" & TB & "001122334455" & TB & "U" & TB & "Shop" & TB & "XX", True)
        WriteFileLine(Environment.GetEnvironmentVariable("RENNENIA_TEST_DB") & "CONFIG\REG.CFG", "Phone=555-0100", False)
        InConfig(Sub(f)
            Tab(f, 10)
            Say("workstations:", String.Join(",", f.lstComps.Items.Cast(Of Object)))
            Say("verify:", Act(Sub()
                Pick(f.lstComps, "OTHERPC")
                Tick(f.chkVerify)
                Type(f.txtLocation, "Office")
                Press(f.cmdCompApply)
            End Sub), PassLine("WRKSTN2.PSW", "OTHERPC") = "OTHERPC,001122334455,V,Office," & GetFullAuth("OTHERPC", "001122334455"))
            Act(Sub()
                ' computername is this machine, whose own line gets the new location.
                Pick(f.lstComps, computername)
                Type(f.txtLocation, "Lab 2")
                Press(f.cmdCompApply)
            End Sub)
            ' Field 5 of the line is the workstation's code, and field 4 is its location. The code
            ' must differ from the XX written for the other workstation.
            Dim code = GetLineArg(PassLine("WRKSTN2.PSW", computername).Replace(",", TB), 5)
            Say("relocated:", GetLineArg(PassLine("WRKSTN2.PSW", computername).Replace(",", TB), 4), code <> "XX")
            ' SetPDMoptions takes the code and sets the editor limit and trial mode that the tests
            ' expect.
            Say("code accepted:", Act(Sub() SetPDMoptions(code)), max_editors, trialmode)
            f.txtAuth.Text = code
            ' The click is raised directly through OnClick rather than with PerformClick.
            Say("auth code:", Act(Sub() Raise(f.cmdAuth, "OnClick", EventArgs.Empty)))
            f.txtAuth.Text = "12ABCDEF0102"
            Say("wrong code:", Act(Sub() Raise(f.cmdAuth, "OnClick", EventArgs.Empty)))
            Say("reg info:", Act(Sub() Push(f.cmdRegInfo)), f.txtReg.Text.Contains("Comp=" & computername), f.txtReg.Text.Contains("Phone=555-0100"))
            Say("delete:", Act(Sub()
                Pick(f.lstComps, "OTHERPC")
                Push(f.cmdCompDelete)
            End Sub, "Yes"), PassLine("WRKSTN2.PSW", "OTHERPC") = "", String.Join(",", f.lstComps.Items.Cast(Of Object)))
            Say("delete enabled after the list reloads:", f.cmdCompDelete.Enabled)
            Say("delete last:", Act(Sub()
                Pick(f.lstComps, computername)
                ' Removing the last verified workstation is refused and its line stays.
                Push(f.cmdCompDelete)
            End Sub), PassLine("WRKSTN2.PSW", computername) <> "")
            Tab(f, 11)
            Dim dist = Strings.Left(DBPath, Len(DBPath) - 3) & "DIST" & Chr(92)
            Directory.CreateDirectory(dist)
            ' NVCURRENT starts with the running program's file.
            File.WriteAllText(DBPath & "CONFIG\NVCURRENT\RENNENIA.EXE", "running")
            ' The distribution folder offers two numbered updates, an old-numbered one and a
            ' history file.
            For Each n In {"RENNENIA801.EXE", "RENNENIA802.EXE", "RENNENIA500.EXE", "RENNENIA.HST"}
                File.WriteAllText(dist & n, n)
            Next
            ' loadversions refills both lists from the two folders before the first distribution.
            f.loadversions()
            OpenFile = dist & "RENNENIA801.EXE"
            Say("distribute:", Act(Sub() Push(f.cmdNewVer)), Versions(f))
            Pick(f.lstCurVer, "RENNENIA801.EXE")
            ' Selecting a current version should enable the history button.
            Say("history:", f.cmdUpdtList.Enabled)
            OpenFile = dist & "RENNENIA802.EXE"
            Say("distribute newer:", Act(Sub() Push(f.cmdNewVer)), Versions(f))
            OpenFile = dist & "RENNENIA500.EXE"
            ' A number of 799 or lower is refused and the current files stay.
            Say("distribute old-numbered:", Act(Sub() Push(f.cmdNewVer)), Versions(f))
            Say("restore:", Act(Sub()
                Pick(f.lstOldVer, "RENNENIA801.EXE")
                ' Restoring takes the selected previous version back into the current folder.
                Push(f.cmdOldVersion)
            End Sub), Versions(f))
            Say("delete previous:", Act(Sub()
                Pick(f.lstOldVer, "RENNENIA802.EXE")
                Push(f.cmdDelOld)
            End Sub, "Yes"), Versions(f))
            Say("move to previous:", Act(Sub()
                Pick(f.lstCurVer, "RENNENIA801.EXE")
                ' Moving the current selection to the previous list leaves the current list empty.
                Push(f.cmdMove)
            End Sub), Versions(f))
        End Sub)
    End Sub

    ''' <summary>The distributed program files (the program's own copy, RENNENIA.Tests.EXE here, among them):
    ''' the window's two lists, then the two folders, each in name order.</summary>
    Private Shared Function Versions(f As frmConfig) As String
        ' Both folders and lists are sorted ordinally, so '.' sorts before digits and capitals
        ' before small letters. That gives RENNENIA.EXE, RENNENIA.Tests.EXE, RENNENIA801.EXE, then
        ' rennenia.hst, which the UCase filter keeps.
        Dim names = Function(d As String) String.Join(",", Directory.GetFiles(DBPath & "CONFIG\" & d).Select(Function(x) Path.GetFileName(x)).Where(Function(x) UCase(x).StartsWith("RENNENIA")).OrderBy(Function(x) x, StringComparer.Ordinal))
        Dim items = Function(l As ListBox) String.Join(",", l.Items.Cast(Of Object).Select(Function(x) x.ToString()).OrderBy(Function(x) x, StringComparer.Ordinal))
        Return items(f.lstCurVer) & " / " & items(f.lstOldVer) & " ; " & names("NVCURRENT") & " / " & names("NVHISTORY")
    End Function

    Public Shared Sub ConfigEcoMailBom()
        InConfig(Sub(f)
            Tab(f, 12)
            Say("approvals:", Act(Sub()
                ' Names approvals 2 to 4. The check boxes set each approval's column, with
                ' approval n on boxes n, n+5, n+10 and n+15.
                f.txtECO2.Text = "Purchasing" : f.txtECO3.Text = "Quality" : f.txtECO4.Text = "Production"
                Check(f.chkECO1) : Check(f.chkECO16)
                Check(f.chkECO7) : Check(f.chkECO12)
                Check(f.chkECO13)
                Check(f.chkECO4) : Check(f.chkECO14)
                Check(f.chkECO10) : Check(f.chkECO20)
                Press(f.cmdECOApply)
            End Sub), String.Join(",", Lines("CONFIG\ECOS.CFG").Split("|"c).Where(Function(l) l Like "Approval # req=*")))
            ' Only approval 2's requirement is cleared, so its reread 5 shows GlobalAssign parses
            ' ECOS.CFG.
            ECOaprv2req = 0 : GlobalAssign()
            Say("approvals read:", ECOaprv1req, ECOaprv2req, ECOaprv3req, ECOaprv4req, ECOaprv5req, ECOaprv2, ECOaprv4)
            Tab(f, 13) : Tab(f, 12)
            ' Reads the private backing fields named "_chkECO" plus a number, because the boxes
            ' are picked by computed number. Each check state gives 0 or 1, so boxes(1) reads
            ' boxes 1, 6, 11 and 16 as "1001".
            Dim boxes = Function(n As Integer) String.Join("", {n, n + 5, n + 10, n + 15}.Select(Function(k) CInt(CType(f.GetType().GetField("_chkECO" & k, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), CheckBox).CheckState)))
            Say("approvals reopened:", String.Join(",", Enumerable.Range(1, 5).Select(boxes)))
            ' The label over each column of approval 1, and the value its box alone gives.
            Dim over = Function(c As Control) f.TabPage10.Controls.OfType(Of Label).First(Function(l) l.Top < c.Top And l.Left <= c.Left + c.Width \ 2 And l.Right >= c.Left + c.Width \ 2).Text
            ' The label above each box of the first approval, paired with its column number 1, 2
            ' or 3.
            Say("columns:", String.Join(" ", {f.chkECO1, f.chkECO6, f.chkECO11}.Select(Function(c, i) over(c) & "=" & (i + 1))))
            Tab(f, 13)
            Say("eco attributes:", Act(Sub()
                ' Two-press add as on the other tabs, an EOF entry removed, and the no-level box
                ' unticked.
                Press(f.PriorityAdd) : f.txtPriority.Text = "Urgent" : Press(f.PriorityAdd)
                Pick(f.lstEOF, "Sugg. Upgrade") : Press(f.EOFdelete)
                Press(f.EOFadd) : f.txtEOF.Text = "Cost" : Press(f.EOFadd)
                f.ChkShowNOLEVELECO.Checked = False
                Press(f.cmdECOApply1)
            End Sub), Lines("CONFIG\ECOS1.CFG"))
            ' Setting the global to True before the reread shows that the False comes from
            ' ECOS1.CFG.
            ShowNOLEVELECO = True : GlobalAssign()
            Say("eco attributes read:", PriorityClass.Contains("Urgent"), EffectOfChange.Contains("Cost"), ShowNOLEVELECO)
            Tab(f, 14)
            Say("mail refused:", Act(Sub()
                ' Enabling mail with the fields still empty must be refused, so no EMAIL2.CFG is
                ' written.
                f.Check2.CheckState = CheckState.Checked
                Press(f.cmdEmailApply)
            End Sub), File.Exists(DBPath & "CONFIG\EMAIL2.CFG"))
            Say("mail applied:", Act(Sub()
                Type(f.txtServer, "127.0.0.1") : f.txtPort.Text = "2525"
                f.txtUser.Text = "mailer" : f.txtPass.Text = "mpw" : f.txtFrom.Text = "pdm@example.com"
                Press(f.cmdEmailApply)
            End Sub), PassLine("EMAIL2.CFG"))
            ' Clearing the server and the enabled flag before the reread proves both come from
            ' EMAIL2.CFG.
            EmailServer = "" : EmailEnabled = False : GlobalAssign()
            Say("mail read:", EmailServer, EmailPort, EmailUser, EmailPass, DefaultEmailFrom, EmailEnabled)
            Tab(f, 15) : Tab(f, 14)
            Say("mail reopened:", f.txtServer.Text, f.txtPort.Text, f.Check2.Checked)
            Tab(f, 15)
            Say("bom:", Act(Sub()
                ' The box's click handler is raised directly, which writes "Allow All BMgr=Y" on
                ' apply.
                Raise(f.chkAllBOMs, "OnClick", EventArgs.Empty)
                f.cmbQtyFmt.SelectedItem = "1.00"
                Press(f.cmdBOMApply)
            End Sub), Lines("CONFIG\BOM.CFG"))
            ' The reread turns AllowAllBMgr back to True from BOM.CFG.
            AllowAllBMgr = False : GlobalAssign()
            Say("bom read:", AllowAllBMgr, BOMqtyFormat)
        End Sub)
    End Sub

    Public Shared Sub ConfigMaintenanceLink()
        Dim dbp = Environment.GetEnvironmentVariable("RENNENIA_TEST_DB")
        ' Before login, a category file missing from CAT.CFG, a notification for an unlisted user
        ' and a temporary file are planted for the cleanups to find.
        WriteFileLine(dbp & "CONFIG\Categories\STRAY.TXT", "AB_3000_A", False)
        WriteFileLine(dbp & "CONFIG\notifs\GHOST.DAT", "x", False)
        WriteFileLine(dbp & "nvtemp\A\view.TXT", "x", False)
        InConfig(Sub(f)
            Tab(f, 4)
            ' The two Yes answers confirm deleting the stray category and the notification file.
            ' The listed category's file must remain.
            Say("clean database:", Act(Sub() Press(f.cmdCleanDatabase), "Yes", "Yes"), File.Exists(DBPath & "CONFIG\Categories\STRAY.TXT"), File.Exists(DBPath & "CONFIG\Categories\PRODUCTS.TXT"), File.Exists(DBPath & "CONFIG\notifs\GHOST.DAT"))
            ' The temporary cleanup empties nvtemp but keeps the folder itself.
            Say("clean temporary:", Act(Sub() Press(f.cmdClnDBtemp)), Directory.GetFileSystemEntries(DBPath & "nvtemp").Length, Directory.Exists(DBPath & "nvtemp"))
            ' A NOTE line is appended to a BOM so that the special conversion's BOM copy shows it
            ' after the converted row.
            WriteFileLine(DBPath & "boms\AB_1000_A.BOM", "NOTE", True)
            Say("special:", Act(Sub() f.mnuSpecial.PerformClick(), "Yes"), File.ReadAllText(LocalDataPath & "bomconvert\AB_1000_A.BOM").Replace(TB, ",").Trim(), File.Exists(LocalDataPath & "pnconvert\AB.DAT"))
            ' The conversion output folders under LocalDataPath are removed, so a later run starts
            ' without them.
            For Each d In {"ecoconvert", "complianceconvert", "assignconvert", "bomconvert", "pnconvert"}
                Directory.Delete(LocalDataPath & d, True)
            Next
            ' The import/export link is a licensed feature (EXTDATA) that the trial does not hold.
            Say("link menu enabled:", f.mnuIE.Enabled)
            ' A missing folder stops the cleanup; it does not go on with the last file of the folder before.
            Directory.Delete(DBPath & "parts\Custom", True)
            ' With parts\Custom gone, the cleanup stops with a message and never deletes the parts
            ' list AB.DAT.
            Say("clean without a folder:", Act(Sub() Press(f.cmdCleanDatabase), "Yes", "Yes", "Yes"))
            Say("parts list kept:", File.Exists(DBPath & "parts\AB.DAT"))
        End Sub)
    End Sub
End Class
