' Handles the checkbox and combo events on the configuration form for part-number layout and for
' document-type storage, and checks the document-type fields before they are saved. Storage-type
' combos for the primary (A) and secondary (B) application write into the shared doc array at
' doc(butindex, 0 or 1, 4) and enable Command4. Their TextChanged handlers only adjust the
' extension boxes. Choosing a document type recolors the list controls, clears the fields, and
' then calls setcombos and refreshdocs. checkminfields trims the inputs, validates them in a fixed
' order, creates missing folders, and returns True only when every step passes.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

#Region "Explicitly Handled Events"

	''' <summary>
	''' Boxes 0 and 1 are kept opposite. Checking 0 unchecks 1, and the re-entrant call for box 1
	''' then sets 0 to Checked, which it already is, so the chain stops. Box 2 switches the revision
	''' part of the part-number diagram on or off. Boxes 3 and 4 only reach the Apply enable at the
	''' end.
	''' </summary>
	Private Sub chkPN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPN.CheckStateChanged
		' Finds which element of the chkPN control array raised the event.
		Dim Index As Short = chkPN.GetIndex(eventSender)
		
		' Errors are skipped, so a failing control update does not stop the rest of the handler.
		On Error Resume Next
		Select Case Index
			Case 0
				If chkPN(0).CheckState = CheckState.Checked Then
					chkPN(1).CheckState = CheckState.Unchecked
				Else
					chkPN(1).CheckState = CheckState.Checked
				End If
			Case 1
				If chkPN(1).CheckState = CheckState.Checked Then
					chkPN(0).CheckState = CheckState.Unchecked
				Else
					chkPN(0).CheckState = CheckState.Checked
				End If
			Case 2
				' With revisions off, the revision fields are hidden and the length limit shrinks.
				' For example, temprevlen = 2 gives Str(29), and Trim removes the leading space
				' Str adds, so the label reads "29 CHARS MAX".
				If chkPN(2).CheckState = CheckState.Unchecked Then
					Line6.X1 = 192 * CFGsclW
					Line6.X2 = Line6.X1
					' The separator is parked as "_" while hidden. The Else branch turns "_" back
					' into "-", so a separator the user chose survives a hide/show cycle.
					txtRevSep.Text = "_"
					txtRevSep.Visible = False
					Line2.Visible = False
					Label41.Visible = False
					Label43.Visible = False
					Label44.Text = "X X"
					lblRev.Visible = False
					Line5.Visible = False
					Label39.Text = Trim(Str(31 - temprevlen)) & " CHARS MAX"
					Line7.X1 = Line6.X1
					' Box 3 is free to change only while revisions are off. Turning revisions on
					' forces it Checked and disables it.
					chkPN(3).CheckState = CheckState.Unchecked
					chkPN(3).Enabled = True
					chkPN(4).Visible = False
                    lblPNcfg.Text = "Downrevs not allowed in boms"
                    lblPNcfgB.Text = PDM1.CmpnyECOname & " required to make new rev PN"
				Else
					If txtRevSep.Text = "_" Then txtRevSep.Text = "-"
					txtRevSep.Visible = True
					Line2.Visible = True
					Label41.Visible = True
					Label43.Visible = True
					Label44.Text = "X X -"
					lblRev.Visible = True
					Line5.Visible = True
					Label39.Text = Trim(Str(31)) & " CHARS MAX"
					' Line7 is placed by revision length: 1 gives 215, 2 gives 225 and 3 gives
					' 235, each times CFGsclW. Any other value leaves Line7.X1 where it was.
					If temprevlen = 1 Then
						Line7.X1 = 215 * CFGsclW
					ElseIf temprevlen = 2 Then 
						Line7.X1 = 225 * CFGsclW
					ElseIf temprevlen = 3 Then 
						Line7.X1 = 235 * CFGsclW
					ElseIf temprevlen = 1 Then 
						Line7.X1 = 245 * CFGsclW
					ElseIf temprevlen = 2 Then 
						Line7.X1 = 265 * CFGsclW
					ElseIf temprevlen = 3 Then 
						Line7.X1 = 255 * CFGsclW
					End If
					' Line6 is moved to the same X as Line7, making it a vertical marker at that
					' point.
					Line6.X1 = Line7.X1
					Line6.X2 = Line7.X1
					chkPN(3).CheckState = CheckState.Checked
					chkPN(4).Visible = True
					chkPN(3).Enabled = False
					' Calls the revision-length combo handler directly, as if its selection had
					' changed, now that the revision fields are visible.
					cmbRevLen_SelectedIndexChanged(Me, New System.EventArgs())
                    lblPNcfg.Text = "Downrevs allowed in boms"
                    lblPNcfgB.Text = PDM1.CmpnyECOname & " not required to make new rev PN"
				End If
			Case 3
			Case 4
		End Select
		' Reached for every index, including 3 and 4, so any change here enables the part-number
		' Apply button.
		cmdPNApply.Enabled = True
	End Sub
	
	Private Sub chkSecAuth_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSecAuth.CheckStateChanged
		On Error Resume Next
        cmdECOApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Reacts to a mouse release rather than a state change, so toggling the box from the keyboard
	''' does not enable Apply.
	''' </summary>
	Private Sub chkVerify_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkVerify.MouseUp
		On Error Resume Next
		cmdCompApply.Enabled = True
	End Sub

    ''' <summary>
    ''' Runs on typing as well as on selection, but only adjusts the extension boxes. It never
    ''' writes to doc. Outside EditMode the boxes are left in whatever enabled state they already
    ''' had.
    ''' </summary>
    Private Sub cmbADocDir_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbADocDir.TextChanged
        On Error Resume Next
        If cmbADocDir.Text = "RPNdir" Or cmbADocDir.Text = "FPNdir" Then
            txtAExt1.Enabled = False
            txtAExt2.Enabled = False
            txtAExt3.Enabled = False
            txtAExt1.Text = ""
            txtAExt2.Text = ""
            txtAExt3.Text = ""
        Else
            If EditMode Then
                txtAExt1.Enabled = True
                txtAExt2.Enabled = True
                txtAExt3.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' When editable, a storage type that differs from the stored doc(butindex, 0, 4) needs
    ''' confirmation. Answering No puts the old text back and exits before storing, so doc keeps its
    ''' old type. After the store, the view-read-only option is shown, and the by-reference option
    ''' is cleared and locked, only for RPNdir and FPNdir.
    ''' </summary>
    Private Sub cmbADocDir_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbADocDir.SelectedIndexChanged

        On Error Resume Next
        If editable Then
            If doc(butindex, 0, 4) <> cmbADocDir.Text Then
                Dim response As MsgBoxResult = MsgBox("WARNING:  Updating Document Type with a different Storage Type may cause any documents currently residing in Document Type Folder to become inaccessible.  Continue?", MsgBoxStyle.YesNo)
                If response = MsgBoxResult.No Then
                    cmbADocDir.Text = doc(butindex, 0, 4)
                    Exit Sub
                End If
            End If
            doc(butindex, 0, 4) = cmbADocDir.Text
            Command4.Enabled = True
        End If
        ' Hidden first, so it ends up visible only in the RPNdir/FPNdir branch.
        chkVwRdOnly.Visible = False
        If cmbADocDir.Text = "RPNdir" Or cmbADocDir.Text = "FPNdir" Then
            txtAExt1.Enabled = False
            txtAExt2.Enabled = False
            txtAExt3.Enabled = False
            txtAExt1.Text = ""
            txtAExt2.Text = ""
            txtAExt3.Text = ""
            chkVwRdOnly.Visible = True
            chkbyRefA.Checked = False
            chkbyRefA.Enabled = False
        Else
            If EditMode Then
                txtAExt1.Enabled = True
                txtAExt2.Enabled = True
                txtAExt3.Enabled = True
                chkbyRefA.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Also gates chkB9 and chkB10: they stay enabled only while the secondary label, storage type
    ''' and path are all non-empty.
    ''' </summary>
    Private Sub cmbBDocDir_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBDocDir.TextChanged
        On Error Resume Next
        If cmbBDocDir.Text = "RPNdir" Or cmbBDocDir.Text = "FPNdir" Then
            txtBExt1.Enabled = False
            txtBExt2.Enabled = False
            txtBExt3.Enabled = False
            txtBExt1.Text = ""
            txtBExt2.Text = ""
            txtBExt3.Text = ""
        Else
            If EditMode Then
                txtBExt1.Enabled = True
                txtBExt2.Enabled = True
                txtBExt3.Enabled = True
            End If
        End If
        If txtBButLbl.Text <> "" And cmbBDocDir.Text <> "" And txtBPath.Text <> "" Then
            chkB9.Enabled = True
            chkB10.Enabled = True
        Else
            chkB9.Enabled = False
            chkB10.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The warning appears only when the secondary slot already has a label (doc(butindex, 1, 2))
    ''' and a stored type. Assigning a type to an empty secondary slot therefore stores it without a
    ''' prompt.
    ''' </summary>
    Private Sub cmbBDocDir_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBDocDir.SelectedIndexChanged

        On Error Resume Next
        If editable Then
            If doc(butindex, 1, 2) <> "" And doc(butindex, 1, 4) <> "" And doc(butindex, 1, 4) <> cmbBDocDir.Text Then
                Dim response As MsgBoxResult = MsgBox("WARNING:  Updating Document Type with a different Storage Type may cause any documents currently residing in Document Type Folder to become inaccessible.  Continue?", MsgBoxStyle.YesNo)
                If response = MsgBoxResult.No Then
                    cmbBDocDir.Text = doc(butindex, 1, 4)
                    Exit Sub
                End If
            End If
            doc(butindex, 1, 4) = cmbBDocDir.Text
            Command4.Enabled = True

        End If
        If cmbBDocDir.Text = "RPNdir" Or cmbBDocDir.Text = "FPNdir" Then
            txtBExt1.Enabled = False
            txtBExt2.Enabled = False
            txtBExt3.Enabled = False
            txtBExt1.Text = ""
            txtBExt2.Text = ""
            txtBExt3.Text = ""
            chkbyRefB.Checked = False
            chkbyRefB.Enabled = False
        Else
            If EditMode Then
                txtBExt1.Enabled = True
                txtBExt2.Enabled = True
                txtBExt3.Enabled = True
                chkbyRefB.Enabled = True
            End If
        End If
        If txtBButLbl.Text <> "" And cmbBDocDir.Text <> "" And txtBPath.Text <> "" Then
            chkB9.Enabled = True
            chkB10.Enabled = True
        Else
            chkB9.Enabled = False
            chkB10.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Can only enable controls, never disable them. Disabling chkB9 and chkB10 is left to the
    ''' TextChanged handler, which also runs on typing.
    ''' </summary>
    Private Sub cmbBDocDir_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbBDocDir.KeyUp
        On Error Resume Next
        If txtBButLbl.Text <> "" And cmbBDocDir.Text <> "" And txtBPath.Text <> "" Then
            If EditMode And cmbBDocDir.Text <> "RPNdir" And cmbBDocDir.Text <> "FPNdir" Then chkbyRefB.Enabled = True
            chkB9.Enabled = True
            chkB10.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Owner-draw routine that fills each item with its own doccolors entry. The selected item gets
    ''' a black border and the others a border in their fill color. The text is drawn in navy at the
    ''' item's top-left. Index -1 is passed when there is no item to draw.
    ''' </summary>
    Private Sub cmbDocType_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDocType.DrawItem
        On Error Resume Next
        If e.Index < 0 Then Exit Sub
        Dim rect As Rectangle = e.Bounds
        Dim newbrush As New SolidBrush(doccolors(e.Index))
        Dim newpen As New Pen(doccolors(e.Index), 1)
        e.Graphics.FillRectangle(newbrush, rect)

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            e.Graphics.DrawRectangle(Pens.Black, rect)
        Else
            e.Graphics.DrawRectangle(newpen, rect)
        End If
        Dim ForeColor As Color = Color.Navy


        Dim ForeBrush As New SolidBrush(ForeColor)
        ' sender.Items is resolved at run time, which depends on Option Strict Off. Because errors
        ' are skipped, the Dispose calls below still run if drawing fails.
        e.Graphics.DrawString(sender.Items(e.Index), e.Font, ForeBrush, e.Bounds.X, e.Bounds.Y)
        ForeBrush.Dispose()
        newpen.Dispose()
        newbrush.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the combo's current type color in currentdoccolor and shows white while the list is
    ''' open. DropDownClosed puts the saved color back.
    ''' </summary>
    Private Sub cmbDocType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.DropDown
        On Error Resume Next
        currentdoccolor = cmbDocType.BackColor
        cmbDocType.BackColor = Color.White
    End Sub

    Private Sub cmbDocType_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.DropDownClosed
        On Error Resume Next
        cmbDocType.BackColor = currentdoccolor
    End Sub

    ''' <summary>
    ''' clearall runs before and after the first button is selected. Whatever that selection's
    ''' handler fills in is wiped before setcombos and refreshdocs rebuild the view.
    ''' </summary>
    Private Sub cmbDocType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDocType.SelectedIndexChanged
        On Error Resume Next
        clearall()
        If lstButtons.Items.Count > 0 Then lstButtons.SelectedIndex = 0
        ' The first letter of the type name picks one of four color sets. Empty text gives an
        ' empty Left result and falls to the last branch.
        If Strings.Left(cmbDocType.Text, 1) = "A" Then
            cmbDocType.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
            lstButtons.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
            txtDefBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
            cmdBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
            cmdBut.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        ElseIf Strings.Left(cmbDocType.Text, 1) = "B" Then
            cmbDocType.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
            lstButtons.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
            txtDefBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
            cmdBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
            cmdBut.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
        ElseIf Strings.Left(cmbDocType.Text, 1) = "C" Then
            cmbDocType.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            lstButtons.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            txtDefBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            cmdBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            cmdBut.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
        Else
            cmbDocType.BackColor = System.Drawing.ColorTranslator.FromOle(&H0)
            lstButtons.BackColor = System.Drawing.ColorTranslator.FromOle(&H0)
            txtDefBut.BackColor = System.Drawing.ColorTranslator.FromOle(&H0)
            cmdBut.BackColor = System.Drawing.ColorTranslator.FromOle(&H0)
            cmdBut.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        End If
        clearall()
        setcombos()
        refreshdocs()
    End Sub

#End Region

''' <summary>
''' Returns False at the first failed check, after a message and with focus on the offending field.
''' Trimming and path/extension normalization are written back into the text boxes, so the saved
''' values are the cleaned ones.
''' </summary>
Public Function checkminfields() As Boolean
    On Error Resume Next
    ' Set False first so that every Exit Function reports failure.
    checkminfields = False
    txtDefBut.Text = Trim(txtDefBut.Text)
    txtAButLbl.Text = Trim(txtAButLbl.Text)
    txtAPath.Text = Trim(txtAPath.Text)
    txtAExec.Text = Trim(txtAExec.Text)
    txtAExt1.Text = Trim(txtAExt1.Text)
    txtAExt2.Text = Trim(txtAExt2.Text)
    txtAExt3.Text = Trim(txtAExt3.Text)
    txtAView.Text = Trim(txtAView.Text)
    txtACopy.Text = Trim(txtACopy.Text)

    txtBButLbl.Text = Trim(txtBButLbl.Text)
    txtBPath.Text = Trim(txtBPath.Text)
    txtBExec.Text = Trim(txtBExec.Text)
    txtBExt1.Text = Trim(txtBExt1.Text)
    txtBExt2.Text = Trim(txtBExt2.Text)
    txtBExt3.Text = Trim(txtBExt3.Text)
    txtBView.Text = Trim(txtBView.Text)
    txtBCopy.Text = Trim(txtBCopy.Text)

    ' A secondary path with no backslash anywhere gets one appended. An empty path becomes "\",
    ' which the later checks treat as empty.
    If InStr(txtBPath.Text, "\") = 0 Then txtBPath.Text = txtBPath.Text & "\"

    ' Required primary fields are checked in this order: type name, storage type, button label,
    ' folder.
    If txtDefBut.Text = "" Then
        MsgBox("Must enter Document Type name.")
        txtDefBut.Focus()
        Exit Function
    End If
    If cmbADocDir.Text = "" Then
        MsgBox("Must enter Primary Application Storage Type.")
        cmbADocDir.Focus()
        Exit Function
    End If
    If txtAButLbl.Text = "" Then
        MsgBox("Must enter Primary Application Button Label.")
        txtAButLbl.Focus()
        Exit Function
    End If
    If txtAPath.Text = "\" Or txtAPath.Text = "" Then
        MsgBox("Must enter Primary Application Folder Name.")
        txtAPath.Focus()
        Exit Function
    End If

    Dim response As MsgBoxResult
    ' A shared folder only draws a warning, but matching button labels are refused; both
    ' comparisons ignore case. Only the first matching branch of the chain after the shared-folder
    ' check runs. After Yes on the shared-folder warning, the remaining branches are still checked.
    If UCase(txtAPath.Text) <> "" And UCase(txtAPath.Text) = UCase(txtBPath.Text) Then
        response = MsgBox("WARNING! - Secondary Application Folder name is the same as the Primary Application Folder.  Proceed?", MsgBoxStyle.YesNo)
        If response = MsgBoxResult.No Then
            txtBPath.Focus()
            Exit Function
        End If
    End If
    If txtBButLbl.Text <> "" And UCase(txtBButLbl.Text) = UCase(txtAButLbl.Text) Then
        MsgBox("Secondary Application Button Label cannot be the same as the Primary Application Button Label.")
        txtBButLbl.Focus()
        Exit Function
    ElseIf cmbADocDir.Text <> "FPNdir" And cmbADocDir.Text <> "RPNdir" And txtAExt1.Text = "" Then
        MsgBox("Must enter Primary Application Extension 1.")
        txtAExt1.Focus()
        Exit Function
    ElseIf (cmbADocDir.Text = "FPNdir" Or cmbADocDir.Text = "RPNdir") And txtAExec.Text = "" Then
        MsgBox("Must enter Primary Editing Executable.")
        txtAExec.Focus()
        Exit Function
    ElseIf txtBButLbl.Text <> "" Then

        If cmbBDocDir.Text = "" Then
            MsgBox("Must enter Secondary Application Storage Type.")
            cmbBDocDir.Focus()
            Exit Function
        End If
        If txtAButLbl.Text = "" Then
            MsgBox("Must enter Secondary Application Button Label.")
            txtBButLbl.Focus()
            Exit Function
        End If
        If txtBPath.Text = "\" Or txtBPath.Text = "" Then
            MsgBox("Must enter Secondary Application Folder Name.")
            txtBPath.Focus()
            Exit Function
        End If
        If cmbBDocDir.Text <> "FPNdir" And cmbBDocDir.Text <> "RPNdir" And txtBExt1.Text = "" Then
            MsgBox("Must enter Secondary Application Extension 1.")
            txtBExt1.Focus()
            Exit Function
        ElseIf (cmbBDocDir.Text = "FPNdir" Or cmbBDocDir.Text = "RPNdir") And txtBExec.Text = "" Then
            MsgBox("Must enter Secondary Editing Executable.")
            txtBExec.Focus()
            Exit Function
        End If
    End If
    ' A folder path loses one leading backslash and gains a trailing one. For example, "\Drawings"
    ' becomes "Drawings\" and resolves to DBPath & "Drawings\". A path whose second character is
    ' ":", such as "D:\Docs\", is used as is.
    Dim aTargetFolder As String
    If Len(txtAPath.Text) > 0 Then
        If Strings.Left(txtAPath.Text, 1) = "\" Then
            txtAPath.Text = Strings.Right(txtAPath.Text, Len(txtAPath.Text) - 1)
        End If
        If Strings.Right(txtAPath.Text, 1) <> "\" Then
            txtAPath.Text = txtAPath.Text & "\"
        End If
        If Mid(txtAPath.Text, 2, 1) = ":" Then
            aTargetFolder = txtAPath.Text
        Else
            aTargetFolder = DBPath & txtAPath.Text
        End If
        If Not Directory.Exists(aTargetFolder) Then
            response = MsgBox("Folder Name '" & aTargetFolder & "' does not exist.  Create?", MsgBoxStyle.YesNo)
            If response = MsgBoxResult.Yes Then
                ' A failed create raises no message here because errors are skipped, so the folder
                ' is checked again to detect it.
                My.Computer.FileSystem.CreateDirectory(aTargetFolder)
                If Not Directory.Exists(aTargetFolder) Then
                    MsgBox("Folder Name '" & aTargetFolder & "' could not be created.")
                    txtAPath.Focus()
                    Exit Function
                End If
            Else
                ' Declining to create the folder reloads the stored configuration and reselects
                ' the current button. This discards unsaved edits and returns False.
                loaddocfile()
                refreshdocs()
                lstButtons_SelectedIndexChanged(lstButtons, New System.EventArgs())
                Exit Function
            End If
        End If
    End If
    If Len(txtBPath.Text) > 0 Then
        If Strings.Left(txtBPath.Text, 1) = "\" Then
            txtBPath.Text = Strings.Right(txtBPath.Text, Len(txtBPath.Text) - 1)
        End If
        If Strings.Right(txtBPath.Text, 1) <> "\" Then
            txtBPath.Text = txtBPath.Text & "\"
        End If
        If Mid(txtBPath.Text, 2, 1) = ":" Then
            aTargetFolder = txtBPath.Text
        Else
            aTargetFolder = DBPath & txtBPath.Text
        End If
        ' Same existence check and create-or-reload choice as for the primary folder.
        If Not Directory.Exists(aTargetFolder) Then
            response = MsgBox("Folder Name '" & aTargetFolder & "' does not exist.  Create?", MsgBoxStyle.YesNo)
            If response = MsgBoxResult.Yes Then
                My.Computer.FileSystem.CreateDirectory(aTargetFolder)
                If Not Directory.Exists(aTargetFolder) Then
                    MsgBox("Folder Name '" & aTargetFolder & "' could not be created.")
                    txtBPath.Focus()
                    Exit Function
                End If
            Else
                loaddocfile()
                refreshdocs()
                lstButtons_SelectedIndexChanged(lstButtons, New System.EventArgs())
                Exit Function
            End If
        End If
    End If

    ' Extensions get a leading dot, so "pdf" becomes ".pdf". Blank extensions stay blank.
    If Len(txtAExt1.Text) > 0 And Strings.Left(txtAExt1.Text, 1) <> "." Then txtAExt1.Text = "." & txtAExt1.Text
    If Len(txtAExt2.Text) > 0 And Strings.Left(txtAExt2.Text, 1) <> "." Then txtAExt2.Text = "." & txtAExt2.Text
    If Len(txtAExt3.Text) > 0 And Strings.Left(txtAExt3.Text, 1) <> "." Then txtAExt3.Text = "." & txtAExt3.Text
    If Len(txtBExt1.Text) > 0 And Strings.Left(txtBExt1.Text, 1) <> "." Then txtBExt1.Text = "." & txtBExt1.Text
    If Len(txtBExt2.Text) > 0 And Strings.Left(txtBExt2.Text, 1) <> "." Then txtBExt2.Text = "." & txtBExt2.Text
    If Len(txtBExt3.Text) > 0 And Strings.Left(txtBExt3.Text, 1) <> "." Then txtBExt3.Text = "." & txtBExt3.Text

    ' Reached only when every check has passed and any missing folders exist.
    checkminfields = True

End Function

End Class
