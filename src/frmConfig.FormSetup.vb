' Sets up the configuration form once, from a one-shot timer tick, and makes edits to some
' controls turn on the matching Apply button. Users without the ADMINISTER right keep only the
' first three tab pages, get logs, users and categories loaded, and the method returns there.
' Administrators get the full form. Drawn shapes and lines are rescaled to the auto-sized form,
' and default status and source-code lists are written to config files when those files are
' missing. Labels take the CmpnyECOname text, and the network path, domain and import/export state
' are loaded. Apply buttons start disabled, and the handlers below enable them again.
Option Strict Off
Option Explicit On

Imports System.IO


Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers elsewhere in the partial class can attach to these controls
    ''' with Handles clauses.
    ''' </summary>
    Public WithEvents mnuConnect As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuIE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdUpdate As System.Windows.Forms.Button
    Public WithEvents txtCat As System.Windows.Forms.TextBox

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim i As Integer

        Dim txtCustom() As TextBox
        ' Collects the txtCustom text boxes from TabPage5 into an array. This happens before On
        ' Error Resume Next, so a failure here is not suppressed.
        txtCustom = ControlArrayUtils.getControlArray(Me.TabPage5, "txtCustom", "")
        On Error Resume Next

        ' Turning the timer off first makes the setup run only once, even though it is driven by a
        ' timer tick.
        Timer2.Enabled = False


        If Not IsUserAllowed(ADMINISTER) Then
            ' Removes pages from the highest index down, so each RemoveAt still hits the page it
            ' was meant for. Going upward would shift later pages left after every removal. Of
            ' fifteen pages, only the original pages 0, 1 and 2 are left. With fewer than fifteen
            ' pages a RemoveAt fails and On Error Resume Next skips it quietly.
            TabStrip1.TabPages.RemoveAt(14)
            TabStrip1.TabPages.RemoveAt(13)
            TabStrip1.TabPages.RemoveAt(12)
            TabStrip1.TabPages.RemoveAt(11)
            TabStrip1.TabPages.RemoveAt(10)
            TabStrip1.TabPages.RemoveAt(9)
            TabStrip1.TabPages.RemoveAt(8)
            TabStrip1.TabPages.RemoveAt(7)
            TabStrip1.TabPages.RemoveAt(6)
            TabStrip1.TabPages.RemoveAt(5)
            TabStrip1.TabPages.RemoveAt(4)
            TabStrip1.TabPages.RemoveAt(3)
            ' The non-admin path loads only what the three remaining pages need. It then returns
            ' before the scaling, default lists and other setup below.
            LoadLogs()
            Call loadecofile()
            Call loadusers()
            Dim strTmp As String
            Dim lstTemp As ListBox
            strTmp = DBPath & "CONFIG\CAT.CFG"
            lstTemp = lstCategory
            LoadfiletoList(strTmp, lstTemp)
            lstCategory = lstTemp
            cmdCatCancel.Enabled = False
            txtAllPNact.Text = ""
            cmdAddCat.Focus()
            TabStrip1.SelectedIndex = 0
            Exit Sub
        End If

        Dim oldH As Double
        Dim oldW As Double

        Dim strTemp As String

        oldW = Me.Width
        oldH = Me.Height
        ' Turning AutoSize on lets the form resize to its contents. The ratios of new size to old
        ' become the scale factors for the hand-placed shapes and lines. For example, a width that
        ' grows from 500 to 600 gives CFGsclW = 1.2, and Shape1.Left becomes 155 * 1.2 = 186.
        Me.AutoSize = True

        CFGsclW = Me.Width / oldW
        CFGsclH = Me.Height / oldH

        Shape1.Left = (155 * CFGsclW)
        Shape1.Top = (6 * CFGsclH)
        Shape1.Width = (153 * CFGsclW)
        Shape1.Height = (161 * CFGsclH)

        Shape4.Left = (323 * CFGsclW)
        Shape4.Top = (6 * CFGsclH)
        Shape4.Width = (153 * CFGsclW)
        Shape4.Height = (161 * CFGsclH)


        Line1.X1 = (51 * CFGsclW)
        Line1.X2 = (51 * CFGsclW)
        Line1.Y1 = (144 * CFGsclH)
        Line1.Y2 = (200 * CFGsclH)

        Line6.X1 = (227 * CFGsclW)
        Line6.X2 = (227 * CFGsclW)
        Line6.Y1 = (140 * CFGsclH)
        Line6.Y2 = (200 * CFGsclH)

        Line4.X1 = (51 * CFGsclW)
        Line4.X2 = (107 * CFGsclW)
        Line4.Y1 = (200 * CFGsclH)
        Line4.Y2 = (200 * CFGsclH)

        Line7.X1 = (227 * CFGsclW)
        Line7.X2 = (195 * CFGsclW)
        Line7.Y1 = (200 * CFGsclH)
        Line7.Y2 = (200 * CFGsclH)

        Line5.X1 = (206 * CFGsclW)
        Line5.X2 = (206 * CFGsclW)
        Line5.Y1 = (108 * CFGsclH)
        Line5.Y2 = (124 * CFGsclH)

        Line2.X1 = (195 * CFGsclW)
        Line2.X2 = (195 * CFGsclW)
        Line2.Y1 = (143 * CFGsclH)
        Line2.Y2 = (160 * CFGsclH)

        Line8.X1 = (120 * CFGsclW)
        Line8.X2 = (120 * CFGsclW)
        Line8.Y1 = (108 * CFGsclH)
        Line8.Y2 = (124 * CFGsclH)

        Line3.X1 = (59 * CFGsclW)
        ' Unlike the other endpoints, this one follows the centre of lblPrfx instead of a scaled
        ' constant, so the line still meets the label wherever it ends up.
        Line3.X2 = ((lblPrfx.Width / 2) + lblPrfx.Left)
        Line3.Y1 = (108 * CFGsclH)
        Line3.Y2 = (124 * CFGsclH)


        ' Calls the tab strip's click handler directly with a synthetic left click, so the
        ' currently selected page is set up as if the user had clicked it.
        TabStrip1_MouseClick(TabStrip1, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))

        Dim hlpfile As String
        Me.mnuCustHelp.Visible = False
        If Directory.Exists(LocalDataPath & "help") Then
            ' Any single custom*.htm file in the help folder is enough to show the custom help
            ' menu. The loop exits on the first match.
            For Each hlpfile In My.Computer.FileSystem.GetFiles(LocalDataPath & "help\", FileIO.SearchOption.SearchTopLevelOnly, "custom*.htm")
                Me.mnuCustHelp.Visible = True
                Exit For
            Next hlpfile
        End If

        If debugmode = True Then
            Me.cmdConvert.Visible = True
            Me.Label32.Visible = True
        Else
            Me.cmdConvert.Visible = False
            Me.Label32.Visible = False
        End If

        ' The defaults below are used only when STAT2.CFG does not exist yet. They are saved to
        ' that file and copied into statlist. When the file already exists, neither lstStat nor
        ' statlist is touched here.
        If File.Exists(DBPath & "CONFIG\STAT2.CFG") = False Then
            lstStat.Items.Clear()
            lstStat.Items.Add("OK")
            lstStat.Items.Add("ON HOLD")
            lstStat.Items.Add(CmpnyECOname & " pending")
            lstStat.Items.Add("LOCKED")
            lstStat.Items.Add("ACTIVE")
            lstStat.Items.Add("INACTIVE")
            lstStat.Items.Add("OBSOLETE")
            lstStat.Items.Add("(no status)")

        Dim strTmp As String
        Dim lstTemp As ListBox
        strTmp = DBPath & "CONFIG\STAT2.CFG"
        lstTemp = lstStat
        WriteFileList(strTmp, lstTemp, False)
        lstStat = lstTemp
        System.Windows.Forms.Application.DoEvents()
            For i = 0 To lstStat.Items.Count - 1
                statlist(i) = lstStat.Items.Item(i).ToString
            Next i
            ' After the For loop, i is one past the last index, so this empty entry marks the end
            ' of statlist. With the eight defaults, i is 8 and statlist(8) is set to "".
            statlist(i) = ""

        End If

        ' Works the same way as the status list: built-in source codes are written to SRCCD.CFG
        ' and SrcCodeList only when the file is missing, and an empty entry ends the array.
        If File.Exists(DBPath & "CONFIG\SRCCD.CFG") = False Then
            lstSrcCode.Items.Clear()
            lstSrcCode.Items.Add("BUY")
            lstSrcCode.Items.Add("MAKE")
            lstSrcCode.Items.Add("PHANTOM")
            lstSrcCode.Items.Add("DOCUMENT")
            lstSrcCode.Items.Add("FREE/BULK")
            lstSrcCode.Items.Add("NON-STOCK")
            lstSrcCode.Items.Add("SUBCONTRACT")

        Dim strTmp As String
        Dim lstTemp As ListBox
        strTmp = DBPath & "CONFIG\SRCCD.CFG"
        lstTemp = lstSrcCode
        WriteFileList(strTmp, lstTemp, False)
        lstSrcCode = lstTemp
        System.Windows.Forms.Application.DoEvents()
            For i = 0 To lstSrcCode.Items.Count - 1
                SrcCodeList(i) = lstSrcCode.Items.Item(i).ToString
            Next i
            SrcCodeList(i) = ""
        End If
        lblMac.Text = ""
        lblAuth.Text = ""

        txtLocation.Text = ""
        txtLoc.Text = ""
        txtUserEmail.Text = ""
        Command4.Image = ImageList1.Images.Item(2)
        cmdUpdate.Image = ImageList1.Images.Item(2)
        chkVerify.CheckState = System.Windows.Forms.CheckState.Unchecked

        cmdBut.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

        ' Apply buttons start disabled. The KeyUp, Click and CheckedChanged handlers in this class
        ' enable them again once the user edits something.
        cmdCompApply.Enabled = False
        cmdCompDelete.Enabled = False
        cmdPathApply.Enabled = False
        cmdPNApply.Enabled = False
        cmdOrgApply.Enabled = False
        cmdStatApply.Enabled = False
        cmdUserApply.Enabled = False
        cmdDelCur.Enabled = False
        cmdDelOld.Enabled = False
        cmdDelCat.Enabled = False

        cmdUpdate.Enabled = False
        Command11.Enabled = False
        Command12.Enabled = False
        txtDefStat.Text = ""
        txtDefStat.BackColor = System.Drawing.Color.White
        txtStat.Text = ""
        cmdStatColor.Visible = False
        txtSrcCode.Text = ""
        txtComp.Text = ""
        txtCat.Text = ""
        txtCat.Enabled = False
        cmdAddStat.Enabled = True
        cmdAddSrccd.Enabled = True
        cmdAddComp.Enabled = True
        txtSrcCode.Enabled = False
        txtComp.Enabled = False
        cmdOldVersion.Enabled = False
        cmdMove.Enabled = False

        Me._Label_37.Text = CmpnyECOname & " Signoff Groups:  (Departments or Users)"
        Me._Label_38.Text = "Sample " & CmpnyECOname & " signoff button"

        Me.chkSecAuth.Text = "Second author required for 'Design Change' " & CmpnyECOname
        Me.chkAutoNbr.Text = "Auto-generate " & CmpnyECOrefname & " #s"
        Me.chkShowLatest.Text = "Always open showing latest " & CmpnyECOname
        Me.Check1(4).Text = "Write " & CmpnyECOname & "s"
        Me.Check1(5).Text = "Rcv '" & CmpnyECOname & " Complete' notifs"
        Me.TabPage10.Text = CmpnyECOname & "s"
        Me.TabPage15.Text = CmpnyECOname & " Attribs"
        setforfullpns()
        Me.cmbDocType.Items.Add("A - HIGH CONTROL")
        Me.cmbDocType.Items.Add("B - LOOSE CONTROL")
        Me.cmbDocType.Items.Add("C - NO CONTROL")
        cmbDocType.SelectedIndex = 0

        Call clearall()

        ' DBPath is replaced here from the NetworkDrive registry value. The config file checks
        ' above used whatever DBPath held before this line.
        strTemp = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive")
        DBPath = strTemp
        txtNetDrv.Text = DBPath
        txtDomain.Text = AdminAccount
        txtDomPass.Text = AdminPass

        ' The domain box is checked only when both the admin account and the password are
        ' non-empty. SetDomAccess then runs with that state in place.
        If txtDomain.Text <> "" And txtDomPass.Text <> "" Then
            Me.chkDomain.Checked = True
        Else
            Me.chkDomain.Checked = False
        End If
        SetDomAccess()

        ' Expects at least twelve txtCustom boxes. A missing index fails quietly under On Error
        ' Resume Next.
        For i = 0 To 11
            txtCustom(i).Text = ""
        Next

        If EXTDATA Then
            ' When pdmlock.dat exists in ImpExp, the menu offers Connect; otherwise it offers
            ' Disconnect. Without EXTDATA, the import/export menu is disabled instead.
            If File.Exists(DBPath & "ImpExp\pdmlock.dat") Then
                mnuConnect.Text = "Connect"
            Else
                mnuConnect.Text = "Disconnect"
            End If
        Else
            mnuIE.Enabled = False
        End If
        Me.cmdMoveOrg.Enabled = False
        Me.cmdRemoveDB.Enabled = False
        Call UpdateDBGrid()

        ' When the minimum configuration is incomplete, the user sees configmsg and is moved to
        ' page configID. The tab handler runs again so that page is set up, and DoEvents lets it
        ' repaint before the form is shown.
        If Not checkmincfgs() Then
            MsgBox(configmsg)
            TabStrip1.SelectedIndex = configID
            TabStrip1_MouseClick(TabStrip1, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
            System.Windows.Forms.Application.DoEvents()
        End If

        ' The form becomes visible only after all admin setup above has finished.
        Me.Visible = True
    End Sub

    Private Sub txtDom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDom.KeyUp
        On Error Resume Next
        ' Any key released in the domain box enables the email Apply button, even if the text did
        ' not change.
        cmdEmailApply.Enabled = True
    End Sub

    Private Sub chkPDMLynxHost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPDMLynxHost.Click
        On Error Resume Next
        cmdEmailApply.Enabled = True  'now activate Apply config button

        ' Checked host mode puts a fixed server name in txtServer and blanks and disables the
        ' credential, port and SSL fields. Unchecking blanks the server and credential boxes and
        ' enables those fields again.
        If chkPDMLynxHost.Checked Then
            'clear all the unnecessary fields

            txtServer.Text = "PDMLynxhost"
            txtUser.Text = ""
            txtPass.Text = ""
            txtDom.Text = ""
            txtFrom.Text = ""
            txtUser.Text = ""

            txtFrom.Enabled = False
            chkAlwaysUseDefault.Enabled = False
            txtUser.Enabled = False
            chkLocal.Checked = False
            chkLocal.Checked = False
            txtServer.Enabled = False
            txtUser.ReadOnly = True
            txtDom.ReadOnly = True
            txtPass.Enabled = False
            txtDom.Enabled = False

            _Label2_0.Enabled = False
            _Label2_1.Enabled = False
            _Label2_2.Enabled = False
            _Label2_3.Enabled = False
            Label19.Enabled = False

            txtPort.Enabled = False
            Label24.Enabled = False
            chkSSL.Enabled = False
        Else
            'activate fields

            txtServer.Text = ""
            txtUser.Text = ""
            txtPass.Text = ""
            txtDom.Text = ""

            txtServer.Enabled = True
            txtFrom.Enabled = True
            chkAlwaysUseDefault.Enabled = True
            txtUser.ReadOnly = False
            txtUser.Enabled = True
            txtDom.ReadOnly = False
            txtPass.Enabled = True
            txtDom.Enabled = True

            _Label2_0.Enabled = True
            _Label2_1.Enabled = True
            _Label2_2.Enabled = True
            _Label2_3.Enabled = True
            Label19.Enabled = True

            txtPort.Enabled = True
            Label24.Enabled = True
            chkSSL.Enabled = True
        End If
    End Sub


    Private Sub chkReqECR_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReqECR.CheckedChanged
        On Error Resume Next
        ' Toggling either ECO option enables the ECO Apply button without checking whether the
        ' value differs from the saved one.
        cmdECOApply.Enabled = True
    End Sub

    Private Sub chkSeqSign_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSeqSign.CheckedChanged
        On Error Resume Next
        cmdECOApply.Enabled = True
    End Sub

    Private Sub txtDBName_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDBName.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        ' Any key released in the database name box enables the organisation Apply button.
        cmdOrgApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Handles the change without doing anything, so toggling this control affects no other
    ''' control.
    ''' </summary>
    Private Sub cmdNewVer_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewVer.CheckedChanged

    End Sub

    Private Sub cmdCompDelete_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCompDelete.CheckedChanged

    End Sub

End Class
