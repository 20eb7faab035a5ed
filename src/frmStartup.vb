Imports System.IO
''' <summary>
''' Setup window, opened by GlobalAssign and the login when no usable database or workstation
''' entry is found. The caller ticks one choice: Check3 creates a new organization's database,
''' Check1 connects this workstation to an existing one, Check2 adds this workstation to one as
''' unverified. Cancelling ends the program.
''' </summary>
Friend Class frmStartup
	Inherits System.Windows.Forms.Form
	Private done As Boolean
	' A closed modal form is only hidden, so each showing starts again.
	Private Sub frmStartup_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		If Not Visible Then Exit Sub
		done = False
		SetFields()
	End Sub
	' The three boxes act as one choice: ticking one clears the others.
	Private Sub Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged, Check2.CheckedChanged, Check3.CheckedChanged
		On Error Resume Next
		If CType(sender, CheckBox).Checked Then
			If sender IsNot Check1 Then Check1.Checked = False
			If sender IsNot Check2 Then Check2.Checked = False
			If sender IsNot Check3 Then Check3.Checked = False
		End If
		SetFields()
	End Sub
	Private Sub SetFields()
		txtOrg.Enabled = Check3.Checked
		txtAdmin.Enabled = Check3.Checked
		txtPass.Enabled = Check3.Checked
		txtDBName.Enabled = Check3.Checked
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		If Check3.Checked Then
			If Not NewDatabase() Then Exit Sub
		ElseIf Check1.Checked Then
			If Not ConnectDatabase() Then Exit Sub
		ElseIf Check2.Checked Then
			InstallWorkstation()
			Exit Sub
		Else
			MsgBox("Choose one of the setup choices.")
			Exit Sub
		End If
		done = True
		Me.Close()
	End Sub
	' The callers go on only with a database set up, so any other way out ends the program.
	Private Sub frmStartup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Not done Then End
	End Sub
	''' <summary>
	''' Builds a new database in a chosen folder with its first administrator and this workstation
	''' (verified, "X" code: the first login turns it into a trial), and makes it the current one.
	''' </summary>
	Private Function NewDatabase() As Boolean
		On Error Resume Next
		Dim datapath As String
		NewDatabase = False
		If Trim(txtOrg.Text) = "" Or Trim(txtAdmin.Text) = "" Or Trim(txtPass.Text) = "" Or Trim(txtDBName.Text) = "" Then
			MsgBox("Enter the organization, the administrator's user name and password, and the database name.")
			Exit Function
		End If
		MsgBox("Locate or create new database folder...")
		frmDirBrowse.ShowDialog()
		If DirBrowsePath = "" Then Exit Function
		datapath = DirBrowsePath
		If File.Exists(datapath & "CONFIG\PCHECK2.PSW") Then
			MsgBox("Folder '" & datapath & "' already holds a database.  Choose another folder, or connect this workstation to that database.")
			Exit Function
		End If
		MakeNewDataPath(datapath)
		' MakeNewDataPath has told the user when the folder could not be made.
		If Not Directory.Exists(datapath & "CONFIG\") Then Exit Function
		DBPath = datapath
		EstablishMinConfigs()
		WritePassFileLine(DBPath & "CONFIG\PCHECK2.PSW", Trim(txtAdmin.Text) & TB & Trim(txtPass.Text) & TB & _
			CStr(ADMINISTER Or EDIT_DOCS Or EDIT_BOMS Or EDIT_PARTS Or ENG_MGR Or EDIT_ECOS Or EDIT_ECRS) & TB & _
			Trim(txtAdmin.Text) & TB & TB, False)
		WritePassFileLine(DBPath & "CONFIG\WRKSTN2.PSW", computername & TB & macident & TB & "V" & TB & TB & "X", False)
		WriteFileLine(DBPath & "CONFIG\ORG.CFG", "Organization=" & Trim(txtOrg.Text), False)
		WriteFileLine(DBPath & "CONFIG\ORG.CFG", "Administrator=" & Trim(txtAdmin.Text), True)
		WriteFileLine(DBPath & "CONFIG\ORG.CFG", "DB Name=" & Trim(txtDBName.Text), True)
		' The registration contact that Registration info, RegistrationInfo and the configuration read.
		WriteFileLine(DBPath & "CONFIG\REG.CFG", "Phone=", False)
		WriteFileLine(DBPath & "CONFIG\REG.CFG", "Email=", True)
		RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", DBPath)
		AddDBpathToReg(DBPath)
		NewDatabase = True
	End Function
	''' <summary>
	''' Makes a chosen existing database (one with CONFIG\PCHECK2.PSW and WRKSTN2.PSW) the current one.
	''' </summary>
	Private Function ConnectDatabase() As Boolean
		On Error Resume Next
		ConnectDatabase = False
		frmDirBrowse.ShowDialog()
		If DirBrowsePath = "" Then Exit Function
		If Not File.Exists(DirBrowsePath & "CONFIG\PCHECK2.PSW") Or Not File.Exists(DirBrowsePath & "CONFIG\WRKSTN2.PSW") Then
			MsgBox("Folder '" & DirBrowsePath & "' does not hold a database (CONFIG\PCHECK2.PSW and CONFIG\WRKSTN2.PSW).  Choose another folder.")
			Exit Function
		End If
		DBPath = DirBrowsePath
		RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", DBPath)
		AddDBpathToReg(DBPath)
		ConnectDatabase = True
	End Function
	''' <summary>
	''' Adds this workstation to the database as unverified ("U", code "XX"), for an administrator
	''' to verify in the configuration, and ends: an unverified workstation cannot log in.
	''' </summary>
	Private Sub InstallWorkstation()
		On Error Resume Next
		Dim i As Integer
		If Not File.Exists(DBPath & "CONFIG\WRKSTN2.PSW") Then
			If Not ConnectDatabase() Then Exit Sub
		End If
		LoadPassfile(DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp)
		For i = 0 To frmNull.lstComp.Items.Count - 1
			If GetLineArg(frmNull.lstComp.Items(i).ToString, 1) = computername Then
				MsgBox("Workstation '" & computername & "' is already listed in this database.  See Administrator.")
				End
			End If
		Next
		WritePassFileLine(DBPath & "CONFIG\WRKSTN2.PSW", computername & TB & macident & TB & "U" & TB & TB & "XX", True)
		MsgBox("Workstation '" & computername & "' has been added to the database.  An administrator must verify it before it can be used.  Ending program.")
		End
	End Sub
End Class
