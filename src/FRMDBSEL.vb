' Lets the user choose one of the database folders listed as numbered DBPath values under the
' current user's registry key, and saves that choice. UpdateDBGrid fills the grid when the form
' loads and again after a folder is added from the menu. Cell clicks turn cmdGo on or off.
' cmdGo_Click copies the selected row into DBPath, DBName and the registry, saves the
' ShowDBChoices flag and closes the form. Most handlers use On Error Resume Next, so a failing
' step is skipped and the next one runs.
Option Explicit On

Imports System.IO

Public Class FRMDBSEL

Public Sub UpdateDBGrid()
Dim val(2) As String
Dim row As Integer
On Error Resume Next

 Cursor.Current = Cursors.WaitCursor
    gridDB.Rows.Clear()

   row = 0
   ' Reads DBPath1, DBPath2 and so on until it reaches the first empty value, so a gap in the
   ' numbering ends the list. Str(1) gives " 1", and Trim removes the leading space to form
   ' "DBPath1".
   Do
    row = row + 1
    val(1) = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBPath" & Trim(Str(row).ToString))
    
    ' Column 0 shows "No DB access" if the folder is missing. Otherwise it shows the name from
    ' GetDBName, or the path itself if that name is empty. Column 1 always holds the path.
    If val(1) <> "" Then
        If Not Directory.Exists(val(1)) Then
              val(0) = "No DB access"
        Else
            val(0) = GetDBName(val(1))
            If val(0) = "" Then
                val(0) = val(1)
            End If
        End If
        gridDB.Rows.Add(val)
    End If
  Loop Until val(1) = ""


    For row = 0 To gridDB.SelectedRows.Count - 1
        If gridDB.Rows(row).Selected = True Then
            gridDB.Rows(row).Selected = False
        End If
    Next
    ' Selects the row whose path matches the current DBPath, ignoring case and spaces, and enables
    ' cmdGo only if that row is reachable.
    For row = 0 To gridDB.Rows.Count - 1
        If Trim(UCase(gridDB.Rows(row).Cells(1).Value.ToString)) = Trim(UCase(DBPath)) Then
            gridDB.Rows(row).Selected = True
            If gridDB.SelectedRows(0).Cells(0).Value.ToString = "No DB access" Then
                 cmdGo.Enabled = False
            Else
                 cmdGo.Enabled = True
             End If
        End If
    Next
Cursor.Current = Cursors.Default

' With no registered folders the form closes at once.
If gridDB.Rows.Count = 0 Then
    Me.Close()
End If

End Sub
Private Sub FRMDBSEL_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
On Error Resume Next

 cmdGo.Select()
End Sub
''' <summary>
''' End stops the whole application, not only this form.
''' </summary>
Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
    On Error Resume Next
  End
    
End Sub


Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click
    On Error Resume Next

 
Dim row As Integer
Dim tempDbpath As String

    ' Acts only on the first selected row. Choosing the database already in use skips straight to
    ' saving the flag.
    For row = 0 To gridDB.Rows.Count - 1
        If gridDB.Rows(row).Selected = True Then
            If Trim(UCase(gridDB.Rows(row).Cells(1).Value.ToString)) <> Trim(UCase(DBPath)) Then
                ' The path is stored trimmed and upper-cased.
                tempDbpath = Trim(UCase(gridDB.Rows(row).Cells(1).Value.ToString))
                ' If this check fails, the handler returns without saving anything and the form
                ' stays open.
                If Not ChecktoUpdateDBfromLocal(tempDbpath) Then
                    Exit Sub
                End If
                ' Clears CurrentProdTree and writes the new path to NetworkDrive, so both registry
                ' values follow the switch.
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "CurrentProdTree", "")
                DBPath = tempDbpath
                DBName = Trim(gridDB.Rows(row).Cells(0).Value.ToString)
                RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", DBPath)
            End If
            Exit For
        End If
    Next

    
   ' The flag is saved whichever row is selected, including when no database switch happens.
   If chkDoNotShow.Checked = True Then
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices", "NO")
    Else
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices", "YES")
    End If

    
        Me.Close()

End Sub

Private Sub gridDB_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDB.CellClick
    On Error Resume Next
    
    ' The clicked row is read from e: Mono raises CellClick before it selects that row.
    If gridDB.Rows(e.RowIndex).Cells(0).Value.ToString = "No DB access" Then
        cmdGo.Enabled = False
    Else
        cmdGo.Enabled = True
        cmdGo.Select()
    End If
  
End Sub
Private Sub gridDB_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDB.CellDoubleClick
    On Error Resume Next
   
    ' Unlike CellClick, this reads the current selection rather than e.RowIndex. A reachable row
    ' behaves as if Go were pressed.
    If gridDB.SelectedRows(0).Cells(0).Value.ToString = "No DB access" Then
        cmdGo.Enabled = False
    Else
        cmdGo.Enabled = True
        cmdGo_Click(Me, e)
    End If
 
End Sub

Private Sub FRMDBSEL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    On Error Resume Next
   
    UpdateDBGrid()
    chkDoNotShow.Checked = False

End Sub

Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    ' Shows one message box for each RENNENIA*.EXE file at the top level of PDM1.LocalAppPath.
    For Each kf As String In My.Computer.FileSystem.GetFiles( _
    PDM1.LocalAppPath, FileIO.SearchOption.SearchTopLevelOnly, _
                "RENNENIA*.EXE")

       MsgBox(Trim(UCase(PDM1.getfilefrompath(kf))))

     Next

End Sub

Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
   On Error Resume Next
   
   frmDirBrowse.ShowDialog()
    If DirBrowsePath = "" Then
        Exit Sub
    End If
    If Not Directory.Exists(DirBrowsePath) Then
        Exit Sub
    End If
    ' Paths are joined with no separator, so DirBrowsePath must end in a backslash. The folder is
    ' accepted only if it has a CONFIG subfolder holding both .PSW files.
    If Not Directory.Exists(DirBrowsePath & "CONFIG") Then
        Exit Sub
    End If
    If Not File.Exists(DirBrowsePath & "CONFIG\WRKSTN2.PSW") Then
        Exit Sub
   End If
   If Not File.Exists(DirBrowsePath & "CONFIG\PCHECK2.PSW") Then
        Exit Sub
   End If
 
    AddDBpathToReg(DirBrowsePath)
    
    UpdateDBGrid()

    chkDoNotShow.Checked = False
 

End Sub


Private Sub gridDB_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridDB.CellContentClick

End Sub
End Class
