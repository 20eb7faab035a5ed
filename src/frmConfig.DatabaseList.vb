' Handlers on the configuration form that manage which database folders this workstation lists,
' read from and write to numbered DBPath values under one key in HKEY_CURRENT_USER. Adding,
' renaming and removing entries all end in UpdateDBGrid so that gridDB, whose column 1 holds each
' database folder path, reflects the stored values. Several steps share frmNull.lstFile as a
' scratch line list: a file is loaded into it, edited in place and written back. Other handlers
' reroute the active database, apply an authorization code to the workstation list, clear the
' nvtemp folder and record two checkbox choices into doc.
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a database folder, checks admin rights if it has a password file, names
    ''' it if it has no name, then adds it to the list. On Error Resume Next means a failing
    ''' statement is skipped and execution carries on.
    ''' </summary>
    Private Sub cmdFindDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindDB.Click

        On Error Resume Next
        Dim i As Integer
        Dim tDBpath As String
        Dim answer As MsgBoxResult
        Dim authline As String
        Dim sTemp As String
        Dim bFound As Boolean
        Dim bAdmin As Boolean

        ' The path is joined directly to "CONFIG", so DirBrowsePath must end with a separator. Any
        ' answer except No, Cancel included, reopens the folder browser.
        Do

            frmDirBrowse.ShowDialog()
            If DirBrowsePath = "" Then Exit Sub

            If IO.Directory.Exists(DirBrowsePath & "CONFIG") = False Then
                'it's likely that database is not selected...ask to try again
                If Not IO.Directory.Exists(DirBrowsePath) Then
                    answer = MsgBox("Can't find folder '" & DirBrowsePath & "'.  Try again?", MsgBoxStyle.YesNoCancel)
                Else
                    answer = MsgBox("Folder '" & DirBrowsePath & "' does not appear to contain a valid " & Me.ProductName & " configuration folder.  Try again?", MsgBoxStyle.YesNoCancel)
                End If
                If answer = vbNo Then Exit Sub
            Else
                Exit Do
            End If

        Loop

        If IO.File.Exists(DirBrowsePath & "CONFIG\PCHECK2.PSW") Then
            frmInput.Label1.Text = "The chosen database has an existing password file.  Enter any administrative password to obtain access to the chosen database."
            frmInput.TextBox1.Text = ""
            frmInput.ShowDialog()
            authline = Trim(frmInput.TextBox1.Text)
            If authline = "" Then Exit Sub
            If authline = "-CANCEL" Then Exit Sub
            ' Input that contains "-CANCEL" after some text keeps only the part before it, so
            ' "abc-CANCEL" is treated as the password "abc".
            If InStr(authline, "-CANCEL") > 0 Then
                authline = GetLeftOf(authline, "-CANCEL")
            End If

            frmNull.lstFile.Items.Clear()
            LoadPassfile(DirBrowsePath & "CONFIG\PCHECK2.PSW", frmNull.lstFile)

            bFound = False
            bAdmin = False
            sTemp = ""
            ' Field 2 of each password line is compared with the entry. Exit For on the first
            ' match leaves sTemp holding that line for the rights check below.
            For i = 0 To frmNull.lstFile.Items.Count - 1
                sTemp = frmNull.lstFile.Items(i).ToString
                bFound = (authline = GetLineArg(sTemp, 2))
                If bFound Then Exit For

            Next i

            If Not bFound Then
                MsgBox("Administrative password on '" & DirBrowsePath & "' not valid.  Cancelling selection of database.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If


            ' Field 3 is read as a number and bit 16 marks administrative rights. For example "17"
            ' gives 17 And 16 = 16, which passes, while "8" gives 0, which is rejected.
            bAdmin = ((CInt(Val(GetLineArg(sTemp, 3))) And 16) = 16)
            If Not bAdmin Then
                MsgBox("This password does not carry administrative rights for the chosen database.  Cancelling selection of database.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

        End If

        ' A False result abandons the selection before any name is written or any list entry is
        ' added.
        If Not ChecktoUpdateDBfromLocal(DirBrowsePath) Then Exit Sub

        tDBpath = GetDBName(DirBrowsePath)

        If tDBpath = "" Then
            MsgBox("This database does not currently have a name.", MsgBoxStyle.OkOnly)
            authline = Trim(InputBox("Enter new database name:", Me.ProductName & " Database"))
            If authline = "" Then
                Exit Sub
            End If

            ' A file that IsFileUnicode rejects is loaded and written back through WriteFileList
            ' first, so the edit below works on a file that WriteFileList produced.
            If Not IsFileUnicode(DirBrowsePath & "CONFIG\ORG.CFG") Then
                LoadfiletoList(DirBrowsePath & "CONFIG\ORG.CFG",
                               frmNull.lstFile)
                WriteFileList(DirBrowsePath & "CONFIG\ORG.CFG",
                              frmNull.lstFile, False)
            End If

            If LoadfiletoList(DirBrowsePath & "CONFIG\ORG.CFG",
                              frmNull.lstFile) Then

                ' Only the first line containing "DB Name=" is replaced. The whole file is then
                ' rewritten.
                For i = 0 To frmNull.lstFile.Items.Count - 1
                    sTemp = frmNull.lstFile.Items(i).ToString
                    If InStr(sTemp, "DB Name=") > 0 Then
                        frmNull.lstFile.Items(i) = "DB Name=" & authline
                        WriteFileList(DirBrowsePath & "CONFIG\ORG.CFG",
                                      frmNull.lstFile, False)
                        Exit For
                    End If
                Next i

                ' When the loop runs to the end without Exit For, i equals Count. For example,
                ' three lines with no match leave i = 3, and the name is then appended as a new
                ' line. An empty file gives 0 = 0 and also appends.
                If i >= frmNull.lstFile.Items.Count Then
                    WriteFileLine(DirBrowsePath & "CONFIG\ORG.CFG",
                                  "DB Name=" & authline, True)
                End If

            End If

        End If

        AddToDBList(DirBrowsePath)

    End Sub


    Private Sub gridDB_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridDB.CellMouseUp


    End Sub

    ''' <summary>
    ''' Stores a folder path, trimmed and uppercased, in the first empty DBPath slot unless some
    ''' slot already holds it.
    ''' </summary>
    Sub AddToDBList(ByVal tdbpath As String)
        On Error Resume Next

        If tdbpath = "" Then Exit Sub

        Dim dbctr As Integer

        dbctr = 0
        Dim dbpathlast As String
        Do

            ' Str gives a leading space for positive numbers (Str(3) is " 3"), so Trim is needed
            ' to build names like "DBPath3".
            dbctr = dbctr + 1
            dbpathlast = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia",
                                              "DBPath" & Trim(Str(dbctr).ToString))
            If ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia",
                                    "DBPath" & Trim(Str(dbctr).ToString)) = UCase(Trim(tdbpath)) Then
                MsgBox("Database already listed for this workstation.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If


        Loop Until dbpathlast = ""

        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia",
                             "DBPath" & Trim(Str(dbctr).ToString),
                             UCase(Trim(tdbpath)))

        UpdateDBGrid()
    End Sub


    ''' <summary>
    ''' Renames the first selected grid row's database by rewriting its ORG.CFG. Only that row is
    ''' handled because of the Exit For after it.
    ''' </summary>
    Private Sub cmdChgName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChgName.Click

        On Error Resume Next

        Dim i As Integer
        Dim j As Integer
        Dim sTemp As String
        Dim sLine As String
        Dim tChoice As String

        For i = 0 To gridDB.Rows.Count - 1

            If gridDB.Rows(i).Selected Then

                ' Cell 1 holds the folder path, and it is joined directly to "CONFIG\", so it must
                ' end with a separator.
                tChoice = gridDB.Rows(i).Cells(1).Value.ToString

                sTemp = Trim(InputBox("Enter new database name:", Me.ProductName & " Database"))
                'write to selected config org.cfg
                If sTemp = "" Then Exit Sub

                If LoadfiletoList(tChoice & "CONFIG\ORG.CFG",
                                  frmNull.lstFile) Then

                    For j = 0 To frmNull.lstFile.Items.Count - 1
                        sLine = frmNull.lstFile.Items(j).ToString
                        If InStr(sLine, "DB Name=") > 0 Then
                            frmNull.lstFile.Items(j) = "DB Name=" & sTemp
                            WriteFileList(tChoice & "CONFIG\ORG.CFG",
                                          frmNull.lstFile, False)
                            Exit For
                        End If
                    Next j

                    ' After the loop runs to its end, j equals Count, which means no "DB Name="
                    ' line was found and one is appended instead.
                    If j >= frmNull.lstFile.Items.Count Then
                        WriteFileLine(tChoice & "CONFIG\ORG.CFG",
                                      "DB Name=" & sTemp, True)
                    End If

                End If

                UpdateDBGrid()

                Exit For

            End If

        Next i

    End Sub

    ''' <summary>
    ''' Removes the selected folder from the numbered DBPath values and closes the gap so the
    ''' numbers stay contiguous. The database files themselves are not touched.
    ''' </summary>
    Private Sub cmdRemoveDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveDB.Click

        On Error Resume Next

        Dim i As Integer
        Dim tmpPath As String
        Dim OK1 As MsgBoxResult
        Dim okDB As RegistryKey
        Dim movekey As Boolean

        OK1 = MsgBox("This action will remove this database as a startup choice.  It will not remove or modify the selected database files.  CONTINUE?", MsgBoxStyle.YesNoCancel)
        If OK1 <> MsgBoxResult.Yes Then Exit Sub
        If gridDB.SelectedRows.Count < 1 Then Exit Sub

        'Remove Registry entries 
        movekey = False
        ' The key is opened writable because DeleteValue is called on it below.
        okDB = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Belvofen\rennenia", True)

        i = 0
        Do
            i = i + 1
            tmpPath = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia",
                                           "DBPath" & Trim(Str(i).ToString))
            ' Entries are compared exactly against the grid's cell 1 text.
            If tmpPath = gridDB.SelectedRows(0).Cells(1).Value.ToString Then

                ' Each later value is copied down one slot and its old slot is deleted. For
                ' example, with 1=A, 2=B, 3=C and B removed, C is written to DBPath2 and DBPath3
                ' is deleted, leaving 1=A, 2=C.
                Do

                    i = i + 1
                    tmpPath = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia",
                                                   "DBPath" & Trim(Str(i).ToString))

                    If tmpPath <> "" Then

                        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia",
                                             "DBPath" & Trim(Str(i - 1).ToString),
                                             tmpPath)

                        okDB.DeleteValue("DBPath" & Trim(Str(i).ToString))
                        movekey = True

                    End If

                Loop Until tmpPath = ""

                ' When the match was the last entry, nothing moved and i has gone one past it.
                ' Removing C from 1=A, 2=B, 3=C reaches i = 4, so DBPath3 is deleted.
                If Not movekey Then
                    okDB.DeleteValue("DBPath" & Trim(Str(i - 1).ToString))
                End If

                Exit Do

            End If
        Loop Until tmpPath = ""

        okDB.Close()

        UpdateDBGrid()

        ' The selection is cleared below, so buttons that act on a selected row are disabled until
        ' a row is clicked again.
        cmdRemoveDB.Enabled = False
        cmdChgName.Enabled = False
        cmdMoveOrg.Enabled = False

        If gridDB.SelectedRows.Count > 0 Then
            gridDB.SelectedRows(0).Selected = False
        End If

    End Sub

    Private Sub cmdRefreshWkstns_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefreshWkstns.Click

        On Error Resume Next

        ' Clears the workstation detail fields and disables their apply and delete buttons before
        ' loadcomputers reloads the list.
        chkVerify.Checked = False

        txtLocation.Text = ""
        lblMac.Text = ""
        lblAuth.Text = ""
        cmdCompDelete.Enabled = False
        cmdCompApply.Enabled = False

        loadcomputers()

    End Sub

    Private Sub cmdMoveOrg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveOrg.Click

        On Error Resume Next

        ' The button is disabled first so the reroute cannot be started twice.
        cmdMoveOrg.Enabled = False

        txtNetDrv.Text = UCase(Trim(gridDB.SelectedRows(0).Cells(1).Value.ToString))
        ' A trailing backslash is added because the path is joined directly to "CONFIG\" and the
        ' file names below.
        If Strings.Right(txtNetDrv.Text, 1) <> "\" Then txtNetDrv.Text = txtNetDrv.Text & "\"

        If Not IO.Directory.Exists(txtNetDrv.Text & "CONFIG\") Then
            MsgBox("Folder: '" & txtNetDrv.Text & "' does not appear to contain a " & Me.ProductName & " database or is no longer accessible.  No action taken.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        'apply changes
        DeleteFile(LocalDataPath & "tmpl.dat", False)
        DeleteFile(LocalDataPath & "tprf.dat", False)

        ' The chosen folder is written to REROUTE.INI inside the current DBPath, after the two
        ' local .dat files are deleted.
        WriteFileLine(DBPath & "CONFIG\REROUTE.INI",
                      UCase(txtNetDrv.Text), False)

        ' Any REROUTE.INI in the target folder is removed, so the target carries none of its own.
        If IO.File.Exists(txtNetDrv.Text & "CONFIG\REROUTE.INI") = True Then
            DeleteFile(txtNetDrv.Text & "CONFIG\REROUTE.INI", False)
        End If

        MsgBox("Restart " & Me.ProductName & " to access new data folder.", MsgBoxStyle.OkOnly)

    End Sub

    Private Sub cmdAuth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAuth.Click

        On Error Resume Next

        Dim i As Integer
        Dim sTemp As String
        Dim answer As MsgBoxResult

        ' A code starting with "T" is treated as a Limited-Time License. The prompt appears only
        ' when trialmode is off.
        If Not trialmode And Strings.Left(txtAuth.Text, 1) = "T" Then
            answer = MsgBox("WARNING!  The authorization code entered is for a Limited-Time License and current installation has a full license.  Overwrite full license with Limited-Time License?", MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        txtAuth.Text = Trim(txtAuth.Text)

        If txtAuth.Text = "" Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        sTemp = getrootauth(txtAuth.Text)

        ' The root form of the code from getrootauth is validated before anything is stored.
        If CheckCompAuth(sTemp) Then

            SetPDMoptions(txtAuth.Text)

            ' Each workstation line keeps fields 1 to 4, separated by TB, and field 5 is replaced
            ' with GetFullAuth of fields 1 and 2. The updated list is then saved to WRKSTN2.PSW.
            For i = 0 To frmNull.lstComp.Items.Count - 1
                sTemp = frmNull.lstComp.Items(i).ToString
                VB6.SetItemString(frmNull.lstComp, i,
                                  GetLineArg(sTemp, 1) & TB &
                                  GetLineArg(sTemp, 2) & TB &
                                  GetLineArg(frmNull.lstComp.Items(i).ToString, 3) & TB &
                                  GetLineArg(sTemp, 4) & TB &
                                  GetFullAuth(GetLineArg(sTemp, 1), GetLineArg(sTemp, 2)))
            Next i

            WritePassFileList(DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp, False)

            MsgBox("Keycode accepted.", MsgBoxStyle.OkOnly)
        Else
            MsgBox("Keycode not accepted.", MsgBoxStyle.OkOnly)
        End If

        ' The workstation list is reloaded whether or not the code was accepted.
        loadcomputers()
        Cursor.Current = Cursors.Default

        MsgBox("If the set of features has been changed with new Authorization Code, then " & Me.ProductName & " must be restarted to make changes effective.", MsgBoxStyle.OkOnly)

    End Sub

    Private Sub cmdClnDBtemp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClnDBtemp.Click

        On Error Resume Next

        Dim sFileName As String
        Dim sDirName As String


        Cursor.Current = Cursors.WaitCursor

        frmProgress.Text = "Deleting temporary 'view-only' files..."
        ' The maximum is the file count plus 2, and the value starts at 1. After N deletions the
        ' value reaches N+1, which stays within N+2.
        frmProgress.Prog1.Maximum = My.Computer.FileSystem.GetFiles(DBPath & "nvtemp\", FileIO.SearchOption.SearchAllSubDirectories, "*.*").Count + 2
        frmProgress.Prog1.Value = 1
        frmProgress.Show()
        frmProgress.Height = 58
        Application.DoEvents()

        For Each sFileName In My.Computer.FileSystem.GetFiles(
                 DBPath & "nvtemp\",
                 FileIO.SearchOption.SearchAllSubDirectories, "*.*")

            IO.File.Delete(sFileName)
            frmProgress.Prog1.Value = frmProgress.Prog1.Value + 1
            Application.DoEvents()

        Next

        frmProgress.Text = "Deleting temporary 'view-only' directories..."
        frmProgress.Prog1.Maximum = My.Computer.FileSystem.GetDirectories(DBPath & "nvtemp\",
                                                                          FileIO.SearchOption.SearchAllSubDirectories,
                                                                          "*.*").Count + 2
        frmProgress.Prog1.Value = 1
        Application.DoEvents()

        ' Each directory is deleted with its contents. A subdirectory already removed along with
        ' its parent raises an error, which On Error Resume Next passes over.
        For Each sDirName In My.Computer.FileSystem.GetDirectories(DBPath & "nvtemp\",
                                                                   FileIO.SearchOption.SearchAllSubDirectories,
                                                                   "*.*")

            IO.Directory.Delete(sDirName, True)
            frmProgress.Prog1.Value = frmProgress.Prog1.Value + 1
            Application.DoEvents()

        Next

        frmProgress.Close()
        Cursor.Current = Cursors.Default

        MsgBox("Cleanup of " & Me.ProductName & " temporary files complete.", MsgBoxStyle.OkOnly)

    End Sub

    ''' <summary>
    ''' Enables the row actions for the clicked database. Moving is disabled when the path contains
    ''' "???" or matches the active DBPath. Removing is allowed only when more than one row exists.
    ''' </summary>
    Private Sub gridDB_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDB.CellContentClick

        On Error Resume Next

        If InStr(gridDB.SelectedRows(0).Cells(1).Value.ToString, "???") = 0 Then
            cmdMoveOrg.Enabled = True
        End If
        cmdChgName.Enabled = True

        If gridDB.RowCount > 1 Then
            cmdRemoveDB.Enabled = True
        End If

        If Trim(UCase(gridDB.SelectedRows(0).Cells(1).Value.ToString)) = Trim(UCase(DBPath)) Then
            cmdMoveOrg.Enabled = False
        End If


    End Sub

    Private Sub chkIOA_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkIOA.MouseUp

        On Error Resume Next

        If editable Then
            ' The check state is stored as text. Unchecked is 0, Checked 1 and Indeterminate 2,
            ' and Trim removes the leading space Str adds, so Checked is stored as "1".
            doc(butindex, 0, 20) = Trim(Str(chkIOA.CheckState))
            ' Changing this option clears four related checkboxes and enables Command4.
            chkA10.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkbyRefA.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAllView.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkVwRdOnly.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.Command4.Enabled = True
        End If

    End Sub

    Private Sub chkIOB_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkIOB.MouseUp

        On Error Resume Next
        If editable Then
            ' This mirrors chkIOA_MouseUp but writes slot 1 of doc and clears chkB10 and chkbyRefB
            ' in place of the A-side boxes.
            doc(butindex, 1, 20) = Trim(Str(chkIOB.CheckState))
            chkB10.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkbyRefB.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAllView.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkVwRdOnly.CheckState = System.Windows.Forms.CheckState.Unchecked
            Command4.Enabled = True
        End If

    End Sub

End Class
