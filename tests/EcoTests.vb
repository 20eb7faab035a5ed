Imports System.Reflection

''' <summary>
''' Engineering change orders: started in frmECOChoice, edited, saved, signed off, closed and undone
''' in frmECO through its own handlers, in processes of the program (see EcoScenarios).
''' </summary>
Public Class EcoTests
    Private Shared ReadOnly NL As String = vbLf

    ''' <summary>The test database with the statuses its parts use, a washer AB-4000-A and a signer DES.</summary>
    Private Shared Function EcoDb() As TestDb
        Dim db As New TestDb
        db.Write("CONFIG\STAT2.CFG", "RELEASED", "PROTO", "ECO pending", "OBSOLETE")
        db.Write("parts\AB.DAT", "AB_1000_A" & TB & "Top assembly" & TB & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & TB & "MAKE",
                 "AB_2000_A" & TB & "Sub assembly" & TB & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & TB & "MAKE",
                 "AB_3000_A" & TB & "Screw" & TB & TB & "EA" & TB & "N" & TB & "PROTO" & TB & TB & "BUY",
                 "AB_4000_A" & TB & "Washer" & TB & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & TB & "BUY")
        WritePassFileLine(db.Path & "CONFIG\PCHECK2.PSW", "DES" & TB & "pw" & TB & CStr(ECO1_SIGNOFF Or EDIT_ECOS) & TB & "Dee Signer" & TB & "Eng" & TB & "des@example.com", True)
        Return db
    End Function

    ''' <summary>A database file as text: lines joined by LF, fields by "|"; "" when it is missing.</summary>
    Private Shared Function Txt(db As TestDb, file As String) As String
        Dim f = (db.Path & file).Replace("\", "/")
        If Not IO.File.Exists(f) Then Return ""
        Return IO.File.ReadAllText(f).Replace(vbCr, "").Replace(TB, "|")
    End Function

    <Fact>
    Public Sub OneLevelEcoFromChoiceToCloseAndHistory()
        Using db = EcoDb()
            db.Write("parts\Supply\AB_2000_A.DAT", "0001" & TB & "S-1")
            db.Write("parts\Supply\Docs\AB_2000_A~quote.TXT", "quote")
            db.Write("parts\Custom\AB_2000_A.DAT", "Finish" & TB & "zinc")
            Dim a = db.Run("EcoAuthorOneLevel", "USER=ADMIN", "PASS=secret")
            ' Choose the type and start it for the part
            Assert.Contains("begun: 1 LEVEL ECO|AB-2000-A|AB-2000-B|1LEVEL,AB-1000-A", a.Output)
            ' Saved: ECO record, OPEN.ECO line, part master, assignments, log
            Dim eco = Txt(db, "ECO\AB_2000.ECO")
            Assert.Contains("-BEGREV-AB-2000-A" & NL & "-BEGDSC-Sub assembly" & NL & "-BEGSTA-RELEASED", eco)
            Assert.Contains("-NEWREV-AB-2000-B" & NL & "-NEWDSC-Sub assembly v2" & NL & "-APLDTO-" & NL & "1LEVEL" & NL & "AB-1000-A" & NL & "-DSCRPN-" & NL & "Longer screws" & NL & "-CLSDAT-" & NL & "-APPRVD-", eco)
            Assert.Equal(" AB-2000-A~-B|Sub assembly v2|C", Txt(db, "ECO\OPEN.ECO").Trim(CChar(NL)))
            Assert.Contains("AB_2000_A|Sub assembly||EA|N|ECO pending|ADMIN|MAKE" & NL & "AB_2000_B|Sub assembly v2|", Txt(db, "parts\AB.DAT"))
            Assert.Contains("ADMIN", Txt(db, "CONFIG\Assignments\AB_2000_B.DAT"))
            Assert.Contains("ADMIN|NEW|ECO|AB-2000-A|", Txt(db, "CONFIG\logs\log.DAT"))
            ' Custom data, supply data and the BOM (edited in frmMakeEdit) moved to the new revision
            Assert.Equal("AB_3000_A|6|R2", Txt(db, "boms\AB_2000_B.BOM").Trim(CChar(NL)))
            Assert.Contains("S-1", Txt(db, "parts\Supply\AB_2000_B.DAT"))
            Assert.Contains("zinc", Txt(db, "parts\Custom\AB_2000_B.DAT"))
            ' Work done marked by the author's first click
            Assert.StartsWith("W ADMIN" & NL & "*****" & NL & "ADMIN, WORK DONE", Txt(db, "ECO\APRVLS\AB_2000_B.APR"))

            Dim b = db.Run("EcoApproverSignsOff", "USER=DES", "PASS=pw")
            ' The main window's notification opens the list of open ECOs; a row opens the ECO as saved
            Assert.Contains("listed: Open ECOs|AB-2000-B|1 LEVEL|ADMIN", b.Output)
            Assert.Contains("opened: view|AB-2000-A|AB-2000-B|Sub assembly v2|Longer screws|Design", b.Output)
            ' The signer's approval is written; with work done it closes the ECO
            Assert.StartsWith("M DES|~W" & NL & "W ADMIN" & NL & "*****" & NL & "DES, Design, Approve", Txt(db, "ECO\APRVLS\AB_2000_B.APR"))
            ' Closed: where-used BOM on the new revision, statuses kept, OPEN.ECO line gone
            Assert.Contains("This action closes out ECO for 'AB-2000'", b.Output)
            Assert.Equal("AB_2000_B|2|R1", Txt(db, "boms\AB_1000_A.BOM").Trim(CChar(NL)))
            Assert.Contains("AB_2000_A|Sub assembly||EA|N|RELEASED|", Txt(db, "parts\AB.DAT"))
            Assert.Contains("AB_2000_B|Sub assembly v2||EA|N|RELEASED|", Txt(db, "parts\AB.DAT"))
            Assert.Equal("", Txt(db, "ECO\OPEN.ECO").Trim(CChar(NL)))
            Assert.Matches("-CLSDAT-\d.*\n-APPRVD-ADMIN\n\*{5}", Txt(db, "ECO\AB_2000.ECO"))

            Dim c = db.Run("EcoHistory", "USER=ADMIN", "PASS=secret", "RENNENIA_PRINT_DIR=" & db.Root & "print")
            ' Step back to the closed ECO and forward again
            Assert.Contains("latest: AB-2000-B|AB-2000-C|prev True", c.Output)
            Assert.Contains("previous: AB-2000-A|AB-2000-B|open False|next True", c.Output)
            Assert.Contains("next: AB-2000-B|AB-2000-C", c.Output)
            Assert.Contains("work done on next:", c.Output)
            Assert.DoesNotContain("No signoffs", c.Output)
            ' Report to printer and to screen, BOM difference of the closed ECO
            Dim printed = IO.Directory.GetFiles(db.Root & "print")
            Assert.Single(printed)
            Assert.Contains("Longer screws", IO.File.ReadAllText(printed(0)))
            Assert.Contains("screen report: True", c.Output)
            Assert.Contains("redline: True", c.Output)
            ' Implementation date and reference of the closed ECO, the open one kept as it was
            Dim hist = Txt(db, "ECO\AB_2000.ECO")
            Assert.Matches("(?s)-IMPDAT-03/01/2027\n-IMPREF-REF-9\n.*-NEWREV-AB-2000-B\n.*\*{5}\n-BEGREV-AB-2000-B\n.*-NEWREV-AB-2000-C\n", hist)
        End Using
    End Sub

    <Fact>
    Public Sub UndoAndUnimplementRemoveWhatTheEcoMade()
        Using db = EcoDb()
            db.Write("DWG\AB_2000_A.TXT", "drawing of the sub assembly")
            Dim r = db.Run("EcoUndoAndUnimplement", "USER=ADMIN", "PASS=secret")
            ' Undo: frmUndoECO ticks every step; the new revision, its BOM, record and lines are gone
            Assert.Contains("undo steps: 1,2,3,4,5,6,7,8", r.Output)
            ' the drawing is copied to the new revision by Transfer, and deleted by the undo and the un-implement
            Assert.Matches("(?s)drawing transferred: True.*drawing kept: False.*drawing transferred: True.*drawing kept: False", r.Output)
            Assert.Contains("undone: " & String.Join("|", False, False, False, False, True), r.Output)
            Assert.Contains("ADMIN|UNDO|ECO|AB-2000-B|", Txt(db, "CONFIG\logs\log.DAT"))
            ' Un-implemented: the part goes again, the record stays, marked and closed
            Dim eco = Txt(db, "ECO\AB_2000.ECO")
            Assert.Matches("-NEWREV-AB-2000-B~Un-Implemented-1\n-NEWDSC-\n(.*\n)*-CLSDAT-\d.*\n-APPRVD-ADMIN\n\*{5}", eco)
            Assert.DoesNotContain("AB_2000_B", Txt(db, "parts\AB.DAT"))
            Assert.Equal("", Txt(db, "ECO\OPEN.ECO").Trim(CChar(NL)))
            Assert.Equal("AB_2000_A|2|R1", Txt(db, "boms\AB_1000_A.BOM").Trim(CChar(NL)))
        End Using
    End Sub

    <Fact>
    Public Sub AllLevelEcoWithSecondAuthorRevisesEveryParent()
        Using db = EcoDb()
            db.Write("CONFIG\ECOS.CFG", "ECO Approval 1=Design", "Approval 1 req=2", "Second Auth req=1")
            Dim r = db.Run("EcoAllLevel", "USER=ADMIN", "PASS=secret")
            ' The second author must be another user with the right to write ECOs
            Assert.Contains("Approver can't be same person as author of ECO.", r.Output)
            Assert.Contains("begun: ALL LEVEL ECO|AB-3000-A|AB-3000-B|ADMIN/DES", r.Output)
            ' frmApldTo offers the where-used tree; frmNewDesc asks for each parent's new revision
            Assert.Contains("apply to: AB-1000-A,  AB-2000-A,    AB-3000-A", r.Output)
            Assert.Contains("new desc: AB-1000, rev B|AB-2000, rev B", r.Output)
            ' the choice window, disabled while the ECO window opens, is gone; closing the ECO enables the main window
            Assert.Contains("closed: choice open False main enabled True", r.Output)
            Dim open = Txt(db, "ECO\OPEN.ECO")
            For Each line In {" AB-3000-A~-B|Screw v2|D", " AB-2000-A~-B|Sub assembly v2|D", " AB-1000-A~-B|Top assembly v2|D"}
                Assert.Contains(line, open)
            Next
            Assert.Contains("-WHOOPN-ADMIN/DES", Txt(db, "ECO\AB_1000.ECO"))
            Assert.Contains("-APLDTO-" & NL & "AB-1000-A~-B" & NL & "  AB-2000-A~-B" & NL & "    AB-3000-A~-B" & NL, Txt(db, "ECO\AB_3000.ECO"))
            Assert.Equal("AB_2000_B|2|R1", Txt(db, "boms\AB_1000_B.BOM").Trim(CChar(NL)))
            Assert.Equal("AB_3000_B|4|R2", Txt(db, "boms\AB_2000_B.BOM").Trim(CChar(NL)))
            Assert.Equal("AB_1000_A" & NL & "AB_1000_B", Txt(db, "CONFIG\Categories\PRODUCTS.TXT").Trim(CChar(NL)))
        End Using
    End Sub

    <Fact>
    Public Sub NewRevisionIsNamedPerEcoType()
        Using db = EcoDb()
            Dim r = db.Run("EcoNaming", "USER=ADMIN", "PASS=secret")
            Assert.Contains("1 LEVEL ECO: AB-2000-1", r.Output)
            Assert.Contains("2 LEVEL ECO: AB-2000-B", r.Output)
            Assert.Contains("NO LEVEL ECO: AB-2000-A+update", r.Output)
            Assert.Contains("P/N Substitution ECO: AB-2000-A+>AB-4000-A", r.Output)
            ' AssignNewRev: unreleased letters go on, or to the first released number; numbers go on
            Assert.Contains("AB-2000-B AB-2000-1 AB-2000-4 AB-2000-1 AB-2000-1", r.Output)
            Assert.Contains("Alpha Rev at 'Z'.  Using Numeric Rev '1'", r.Output)
            Assert.Contains("Numeric Rev at '9'.  Restarting at Rev '1'", r.Output)
            Assert.Contains("close with a refused save: True Sub assembly v2", r.Output)
            Assert.Contains("Save changes before exit? | Enter 'Description of Change/s'", r.Output)
        End Using
    End Sub

    <Fact>
    Public Sub ApprovalsFollowTheirRequirementCodesAndSequence()
        Using db = EcoDb()
            db.Write("CONFIG\ECOS.CFG", "ECO Approval 1=Design", "Approval 1 req=2", "ECO Approval 2=Quality", "Approval 2 req=1",
                     "ECO Approval 3=Purchasing", "Approval 3 req=0", "ECO Approval 4=Production", "Approval 4 req=2", "Sequence Signoffs=1")
            WritePassFileLine(db.Path & "CONFIG\PCHECK2.PSW", "PAT" & TB & "pw" & TB & CStr(ECO1_SIGNOFF Or ECO4_SIGNOFF) & TB & "Pat Prod" & TB & "Eng" & TB & "pat@example.com", True)
            db.Run("EcoAuthorOneLevel", "USER=ADMIN", "PASS=secret")
            ' the new ECO's notice: the approver who must sign (Design) is asked, the notify-only one (Quality) told
            Assert.Matches("^ECO\|AB-2000, rev B\|.*\|\(NEW/EDIT\)\n", Txt(db, "CONFIG\notifs\ECO1NOTFILE.DAT"))
            Assert.Matches("^ECO\|AB-2000, rev B\|.*\|\(NOTIFY ONLY\)\n", Txt(db, "CONFIG\notifs\ECO2NOTFILE.DAT"))
            Dim r = db.Run("EcoSignInSequence", "USER=PAT", "PASS=pw")
            ' required (2) signs, notify-only (1) shows disabled, 0 is hidden; in sequence only the first pending one signs
            Assert.Contains("pending: VE|V-|--|V-|--|open True", r.Output)
            ' a comment (frmECOresp) keeps the approval pending; approving with a response signs
            Assert.Contains("Design commented: VE|V-|--|V-|--|open True", r.Output)
            Assert.Contains("Design signed: VE|V-|--|VE|--|open True", r.Output)
            Assert.Contains("Production signed: open False", r.Output)
            Dim apr = Txt(db, "ECO\APRVLS\AB_2000_B.APR")
            Assert.StartsWith("Q PAT|~W" & NL & "M PAT|~W|1" & NL & "W ADMIN" & NL & "*****" & NL, apr)
            Assert.Matches("PAT, Production, Approve, .*\n\nPAT, Design, Approve, .*\n    Drawing seen\n\nPAT, Design, Comment, .*\n    Show the drawing\n", apr)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTwoLevelAndSubstitutionEcosUpdatesWhereUsedBoms()
        Using db = EcoDb()
            Dim r = db.Run("EcoCloseTwoLevelThenSubstitution", "USER=ADMIN", "PASS=secret")
            Assert.Contains("closed: 2 LEVEL ECO|AB-3000-B|True", r.Output)
            Assert.Contains("closed: P/N Substitution ECO|AB-3000-B+>AB-4000-A|True", r.Output)
            ' 2 LEVEL: the screw's parent gets a new revision with the new screw, its parent the new parent
            Assert.Equal("AB_2000_B|2|R1", Txt(db, "boms\AB_1000_A.BOM").Trim(CChar(NL)))
            Assert.Equal("AB_3000_A|4|R2", Txt(db, "boms\AB_2000_A.BOM").Trim(CChar(NL)))
            ' P/N substitution: the washer replaces the screw in the latest parent BOM
            Assert.Equal("AB_4000_A|4|R2", Txt(db, "boms\AB_2000_B.BOM").Trim(CChar(NL)))
            Assert.Matches("(?s)-ORIGIN-2LEVEL\|AB-3000-A\n.*-NEWREV-AB-2000-B\n.*-CLSDAT-\d.*-ORIGIN-PNSUB\|AB-3000-B\n.*-NEWREV-AB-2000-B\+update\n.*-CLSDAT-\d", Txt(db, "ECO\AB_2000.ECO"))
            Assert.Equal("", Txt(db, "ECO\OPEN.ECO").Trim(CChar(NL)))
        End Using
    End Sub
End Class

''' <summary>Scenarios of the ECO tests, each run in a process of its own (TestDb.Run).</summary>
Public Class EcoScenarios
    Private Shared Sub Click(c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>A left (or right) mouse click: down, then up.</summary>
    Private Shared Sub Mouse(c As Control, Optional b As MouseButtons = MouseButtons.Left)
        Raise(c, "OnMouseDown", New MouseEventArgs(b, 1, 1, 1, 0))
        Raise(c, "OnMouseUp", New MouseEventArgs(b, 1, 1, 1, 0))
    End Sub

    ''' <summary>A left click as the window system delivers it: button down and up through WndProc.</summary>
    Private Shared Sub SystemClick(c As Control)
        Dim wndProc = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each msg In {&H201, &H202}
            wndProc.Invoke(c, {Message.Create(c.Handle, msg, New IntPtr(If(msg = &H201, 1, 0)), New IntPtr(5 + (5 << 16)))})
        Next
    End Sub

    ''' <summary>Ticks a box: its CheckState, then the mouse release its handlers answer.</summary>
    Private Shared Sub Tick(c As CheckBox)
        c.CheckState = CheckState.Checked
        Mouse(c)
    End Sub

    ''' <summary>Types into a text box: a key press, then the text.</summary>
    Private Shared Sub Type(t As TextBox, text As String)
        Raise(t, "OnKeyDown", New KeyEventArgs(Keys.A))
        t.Text = text
    End Sub
    Private Shared Sub Keys13(t As TextBox)
        Raise(t, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub
    Private Shared Function J(ParamArray parts() As Object) As String
        Return String.Join("|", parts)
    End Function
    Private Shared Function Items(l As ListBox) As String
        Return String.Join(",", l.Items.Cast(Of Object))
    End Function

    ''' <summary>Selects the part as the documents window does and begins an ECO of the type ticked in frmECOChoice.</summary>
    Private Shared Function Begin(key As String, box As Func(Of frmECOChoice, CheckBox), d As Dialogs) As frmECO
        CurrentKey = key : CurrentCategory = "PRODUCTS" : CurrentDocTree = "AB-1000-A > " & key
        Dim c = Forms.frmECOChoice
        c.Show()
        Tick(box(c))
        Click(c.cmdExit)
        Say("seen:", String.Join(" | ", d.Seen))
        Return Forms.frmECO
    End Function

    ''' <summary>Fills the new description, the change text, "No changes" and "No action", then Save ECO.</summary>
    Private Shared Sub FillAndSave(f As frmECO, desc As String)
        Type(f.txtNewDesc, desc)
        Type(f.Text1, "Longer screws")
        Tick(f.Check5)
        Tick(f.chkNoAction)
        Click(f.cmdSaveECO)
    End Sub

    ''' <summary>ADMIN: 1 LEVEL ECO for AB-2000-A, saved, supply and BOM transferred, work done.</summary>
    Public Shared Sub EcoAuthorOneLevel()
        StartScenarios.LogIn()
        Dim f As frmECO
        Using d As New Dialogs("No")
            f = Begin("AB-2000-A", Function(c) c.chkCorrection, d)
        End Using
        Say("begun:", J(f.Text, f.lblOldPart.Text, f.lblNewPart.Text, Items(f.lstChgAfcts)))
        Using d As New Dialogs()
            FillAndSave(f, "Sub assembly v2")
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        ' Custom and supplier info (not edited), then the BOM, edited: 6 screws instead of 4.
        Using d = New Dialogs("No", "No", "Yes").Handle(Of frmMakeEdit)(
            Sub(m)
                m.txtPN.Text = "AB-3000-A" : m.txtQty.Text = "6" : m.txtRefs.Text = "R2"
                Click(m.cmdAdd)
                Click(m.cmdSave)
            End Sub)
            Do While f.cmdTransferDocs.Visible And f.cmdTransferDocs.Enabled
                Click(f.cmdTransferDocs)
            Loop
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        Using d As New Dialogs()
            SystemClick(f.chkDone)
            f.mnuSave.PerformClick()
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        End
    End Sub

    ''' <summary>DES (approver 1): opens the ECO from the main window's notification and signs it off.</summary>
    Public Shared Sub EcoApproverSignsOff()
        StartScenarios.LogIn()
        Dim g = Forms.frmPDM.GridNotif
        Raise(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Dim my = Forms.frmMyECOs
        Dim row = my.Grid.Rows(0)
        Say("listed:", J(my.Text, row.Cells(0).Value, row.Cells(5).Value, row.Cells(4).Value))
        Raise(my.Grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Dim f = Forms.frmECO
        Say("opened:", J(If(ECOeditMode, "edit", "view"), f.lblOldPart.Text, f.lblNewPart.Text, f.txtNewDesc.Text, f.Text1.Text, f.optAprvl1.Text))
        Using d As New Dialogs()
            Raise(f.optAprvl1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        End
    End Sub

    ''' <summary>
    ''' ADMIN: a next 1 LEVEL ECO for AB-2000-B, then, viewing it, the report, the previous (closed)
    ''' ECO with its BOM difference and implementation date and reference, and the next again.
    ''' </summary>
    Public Shared Sub EcoHistory()
        StartScenarios.LogIn()
        Dim f As frmECO
        Using d As New Dialogs("No")
            f = Begin("AB-2000-B", Function(c) c.chkCorrection, d)
            FillAndSave(f, "Sub assembly v3")
            f.mnuSave.PerformClick()
        End Using
        CurrentKey = "AB-2000-B" : ECOType = 0 : ECOeditMode = False
        f = Forms.frmECO
        f.Show()
        Say("latest:", J(f.lblOldPart.Text, f.lblNewPart.Text, "prev " & f.cmdPrevECO.Visible))
        Using d As New Dialogs("OK")
            f.mnuECOReport_Click(f.mnuECOReport, EventArgs.Empty)
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        f.mnuToPrinter.Checked = False : f.mnuToScreen.Checked = True
        Dim rpt = (LocalDataPath & CmpnyECOname & "RPT.TXT").Replace("\", "/")
        f.mnuECOReport_Click(f.mnuECOReport, EventArgs.Empty)
        Say("screen report:", File.Exists(rpt) AndAlso File.ReadAllText(rpt).Contains("AB-2000"))
        Click(f.cmdPrevECO)
        Say("previous:", J(f.lblOldPart.Text, f.lblNewPart.Text, "open " & (f.lblCloseDate.Text = ""), "next " & f.cmdNextECO.Visible))
        Dim htm = (LocalDataPath & "TEMPBOM.HTM").Replace("\", "/")
        If f.cmdBOMDiff.Visible Then Click(f.cmdBOMDiff)
        Say("redline:", File.Exists(htm))
        Raise(f.lblImpDate, "OnDoubleClick", EventArgs.Empty)
        f.txtImpDate.Text = "03/01/2027"
        Keys13(f.txtImpDate)
        Raise(f.lblImpRef, "OnDoubleClick", EventArgs.Empty)
        f.txtImpRef.Text = "REF-9"
        Keys13(f.txtImpRef)
        Click(f.cmdNextECO)
        Say("next:", J(f.lblOldPart.Text, f.lblNewPart.Text))
        Using d As New Dialogs()
            SystemClick(f.chkDone)
            Say("work done on next:", String.Join(" | ", d.Seen))
        End Using
        End
    End Sub

    ''' <summary>ADMIN: a 1 LEVEL ECO for AB-2000-A with its drawing transferred, undone, then another closed as un-implemented.</summary>
    Public Shared Sub EcoUndoAndUnimplement()
        StartScenarios.LogIn()
        Dim f As frmECO
        Dim drawing = (DBPath & "DWG\AB_2000_B.TXT").Replace("\", "/")
        For Each undo In {True, False}
            Using d As New Dialogs("No", "No", "Yes")
                f = Begin("AB-2000-A", Function(c) c.chkCorrection, d)
                FillAndSave(f, "Sub assembly v2")
                Do While f.cmdTransferDocs.Visible And f.cmdTransferDocs.Enabled
                    Click(f.cmdTransferDocs)
                Loop
                Say("drawing transferred:", File.Exists(drawing))
                f.mnuSave.PerformClick()
                Say("seen:", String.Join(" | ", d.Seen))
            End Using
            Forms.frmDocs.mnuMyECOs.PerformClick()
            Using d As New Dialogs("Yes", "Yes")
                Raise(Forms.frmMyECOs.Grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
                f = Forms.frmECO
                If undo Then f.mnuUndo.PerformClick() Else f.mnuUnimpl.PerformClick()
                Say("seen:", String.Join(" | ", d.Seen))
            End Using
            If undo Then
                Dim u = Forms.frmUndoECO
                Say("undo steps:", String.Join(",", Enumerable.Range(1, 8).Where(Function(i) u.Picture1(CShort(i)).Visible)))
                Say("undone:", J(File.Exists((DBPath & "ECO\AB_2000.ECO").Replace("\", "/")), File.ReadAllText((DBPath & "ECO\OPEN.ECO").Replace("\", "/")).Contains("AB-2000-A~"),
                    File.ReadAllText((DBPath & "parts\AB.DAT").Replace("\", "/")).Contains("AB_2000_B"), File.Exists((DBPath & "boms\AB_2000_B.BOM").Replace("\", "/")), ReturnStatus("AB-2000-A") = DefaultStatus))
                u.Close()
            End If
            Say("drawing kept:", File.Exists(drawing))
        Next
        End
    End Sub

    ''' <summary>ADMIN with DES as second author: ALL LEVEL ECO for the screw AB-3000-A, saved.</summary>
    Public Shared Sub EcoAllLevel()
        StartScenarios.LogIn()
        Dim f As frmECO
        Using d = New Dialogs("No").Handle(Of frmApldTo)(
            Sub(a)
                Say("apply to:", String.Join(",", a.lstApTo.Items.Cast(Of Object).Select(Function(x) Split(x.ToString, TB)(0))))
                Click(a.cmdOK)
            End Sub)
            CurrentKey = "AB-3000-A" : CurrentCategory = "PRODUCTS" : CurrentDocTree = "AB-1000-A > AB-2000-A > AB-3000-A"
            Dim c = Forms.frmECOChoice
            c.Show()
            Tick(c.chkDesign)
            For Each who In {"ADMIN", "DES"}
                Type(c.txtName, who)
                For Each ch In If(who = "DES", "pw", "secret")
                    Raise(c.txtPassword, "OnKeyPress", New KeyPressEventArgs(ch))
                Next
                Click(c.cmdExit)
            Next
            Say("seen:", String.Join(" | ", d.Seen))
            f = Forms.frmECO
        End Using
        Say("begun:", J(f.Text, f.lblOldPart.Text, f.lblNewPart.Text, f.lblOpenBy.Text))
        Dim asked As New List(Of String)
        Using d = New Dialogs("No", "No").Handle(Of frmNewDesc)(
            Sub(n)
                asked.Add(n.Label4.Text)
                n.txtNewDesc.Text = n.txtNewDesc.Text & " v2"
                n.Check5.Checked = True
                Click(n.cmdOK)
            End Sub)
            FillAndSave(f, "Screw v2")
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        Say("new desc:", String.Join("|", asked))
        Using d As New Dialogs("No")
            f.Close()
        End Using
        Say("closed:", "choice open " & Application.OpenForms.OfType(Of frmECOChoice).Any(), "main enabled " & Forms.frmPDM.Enabled)
        End
    End Sub

    ''' <summary>ADMIN: the new part number each type of ECO begins with, and AssignNewRev's series.</summary>
    Public Shared Sub EcoNaming()
        StartScenarios.LogIn()
        Dim boxes As Func(Of frmECOChoice, CheckBox)() = {Function(c) c.chkCorrection, Function(c) c.chkCorrectionPlus1, Function(c) c.chkNOLEVEL, Function(c) c.chkPNsub}
        Dim answers = {"Yes", "No", "No", "=AB-4000"}
        For i = 0 To 3
            Using d As New Dialogs(answers(i))
                Dim f = Begin("AB-2000-A", boxes(i), d)
                Say(f.Text & ":", f.lblNewPart.Text)
                f.mnuExit.PerformClick()
            End Using
        Next
        Using d As New Dialogs("No", "Yes")
            Say(AssignNewRev("AB-2000-A", False), AssignNewRev("AB-2000-A", False), AssignNewRev("AB-2000-3", False), AssignNewRev("AB-2000-Z", False), AssignNewRev("AB-2000-9", False))
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        ' Closing a changed ECO: Yes to saving, and the save refused, keeps the window and its changes.
        Using d As New Dialogs("No", "Yes", "OK")
            Dim f = Begin("AB-2000-A", Function(c) c.chkCorrectionPlus1, d)
            Type(f.txtNewDesc, "Sub assembly v2")
            f.Close()
            Say("close with a refused save:", f.Visible, f.txtNewDesc.Text, String.Join(" | ", d.Seen))
        End Using
        End
    End Sub

    Private Shared Function States(f As frmECO) As String
        Return String.Join("|", {f.optAprvl1, f.optAprvl2, f.optAprvl3, f.optAprvl4, f.optAprvl5}.Select(
            Function(o) If(o.Visible, "V", "-") & If(o.Enabled, "E", "-"))) & "|open " & f.Visible
    End Function

    ''' <summary>PAT (approvers 1 and 4): opens the ECO from the notification and signs as Design, then as Production.</summary>
    Public Shared Sub EcoSignInSequence()
        StartScenarios.LogIn()
        Raise(Forms.frmPDM.GridNotif, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Raise(Forms.frmMyECOs.Grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Dim f = Forms.frmECO
        Say("pending:", States(f))
        Dim replies As New Queue(Of Action(Of frmECOresp))
        replies.Enqueue(Sub(e)
                            e.txtResp.Text = "Show the drawing"
                            Click(e.cmdOK)
                        End Sub)
        replies.Enqueue(Sub(e)
                            e.optApprove.Checked = True
                            e.txtResp.Text = "Drawing seen"
                            Click(e.cmdOK)
                        End Sub)
        Using d = New Dialogs().Handle(Of frmECOresp)(Sub(e) replies.Dequeue()(e))
            Raise(f.optAprvl1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
            Say("Design commented:", States(f))
            Raise(f.optAprvl1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Say("Design signed:", States(f))
            Raise(f.optAprvl4, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Say("Production signed: open", f.Visible)
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        End
    End Sub

    ''' <summary>ADMIN: a 2 LEVEL ECO for the screw, then a P/N substitution of its new revision, each saved, done, signed and closed.</summary>
    Public Shared Sub EcoCloseTwoLevelThenSubstitution()
        StartScenarios.LogIn()
        For Each k In {"AB-3000-A", "AB-3000-B"}
            Dim f As frmECO
            Using d = New Dialogs(If(k = "AB-3000-A", "No", "=AB-4000"), "No").Handle(Of frmNewDesc)(Sub(n) Click(n.cmdOK))
                If k = "AB-3000-A" Then f = Begin(k, Function(c) c.chkCorrectionPlus1, d) Else f = Begin(k, Function(c) c.chkPNsub, d)
                FillAndSave(f, "Screw v2")
                Mouse(f.chkDone)
                f.mnuSave.PerformClick()
            End Using
            CurrentKey = k : ECOType = 0 : ECOeditMode = False
            f = Forms.frmECO
            Using d As New Dialogs()
                f.Show()
                Dim title = J(f.Text, f.lblNewPart.Text)
                Raise(f.optAprvl1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                Say("closed:", J(title, Not f.Visible))
                Say("seen:", String.Join(" | ", d.Seen))
            End Using
        Next
        End
    End Sub
End Class
