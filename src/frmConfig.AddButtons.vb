' Drives the configuration form's tab switching, F1 help and the two-step add buttons. A tab click
' turns the zero-based tab index into a frame number, stores it in cfgcurframe and reloads that
' tab's settings, mostly from files under PDM1.DBPath\CONFIG. Each add button uses its Tag as a
' state flag: "+" means idle, so a click opens the entry fields; "<" means adding, so the next
' click validates and applies the entry. While a button is in the adding state, flashbutton and
' tmrButton_Tick make it blink, and stopflashbuttons resets every add button's image. The status,
' source code and compliance add buttons share one tab, so each of them first puts the other two
' back to "+".
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Management
Imports System.DirectoryServices
Imports System.IO
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.ComponentModel


Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
	''' <summary>
	''' F1 on the tab strip picks a help topic from the same one-based frame number the click
	''' handler uses; for example, the third tab (index 2) maps to 3, which is "AccessLogs". A tab
	''' missing from the Select keeps the HelpID set earlier and still opens help.
	''' </summary>
	Private Sub TabStrip1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TabStrip1.KeyUp
		On Error Resume Next
		If e.KeyCode <> System.Windows.Forms.Keys.F1 Then Exit Sub
		Select Case TabStrip1.SelectedIndex + 1

			Case 4
				PDM1.HelpID = "ConfigDataFolder"
			Case 5
				PDM1.HelpID = "ConfigDocs"
			Case 6
				PDM1.HelpID = "ConfigParts"
			Case 9
				PDM1.HelpID = "ConfigOrg"
			Case 7
				PDM1.HelpID = "ConfigPNstat"
			Case 8
				PDM1.HelpID = "PAttributes2"
			Case 10
				PDM1.HelpID = "ConfigWorkstations"
			Case 1
				PDM1.HelpID = "ConfigUsers"
			Case 11
				PDM1.HelpID = "ControlVersions"
			Case 12
				PDM1.HelpID = "ConfigECOs"
			Case 2
				PDM1.HelpID = "ConfigProdCats"
			Case 3
				PDM1.HelpID = "AccessLogs"
			Case 13
				PDM1.HelpID = "ECO_Attrib1"
			Case 14
				PDM1.HelpID = "config_email"
			Case 15
				PDM1.HelpID = "ConfigBOMs"
		End Select
		PDM1.LaunchAdminHelp()
	End Sub
	Private Sub TabStrip1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabStrip1.MouseClick
		On Error Resume Next
		' A click on the tab that is already current exits here, so its lists are not reloaded
		' over edits that have not been applied yet.
		If TabStrip1.SelectedIndex + 1 = cfgcurframe Then Exit Sub

		cfgcurframe = TabStrip1.SelectedIndex + 1
		Select Case cfgcurframe
			Case 4
				txtNetDrv.Text = PDM1.DBPath
				cmdPathApply.Enabled = False
				cmdFindDB.Select()
			Case 5 'docs
				' The combo box handler is called directly so controls that depend on the document
				' type refresh before the edit fields are cleared, disabled and taken out of edit
				' mode.
				loaddocfile()
				cmbDocType_SelectedIndexChanged(cmbDocType, New System.EventArgs())
				clearall()
				disableall()
				cmdBut.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
				EditMode = False
				refreshdocs()
			Case 6 'parts
				loadpnfile()
				' Running the check box handler for item 2 brings the dependent controls in line
				' with the loaded file; Apply stays disabled until the user changes something.
				chkPN_CheckStateChanged(chkPN.Item(2), New System.EventArgs())
				cmdPNApply.Enabled = False
			Case 7 'statuses
				lblPNstat.Text = "Status"
				_Label_9.Visible = False
				_Label_10.Visible = False
				txtSrcCode.Visible = False
				txtComp.Visible = False
				cmdAddStat.Enabled = True
				cmdAddComp.Enabled = True
				cmdAddSrccd.Enabled = True
				txtStat.Text = "" : txtStat.BackColor = System.Drawing.Color.White
				' Each STAT2.CFG line holds a status and a color, which GetLineArg fields 1 and 2
				' split into lstStat and lstColor. The two lists must stay parallel by index,
				' because cmdAddStat_Click writes a status's color at that status's own index.
				LoadfiletoList(PDM1.DBPath & "CONFIG\STAT2.CFG", lstFile)
				lstStat.Items.Clear()
				lstColor.Items.Clear()
				For i As Integer = 0 To lstFile.Items.Count - 1
					lstStat.Items.Add(GetLineArg(lstFile.Items(i).ToString, 1))
					lstColor.Items.Add(GetLineArg(lstFile.Items(i).ToString, 2))
				Next
				chkAct.Checked = False
				chkInact.Checked = False
				chkObs.Checked = False
				chkLock.Checked = False
				' Panel1 is shown only when IncludeRev is False.
				If IncludeRev Then
					Panel1.Visible = False
				Else
					Panel1.Visible = True
				End If

				LoadfiletoList(PDM1.DBPath & "CONFIG\SRCCD.CFG", lstSrcCode)
				LoadfiletoList(PDM1.DBPath & "CONFIG\COMPL.CFG", lstComp)
				loadassfile()
				ResetAttribsTab()
			Case 8 'parts att
				LoadPNAttribs2()
				cmdPN2Apply.Enabled = False
			Case 9 'orgs
				loadorgfile()
				' Mono's image loader reads only "/" between folders, so the paths are handed over with "/".
				If Loginpic <> "" And File.Exists(Loginpic) Then Picture1.Image = System.Drawing.Image.FromFile(Replace(Loginpic, "\", "/"))
				If PDMpic <> "" And File.Exists(PDMpic) Then Picture2.Image = System.Drawing.Image.FromFile(Replace(PDMpic, "\", "/"))
				If PDMpic2 <> "" And File.Exists(PDMpic2) Then Picture3.Image = System.Drawing.Image.FromFile(Replace(PDMpic2, "\", "/"))
			Case 10
				loadcomputers()
			Case 1
				loadecofile()
				loadusers()
			Case 11
				txtAuth.Text = ""
				loadversions()
			Case 12 'eco
				loadecofile()
				cmdECOApply.Enabled = False
			Case 13 'eco1
				loadeco1file()
				cmdECOApply1.Enabled = False
			Case 2
				LoadfiletoList(PDM1.DBPath & "CONFIG\CAT.CFG", lstCategory)
				cmdCatCancel.Enabled = False
				txtAllPNact.Text = ""
				cmdAddCat.Focus()
			Case 3
				LoadLogs()
			Case 14
				loadEmail()
			Case 15
				loadBOMcfg()
		End Select
		' DoEvents lets the newly loaded tab repaint before the handler returns.
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Any change to chkLocal clears the credential fields, unticks chkAlwaysUseDefault and enables
	''' Apply. When checked, the server is fixed to "localhost" and the remote-server fields, port
	''' and SSL are disabled; when unchecked, they are cleared and re-enabled. _Label2_3 stays
	''' enabled either way.
	''' </summary>
	Private Sub chkLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLocal.Click
		On Error Resume Next
		cmdEmailApply.Enabled = True
		txtUser.Text = ""
		txtPass.Text = ""
		txtDom.Text = ""
		chkAlwaysUseDefault.Checked = False
		If chkLocal.Checked Then
			txtServer.Text = "localhost"
			chkPDMLynxHost.Checked = False
			txtServer.Enabled = False
			txtUser.ReadOnly = True
			txtPass.Enabled = False
			txtDom.Enabled = False
			txtDom.ReadOnly = True
			_Label2_0.Enabled = False
			_Label2_1.Enabled = False
			_Label2_2.Enabled = False
			_Label2_3.Enabled = True
			Label19.Enabled = False
			txtPort.Enabled = False
			Label24.Enabled = False
			chkSSL.Enabled = False
		Else
			txtServer.Text = ""
			txtServer.Enabled = True
			txtUser.ReadOnly = False
			txtPass.Enabled = True
			txtDom.Enabled = True
			txtDom.ReadOnly = False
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
	''' <summary>
	''' On the first click (Tag "+"), the document type fields are cleared and opened for entry,
	''' Command6 becomes the cancel button and the form enters EditMode. On the second click (Tag
	''' "&lt;"), each check below must pass before anything is stored.
	''' </summary>
	Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
		On Error Resume Next
		Dim x As Short
		Dim msg1 As MsgBoxResult
		If CmdAdd.Tag.ToString = "+" Then
			enableall()
			clearall()
			CmdAdd.Tag = "<"
			ToolTip1.SetToolTip(CmdAdd, "Apply Add")
			Command4.Enabled = False
			Command6.Enabled = True
			ToolTip1.SetToolTip(Command6, "Cancel Add")
			editable = False
			EditMode = True
			flashbutton(CmdAdd)
			txtDefBut.Focus()
		Else
			If txtDefBut.Text = "" Then
				VB.MsgBox("Must Enter a Document Type name")
				txtDefBut.Focus()
				Exit Sub
			End If
			' Slots 0 to 20 of doc are compared with the new name, ignoring case; a duplicate
			' clears the name and stays in add mode.
			For x = 0 To 20
				If UCase(txtDefBut.Text) = UCase(doc(x, 0, 1)) Then
					VB.MsgBox("Document type '" & txtDefBut.Text & "' already exists.  Choose another document type name.")
					txtDefBut.Text = ""
					txtDefBut.Focus()
					Exit Sub
				End If
			Next

			' A name rejected by foldernameok is a hard stop. The ddir/ndir loop then walks the
			' existing folder names under DBPath until ndir returns "", and a match only warns, so
			' answering Yes keeps the name.
			If foldernameok(txtAPath.Text) = False Then
				VB.MsgBox("Primary Application Folder name '" & txtAPath.Text & "' not allowed because it is already used by " & ProductName & ".  Choose another folder name.")
				txtAPath.Text = ""
				txtAPath.Focus()
				Exit Sub
			End If
			Dim getdir As String
			getdir = ddir(DBPath)
			Do Until getdir = ""
				If UCase(txtAPath.Text) = UCase(getdir) Then
					msg1 = VB.MsgBox("WARNING - Primary Application Folder name '" & txtAPath.Text & "' already in use.  Proceed? (NO to choose another folder name).", MsgBoxStyle.YesNo)
					If msg1 = MsgBoxResult.No Then
						txtAPath.Text = ""
						txtAPath.Focus()
						Exit Sub
					End If
				End If
				getdir = ndir()
			Loop

			' The secondary folder is optional; it is checked only when it is longer than one
			' character, so a one-character entry skips all of these checks.
			If txtBPath.Text.Length > 1 Then
				If foldernameok(txtBPath.Text) = False Then
					VB.MsgBox("Secondary Application Folder name '" & txtBPath.Text & "' not allowed because it is already used by " & ProductName & ".  Choose another folder name.")
					txtBPath.Text = ""
					txtBPath.Focus()
					Exit Sub
				End If
				If UCase(txtBPath.Text) = UCase(txtAPath.Text) Then
					msg1 = VB.MsgBox("WARNING - Secondary Application Folder name is the same as the Primary Application Folder name.  Proceed? (NO to choose another folder name).", MsgBoxStyle.YesNo)
					If msg1 = MsgBoxResult.No Then
						txtBPath.Text = ""
						txtBPath.Focus()
						Exit Sub
					End If
				End If
				getdir = ddir(DBPath)
				Do Until getdir = ""
					If UCase(txtBPath.Text) = UCase(getdir) Then
						msg1 = VB.MsgBox("WARNING - Secondary Application Folder name '" & txtBPath.Text & "' already in use.  Proceed? (NO to choose another folder name).", MsgBoxStyle.YesNo)
						If msg1 = MsgBoxResult.No Then
							txtBPath.Text = ""
							txtBPath.Focus()
							Exit Sub
						End If
					End If
					getdir = ndir()
				Loop
			End If

			' checkminfields is the last gate. After it passes, the entry goes into the array
			' through filldocarray, is sorted, written to file by savedocfile and redrawn, in that
			' order, so the file and the display reflect the sorted array.
			If checkminfields() = False Then Exit Sub

			CmdAdd.Tag = "+"
			stopflashbuttons()
			ToolTip1.SetToolTip(CmdAdd, "Add Document Type")
			ToolTip1.SetToolTip(Command6, "Delete Document Type")
			filldocarray(numbuttons)
			resortdocs()
			savedocfile()
			clearall()
			disableall()
			EditMode = False
			refreshdocs()
		End If
	End Sub
	''' <summary>
	''' On the first click the category box opens; on the second, a non-empty name is added unless
	''' it matches an existing one after trimming and ignoring case. An empty box just leaves add
	''' mode. Until cmdCatApply is used, the change lives only in the list.
	''' </summary>
	Private Sub cmdAddCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddCat.Click
		On Error Resume Next
		Dim x As Integer
		If cmdAddCat.Tag.ToString = "+" Then
			txtCat.Text = ""
			Label1.Text = "Add Category"
			ToolTip1.SetToolTip(cmdAddCat, "Apply Add")
			ToolTip1.SetToolTip(cmdDelCat, "Cancel Add")
			cmdUpdate.Enabled = False
			cmdAddCat.Tag = "<"
			Command11.Enabled = False
			Command12.Enabled = False
			txtCat.Enabled = True
			cmdDelCat.Enabled = True
			flashbutton(cmdAddCat)
			txtCat.Focus()
		Else
			If VB.Len(txtCat.Text) > 0 Then
				For x = 0 To lstCategory.Items.Count - 1
					' If nothing matches, the loop ends with x equal to Count, so x < Count means
					' a duplicate was found; for example, with three items and a match at index 1,
					' x is 1.
					If UCase(Trim(lstCategory.Items(x).ToString)) = UCase(Trim(txtCat.Text)) Then Exit For
				Next x
				If x < lstCategory.Items.Count Then
					VB.MsgBox("Category already exists in list.")
					Exit Sub
				Else
					lstCategory.Items.Add(txtCat.Text)
					lstCategory.SelectedIndex = lstCategory.Items.Count - 1
					cmdCatApply.Enabled = True
					cmdCatCancel.Enabled = True
					lstCategory.Focus()
				End If
			End If
			txtCat.Text = ""
			txtCat.Enabled = False
			cmdDelCat.Enabled = False
			cmdAddCat.Enabled = True
			cmdAddCat.Tag = "+"
			stopflashbuttons()
			Label1.Text = "Category"
		End If
	End Sub
	''' <summary>
	''' Compliance entries use the same two-click cycle. The other two add buttons are reset to "+"
	''' first, so only one entry box on this tab is active at a time.
	''' </summary>
	Private Sub cmdAddComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddComp.Click
		On Error Resume Next
		Dim x As Integer
		cmdAddSrccd.Tag = "+"
		cmdAddStat.Tag = "+"
		stopflashbuttons()
		If cmdAddComp.Tag.ToString = "+" Then
			cmdAddComp.Tag = "<"
			cmdDelComp.Enabled = True
			cmdAddSrccd.Enabled = False
			cmdAddStat.Enabled = False
			cmdDelSrccd.Enabled = False
			cmdDelStat.Enabled = False
			ClearUpDowns()
			ToolTip1.SetToolTip(cmdAddComp, "Apply Add")
			ToolTip1.SetToolTip(cmdDelComp, "Cancel Add")
			_Label_10.Visible = True
			txtComp.Visible = True
			txtComp.Enabled = True
			flashbutton(cmdAddComp)
			txtComp.Focus()
		Else 'apply
			If VB.Len(txtComp.Text) > 0 Then
				For x = 0 To lstComp.Items.Count - 1
					' This duplicate check compares exact, case-sensitive text, unlike the
					' category check.
					If lstComp.Items(x).ToString = txtComp.Text Then
						VB.MsgBox("Compliance already in list.")
						txtComp.Text = ""
						txtComp.Focus()
						Exit Sub
					End If
				Next
				' Count > 19 rejects the 21st entry. The Exit Sub leaves the button in add mode
				' with the text still entered.
				If lstComp.Items.Count > 19 Then
					VB.MsgBox("Compliance count limited to 20.")
					Exit Sub
				Else
					lstComp.Items.Add(txtComp.Text)
					cmdStatApply.Enabled = True
				End If
			End If
			txtComp.Text = ""
			txtComp.Enabled = False
			cmdAddComp.Tag = "+"
			ToolTip1.SetToolTip(cmdAddComp, "Add")
			ToolTip1.SetToolTip(cmdDelComp, "Delete")
			stopflashbuttons()
			cmdDelComp.Enabled = False
			Command15.Enabled = False
			Command18.Enabled = False
			_Label_10.Visible = False
			txtComp.Visible = False
			cmdAddStat.Enabled = True
			cmdAddSrccd.Enabled = True
			lstComp.SelectedIndex = -1
			lstComp.Focus()
		End If
	End Sub
	''' <summary>
	''' Source codes follow the same cycle and rules as compliance entries: exact-text duplicates, a
	''' limit of 20, and the other two add buttons reset first.
	''' </summary>
	Private Sub cmdAddSrccd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSrccd.Click
		On Error Resume Next
		Dim x As Integer
		cmdAddStat.Tag = "+"
		cmdAddComp.Tag = "+"
		stopflashbuttons()
		If cmdAddSrccd.Tag.ToString = "+" Then
			cmdAddSrccd.Tag = "<"
			cmdDelSrccd.Enabled = True
			cmdAddStat.Enabled = False
			cmdAddComp.Enabled = False
			cmdDelComp.Enabled = False
			cmdDelStat.Enabled = False
			ClearUpDowns()
			ToolTip1.SetToolTip(cmdAddSrccd, "Apply Add")
			ToolTip1.SetToolTip(cmdDelSrccd, "Cancel Add")
			_Label_9.Visible = True
			txtSrcCode.Visible = True
			txtSrcCode.Enabled = True
			flashbutton(cmdAddSrccd)
			txtSrcCode.Focus()
		Else 'apply
			If VB.Len(txtSrcCode.Text) > 0 Then
				For x = 0 To lstSrcCode.Items.Count - 1
					If lstSrcCode.Items(x).ToString = txtSrcCode.Text Then
						VB.MsgBox("Source Code already in list.")
						txtSrcCode.Text = ""
						txtSrcCode.Focus()
						Exit Sub
					End If
				Next
				If lstSrcCode.Items.Count > 19 Then
					VB.MsgBox("Source Code count limited to 20.")
					Exit Sub
				Else
					lstSrcCode.Items.Add(txtSrcCode.Text)
					cmdStatApply.Enabled = True
				End If
			End If
			txtSrcCode.Text = ""
			txtSrcCode.Enabled = False
			cmdAddSrccd.Tag = "+"
			ToolTip1.SetToolTip(cmdAddSrccd, "Add")
			ToolTip1.SetToolTip(cmdDelSrccd, "Delete")
			stopflashbuttons()
			cmdDelSrccd.Enabled = False
			Command9.Enabled = False
			Command14.Enabled = False
			_Label_9.Visible = False
			txtSrcCode.Visible = False
			cmdAddStat.Enabled = True
			cmdAddComp.Enabled = True
			lstSrcCode.SelectedIndex = -1
			lstSrcCode.Focus()
		End If
	End Sub
	''' <summary>
	''' The status entry box also carries a chosen color in its BackColor, which is saved as the OLE
	''' color number formatted by Str.
	''' </summary>
	Private Sub cmdAddStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddStat.Click
		On Error Resume Next
		Dim x As Integer
		cmdAddSrccd.Tag = "+"
		cmdAddComp.Tag = "+"
		stopflashbuttons()
		If cmdAddStat.Tag.ToString = "+" Then
			cmdAddStat.Tag = "<"
			cmdDelStat.Enabled = True
			cmdAddSrccd.Enabled = False
			cmdAddComp.Enabled = False
			cmdDelSrccd.Enabled = False
			cmdDelComp.Enabled = False
			ClearUpDowns()
			ToolTip1.SetToolTip(cmdAddStat, "Apply Add")
			ToolTip1.SetToolTip(cmdDelStat, "Cancel Add")
			lblPNstat.Text = "Add Status"
			txtStat.Visible = True
			txtStat.Enabled = True
			cmdStatColor.Visible = True
			txtStat.Text = ""
			flashbutton(cmdAddStat)
			txtStat.Focus()
		Else 'apply
			If VB.Len(txtStat.Text) > 0 Then
				For x = 0 To lstStat.Items.Count - 1
					' Entering an existing status name does not add a row; it replaces that
					' status's color at the same index in lstColor. It then stays in add mode for
					' further entries.
					If lstStat.Items(x).ToString = txtStat.Text Then
						VB.Compatibility.VB6.SetItemString(lstColor, x, Str(System.Drawing.ColorTranslator.ToOle(txtStat.BackColor)))
						cmdStatApply.Enabled = True
						txtStat.Text = ""
						txtStat.BackColor = System.Drawing.Color.White
						txtStat.Focus()
						Exit Sub
					End If
				Next
				If lstStat.Items.Count > 19 Then
					VB.MsgBox("Status count limited to 20.")
					Exit Sub
				Else
					' The color is added before the name, so both lists grow together and their
					' indexes stay aligned.
					lstColor.Items.Add(Str(System.Drawing.ColorTranslator.ToOle(txtStat.BackColor)))
					lstStat.Items.Add(txtStat.Text)
					cmdStatApply.Enabled = True
				End If
			End If
			txtStat.Text = ""
			txtStat.BackColor = System.Drawing.Color.White
			cmdAddStat.Tag = "+"
			ToolTip1.SetToolTip(cmdAddStat, "Add")
			ToolTip1.SetToolTip(cmdDelStat, "Delete")
			stopflashbuttons()
			cmdDelStat.Enabled = False
			Command10.Enabled = False
			Command13.Enabled = False
			lblPNstat.Text = "Status"
			cmdStatColor.Visible = False
			cmdAddSrccd.Enabled = True
			cmdAddComp.Enabled = True
			lstStat.SelectedIndex = -1
			lstStat.Focus()
		End If
	End Sub
	''' <summary>
	''' While cmdAddCat is in add mode ("&lt;"), this button cancels the add. Otherwise it removes
	''' the selected category from the list only, and Apply and Cancel become available to save or
	''' undo the removal.
	''' </summary>
	Private Sub cmdDelCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelCat.Click
		On Error Resume Next
		If cmdAddCat.Tag.ToString = "<" Then
			txtCat.Text = ""
			ToolTip1.SetToolTip(cmdAddCat, "Add")
			ToolTip1.SetToolTip(cmdDelCat, "Delete")
			txtCat.Enabled = False
			cmdDelCat.Enabled = False
			cmdAddCat.Enabled = True
			cmdAddCat.Tag = "+"
			stopflashbuttons()
		Else
			lstCategory.Items.RemoveAt(lstCategory.SelectedIndex)
			cmdCatApply.Enabled = True
			cmdCatCancel.Enabled = True
			txtCat.Text = ""
			cmdDelCat.Enabled = False
			Command11.Enabled = False
			Command12.Enabled = False
		End If
		Label1.Text = "Category"
	End Sub
	''' <summary>
	''' The button is kept in curbut, and the timer swaps its image on each tick until
	''' stopflashbuttons turns the timer off.
	''' </summary>
	Private Sub flashbutton(ByRef inbut As System.Windows.Forms.Button)
		On Error Resume Next
		curbut = inbut
		tmrButton.Enabled = True
	End Sub
	Private Sub stopflashbuttons()
		On Error Resume Next
		' Every add button is reset to image 1, not just curbut, so no button is left showing the
		' other blink image, whichever one was flashing.
		tmrButton.Enabled = False
		CmdAdd.Image = ImageList1.Images(1)
		cmdAddCat.Image = ImageList1.Images(1)
		cmdAddComp.Image = ImageList1.Images(1)
		cmdAddSrccd.Image = ImageList1.Images(1)
		cmdAddStat.Image = ImageList1.Images(1)
		PriorityAdd.Image = ImageList1.Images(1)
		EOFadd.Image = ImageList1.Images(1)
	End Sub
	Private Sub tmrButton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrButton.Tick
		On Error Resume Next
		' Static keeps the blink phase between ticks, so images 0 and 1 alternate.
		Static a As Boolean
		If a Then
			a = False
			curbut.Image = ImageList1.Images(1)
		Else
			a = True
			curbut.Image = ImageList1.Images(0)
		End If
	End Sub
	''' <summary>
	''' Clears the selections in the status, compliance and source code lists and disables the
	''' buttons tied to a selection, so none of them can act on an entry that is no longer selected.
	''' </summary>
	Private Sub ClearUpDowns()
		On Error Resume Next
		lstStat.SelectedIndex = -1
		lstComp.SelectedIndex = -1
		lstSrcCode.SelectedIndex = -1
		txtStat.Text = ""
		txtStat.BackColor = System.Drawing.Color.White
		Command9.Enabled = False
		Command10.Enabled = False
		Command13.Enabled = False
		Command14.Enabled = False
		Command15.Enabled = False
		Command18.Enabled = False
		PriorityUp.Enabled = False
		EOFup.Enabled = False
		PriorityDown.Enabled = False
		EOFdown.Enabled = False
	End Sub
	Private Sub chkAllBOMs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllBOMs.Click
		On Error Resume Next
		' Ticking a BOM option only marks a pending change; nothing is saved until Apply.
		cmdBOMApply.Enabled = True
	End Sub
	Private Sub chkEnDupRefs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnDupRefs.Click
		On Error Resume Next
		cmdBOMApply.Enabled = True
	End Sub
End Class
