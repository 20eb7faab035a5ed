' Locks an engineering change order (ECO) form to read-only, saves edits to the implementation
' reference and date, and refreshes the document tree when the form closes. DisableAllControls
' copies the checkbox states into checkarray, greys the text areas, disables the status combos and
' turns the Save menu into Exit. On close, a changed implementation reference or date is copied
' into its label and the ECO list is written to a per-part .ECO file. When the BOM tree view is
' on, frmDocs tree nodes are then reloaded by calling its click handlers directly. Double-clicking
' the implementation labels opens them for editing for permitted users, and the hover handlers set
' HelpID for context help.
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    Sub DisableAllControls()

        'remove text cursor
        On Error Resume Next
        txtNewDesc.Refresh()
        Text1.Refresh()
        ' checkarray slots map to fixed controls. Slots 17, 22, 24 and 25 are not written here, so
        ' they keep any earlier value.
        checkarray(1) = Check3D1.CheckState
        checkarray(2) = Check3D2.CheckState
        checkarray(3) = Check3D3.CheckState
        checkarray(4) = Check3D4.CheckState
        checkarray(5) = Check3D5.CheckState
        checkarray(6) = Check3D6.CheckState
        checkarray(7) = Check3D7.CheckState
        checkarray(8) = Check3D8.CheckState
        checkarray(9) = Check3D9.CheckState
        checkarray(10) = Check3D10.CheckState
        checkarray(11) = Check3D11.CheckState
        checkarray(12) = Check3D12.CheckState
        checkarray(13) = Check3D13.CheckState
        checkarray(14) = Check3D14.CheckState
        checkarray(15) = Check3D15.CheckState
        checkarray(16) = Check1.CheckState
        checkarray(18) = Check3.CheckState
        checkarray(19) = Check4.CheckState
        checkarray(20) = Check5.CheckState
        checkarray(21) = Check6.CheckState
        checkarray(23) = chkNoAction.CheckState
        checkarray(26) = Check3D16.CheckState
        checkarray(27) = Check3D17.CheckState
        checkarray(28) = Check3D18.CheckState
        checkarray(29) = Check3D19.CheckState

        ' Focus moves to cmdPrevECO before the text areas are greyed.
        Me.cmdPrevECO.Focus()
        ' The Control system colour, so the grey follows the theme; named, as Mono's FromOle turns
        ' &H8000000F near-black.
        txtNewDesc.BackColor = System.Drawing.SystemColors.Control
        Text1.BackColor = System.Drawing.SystemColors.Control
        lstChgAfcts.BackColor = System.Drawing.SystemColors.Control
        cmbStat.Enabled = False
        cmbDispStat.Enabled = False
        ' The Save item is relabelled Exit and left enabled so the user can still leave the locked
        ' form.
        mnuSave.Text = "Exit"
        mnuSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Order matters: first release the other forms, then persist any open inline edits, then
    ''' refresh the tree, and clear NewECOinProgress last.
    ''' </summary>
    Private Sub frmECO_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim Entry As String
        Dim redo As Boolean
        Dim i As Integer
        Dim fNodes() As TreeNode
        Dim savedCategory As String
        On Error Resume Next
        ECOType = 0
        frmPDM.Enabled = True
        frmDocs.Enabled = True
        If frmECOChoice.Visible Then frmECOChoice.Close()

        searchinprogress = False
        redo = False
        ' CurrentCategory is copied here so the tree lookups below use the category that was
        ' current when closing began.
        savedCategory = CurrentCategory
        ' Only an edit still open in the visible text box that differs from its label counts as
        ' pending. The label takes the new text before MakeECOsaveList runs and WriteFileList
        ' writes lstAllECO.
        If txtImpRef.Text <> lblImpRef.Text And txtImpRef.Visible = True Then
            Dim TName, dbfile As String

            lblImpRef.Text = txtImpRef.Text
            MakeECOsaveList()

            With lblOldPart
                TName = GetPNRoot(.Text)
            End With
            ' The file name comes from the root of lblOldPart's part number, converted by
            ' ConverRootToDocPN, under DBPath's ECO folder.
            dbfile = DBPath & "ECO\" & ConverRootToDocPN(TName) & ".ECO"
            ' The extra parentheses pass dbfile by value, so WriteFileList cannot change the
            ' local.
            WriteFileList((dbfile), lstAllECO, False)
        End If

        ' Same save path for the date. If both reference and date were edited, the file is written
        ' twice, and the second write includes both labels.
        If (txtImpDate.Text <> lblImpDate.Text And txtImpDate.Visible = True) Then
            Dim TName, dbfile As String

            lblImpDate.Text = txtImpDate.Text
            MakeECOsaveList()

            With lblOldPart
                TName = GetPNRoot(.Text)
            End With
            dbfile = DBPath & "ECO\" & ConverRootToDocPN(TName) & ".ECO"
            WriteFileList((dbfile), lstAllECO, False)
        End If

        ' Tree refresh only happens when frmDocs shows the BOM tree. Otherwise only the final
        ' status update runs.
        If frmDocs.mnuBOMTree.Checked Then
            If lstUpdtCat.Items.Count > 0 Then
                For i = 0 To lstUpdtCat.Items.Count - 1
                    Entry = lstUpdtCat.Items.Item(i).ToString
                    ' Nodes.Find with True searches all levels and matches node keys (Name), not
                    ' Text, against each category stored in lstUpdtCat.
                    fNodes = frmDocs.TreeView1.Nodes.Find(Entry, True)
                    If fNodes.Length > 0 Then
                        ' Only an expanded matching node is refreshed. Its registry value MPLdate
                        ' is set to "0", it is collapsed and re-expanded, and redo is set so the
                        ' new-ECO refresh further down is skipped.
                        If fNodes(0).IsExpanded Then
                            ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MPLdate", "0")
                            fNodes(0).Collapse()
                            fNodes(0).Expand()
                            redo = True
                        End If
                    End If
                Next i
                fNodes = frmDocs.TreeView1.Nodes.Find(savedCategory, True)
                If fNodes(0).IsExpanded Then
                    Dim MotherCat As String, nd() As TreeNode, x As Integer
                    ' The first level of CurrentDocTree is taken with GetLeftOf on the " > "
                    ' separator. A path without the separator is used whole.
                    If InStr(CurrentDocTree, " > ") > 0 Then
                        MotherCat = GetLeftOf(CurrentDocTree, " > ")
                    Else
                        MotherCat = CurrentDocTree
                    End If
                    nd = frmDocs.TreeView1.Nodes.Find(MotherCat, True)
                    If nd.Length > 0 Then
                        For x = 0 To nd.Length - 1
                            ' Only a found node whose parent's Text equals the saved category is
                            ' re-selected. Node click and left mouse-up are simulated by calling
                            ' frmDocs' handlers directly.
                            If nd(x).Parent.Text = savedCategory Then
                                ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MPLdate", "0")
                                frmDocs.TreeView1_NodeClick(frmDocs.TreeView1, New System.Windows.Forms.TreeNodeMouseClickEventArgs(nd(x), Windows.Forms.MouseButtons.None, 0, 0, 0))
                                frmDocs.TreeView1_MouseUp(frmDocs.TreeView1, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
                            End If
                        Next
                    End If
                End If
            End If
            ' The update list is cleared whenever the BOM tree branch runs, so the next close
            ' starts empty.
            lstUpdtCat.Items.Clear()
            ' Only for a new ECO in edit mode, and only when no expanded category was refreshed
            ' above.
            If ECOeditMode And NewECO And redo = False Then
                Dim node As TreeNode
                ' The notification timer handler is called directly, once, rather than waiting for
                ' its next tick.
                Call frmPDM.TimerNotifs_Tick(Nothing, New System.EventArgs())

                frmDocs.clearbuttons()
                With frmDocs
                    node = .TreeView1.SelectedNode
                    If node IsNot Nothing Then
                        .TreeView1_NodeClick(.TreeView1, New Windows.Forms.TreeNodeMouseClickEventArgs(node, Windows.Forms.MouseButtons.None, 0, 0, 0))
                        ' DoEvents lets messages queued by the simulated click be processed before
                        ' the mouse-up is simulated, and again afterwards.
                        System.Windows.Forms.Application.DoEvents()
                        .TreeView1_MouseUp(.TreeView1, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    ' previouscurrentkey is emptied before frmDocs is activated and the cursor is
                    ' reset to the default.
                    previouscurrentkey = ""
                    .Activate()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End With
            End If
        End If
        ' Runs on every close, whether or not the tree branch ran.
        NewECOinProgress = False
        frmDocs.UpdateStatusColors()
    End Sub

    ''' <summary>
    ''' Each hover handler only assigns a HelpID key. Several labels share "ViewECO" or
    ''' "FillOutECOForm".
    ''' </summary>
    Private Sub Label13_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub
    Private Sub Label16_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub
    Private Sub Label18_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.MouseEnter
        On Error Resume Next
        HelpID = "NewDescription"
    End Sub
    Private Sub Label2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.MouseEnter
        On Error Resume Next
        HelpID = "ImplECO"
    End Sub
    Private Sub Label4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.MouseEnter
        On Error Resume Next
        HelpID = "FillOutECOForm"
    End Sub

    Private Sub Label5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.MouseEnter
        On Error Resume Next
        HelpID = "FillOutECOForm"
    End Sub

    Private Sub Label6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.MouseEnter
        On Error Resume Next
        HelpID = "FillOutECOForm"
    End Sub
    Private Sub Label7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub


    Private Sub Label8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.MouseEnter
        On Error Resume Next
        HelpID = "DescribeChanges"
    End Sub

    Private Sub Label9_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub
    Private Sub lblChgAffects_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblChgAffects.MouseEnter
        On Error Resume Next
        HelpID = "EffectOfChange"
    End Sub

    Private Sub lblClose_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub

    Private Sub lblCloseDate_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCloseDate.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub

    Private Sub lblDate_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDate.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub
    Private Sub lblDisp_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDisp.MouseEnter
        On Error Resume Next
        HelpID = "StockDisposition"
    End Sub
    ''' <summary>
    ''' Any open reference edit is committed first, so only one inline editor is open at a time.
    ''' </summary>
    Private Sub lblImpDate_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblImpDate.DoubleClick
        On Error Resume Next
        If txtImpRef.Visible Then Call txtImpRef_Leave(txtImpRef, New System.EventArgs())
        ' Editing is allowed for ENG_MGR or ADMINISTER rights, or when UserName appears anywhere
        ' in lblOpenBy's text, since InStr is a substring test.
        If IsUserAllowed(ENG_MGR) Or IsUserAllowed(ADMINISTER) Or InStr(lblOpenBy.Text, UserName) <> 0 Then
            lblImpDate.Visible = False
            txtImpDate.Text = lblImpDate.Text
            txtImpDate.Visible = True
            txtImpDate.SelectionStart = 0
            ' The whole copied text is selected so typing replaces it.
            txtImpDate.SelectionLength = Len(txtImpDate.Text)
            txtImpDate.Focus()
        End If
    End Sub

    Private Sub lblImpDate_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblImpDate.MouseEnter
        On Error Resume Next
        HelpID = "ImplECO"
    End Sub

    Private Sub lblImpRef_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblImpRef.DoubleClick
        On Error Resume Next
        ' Mirror of the date handler: any open date edit is committed before the reference editor
        ' opens.
        If txtImpDate.Visible Then Call txtImpDate_Leave(txtImpDate, New System.EventArgs())
        ' Same permission test as the date label.
        If IsUserAllowed(ENG_MGR) Or IsUserAllowed(ADMINISTER) Or InStr(lblOpenBy.Text, UserName) <> 0 Then
            lblImpRef.Visible = False
            txtImpRef.Text = lblImpRef.Text
            txtImpRef.Visible = True
            txtImpRef.SelectionStart = 0
            txtImpRef.SelectionLength = Len(txtImpRef.Text)
            txtImpRef.Focus()
        End If
    End Sub

    Private Sub lblImpRef_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblImpRef.MouseEnter
        On Error Resume Next
        HelpID = "ImplECO"
    End Sub

    ''' <summary>
    ''' Hovering the new-part label points help at the form-filling topic.
    ''' </summary>
    Private Sub lblNewPart_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNewPart.MouseEnter
        On Error Resume Next
        HelpID = "FillOutECOForm"
    End Sub

End Class
