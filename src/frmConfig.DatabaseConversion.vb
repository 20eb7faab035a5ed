' Builds a converted copy of the part-number database and holds the configuration form's
' change-tracking handlers. cmdConvert_Click copies DBPath into a sibling folder ending in "NEW\",
' rewrites part numbers inside the parts .DAT files, then walks the BOM, ECO, ECR, document,
' supply, compliance, custom, datasheet and assignment folders, renaming files and folders whose
' names hold part numbers. ConvertPN does each name rewrite, turning dash separators into "_", and
' UpdateFilenamesinFolder applies it to every matching file under a folder. Both the convert click
' and UpdateFilenamesinFolder use the form's lstFile list as a scratch buffer for file lines and
' change the shared StdPrfxSepChar and StdRevSepChar values, ending with "_" and a SetForCompany
' call. The remaining handlers enable the matching Apply button when a field changes, and one
' copies a chosen image into the database CONFIG folder.
Option Strict Off
Option Explicit On
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Works on a copy only: every path written below is built from newpath, so the database at
	''' DBPath is only read. Nothing switches to the copy until the user presses APPLY, which the
	''' closing lines enable.
	''' </summary>
	Private Sub cmdConvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvert.Click
		On Error Resume Next
		Dim CreateNew As MsgBoxResult
		Dim newpath, oldpath As String
		
		oldpath = txtNetDrv.Text
		' The trailing backslash is dropped so that the last path segment is the folder name and
		' not an empty string.
		If Strings.Right(oldpath, 1) = "\" Then oldpath = Strings.Left(oldpath, Len(oldpath) - 1)
		' If getpathfromfile returns "D:\PDM\" and getfilefrompath returns "DB" for "D:\PDM\DB",
		' newpath becomes "D:\PDM\DBNEW\".
		newpath = getpathfromfile(oldpath) & getfilefrompath(oldpath) & "NEW\"
		' Answering No leaves the disk untouched, because no folder has been created yet.
		CreateNew = MsgBox("This action will create a duplicate but converted database named: '" & newpath & "'.  Continue?",  MsgBoxStyle.YesNo)
		If CreateNew = MsgBoxResult.No Then Exit Sub
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
		System.IO.Directory.CreateDirectory(newpath)
		System.Windows.Forms.Application.DoEvents()
		' Under On Error Resume Next a failed CreateDirectory does not stop the method, so the
		' folder's existence is tested directly before anything is copied.
		If Not System.IO.Directory.Exists(newpath) Then
			MsgBox("New Database folder: '" & newpath & "' could not be created.  Database conversion cancelled.", MsgBoxStyle.OkOnly)
			Exit Sub
		End If
		Dim inscan As Integer
		Dim s, tpn, fname As String
		
		' The copy is taken from DBPath, the database currently in use; the text box value only
		' decides where the copy goes.
		DirCopy(DBPath, newpath, False)
		System.Windows.Forms.Application.DoEvents()
		
		'*************** Part Numbers  ********************************************************
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                newpath & "parts" & "\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            fname = foundFile
            ' Each line keeps its tab-separated fields, but the first field, the part number, is
            ' run through ConvertPN; "ABC-100-A<tab>rest" becomes "ABC_100_A<tab>rest" when
            ' GetPNPrfx gives "ABC" and revcharlen is 1. lstFile is the buffer that
            ' UpdateFilenamesinFolder also uses, so it is loaded, rewritten and written back for
            ' one file at a time.
            LoadfiletoList(fname, lstFile)
            For inscan = 0 To lstFile.Items.Count - 1
                s = lstFile.Items(inscan).ToString
                tpn = GetLineArg(s, 1)
                s = GetRightOf(s, TB)
                lstFile.Items(inscan) = ConvertPN(tpn) & TB & s
            Next inscan
            ' The edited lines replace the file's contents in the copy.
            WriteFileList(fname, lstFile, False)
        Next foundFile
        
		System.Windows.Forms.Application.DoEvents()
		
		'*************** BOMS  ************************************************************
        UpdateFilenamesinFolder(newpath & "boms\", ".BOM", True)
		
		'*************** ECOs  ************************************************************
        UpdateFilenamesinFolder(newpath & "ECO\", ".ECO", False)
        ' The ECO pass above matches only "*.ECO", so approval files under ECO\APRVLS need a
        ' second pass with their own extension.
        UpdateFilenamesinFolder(newpath & "ECO\APRVLS\", ".APR", False)
		
		'*************** ECRs  ************************************************************
        UpdateFilenamesinFolder(newpath & "ECR\", ".DAT", False)
		
		'*************** Document Folders  ************************************************
		Dim ScanD As Integer
		Dim newmasterfolder, foundFile1, oldcr, newcr As String
		' Each document type has two slots, doc(ScanD, 0, ...) and doc(ScanD, 1, ...). A non-empty
		' field 1 marks the slot as used, field 3 gives its folder relative to the new database,
		' and field 4 holds the storage mode that picks which branch below renames files,
		' subfolders or both.
		For ScanD = 0 To NumberOfDocuments - 1
			If doc(ScanD, 0, 1) <> "" Then
				newmasterfolder = doc(ScanD, 0, 3)
				' In these modes files named by part number sit in the folder and its subfolders,
				' so every one of them, with any extension, is renamed in place.
				If doc(ScanD, 0, 4) = "FPNfile" Or doc(ScanD, 0, 4) = "RPNfile" Then
                    UpdateFilenamesinFolder(newpath & newmasterfolder, ".*", False)
				ElseIf doc(ScanD, 0, 4) = "FPNfile-PRFX" Or doc(ScanD, 0, 4) = "RPNfile-PRFX" Then
                    ' In the "-PRFX" modes the files sit in one level of subfolders; only the
                    ' files are renamed, and the subfolder names are kept.
                    For Each foundFile1 In My.Computer.FileSystem.GetDirectories( _
                                 newpath & newmasterfolder, _
                                 FileIO.SearchOption.SearchTopLevelOnly)
                        UpdateFilenamesinFolder(foundFile1 & "\", ".*", False)
                    Next foundFile1
                ElseIf doc(ScanD, 0, 4) = "FPNfile-ROOT" Or doc(ScanD, 0, 4) = "FPNfile-FULL" Or doc(ScanD, 0, 4) = "RPNfile-ROOT" Then
                    ' In these modes each top-level subfolder is itself named by a part number. It
                    ' is moved to its converted name by creating the new folder, copying into it
                    ' and deleting the old one, and then the files inside it are renamed as well.
                    For Each foundFile1 In My.Computer.FileSystem.GetDirectories( _
                                newpath & newmasterfolder, _
                                FileIO.SearchOption.SearchTopLevelOnly)
                        oldcr = foundFile1
                        ' Reusing newmasterfolder for the parent path does not disturb this loop,
                        ' whose folder list was fetched before the loop started, and slot 1
                        ' reloads the value from doc.
                        newmasterfolder = getpathfromfile(foundFile1)
                        newcr = newmasterfolder & ConvertPN(GetFileWithoutExtension(getfilefrompath(oldcr)))
                        ' A name with no dash converts to itself, so that folder stays where it is
                        ' and only its files are renamed.
                        If newcr <> oldcr Then
                            System.IO.Directory.CreateDirectory(newcr)
                            DirCopy(oldcr, newcr, False)
                            System.Windows.Forms.Application.DoEvents()
                            ' The old folder is removed only once the new one exists, so a failed
                            ' create keeps the original folder.
                            If System.IO.Directory.Exists(newcr) Then System.IO.Directory.Delete(oldcr, True)
                        End If
                        UpdateFilenamesinFolder(newcr & "\", ".*", False)
                    Next foundFile1
                ElseIf doc(ScanD, 0, 4) = "RPNdir" Or doc(ScanD, 0, 4) = "FPNdir" Then
                    ' The "dir" modes rename each top-level part-number folder but leave the names
                    ' of the files inside it unchanged.
                    For Each foundFile1 In My.Computer.FileSystem.GetDirectories( _
                                newpath & newmasterfolder, _
                                FileIO.SearchOption.SearchTopLevelOnly)
                        oldcr = foundFile1
                        newmasterfolder = getpathfromfile(foundFile1)
                        newcr = newmasterfolder & ConvertPN(GetFileWithoutExtension(getfilefrompath(oldcr)))
                        If newcr <> oldcr Then
                            System.IO.Directory.CreateDirectory(newcr)
                            System.Windows.Forms.Application.DoEvents()
                            If Not System.IO.Directory.Exists(newcr) Then
                                ' After this message the loop goes on with the next folder, and
                                ' this folder keeps its old name.
                                MsgBox("New Database folder: '" & newcr & "' could not be created.  Database conversion cancelled.", MsgBoxStyle.OkOnly)
                            Else
                                DirCopy(oldcr, newcr, False)
                                System.IO.Directory.Delete(oldcr, True)
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Next foundFile1
                End If
            End If
			
			' Slot 1 is handled exactly as slot 0 above, using doc(ScanD, 1, 3) and doc(ScanD, 1,
			' 4).
			If doc(ScanD, 1, 1) <> "" Then
				newmasterfolder = doc(ScanD, 1, 3)
				If doc(ScanD, 1, 4) = "FPNfile" Or doc(ScanD, 1, 4) = "RPNfile" Then
                    UpdateFilenamesinFolder(newpath & newmasterfolder, ".*", False)
				ElseIf doc(ScanD, 1, 4) = "FPNfile-PRFX" Or doc(ScanD, 1, 4) = "RPNfile-PRFX" Then
                    For Each foundFile1 In My.Computer.FileSystem.GetDirectories( _
                                newpath & newmasterfolder, _
                                FileIO.SearchOption.SearchTopLevelOnly)
                        UpdateFilenamesinFolder(foundFile1 & "\", ".*", False)
                    Next foundFile1
                ElseIf doc(ScanD, 1, 4) = "FPNfile-ROOT" Or doc(ScanD, 1, 4) = "FPNfile-FULL" Or doc(ScanD, 1, 4) = "RPNfile-ROOT" Then
                    For Each foundFile1 In My.Computer.FileSystem.GetDirectories( _
                                newpath & newmasterfolder, _
                                FileIO.SearchOption.SearchTopLevelOnly)
                        oldcr = foundFile1
                        newmasterfolder = getpathfromfile(foundFile1)
                        newcr = newmasterfolder & ConvertPN(GetFileWithoutExtension(getfilefrompath(oldcr)))
                        If newcr <> oldcr Then
                            System.IO.Directory.CreateDirectory(newcr)
                            DirCopy(oldcr, newcr, False)
                            System.Windows.Forms.Application.DoEvents()
                            If System.IO.Directory.Exists(newcr) Then System.IO.Directory.Delete(oldcr, True)
                        End If
                        UpdateFilenamesinFolder(newcr & "\", ".*", False)
                    Next foundFile1
                ElseIf doc(ScanD, 1, 4) = "RPNdir" Or doc(ScanD, 1, 4) = "FPNdir" Then
                    For Each foundFile1 In My.Computer.FileSystem.GetDirectories( _
                                newpath & newmasterfolder, _
                                FileIO.SearchOption.SearchTopLevelOnly)
                        oldcr = foundFile1
                        newmasterfolder = getpathfromfile(foundFile1)
                        newcr = newmasterfolder & ConvertPN(GetFileWithoutExtension(getfilefrompath(oldcr)))
                        If newcr <> oldcr Then
                            System.IO.Directory.CreateDirectory(newcr)
                            System.Windows.Forms.Application.DoEvents()
                            If Not System.IO.Directory.Exists(newcr) Then
                                MsgBox("New Database folder: '" & newcr & "' could not be created.  Database conversion cancelled.", MsgBoxStyle.OkOnly)
                            Else
                                DirCopy(oldcr, newcr, False)
                                System.IO.Directory.Delete(oldcr, True)
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Next foundFile1
                End If
            End If
			
		Next ScanD
		
		
        '*************** Supply  ************************************************************
        UpdateFilenamesinFolder(newpath & "parts\Supply\", ".DAT", False)


        Dim newSUPFILE, ftfn As String
        For Each foundFile1 In My.Computer.FileSystem.GetFiles( _
                newpath & "parts\Supply\Docs\", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            ftfn = GetFileWithoutExtension(getfilefrompath(foundFile1))
            ' Supply documents are named "<part number>~<rest>", and only the part before the "~"
            ' is converted. Under the same GetPNPrfx and revcharlen assumptions as above,
            ' "ABC-100-A~quote.pdf" becomes "ABC_100_A~quote.pdf". Files without a "~" are left
            ' alone.
            If InStr(ftfn, "~") > 0 Then
                tpn = ConvertPN(GetLeftOf(ftfn, "~"))
                ftfn = tpn & "~" & GetRightOf(ftfn, "~")
                newSUPFILE = getpathfromfile(foundFile1) & ftfn & GetFileExtension(foundFile1)
                ' A file whose converted name is unchanged is skipped. Otherwise the file is
                ' copied, and the old one is deleted only after the copy is found on disk.
                If newSUPFILE <> foundFile1 Then
                    FileCopy(foundFile1, newSUPFILE)
                    System.Windows.Forms.Application.DoEvents()
                    If System.IO.File.Exists(newSUPFILE) Then
                        System.IO.File.Delete(foundFile1)
                    End If
                End If
            End If
        Next foundFile1

		'*************** compliances  ************************************************************
		UpdateFilenamesinFolder(newpath & "parts\Compliances\", ".DAT", False)
		'*************** custom  ************************************************************
		UpdateFilenamesinFolder(newpath & "parts\Custom\", ".DAT", False)
		'*************** data sheets  ************************************************************
		UpdateFilenamesinFolder(newpath & "parts\Datasheets\", ".*", False)
		'*************** ASSIGNMENTS  ********************************************************
		UpdateFilenamesinFolder(newpath & "CONFIG\Assignments\", ".DAT", False)
		
		' The converted database uses "_" for both separators, so the shared settings are left
		' that way and SetForCompany is called with them.
		StdPrfxSepChar = "_"
		StdRevSepChar = "_"
		SetForCompany()
		' txtNetDrv now names the copy and cmdPathApply is enabled; the switch to the new database
		' happens only when the user clicks APPLY.
		txtNetDrv.Text = newpath
		cmdPathApply.Enabled = True
		MsgBox("Click on 'APPLY' to finish this operation.", MsgBoxStyle.OkOnly)
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
	End Sub
	
	
	''' <summary>
	''' Rewrites a dash-separated part number into the underscore form. First, if the first "-" is
	''' at position 2 to 7, the prefix from GetPNPrfx is joined with "_" to everything after that
	''' dash. Then a "-" just before the revision is replaced: revcharlen of 1, 2 or 3 gives the
	''' expected revision length, and if that does not match, lengths 1, 2 and 3 are tried in order.
	''' With revcharlen 2 and GetPNPrfx giving "AB", "AB-1234-01" becomes "AB_1234-01"; its eighth
	''' character is "-", so the result is "AB_1234_01".
	''' </summary>
	Public Function ConvertPN(ByVal tpn As String) As String
		On Error Resume Next
		Dim pnout As String
		pnout = tpn
		'put tpn in name_000_REV format
		If InStr(pnout, "-") > 1 And InStr(pnout, "-") < 8 Then pnout = GetPNPrfx(pnout) & "_" & GetRightOf(pnout, "-")
		If revcharlen = 1 And Mid(pnout, Len(pnout) - 1, 1) = "-" Then
			pnout = Strings.Left(pnout, Len(pnout) - 2) & "_" & Strings.Right(pnout, 1)
		ElseIf revcharlen = 2 And Mid(pnout, Len(pnout) - 2, 1) = "-" Then 
			pnout = Strings.Left(pnout, Len(pnout) - 3) & "_" & Strings.Right(pnout, 2)
		ElseIf revcharlen = 3 And Mid(pnout, Len(pnout) - 3, 1) = "-" Then 
			pnout = Strings.Left(pnout, Len(pnout) - 4) & "_" & Strings.Right(pnout, 3)
		ElseIf Mid(pnout, Len(pnout) - 1, 1) = "-" Then 
			pnout = Strings.Left(pnout, Len(pnout) - 2) & "_" & Strings.Right(pnout, 1)
		ElseIf Mid(pnout, Len(pnout) - 2, 1) = "-" Then 
			pnout = Strings.Left(pnout, Len(pnout) - 3) & "_" & Strings.Right(pnout, 2)
		ElseIf Mid(pnout, Len(pnout) - 3, 1) = "-" Then 
			pnout = Strings.Left(pnout, Len(pnout) - 4) & "_" & Strings.Right(pnout, 3)
		End If
		ConvertPN = pnout
	End Function
	
	
	''' <summary>
	''' Renames every file under inpath, including subfolders, whose name ends in inpattern and
	''' reads as a part number. The new name is ConvertPN of the base name, followed by the
	''' extension in upper case. The old file is deleted only after the new copy exists. With
	''' includefirstargs set, the first tab field of each line inside the renamed file is also
	''' converted, as for BOMs. The method ends with both separators at "_" and a SetForCompany
	''' call, whatever they were on entry.
	''' </summary>
	Public Sub UpdateFilenamesinFolder(ByVal inpath As String, ByVal inpattern As String, ByVal includefirstargs As Boolean)
		On Error Resume Next
		Dim inscan As Integer
		Dim oldCRFOLDERNAME, ftfn, newCRFOLDERNAME, inextn As String
		Dim tpn, line1 As String
		
		' The separators are set to "-", the form the unconverted names use, before any name is
		' tested.
		StdPrfxSepChar = "-"
		StdRevSepChar = "-"

        ' inpattern is a suffix such as ".BOM" or ".*", so the search patterns are "*.BOM" or
        ' "*.*".
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                                inpath, FileIO.SearchOption.SearchAllSubDirectories, "*" & inpattern)
            ftfn = getfilefrompath(foundFile)
            oldCRFOLDERNAME = GetFileWithoutExtension(ftfn)
            ' ConverDocToPN's result is used only for the IsPN test; the new name is built from
            ' the raw base name held in oldCRFOLDERNAME.
            ftfn = ConverDocToPN(oldCRFOLDERNAME)
            If IsPN(ftfn) Then
                inextn = UCase(GetFileExtension(foundFile))
                ' Files with the extensions .SLDASM, .SLDPRT and .SLDDRW keep their names even
                ' when those names read as part numbers.
                If inextn <> ".SLDASM" And inextn <> ".SLDPRT" And inextn <> ".SLDDRW" Then
                    ' For "...\boms\ab-100-a.bom", inextn is ".BOM", and the new path is the same
                    ' folder plus ConvertPN("ab-100-a") plus ".BOM".
                    newCRFOLDERNAME = getpathfromfile(foundFile) & ConvertPN(oldCRFOLDERNAME) & inextn
                    ' Because this test ignores case, a name that would change only by its
                    ' upper-cased extension is not copied onto itself.
                    If Not String.Equals(newCRFOLDERNAME, foundFile, StringComparison.OrdinalIgnoreCase) Then
                        FileCopy(foundFile, newCRFOLDERNAME)
                        System.Windows.Forms.Application.DoEvents()
                        If System.IO.File.Exists(newCRFOLDERNAME) Then
                            System.IO.File.Delete(foundFile)
                            If includefirstargs Then
                                ' This is the same buffer rewrite as the parts pass in
                                ' cmdConvert_Click, applied here to the renamed file.
                                LoadfiletoList(newCRFOLDERNAME, lstFile)
                                For inscan = 0 To lstFile.Items.Count - 1
                                    line1 = lstFile.Items(inscan).ToString
                                    tpn = GetLineArg(line1, 1)
                                    line1 = GetRightOf(line1, TB)
                                    lstFile.Items(inscan) = ConvertPN(tpn) & TB & line1
                                Next inscan
                                WriteFileList(newCRFOLDERNAME, lstFile, False)
                            End If
                        End If
                    End If
                End If
            End If
		Next foundFile
		' Whatever the separators were on entry, they are left at "_".
		StdPrfxSepChar = "_"
		StdRevSepChar = "_"
		SetForCompany()
		
	End Sub
	
	
	
	Private Sub txtAPath_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAPath.TextChanged
		
	End Sub
	
	''' <summary>
	''' Lets the user pick a folder with frmDirBrowse and puts it in txtEngGuide2. The choice is
	''' read from DirBrowsePath after the dialog closes, and an empty value changes nothing.
	''' </summary>
	Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
		On Error Resume Next
		frmDirBrowse.ShowDialog()
		If DirBrowsePath = "" Then Exit Sub
		Dim trimmedpath As String
		Dim leftrch As Short
		trimmedpath = DirBrowsePath
		If Len(trimmedpath) < 1 Then Exit Sub
		' leftrch is never assigned and stays 0, so Right keeps the whole path; a 12-character
		' path gives Right(path, 12).
		trimmedpath = Strings.Right(trimmedpath, Len(trimmedpath) - leftrch)
		txtEngGuide2.Text = trimmedpath
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Releasing any key in txtEngGuide2, txtRef1, txtRef2 or txtPDMImg2 enables cmdOrgApply, and
	''' navigation keys count too.
	''' </summary>
	Private Sub txtEngGuide2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtEngGuide2.KeyUp
		On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	
	Private Sub TextBox2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRef1.KeyUp
		On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	Private Sub TextBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRef1.TextChanged
		
	End Sub
	
	Private Sub txtRef2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRef2.KeyUp
		On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	

	
	Private Sub _chkPN_4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkPN_4.CheckedChanged
		
	End Sub
	
	Private Sub Frame3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Frame3.Enter
		
	End Sub
	
	Private Sub txtPDMImg2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPDMImg2.KeyUp
		On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Lets the user choose an image for the second custom reference button and copies it into the
	''' CONFIG folder of DBPath under its own file name. It then stores that path in txtPDMImg2 and
	''' shows the image in Picture3.
	''' </summary>
	Private Sub Picture3Path_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture3Path.Click
		On Error Resume Next
		Dim fname As String
		Dim newlogodb As String
		' With no remembered folder, the dialog starts in LocalDataPath.
		If Trim(LastImportPath) = "" Then LastImportPath = LocalDataPath
		diaImportOpen.Title = "Select image file for 2nd custom reference button in Main PDM Window"
		diaImportOpen.InitialDirectory = LastImportPath
		diaImportOpen.Filter = "JPG files (*.jpg)|*.jpg|GIF files (*.gif)|*.gif|Icon files (*.ico)|*.ico"
		diaImportOpen.FileName = ""
		If diaImportOpen.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If
		fname = diaImportOpen.FileName
		If fname = "" Then Exit Sub
		LastImportPath = getpathfromfile(fname)
		' The chosen folder is also written through ADVAPI32.RegSetValue under the value name
		' LastImportPath.
		ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath", LastImportPath)
		
		newlogodb = getfilefrompath(fname)
		' Only the file name is compared, so any file already in CONFIG with that name counts as a
		' clash, whatever image it holds.
		If System.IO.File.Exists(DBPath & "CONFIG\" & newlogodb) Then
			Dim sngYes As MsgBoxResult
			sngYes = MsgBox("This image name is already being used for 2nd custom reference button.  Overwrite?", MsgBoxStyle.YesNo)
			If sngYes = MsgBoxResult.No Then Exit Sub
		End If
		' The current image is detached and disposed before the copy, because while it is in use
		' it may hold the very file that is about to be overwritten.
		Dim oldimg As System.Drawing.Image = Picture3.Image
		Picture3.Image = Nothing
		If oldimg IsNot Nothing Then oldimg.Dispose()
		CpyFileOverwrite(fname, DBPath & "CONFIG\" & newlogodb, True)
		txtPDMImg2.Text = DBPath & "CONFIG\" & newlogodb
		' Image.FromFile keeps the file open for as long as the image is in use.
		' Mono's image loader reads only "/" between folders, so the path is handed over with "/".
		If txtPDMImg2.Text <> "" Then Picture3.Image = System.Drawing.Image.FromFile(Replace(txtPDMImg2.Text, "\", "/"))
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Any edit to txtECOname, txtECOrefname or chkShowLatest enables cmdECOApply.
	''' </summary>
	Private Sub txtECOname_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECOname.TextChanged
		On Error Resume Next
		cmdECOApply.Enabled = True
	End Sub
	
	Private Sub txtECOrefname_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtECOrefname.KeyUp
		On Error Resume Next
		cmdECOApply.Enabled = True
	End Sub
	
	Private Sub txtECOname_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtECOname.KeyUp
		On Error Resume Next
		cmdECOApply.Enabled = True
	End Sub
	
	''' <summary>
	''' txtECOrefname.KeyUp is also handled by txtECOrefname_KeyUp. Both only enable cmdECOApply, so
	''' the second run changes nothing.
	''' </summary>
	Private Sub txtECOrefname_KeyUp1(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtECOrefname.KeyUp
		On Error Resume Next
		cmdECOApply.Enabled = True
	End Sub
	
	Private Sub chkShowLatest_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowLatest.CheckedChanged
		On Error Resume Next
		cmdECOApply.Enabled = True
	End Sub
	
	''' <summary>
	''' A change to chkAutoAssign enables cmdStatApply.
	''' </summary>
	Private Sub chkAutoAssign_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutoAssign.CheckedChanged
		On Error Resume Next
		cmdStatApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Only when editable, stores chkAllView's state for document butindex in doc field 16 as text;
	''' Checked is 1, Str gives " 1", and Trim leaves "1". Whatever the new state, chkIOA, chkIOB
	''' and chkAllEdit are unchecked and Command4 is enabled. Because this runs on MouseUp, state
	''' changes made from code do not write to doc.
	''' </summary>
	Private Sub chkAllView_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkAllView.MouseUp
		On Error Resume Next
		If editable Then
			doc(butindex, 0, 16) = Trim(Str(chkAllView.CheckState))
			Command4.Enabled = True
			chkIOA.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkIOB.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkAllEdit.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub
	
	Private Sub chkAllEdit_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAllEdit.CheckedChanged
		
	End Sub
	
	''' <summary>
	''' Key releases in each of txtCustom0 through txtCustom11 enable cmdPN2Apply.
	''' </summary>
	Private Sub _Text_1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom0.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom1.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCustom1.TextChanged
		
	End Sub
	
	Private Sub _Text_3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom2.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom3.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom4.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom5.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_7_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom6.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_8_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom7.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_9_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom8.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_10_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom9.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_11_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom10.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
	
	Private Sub _Text_12_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCustom11.KeyUp
		On Error Resume Next
		cmdPN2Apply.Enabled = True
	End Sub
End Class
