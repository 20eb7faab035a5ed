Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.ComponentModel
Imports System.DirectoryServices
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Copies the editor controls into row buttontodo. The A controls fill side 0 and the B
	''' controls fill side 1.
	''' </summary>
	Public Sub filldocarray(ByRef buttontodo As Integer)
		On Error Resume Next
		' Field 1 on side 0 is the name that swapbuttons and the delete code match list entries
		' against.
		PDM1.doc(buttontodo, 0, 0) = VB.Left(cmbDocType.Text, 1)
		PDM1.doc(buttontodo, 0, 1) = txtDefBut.Text
		' Check states are stored as the strings "0", "1" or "2". Trim removes the leading space
		' that Str adds to non-negative numbers.
		PDM1.doc(buttontodo, 0, 13) = Trim(Str(chkAllEdit.CheckState))
		PDM1.doc(buttontodo, 0, 16) = Trim(Str(chkAllView.CheckState))
		PDM1.doc(buttontodo, 0, 17) = Trim(Str(chkVwRdOnly.CheckState))
		PDM1.doc(buttontodo, 0, 18) = Trim(Str(chkDocExcl.CheckState))
		PDM1.doc(buttontodo, 0, 19) = Trim(Str(chkbyRefA.CheckState))
		PDM1.doc(buttontodo, 0, 4) = cmbADocDir.Text
		PDM1.doc(buttontodo, 0, 2) = txtAButLbl.Text
		PDM1.doc(buttontodo, 0, 3) = txtAPath.Text
		PDM1.doc(buttontodo, 0, 8) = txtAExec.Text
		PDM1.doc(buttontodo, 0, 5) = txtAExt1.Text
		PDM1.doc(buttontodo, 0, 6) = txtAExt2.Text
		PDM1.doc(buttontodo, 0, 7) = txtAExt3.Text
		PDM1.doc(buttontodo, 0, 9) = txtAView.Text
		PDM1.doc(buttontodo, 0, 11) = txtACopy.Text
		PDM1.doc(buttontodo, 0, 14) = Trim(Str(chkA9.CheckState))
		PDM1.doc(buttontodo, 0, 15) = Trim(Str(chkA10.CheckState))
		PDM1.doc(buttontodo, 0, 20) = Trim(Str(chkIOA.CheckState))
		PDM1.doc(buttontodo, 1, 19) = Trim(Str(chkbyRefB.CheckState))
		PDM1.doc(buttontodo, 1, 4) = cmbBDocDir.Text
		PDM1.doc(buttontodo, 1, 2) = txtBButLbl.Text
		PDM1.doc(buttontodo, 1, 3) = txtBPath.Text
		PDM1.doc(buttontodo, 1, 8) = txtBExec.Text
		PDM1.doc(buttontodo, 1, 5) = txtBExt1.Text
		PDM1.doc(buttontodo, 1, 6) = txtBExt2.Text
		PDM1.doc(buttontodo, 1, 7) = txtBExt3.Text
		PDM1.doc(buttontodo, 1, 9) = txtBView.Text
		PDM1.doc(buttontodo, 1, 11) = txtBCopy.Text
		PDM1.doc(buttontodo, 1, 14) = Trim(Str(chkB9.CheckState))
		PDM1.doc(buttontodo, 1, 15) = Trim(Str(chkB10.CheckState))
		PDM1.doc(buttontodo, 1, 20) = Trim(Str(chkIOB.CheckState))
	End Sub
	''' <summary>
	''' Swaps every field, on both sides, of the two rows whose name field matches the list entries
	''' at abut and bbut. The list itself is not reordered here.
	''' </summary>
	Public Sub swapbuttons(ByRef abut As Integer, ByRef bbut As Integer)
		Dim a As Short
        Dim f As Short
        Dim k As Short
        Dim abutarray(2, 20) As String
		On Error Resume Next
		
		For a = 0 To 20
            ' If several rows carry the same name, the last match wins. If an entry has no match,
            ' its index stays 0.
            If lstButtons.Items(abut).ToString = PDM1.doc(a, 0, 1) Then f = a
            If lstButtons.Items(bbut).ToString = PDM1.doc(a, 0, 1) Then k = a
		Next a
		
		For a = 0 To 20
			abutarray(0, a) = PDM1.doc(f, 0, a)
			abutarray(1, a) = PDM1.doc(f, 1, a)
			PDM1.doc(f, 0, a) = PDM1.doc(k, 0, a)
			PDM1.doc(f, 1, a) = PDM1.doc(k, 1, a)
			PDM1.doc(k, 0, a) = abutarray(0, a)
			PDM1.doc(k, 1, a) = abutarray(1, a)
		Next a
	End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture2Path.Click
        On Error Resume Next
        If Trim(PDM1.LastImportPath) = "" Then PDM1.LastImportPath = PDM1.LocalDataPath
        diaImportOpen.Title = "Select image file for 1st custom reference button in Main PDM Window"
        diaImportOpen.InitialDirectory = PDM1.LastImportPath
        diaImportOpen.Filter = "JPG files (*.jpg)|*.jpg|GIF files (*.gif)|*.gif|Icon files (*.ico)|*.ico"
        diaImportOpen.FileName = ""
        Dim answer As System.Windows.Forms.DialogResult = diaImportOpen.ShowDialog
        If answer = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim q As String = diaImportOpen.FileName
        If q = "" Then Exit Sub
        PDM1.LastImportPath = PDM1.getpathfromfile(q)
        Dim testbuf As String
        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath", PDM1.LastImportPath)
        testbuf = PDM1.getfilefrompath(q)
        ' Images are stored in CONFIG under their own file name, so two buttons that pick files
        ' with the same name share one copy.
        If File.Exists(PDM1.DBPath & "CONFIG\" & testbuf) Then
            Dim tr As MsgBoxResult = MsgBox("This image name is already being used for 1st custom reference button.  Overwrite?", MsgBoxStyle.YesNo)
            If tr = MsgBoxResult.No Then Exit Sub
        End If
        If Picture2.Image IsNot Nothing Then
            Dim oldimg As Image = Picture2.Image
            Picture2.Image = Nothing
            oldimg.Dispose()
        End If
        Call PDM1.CpyFileOverwrite(q, PDM1.DBPath & "CONFIG\" & testbuf, True)
        txtPDMImg.Text = PDM1.DBPath & "CONFIG\" & testbuf
        ' Image.FromFile keeps the file open while the picture is shown, so the copy in CONFIG
        ' stays locked.
        ' Mono's image loader reads only "/" between folders, so the path is handed over with "/".
        If txtPDMImg.Text <> "" Then Picture2.Image = Image.FromFile(Replace(txtPDMImg.Text, "\", "/"))
        cmdOrgApply.Enabled = True
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ' A Tag of "<" on CmdAdd means a new type is being added, so this button cancels the add
        ' instead of deleting.
        If CmdAdd.Tag.ToString = "<" Then
            clearall()
            refreshdocs()
            ToolTip1.SetToolTip(Command6, "Delete Document Type")
        Else
            Dim delrow As MsgBoxResult = MsgBox("Confirm deletion of '" & PDM1.doc(butindex, 0, 1) & "' Document Type?", MsgBoxStyle.YesNo)
            If delrow = MsgBoxResult.No Then lstButtons.Focus() : Exit Sub
            Dim i As Short
            For i = 0 To 20
                ' The row is found by matching the selected list text against the name field, not
                ' by position. Blanking that field comes before resortdocs and savedocfile, which
                ' run only when a row matched.
                If lstButtons.Items(lstButtons.SelectedIndex).ToString = PDM1.doc(i, 0, 1) Then
                    PDM1.doc(i, 0, 1) = ""
                    Call resortdocs()
                    savedocfile()
                    clearall()
                    refreshdocs()
                    Exit For
                End If
            Next i
        End If
    End Sub
	
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Dim tstbuf As String
        Dim testbuf As String
        On Error Resume Next
        If Trim(PDM1.LastImportPath) = "" Then PDM1.LastImportPath = PDM1.LocalDataPath
        diaImportOpen.Title = "Select image file for PDM Login Window"
        diaImportOpen.InitialDirectory = PDM1.LastImportPath
        diaImportOpen.Filter = "JPG files (*.jpg)|*.jpg|GIF files (*.gif)|*.gif|Icon files (*.ico)|*.ico"
        diaImportOpen.FileName = ""
        Dim answer As System.Windows.Forms.DialogResult = diaImportOpen.ShowDialog
        If answer = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        tstbuf = diaImportOpen.FileName
        If tstbuf = "" Then Exit Sub
        PDM1.LastImportPath = PDM1.getpathfromfile(tstbuf)
        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath", PDM1.LastImportPath)
        testbuf = PDM1.getfilefrompath(tstbuf)
        ' Unlike the reference-button image, an existing file with the same name is reused without
        ' asking, and the new file is not copied.
        If Not File.Exists(PDM1.DBPath & "CONFIG\" & testbuf) Then
            Call PDM1.CpyFileOverwrite(tstbuf, PDM1.DBPath & "CONFIG\" & testbuf, True)
        End If
        txtLoginImg.Text = PDM1.DBPath & "CONFIG\" & testbuf
        If txtLoginImg.Text <> "" Then Picture1.Image = Image.FromFile(Replace(txtLoginImg.Text, "\", "/"))
        cmdOrgApply.Enabled = True
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        frmDirBrowse.ShowDialog()
        If PDM1.DirBrowsePath = "" Then Exit Sub
        Dim tstbuf As String = PDM1.DirBrowsePath
        Dim tbuf As Short
        If Len(tstbuf) < 1 Then Exit Sub
        ' tbuf is never assigned, so it is 0 and Right returns the whole path.
        tstbuf = VB.Right(tstbuf, Len(tstbuf) - tbuf)
        txtEngGuide.Text = tstbuf
        cmdOrgApply.Enabled = True
    End Sub
    ''' <summary>
    ''' Checking the box sets it back to Unchecked, which raises this event again and runs the Else
    ''' branch. The box therefore acts as a push button, and the import runs during that second
    ''' call.
    ''' </summary>
    Private Sub cmdNewVer_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewVer.CheckStateChanged
        On Error Resume Next
        If cmdNewVer.CheckState = System.Windows.Forms.CheckState.Checked Then
            cmdNewVer.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' These buttons are disabled before the dialog opens and stay disabled even if it is
            ' cancelled.
            cmdOldVersion.Enabled = False
            cmdMove.Enabled = False
            cmdUpdtList.Enabled = False
            cmdDelCur.Enabled = False
            cmdDelOld.Enabled = False
            If Trim(PDM1.LastImportPath) = "" Then PDM1.LastImportPath = PDM1.LocalDataPath
            diaImportOpen.Title = "Select file for distribution"
            diaImportOpen.InitialDirectory = PDM1.LastImportPath
            diaImportOpen.Filter = "All files (*.*)|*.*"
            diaImportOpen.FileName = ""
            Dim answer As System.Windows.Forms.DialogResult = diaImportOpen.ShowDialog
            If answer = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            Dim q As String = diaImportOpen.FileName
            If q = "" Then Exit Sub
            If Not File.Exists(q) Then Exit Sub
            PDM1.LastImportPath = PDM1.getpathfromfile(q)
            ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath", PDM1.LastImportPath)
            ' Exit stays disabled only while the files are copied, and DoEvents repaints the wait
            ' cursor first.
            cmdExit.Enabled = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            ' UpdateVersions compares names in upper case.
            q = UCase(PDM1.getfilefrompath(q))
            UpdateVersions(PDM1.DBPath, q)
            loadversions()
            cmdExit.Enabled = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Moves a new program file into CONFIG\NVCURRENT and the file it replaces into
    ''' CONFIG\NVHISTORY, so only one older copy of each name is kept. tnet must end in a path
    ''' separator, and diaImportOpen.FileName must still hold the chosen source path, because the
    ''' copies read it directly rather than from the parameters.
    ''' </summary>
    Public Sub UpdateVersions(ByVal tnet As String, ByVal finame As String)
        On Error Resume Next
        Dim tfile As String = "Microsoft.VisualBasic.PowerPacks.Vs.dll"
        Dim fltodel As String
        Dim eval As String
        Dim flver As Integer
        Dim flpath As String
        Dim tfile2 As String
        With diaImportOpen
            flpath = PDM1.getpathfromfile(.FileName)
            tfile2 = UCase(VB.Left(finame, Len(PROGRAMROOTNAME)))
            If Len(finame) > Len(PROGRAMROOTNAME) + 2 Then
                ' The version is the three characters after the prefix as long as the program's
                ' name, so "RENNENIA812.EXE" gives 812, while "RENNENIA.EXE" gives Val(".EX") = 0.
                flver = Val(Mid(finame, Len(PROGRAMROOTNAME) + 1, 3))
            Else
                flver = 0
            End If
            If UCase(finame) = UCase("pdmlynx.exe") Then
                ' The order matters: clear the history copy, copy current to history, clear
                ' current, then copy the new file in. If there is no current copy, the FileCopy
                ' fails and On Error Resume Next skips it, so the new file is still installed.
                If File.Exists(tnet & "CONFIG\NVHISTORY\pdmlynx.exe") Then
                    Call PDM1.DeleteFile(tnet & "CONFIG\NVHISTORY\pdmlynx.exe", False)
                End If
                System.Windows.Forms.Application.DoEvents()
                FileCopy(tnet & "CONFIG\NVCURRENT\pdmlynx.exe", tnet & "CONFIG\NVHISTORY\pdmlynx.exe")
                System.Windows.Forms.Application.DoEvents()
                If File.Exists(tnet & "CONFIG\NVCURRENT\pdmlynx.exe") Then
                    Call PDM1.DeleteFile(tnet & "CONFIG\NVCURRENT\pdmlynx.exe", False)
                End If
                System.Windows.Forms.Application.DoEvents()
                Call PDM1.CpyFileOverwrite(diaImportOpen.FileName, tnet & "CONFIG\NVCURRENT\pdmlynx.exe", True)
            Else
                If UCase(finame) = UCase("pdmstart.exe") Then
                    If File.Exists(tnet & "CONFIG\NVHISTORY\pdmstart.exe") Then
                        Call PDM1.DeleteFile(tnet & "CONFIG\NVHISTORY\pdmstart.exe", False)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    FileCopy(tnet & "CONFIG\NVCURRENT\pdmstart.exe", tnet & "CONFIG\NVHISTORY\pdmstart.exe")
                    System.Windows.Forms.Application.DoEvents()
                    If File.Exists(tnet & "CONFIG\NVCURRENT\pdmstart.exe") Then
                        Call PDM1.DeleteFile(tnet & "CONFIG\NVCURRENT\pdmstart.exe", False)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    Call PDM1.CpyFileOverwrite(diaImportOpen.FileName, tnet & "CONFIG\NVCURRENT\pdmstart.exe", True)
                Else
                    ' A name already in NVCURRENT is only replaced when it is the PowerPacks DLL;
                    ' any other duplicate just gets a message.
                    If Not File.Exists(tnet & "CONFIG\NVCURRENT\" & finame) Then
                        ' RENNENIA files numbered 799 or lower do not take this path, and every other
                        ' prefix always does.
                        If tfile2 <> "RENNENIA" Or flver > 799 Then
                            ' The pattern matches every current file with the same prefix,
                            ' including a matching .HST file, so all of them move to history
                            ' before the new file is copied in.
                            For Each fltodel In My.Computer.FileSystem.GetFiles(tnet & "CONFIG\NVCURRENT\", FileIO.SearchOption.SearchTopLevelOnly, tfile2 & "*.*")
                                eval = PDM1.getfilefrompath(fltodel)
                                If Len(eval) > Len(PROGRAMROOTNAME) + 2 Then
                                    ' flver is reused here for each existing file, so RENNENIA files
                                    ' numbered 799 or lower stay in NVCURRENT.
                                    flver = Val(Mid(eval, Len(PROGRAMROOTNAME) + 1, 3))
                                Else
                                    flver = 0
                                End If
                                If tfile2 <> "RENNENIA" Or flver > 799 Then
                                    If File.Exists(tnet & "CONFIG\NVHISTORY\" & eval) Then
                                        Call PDM1.DeleteFile(tnet & "CONFIG\NVHISTORY\" & eval, False)
                                    End If
                                    System.Windows.Forms.Application.DoEvents()
                                    Err.Clear()
                                    FileCopy(fltodel, tnet & "CONFIG\NVHISTORY\" & eval)
                                    If Err.Number <> 0 Then Continue For
                                    System.Windows.Forms.Application.DoEvents()
                                    Call PDM1.DeleteFile(fltodel, False)
                                End If
                            Next
                            Call PDM1.CpyFileOverwrite(.FileName, tnet & "CONFIG\NVCURRENT\" & finame, True)
                            ' The .HST file is taken from the folder the import came from, not
                            ' from NVCURRENT.
                            ' It is kept in lower case, the name the version page looks for (file
                            ' names are case-sensitive on Mono).
                            If File.Exists(flpath & VB.Left(finame, Len(PROGRAMROOTNAME)) & ".HST") Then
                                Call PDM1.CpyFileOverwrite(flpath & tfile2 & ".HST", tnet & "CONFIG\NVCURRENT\" & LCase(tfile2) & ".hst", False)
                            End If
                        Else
                            ' Only .EXE files with a nonzero version are rejected. Other RENNENIA
                            ' files at 799 or lower are neither copied nor rejected.
                            If InStr(finame, ".EXE") > 0 And flver > 0 Then
                                MsgBox("ERROR:  The imported RENNENIA update is for the " & Me.ProductName & " VB6 version and must be installed from within that program.")
                                loadversions()
                                cmdExit.Enabled = True
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                ' Leaving here also skips the help-file copy below.
                                Exit Sub
                            End If
                        End If
                    Else
                        If UCase(finame) = UCase(tfile) Then
                            If File.Exists(tnet & "CONFIG\NVHISTORY\" & tfile) Then
                                Call PDM1.DeleteFile(tnet & "CONFIG\NVHISTORY\" & tfile, False)
                            End If
                            System.Windows.Forms.Application.DoEvents()
                            FileCopy(tnet & "CONFIG\NVCURRENT\" & tfile, tnet & "CONFIG\NVHISTORY\" & tfile)
                            System.Windows.Forms.Application.DoEvents()
                            If File.Exists(tnet & "CONFIG\NVCURRENT\" & tfile) Then
                                Call PDM1.DeleteFile(tnet & "CONFIG\NVCURRENT\" & tfile, False)
                            End If
                            System.Windows.Forms.Application.DoEvents()
                            Call PDM1.CpyFileOverwrite(diaImportOpen.FileName, tnet & "CONFIG\NVCURRENT\" & tfile, True)
                        Else
                            MsgBox("File '" & finame & "' already exists in current program list.")
                        End If
                    End If
                End If
            End If
            ' Every file in the import folder's help subfolder is copied into the local help
            ' folder, replacing files with the same name. This runs for every import path except
            ' the rejected one above.
            flpath = flpath & "help\"
            If Directory.Exists(flpath) Then
                For Each hlpfltocpy As String In My.Computer.FileSystem.GetFiles(flpath, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                    FileCopy(hlpfltocpy, PDM1.LocalDataPath & "help\" & PDM1.getfilefrompath(hlpfltocpy))
                Next
            End If
        End With
    End Sub
	''' <summary>
	''' Moves the selected entry up one place. With the selection at 8, entry 7 is removed and put
	''' back at 8. With nothing selected, the index is -2 and the error is skipped.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Command14.Enabled = True
        Dim locstr As Integer = lstSrcCode.SelectedIndex - 1
        Dim tstr As String = lstSrcCode.Items(locstr).ToString
        lstSrcCode.Items.RemoveAt(locstr)
        lstSrcCode.Items.Insert(locstr + 1, tstr)
        cmdStatApply.Enabled = True
        ' This reads SelectedIndex after the move, and turns the button off once it is below 7.
        If lstSrcCode.SelectedIndex < 7 Then Command9.Enabled = False
	End Sub
	Private Sub frmConfig_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		On Error Resume Next
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Private Sub frmConfig_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		Me.Height = 452
		Me.Width = 523
        PDM1.initializeform(Me)
		Me.Visible = False
        System.Windows.Forms.Application.DoEvents()
        ' OLE colours are stored as BGR, so &HC0C0FF is a light red and &HFFC0C0 is a light blue.
        doccolors(0) = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
		doccolors(1) = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
        doccolors(2) = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		cmbDocType.BackColor = doccolors(0)
		Timer2.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
    Public Sub loadversions()
        On Error Resume Next
        Call PDM1.Loaddirexeclist(PDM1.DBPath & "CONFIG\NVCURRENT\", lstCurVer)
        Call PDM1.Loaddirexeclist(PDM1.DBPath & "CONFIG\NVHISTORY\", lstOldVer)
        ' The update button stays disabled until something changes after the lists are reloaded.
        cmdUpdtList.Enabled = False
    End Sub
    Public Sub loadorgfile()
        On Error Resume Next
        Call PDM1.LoadfiletoList(PDM1.DBPath & "CONFIG\ORG.CFG", lstFile)
        txtOrg.Text = PDM1.LoadStrParam("Organization=", lstFile)
        txtAdmin.Text = PDM1.LoadStrParam("Administrator=", lstFile)
        txtLoginImg.Text = PDM1.LoadStrParam("Login Image=", lstFile)
        txtPDMImg.Text = PDM1.LoadStrParam("PDM Image=", lstFile)
        txtPDMImg2.Text = PDM1.LoadStrParam("PDM Image2=", lstFile)
        txtEngGuide.Text = PDM1.LoadStrParam("Eng Guide=", lstFile)
        txtEngGuide2.Text = PDM1.LoadStrParam("Eng Guide2=", lstFile)
        txtRef1.Text = PDM1.LoadStrParam("Ref Title1=", lstFile)
        txtRef2.Text = PDM1.LoadStrParam("Ref Title2=", lstFile)
        ' The account and password are read with LoadStrPassParam, unlike the other keys.
        txtDomain.Text = PDM1.LoadStrPassParam("AdmAct=", lstFile)
        txtDomPass.Text = PDM1.LoadStrPassParam("AdmPass=", lstFile)
        txtDBName.Text = PDM1.LoadStrParam("DB Name=", lstFile)
        ' Domain access is on only when both the account and the password are non-empty.
        ' SetDomAccess runs after this, so it sees the final check state.
        If txtDomain.Text <> "" And txtDomPass.Text <> "" Then
            chkDomain.Checked = True
        Else
            chkDomain.Checked = False
        End If
        SetDomAccess()
    End Sub
#End Region
End Class
