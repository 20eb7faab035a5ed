Imports System.Reflection

''' <summary>
''' The documents window (frmDocs) and the windows it and the parts window open for a part:
''' frmParts, frmPrefixes, frmChkdOut, frmWatch, frmAss, frmWhere, frmECOChoice, frmECreq.
''' </summary>
Public Class DocsTests
    ''' <summary>
    ''' The path is built from the folder of the running test assembly with a forward slash, because
    ''' the wrapper scripts written in NewDb hand it to mono on a Unix shell.
    ''' </summary>
    Private Shared ReadOnly StandIns As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "/StandIns.exe"

    ''' <summary>
    ''' The test database whose Drawing type is edited and viewed by the stand-in program (through
    ''' wrapper scripts, as DOCS.CFG names one executable), with a drawing of AB-1000-A and the
    ''' type's default drawing DEF.TXT.
    ''' </summary>
    Private Shared Function NewDb(ParamArray extra() As String) As TestDb
        Dim db As New TestDb
        ' One script is written per mode, named EDIT and VIEW. Each execs StandIns with the mode
        ' word first and then every argument the program passed ("$@"), so the logged line starts
        ' with edit or view.
        For Each m In {"edit", "view"}
            File.WriteAllText(db.Root & m.ToUpper(), "#!/bin/sh" & vbLf & "exec mono """ & StandIns & """ " & m & " ""$@""" & vbLf)
            ' The scripts need the execute bit so the program can launch them directly.
            ' WaitForExit makes sure chmod has finished before any scenario runs.
            Process.Start("chmod", "+x " & db.Root & m.ToUpper()).WaitForExit()
        Next
        ' The base entries describe a single Drawing type whose editor and viewer are the two
        ' scripts. The caller's extra entries are appended after them, as
        ' CheckOutListAndCheckBackIn does with check inout=1.
        db.Write("CONFIG\DOCS.CFG", {"'NV_PDM document control list", "1button type=A", "1default label=Drawing", "1primary label=Drawing", "1primary path=DWG\", "1primary filetype=FPNfile",
                 "1primary extension1=.TXT", "1primary executable=" & db.Root & "EDIT", "1primary nonedit viewer=" & db.Root & "VIEW"}.Concat(extra).ToArray())
        ' The file name uses underscores (AB_1000_A for part AB-1000-A), the same form
        ' ConverToDocPN is asserted to produce in PartNumberRevisionAndPrefixRules.
        db.Write("DWG\AB_1000_A.TXT", "drawing of the top assembly")
        ' BrowseOpenAndCreateDocuments asserts that a newly created drawing carries exactly this
        ' text.
        db.Write("DWG\DEF.TXT", "blank drawing form")
        Return db
    End Function

    Private Shared Function Run(db As TestDb, scenario As String, Optional user As String = "ADMIN", Optional pass As String = "secret") As String
        ' Besides the credentials, the program gets the path of the log file that LogLine reads
        ' and deletes, and the variable RENNENIA_DOCAPP_NOWINDOW set to 1. The scenario's output
        ' comes back as one string for the assertions.
        Return db.Run(scenario, "USER=" & user, "PASS=" & pass, "RENNENIA_DOCAPP_LOG=" & db.Root & "docapp.log", "RENNENIA_DOCAPP_NOWINDOW=1").ToString()
    End Function

    ''' <summary>Browse a category and the BOM tree, open a drawing to edit and to view, create a drawing.</summary>
    <Fact>
    Public Sub BrowseOpenAndCreateDocuments()
        Using db = NewDb()
            Dim r = Run(db, "DocsBrowseOpenNew")
            ' The drawing path is expected with forward slashes, as logged by the edit script.
            Dim dwg = db.Path.Replace("\", "/") & "DWG/"
            ' The Tree format nests children in parentheses. The category view lists only the top
            ' part, while the BOM tree shows AB-2000-A and AB-3000-A beneath it.
            Assert.Contains("categories: PRODUCTS(AB-1000-A)" & vbLf & "bom tree: PRODUCTS(AB-1000-A(AB-2000-A(AB-3000-A)))", r)
            Assert.Contains("selected: PRODUCTS | AB-1000-A | AB-1000, rev A, Top assembly / RELEASED | buttons: Drawing", r)
            ' Left click edits. While the editor runs, docinuse.dat holds the part and EDIT
            ' (arguments 1 and 8). Once the editor exits the list is empty, which leaves two
            ' spaces after "then". The editor receives the database file itself.
            Assert.Contains("edit: AB-1000-A,EDIT then  | edit" & TB & dwg & "AB_1000_A.TXT", r)
            ' Right click views a temporary copy under nvtemp named after the user plus a number.
            ' A regex is used because that number varies, and the copy's content matches the
            ' drawing.
            Assert.Matches("view: AB-1000-A,VIEW then  \| view" & TB & "/.*/nvtemp/ADMIN~\d+\.TXT drawing of the top assembly", r)
            ' AB-2000-A has no drawing, so it shows no buttons until New Drawing adds one.
            Assert.Contains("part without drawing: AB-2000-A buttons:  | New Drawing", r)
            ' The new drawing's content comes from DEF.TXT, and the new file opens straight in the
            ' editor.
            Assert.Contains("created: Drawing blank drawing form | edit" & TB & dwg & "AB_2000_A.TXT", r)
        End Using
    End Sub

    ''' <summary>Check a drawing out, find it listed in frmChkdOut and check it back in there.</summary>
    <Fact>
    Public Sub CheckOutListAndCheckBackIn()
        Using db = NewDb("1primary check inout=1")
            Dim r = Run(db, "DocsCheckOutIn")
            ' The expected local path mixes separators: HOME plus "/checkout", then a backslash
            ' before the file name. The edit log receives the same path with forward slashes only.
            Dim local = db.Home & "/checkout\AB_1000_A_Drawing.TXT"
            ' The check-out register line holds the part key, two zero fields and the user,
            ' followed by a tab.
            Assert.Contains("registered: AB-1000-A" & TB & "0" & TB & "0" & TB & "ADMIN" & TB, r)
            Assert.Contains(TB & local & " | edit" & TB & local.Replace("\", "/") & vbLf, r)
            Assert.Contains("listed: Drawing AB-1000, rev A " & local & vbLf, r)
            ' An empty register (length 0), no local files and the edited text in the database
            ' copy together show the check-in completed.
            Assert.Contains("checked in: 0 local files: 0 database copy: edited drawing", r)
            Assert.Contains("Check-in of Drawing document for AB-1000, rev A successful.", r)
        End Using
    End Sub

    ''' <summary>Create a part number, add its first revision, release it from hold, add supplier information and custom attributes.</summary>
    <Fact>
    Public Sub PartCreatedRevisedAndDescribed()
        Using db = NewDb()
            ' These two attribute names are what the custom grid lists in the "custom:" line.
            db.Write("CONFIG\CUSTPNATT.CFG", "CustPNAttrib1=Material", "CustPNAttrib2=Finish")
            db.Write("CONFIG\STAT2.CFG", "PROTO" & TB & "255", "ON HOLD" & TB & "255", "RELEASED" & TB & "255")
            ' The password line gives PAT the three edit rights combined with Or, so the parts
            ' scenario runs as a non-admin user.
            WritePassFileLine(db.Path & "CONFIG\PCHECK2.PSW", "PAT" & TB & "pw" & TB & CStr(EDIT_DOCS Or EDIT_PARTS Or EDIT_SUPPLY) & TB & "Pat Parts" & TB & "Eng" & TB & "pat@example.com", True)
            Dim r = Run(db, "PartsCreateEdit", "PAT", "pw")
            ' The P/N was typed in lower case but the message shows it upper-cased. For a new
            ' number the save button reads Create and is enabled.
            Assert.Contains("typed: New P/N: AB-4000 Create True", r)
            Assert.Contains("created: AB-4000 saved. Bracket No rev Update", r)
            Assert.Contains("new rev: AB-4000, rev A A,No rev Bracket", r)
            Assert.Contains("released: RELEASED PAT P/N status for: AB-4000-A, Bracket, has been released from 'ON HOLD'.", r)
            ' The part file gets one line for the root and one for revision A. Only the revision
            ' line carries the RELEASED status. Substring skips whatever entries precede AB_4000.
            Assert.Contains("part file: AB_4000" & TB & "Bracket" & TB & TB & "EA" & TB & "N" & TB & TB & "PAT" & TB & "|AB_4000_A" & TB & "Bracket" & TB & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "PAT" & TB & vbLf, r)
            Assert.Contains("supply: 0001-1" & TB & "Generic Distributors" & TB & "AC-77" & TB, r)
            Assert.Contains("custom: Material,Finish CustPNAttrib1=Steel", r)
        End Using
    End Sub

    ''' <summary>From the selected part open where used, watch it (Get Status answered by the stand-in ERP), assign editors and compliances, open a new ECR and ECO.</summary>
    <Fact>
    Public Sub PartWatchedAssignedAndOpenedElsewhere()
        Using db = NewDb()
            ' The frmAss handler in DocsPartMenus picks index 1 of this list, which is why only
            ' ROHS is asserted.
            db.Write("CONFIG\COMPL.CFG", "ISO 9001", "ROHS")
            ' The stock file is tab-separated, with a header row and one row for AB-1000-A. Its 12
            ' and 5 reappear in the "status:" line.
            File.WriteAllText(db.Root & "stock.txt", "P/N" & TB & "On hand" & TB & "On order" & vbLf & "AB-1000-A" & TB & "12" & TB & "5" & vbLf)
            ' StandIns runs in answer mode with the database path (trailing backslash removed) and
            ' the stock file. UseShellExecute False starts mono directly.
            Dim erp = Process.Start(New ProcessStartInfo("mono", """" & StandIns & """ answer " & db.Path.TrimEnd("\"c) & " " & db.Root & "stock.txt") With {.UseShellExecute = False})
            Try
                Dim r = Run(db, "DocsPartMenus")
                Assert.Contains("where: True AB-1000 A True", r)
                Assert.Contains("watched: AB-1000-A: Notify when in stock | ADMIN" & TB & vbLf, r)
                Assert.Contains("replaced: AB-1000-A: Notify when stock qty <= 5 | ADMIN" & TB & "MIN5" & vbLf, r)
                Assert.Contains("status: Part Status: On hand: 12,On order: 5", r)
                Assert.Contains("deleted: 0 False", r)
                Assert.Contains("assigned: ADMIN compliances: ROHS export: True", r)
                Assert.Contains("ecr: True AB-1000, rev A Top assembly", r)
                Assert.Contains("eco: True True False", r)
            Finally
                ' Killing the process in Finally stops it from outliving a failed assertion.
                erp.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>Add, update and delete a prefix in the prefix editor (a prefix with parts is kept on No).</summary>
    <Fact>
    Public Sub PrefixAddedUpdatedAndDeleted()
        Using db = NewDb()
            Dim r = Run(db, "PrefixEditor")
            ' The Rows.Count of 2 is taken from the prefix grid right after CD is added.
            Assert.Contains("added: AB=Assemblies/CD=Cables/ 2", r)
            Assert.Contains("found: Update Cables True", r)
            Assert.Contains("updated: AB=Assemblies/CD=Cable sets/", r)
            Assert.Contains("kept: AB=Assemblies/CD=Cable sets/", r)
            Assert.Contains("deleted: AB=Assemblies/", r)
            ' The deletion prompt for AB carries a warning because AB has listed parts. The
            ' scenario answers No, so AB stays.
            Assert.Contains("Confirm deletion of prefix 'AB'. | WARNING!  This prefix contains listed part numbers.", r)
        End Using
    End Sub

    ''' <summary>
    ''' Part-number form (upper case, prefix separator, no trailing or doubled separator), listed
    ''' parts, revision format and next revision (alpha, released numeric, obsolete); in frmParts an
    ''' invalid P/N cannot be saved and a part of an unlisted prefix is refused; in frmPrefixes the
    ''' prefix keys are filtered to prfxcharlen upper-case characters and an existing prefix switches
    ''' to Update.
    ''' </summary>
    <Fact>
    Public Sub PartNumberRevisionAndPrefixRules()
        Using db = NewDb()
            Dim r = Run(db, "PartAndPrefixRules")
            ' Valid part numbers are upper case, with a separator after the prefix and no trailing
            ' or doubled separator. A lower-case revision letter is rejected too.
            Assert.Contains("IsPN: AB-1000-A=True,AB-1000=True,ab-1000=False,AB1000=False,AB-1000-=False,AB-10--00=False,A#-1000=False,AB-1000-a=False", r)
            Assert.Contains("listed: True False True False AB-1000 A AB_1000_A AB-1000-A", r)
            ' LoadRevs gives the asked part's latest key, not the file's last part's, and ends its load
            Assert.Contains("revs: AB-1000-A True False", r)
            ' Lower case is upper-cased and "rev 3" becomes 3. Empty or "-" gives A, and "AB"
            ' gives B.
            Assert.Contains("revformat: b=B,rev 3=3,=A,-=A,AB=B", r)
            Assert.Contains("newrev: AB-1000-B AB-1000-1 AB-1000-_", r)
            Assert.Contains("parts: False | True False", r)
            Assert.Contains("Prefix 'CD' is not in the prefix list.", r)
            ' Typing "c#1`" yields "C-1`": c is upper-cased and # is refused. With one character
            ' the description stays disabled and D is accepted. With two characters the
            ' description is enabled, E is refused and the button reads Add.
            Assert.Contains("keys: C-1` short: False D full: True - Add", r)
            Assert.Contains("existing: Update Assemblies False True", r)
        End Using
    End Sub
End Class

''' <summary>
''' Each public method here is a scenario named by a DocsTests test. It drives the program's forms
''' directly and reports through Say, and the tests then search that output.
''' </summary>
Public Class DocsScenarios

    ''' <summary>Clicks a tree node as the mouse does: NodeMouseClick, then MouseUp.</summary>
    Private Shared Sub ClickNode(f As frmDocs, n As TreeNode)
        ' Both handlers are called in the order a real click raises them, since the form reacts to
        ' both.
        f.TreeView1_NodeClick(f.TreeView1, New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0))
        f.TreeView1_MouseUp(f.TreeView1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Shared Sub ClickDoc(f As frmDocs, b As MouseButtons)
        ' Control 0 of pnlDocs is the document button. Raise invokes its protected OnMouseUp: Left
        ' edits, Right views.
        Raise(f.pnlDocs.Controls(0), "OnMouseUp", New MouseEventArgs(b, 1, 0, 0, 0))
    End Sub

    Private Shared Function Buttons(f As frmDocs) As String
        ' Returns an empty string when the panel has no buttons.
        Return String.Join(",", f.pnlDocs.Controls.Cast(Of Control).Select(Function(b) b.Text))
    End Function

    Private Shared Function Tree(nodes As TreeNodeCollection) As String
        ' Children are printed only when the first child has a non-empty name. A node whose first
        ' child is unnamed prints as a leaf.
        Return String.Join(",", nodes.Cast(Of TreeNode).Select(Function(n) n.Name & If(n.Nodes.Count > 0 AndAlso n.Nodes(0).Name <> "", "(" & Tree(n.Nodes) & ")", "")))
    End Function

    ''' <summary>Pumps messages until the condition holds or 20 s have passed.</summary>
    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        ' The wait ends silently after 20 s. Any timeout then shows up as a failed assertion on
        ' the output.
        Dim t = Now.AddSeconds(20)
        Do Until cond() OrElse Now > t
            ' DoEvents keeps the form's handlers and timers running while the scenario waits.
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Lets the dialog answerer see a closed dialog before the same form shows again.</summary>
    Private Shared Sub Pump()
        ' Four passes of 60 ms each.
        For i = 1 To 4
            Application.DoEvents()
            Threading.Thread.Sleep(60)
        Next
    End Sub

    ''' <summary>The lines the stand-in program logged since the last call.</summary>
    Private Shared Function LogLine() As String
        Dim p = Environment.GetEnvironmentVariable("RENNENIA_DOCAPP_LOG")
        ' The log file only appears once the launched script has written it.
        WaitFor(Function() File.Exists(p))
        Dim l = File.ReadAllText(p)
        ' Deleting the file lets the next call see only newly logged lines.
        File.Delete(p)
        ' Everything up to and including the first tab is dropped, and trailing whitespace is
        ' trimmed.
        Return l.Substring(l.IndexOf(TB) + 1).TrimEnd()
    End Function

    Private Shared Function InUse() As String
        LoadfiletoList(DBPath & "CONFIG\docinuse.dat", Forms.frmNull.lstFile)
        ' Each in-use line is reduced to arguments 1 and 8 and the lines are joined with "|". The
        ' result is empty when the file has no lines.
        Return String.Join("|", Forms.frmNull.lstFile.Items.Cast(Of Object).Select(Function(l) GetLineArg(l.ToString, 1) & "," & GetLineArg(l.ToString, 8)))
    End Function

    Private Shared Function Lines(file As String) As String
        LoadfiletoList(DBPath & file, Forms.frmNull.lstFile)
        ' Returns the file's lines joined with "|". For a one-line drawing file this is just its
        ' text.
        Return String.Join("|", Forms.frmNull.lstFile.Items.Cast(Of Object))
    End Function

    Private Shared Function OpenDocs() As frmDocs
        StartScenarios.LogIn()
        Forms.frmPDM.mnuDocs.PerformClick()
        Dim f = Forms.frmDocs
        ' Expands the first category and clicks its first part. In NewDb's database that is
        ' PRODUCTS and AB-1000-A.
        f.TreeView1.Nodes(0).Expand()
        ClickNode(f, f.TreeView1.Nodes(0).Nodes(0))
        Return f
    End Function

    Public Shared Sub DocsBrowseOpenNew()
        Using New Dialogs()
            Dim f = OpenDocs()
            Say("categories:", Tree(f.TreeView1.Nodes))
            f.mnuBOMTree.PerformClick()
            f.TreeView1.ExpandAll()
            Say("bom tree:", Tree(f.TreeView1.Nodes))
            Dim top = f.TreeView1.Nodes(0).Nodes(0)
            ClickNode(f, top)
            Say("selected:", CurrentCategory, "|", CurrentKey, "|", f.lblPN.Text.Replace(vbCrLf, " / "), "| buttons:", Buttons(f))
            For Each b In {MouseButtons.Left, MouseButtons.Right}
                ClickDoc(f, b)
                ' The in-use list is read right after the click while the editor still runs, then
                ' polled until it is released.
                Dim reserved = InUse()
                WaitFor(Function() InUse() = "")
                Dim l = LogLine()
                ' Substring(5) skips "edit" or "view" plus the tab, leaving the path the script
                ' received, so the file it opened is read back.
                Say(If(b = MouseButtons.Left, "edit:", "view:"), reserved, "then", InUse(), "|", l, File.ReadAllText(l.Substring(5)))
            Next
            ' The first child of the top assembly is AB-2000-A, which has no drawing.
            ClickNode(f, top.Nodes(0))
            Dim before = Buttons(f)
            f.mnuNewDoc.PerformClick()
            Say("part without drawing:", CurrentKey, "buttons:", before, "|", Buttons(f))
            ClickDoc(f, MouseButtons.Left)
            Say("created:", Buttons(f), Lines("DWG\AB_2000_A.TXT"), "|", LogLine())
        End Using
    End Sub

    Public Shared Sub DocsCheckOutIn()
        ' The folder must exist before the directory browser is pointed at it.
        Dim local = Environment.GetEnvironmentVariable("HOME") & "/checkout"
        Directory.CreateDirectory(local)
        ' Message boxes are answered in this order. The directory browser gets the checkout folder
        ' and is confirmed.
        Using d = New Dialogs("OK", "Yes", "OK", "OK").Handle(Of frmDirBrowse)(Sub(b)
                                                                                 b.txtPath.Text = local
                                                                                 b.cmdOK.PerformClick()
                                                                             End Sub)
            Dim f = OpenDocs()
            ClickDoc(f, MouseButtons.Left)
            Say("registered:", Lines("CONFIG\CIOreg.dat"), "|", LogLine())
            Dim c = Forms.frmChkdOut
            ' The scenario proceeds once frmChkdOut's grid has more than one row, then reads row
            ' 0.
            WaitFor(Function() c.GridCOs.Rows.Count > 1)
            Say("listed:", c.GridCOs.Rows(0).Cells(0).Value, c.GridCOs.Rows(0).Cells(1).Value, c.GridCOs.Rows(0).Cells(2).Value)
            ' The checked-out copy is overwritten so the check-in can be seen carrying the change
            ' back.
            File.WriteAllText(Directory.GetFiles(local)(0), "edited drawing")
            c.GridCOs.Rows(0).Selected = True
            ' Row 0 is selected and a cell click is raised, as the form's click handler expects.
            Raise(c.GridCOs, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
            c.cmdChkBack.PerformClick()
            ' frmChkdOut hiding marks the end of the check-in.
            WaitFor(Function() Not c.Visible)
            Say("checked in:", Lines("CONFIG\CIOreg.dat").Length, "local files:", Directory.GetFiles(local).Length, "database copy:", File.ReadAllText(DBPath.Replace("\", "/") & "DWG/AB_1000_A.TXT"))
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
    End Sub

    Public Shared Sub PartsCreateEdit()
        StartScenarios.LogIn()
        Using d As New Dialogs("Yes", "Yes")
            Forms.frmPDM.mnuParts.PerformClick()
            Dim p = Forms.frmParts
            p.txtPN.Text = "ab-4000"
            ' KeyUp is called directly so the P/N validation runs as it would after typing.
            p.txtPN_KeyUp(p.txtPN, New KeyEventArgs(Keys.ControlKey))
            Say("typed:", p.lblMsg.Text, p.cmdSave.Text, p.cmdSave.Enabled)
            p.txtDesc.Text = "Bracket"
            p.cmbUOM.Text = "EA"
            p.cmdSave.PerformClick()
            Say("created:", p.lblMsg.Text, GetPartAttribs("AB-4000").desc, String.Join(",", p.cmbRev.Items.Cast(Of Object)), p.cmdSave.Text)
            p.cmdNewRev.PerformClick()
            Say("new rev:", p.lblMsg.Text, String.Join(",", p.cmbRev.Items.Cast(Of Object)), GetPartAttribs("AB-4000-A").desc)
            ' Going through ON HOLD first makes the later RELEASED save a release from hold, whose
            ' notice text is read from EmailBodyText.
            p.cmbStatus.Text = "ON HOLD"
            p.cmdSave.PerformClick()
            p.cmbStatus.Text = "RELEASED"
            p.cmdSave.PerformClick()
            Say("released:", p.cmbStatus.Text, p.lblStatBy.Text, EmailBodyText.Replace("<br />", "").Trim())
            Say("part file:", Lines("parts\AB.DAT").Substring(Lines("parts\AB.DAT").IndexOf("AB_4000")))
            p.TabMore.SelectedTab = p.TabPage1
            p.cmbSupplier.SelectedIndex = 0
            p.cmdAddSup.PerformClick()
            ' Cell 2 of the new supplier row takes the supplier's part number.
            p.GridSupply.Rows(0).Cells(2).Value = "AC-77"
            p.cmdSaveSup.PerformClick()
            Say("supply:", Lines("parts\Supply\AB_4000_A.DAT"))
            p.TabMore.SelectedTab = p.TabPage2
            p.GridCustom.Rows(0).Cells(1).Value = "Steel"
            p.cmdSaveCustom.PerformClick()
            Say("custom:", String.Join(",", p.GridCustom.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells(0).Value)), Lines("parts\Custom\AB_4000_A.DAT"))
        End Using
    End Sub

    Public Shared Sub DocsPartMenus()
        Using d = New Dialogs().Handle(Of frmAss)(Sub(a)
                                                      ' The compliance list is visible only when frmAss
                                                      ' opens for compliances. There the second entry is
                                                      ' picked before Command1 and Command3 are raised.
                                                      If a.lstComp.Visible Then a.lstComp.SelectedIndex = 1
                                                      Raise(a.Command1, "OnClick", EventArgs.Empty)
                                                      Raise(a.Command3, "OnClick", EventArgs.Empty)
                                                  End Sub)
            Dim f = OpenDocs()
            f.mnuWhere.PerformClick()
            Say("where:", Forms.frmWhere.Visible, Forms.frmWhere.Text1.Text, Forms.frmWhere.txtRev.Text, Forms.frmWhere.cmdSearch.Enabled)
            f.mnuWatch.PerformClick()
            Dim w = Forms.frmWatch
            ' Activation is raised by hand so the watch form runs its activation handler before
            ' the checks are set.
            Raise(w, "OnActivated", EventArgs.Empty)
            w.Check1.CheckState = CheckState.Checked
            ' cmdSubmit acts as a button through its CheckState, and setting it to Checked runs
            ' the submit.
            w.cmdSubmit.CheckState = CheckState.Checked
            Say("watched:", String.Join(",", w.List1.Items.Cast(Of Object)), "|", File.ReadAllText(DBPath.Replace("\", "/") & "parts/watches/AB-1000-A.WCH"))
            w.List1.SelectedIndex = 0
            w.chkMinStock.CheckState = CheckState.Checked
            ' The mouse-up on chkMinStock is raised after checking it, as a real click would
            ' follow.
            Raise(w.chkMinStock, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            w.txtMinStock.Text = "5"
            w.cmdSubmit.CheckState = CheckState.Checked
            Say("replaced:", String.Join(",", w.List1.Items.Cast(Of Object)), "|", File.ReadAllText(DBPath.Replace("\", "/") & "parts/watches/AB-1000-A.WCH"))
            w.List1.SelectedIndex = 0
            w.cmdChkStat.CheckState = CheckState.Checked
            ' The status list is filled by the answer process, so the scenario waits for it.
            WaitFor(Function() w.List1.Items.Count > 0)
            Say("status:", w.Label1.Text, String.Join(",", w.List1.Items.Cast(Of Object)))
            w.cmdChkStat.CheckState = CheckState.Checked
            w.List1.SelectedIndex = 0
            w.cmdDelete.CheckState = CheckState.Checked
            ' An empty list and a missing .WCH file show the watch was deleted.
            Say("deleted:", w.List1.Items.Count, File.Exists(DBPath & "parts\watches\AB-1000-A.WCH"))
            f.mnuAssign.PerformClick()
            ' Pumping lets Dialogs notice frmAss closed before it shows again for compliances.
            Pump()
            Dim export = False
            ' Records NeedToExportPNData when the compliance window closes.
            AddHandler Forms.frmAss.FormClosed, Sub() export = NeedToExportPNData
            f.mnuCompl.PerformClick()
            Say("assigned:", Lines("CONFIG\Assignments\AB_1000_A.DAT"), "compliances:", Lines("parts\Compliances\AB_1000_A.DAT"), "export:", export)
            f.mnuNewECR.PerformClick()
            Say("ecr:", Forms.frmECreq.Visible, Forms.frmECreq.txtPN.Text, Forms.frmECreq.lblDesc.Text)
            f.mnuNewECO.PerformClick()
            ' frmDocs is expected to be disabled while the ECO choice window is open.
            Say("eco:", Forms.frmECOChoice.Visible, Forms.frmECOChoice.Check1.Enabled, f.Enabled)
        End Using
    End Sub

    Private Shared Function Prefixes() As String
        ' File lines joined with "|" become "/" separators, and tabs become "=", with a closing
        ' "/" added.
        Return Lines("parts\rennenia.PRF").Replace("|", "/").Replace(TB, "=") & "/"
    End Function

    Public Shared Sub PrefixEditor()
        StartScenarios.LogIn()
        ' The No answers the deletion prompt for AB, which has parts.
        Using d As New Dialogs("OK", "No", "OK")
            Forms.frmPDM.mnuParts.PerformClick()
            Forms.frmParts.mnuPrefixes.PerformClick()
            Dim p = Forms.frmPrefixes
            p.txtPrefix.Text = "CD"
            p.txtDesc.Text = "Cables"
            p.cmdUpdate.CheckState = CheckState.Checked
            Say("added:", Prefixes(), p.Gridprfx.Rows.Count)
            ' Retyping an existing prefix switches the button to Update and loads its description.
            p.txtPrefix.Text = "CD"
            Say("found:", p.cmdUpdate.Text, p.txtDesc.Text, p.cmdDelete.Visible)
            p.txtDesc.Text = "Cable sets"
            p.cmdUpdate.CheckState = CheckState.Checked
            Say("updated:", Prefixes())
            p.txtPrefix.Text = "AB"
            p.cmdDelete.CheckState = CheckState.Checked
            Say("kept:", Prefixes())
            p.txtPrefix.Text = "CD"
            p.cmdDelete.CheckState = CheckState.Checked
            Say("deleted:", Prefixes())
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
    End Sub

    Private Shared Function Key(t As TextBox, c As Char) As String
        Dim e As New KeyPressEventArgs(c)
        Raise(t, "OnKeyPress", e)
        ' "-" marks a key the handler refused. Otherwise the returned character may have been
        ' changed, for example upper-cased.
        Return If(e.Handled, "-", e.KeyChar.ToString())
    End Function

    Public Shared Sub PartAndPrefixRules()
        StartScenarios.LogIn()
        Using d As New Dialogs("No", "Yes")
            Say("IsPN:", String.Join(",", {"AB-1000-A", "AB-1000", "ab-1000", "AB1000", "AB-1000-", "AB-10--00", "A#-1000", "AB-1000-a"}.Select(Function(x) x & "=" & IsPN(x))))
            Say("listed:", IsListedPN("AB-1000-A"), IsListedPN("AB-1000-B"), IsRevdPN("AB-1000-A"), IsRevdPN("AB-1000"), GetPNRoot("AB-1000-A"), GetPNRev("AB-1000-A"), ConverToDocPN("AB-1000-A"), ConverDocToPN("AB_1000_A"))
            ' For an unknown part LoadRevs returns an empty string. LoadingRevs is read afterwards
            ' to show the load has ended.
            Say("revs:", LoadRevs("AB-1000", New ComboBox, False), LoadRevs("AB-9000", New ComboBox, False) = "", LoadingRevs)
            Say("revformat:", String.Join(",", {"b", "rev 3", "", "-", "AB"}.Select(Function(x) x & "=" & checkrevformat(x))))
            Say("newrev:", AssignNewRev("AB-1000-A", False), AssignNewRev("AB-1000-A", False), AssignNewRev("AB-1000-A", True))
            Forms.frmPDM.mnuParts.PerformClick()
            Dim f = Forms.frmParts
            f.txtPN.Text = "AB1000"
            f.txtPN_KeyUp(f.txtPN, New KeyEventArgs(Keys.ControlKey))
            ' AB1000 lacks the separator, so Save is expected to be disabled.
            Dim invalid = f.cmdSave.Enabled
            f.txtPN.Text = "CD-1000"
            f.txtPN_KeyUp(f.txtPN, New KeyEventArgs(Keys.ControlKey))
            f.txtDesc.Text = "Cable"
            Dim unlisted = f.cmdSave.Enabled
            ' Save is clicked for CD-1000 even though CD is not in the prefix list. The refusal
            ' message and IsListedPN being False show nothing was saved.
            f.cmdSave.PerformClick()
            Say("parts:", invalid, "|", unlisted, IsListedPN("CD-1000"))
            f.mnuPrefixes.PerformClick()
            Dim p = Forms.frmPrefixes
            Dim typed = String.Join("", "c#1`".Select(Function(c) Key(p.txtPrefix, c)))
            p.txtPrefix.Text = "C"
            Dim short1 = p.txtDesc.Enabled & " " & Key(p.txtPrefix, "D"c)
            p.txtPrefix.Text = "CD"
            Say("keys:", typed, "short:", short1, "full:", p.txtDesc.Enabled, Key(p.txtPrefix, "E"c), p.cmdUpdate.Text)
            p.txtPrefix.Text = "AB"
            Say("existing:", p.cmdUpdate.Text, p.txtDesc.Text, p.cmdUpdate.Enabled, p.cmdDelete.Visible)
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
    End Sub
End Class
