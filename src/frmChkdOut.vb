' Lists the current user's checked-out documents from a shared registry file and lets them check
' one back into the database. A timer tick reloads the registry into a hidden list and fills the
' grid with a document label, display part number, local path and the raw registry line in a
' fourth column. Clicking a row enables the check-in button. Its handler parses that raw line,
' copies the local file over the database target, compares modification dates, then removes the
' registry entry and deletes the local copy.
Imports System.IO
Imports Microsoft.VisualBasic.Interaction

Public Class frmChkdOut
    ''' <summary>
    ''' These fields hold the check-in in progress. The three values parsed from the selected row
    ''' feed getanytarget, which yields the database path kept in tdoc.
    ''' </summary>
    Private tdoc As String
    Private tpn As String
    Private tindex, tapp As Integer
    Private Sub frmChkdOut_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        GridCOs.Height = Me.Height - 70
        GridCOs.Width = Me.Width - 29
        ' Columns 0 and 1 get a quarter of the grid width each and column 2 gets half, so the
        ' raw-line column 3 is left unsized.
        GridCOs.Columns(0).Width = CInt(GridCOs.Width / 4)
        GridCOs.Columns(1).Width = CInt(GridCOs.Width / 4)
        GridCOs.Columns(2).Width = CInt(GridCOs.Width / 2)
    End Sub
    Private Sub frmChkdOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The button stays off until a row is clicked; enabling the timer makes its first tick
        ' fill the grid.
        cmdChkBack.Enabled = False
        TimerRefresh.Enabled = True
    End Sub
    Private Sub cmdChkBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChkBack.Click
        On Error Resume Next
        Dim Response As MsgBoxResult
        Dim localFile As String = GridCOs.SelectedRows(0).Cells.Item(2).Value.ToString
        ' Column 3 holds the whole registry line. Fields 1 to 3 are passed in the same order to
        ' getanytarget and RemoveFromCIOreg.
        tpn = GetLineArg(GridCOs.SelectedRows(0).Cells.Item(3).Value.ToString, 1)
        tindex = GetLineArg(GridCOs.SelectedRows(0).Cells.Item(3).Value.ToString, 2)
        tapp = GetLineArg(GridCOs.SelectedRows(0).Cells.Item(3).Value.ToString, 3)
        tdoc = getanytarget(tindex, tapp, tpn)
        ' The locked-database test runs first, so nothing is copied or changed when it fails.
        If FileInUse(tdoc) Then
            MsgBox("Document file in Database appears to be in use, which prohibits the check-in process." & _
                   "  Check-in aborted until destination file in database is closed.")
            Exit Sub
        End If
        ' Style 1 is OK/Cancel, so the prompt repeats while the local file stays locked, and only
        ' Cancel leaves.
        While FileInUse(localFile) = True
            Response = MsgBox("Document on local workstation still in use.  Close it now to complete check-in process.", 1)
            If Response = MsgBoxResult.Cancel Then Exit Sub
            Application.DoEvents()
        End While
        While File.Exists(localFile) = False
            ' Style 3 is Yes/No/Cancel. Yes keeps the file name and swaps the folder:
            ' "C:\old\a.doc" with a chosen "D:\new\" becomes "D:\new\a.doc". The loop then tests
            ' the new path.
            Response = MsgBox("Can't find checked-out file at '" & localFile & "'.  Respond 'YES' to locate folder containing document, 'NO' to mark this document as being returned (retaining the original document in Database), or 'CANCEL' to cancel check-in operation and do nothing.", 3)
            If Response = MsgBoxResult.Yes Then
                frmDirBrowse.ShowDialog()
                If DirBrowsePath = "" Then
                    MsgBox("Check-in cancelled.")
                    Exit Sub
                Else
                    If Not Directory.Exists(DirBrowsePath) Then
                        MsgBox("Folder does not exist.")
                    End If
                    localFile = DirBrowsePath & Mid(localFile, InStrRev(localFile, "\") + 1)
                End If
            ElseIf Response = MsgBoxResult.No Then
                ' No clears the registry entry without copying anything, so the database keeps its
                ' old document.
                RemoveFromCIOreg(tpn, tindex, tapp)
                MsgBox("Original document in Database retained without any update.  Status marked as checked-in.")
                TimerRefresh.Enabled = True
                Exit Sub
            Else
                MsgBox("Check-in cancelled.")
                Exit Sub
            End If
        End While
        CpyAllFilesOverwrite(localFile, tdoc, tindex, tapp, tpn, False)
        ' Equal modification dates on both files are taken as proof that the copy succeeded.
        If GetFileDateModified(localFile) = GetFileDateModified(tdoc) Then
            RemoveFromCIOreg(tpn, tindex, tapp)
            DeleteAllExtensions(localFile, False)
            MsgBox("Check-in of " & doc(tindex, tapp, 2) & " document for " & DisplayPN2(tpn) & " successful.")
        Else
            Response = MsgBox("Possible check-in error.  Database document last-modified date is not the " & _
                              "same as the last-modified date of the document on the local workstation: " & _
                              GetFileDateModified(tdoc) & "  and  " & GetFileDateModified(localFile) & _
                              ".  Proceed to delete local workstation document and mark the checked-out " & _
                              "registry as being returned?  Select 'NO' to try the check-in again.", 3)
            ' Yes clears the entry despite the mismatch. No or Cancel leaves both files and the
            ' entry in place, so the user can try again.
            If Response = MsgBoxResult.Yes Then
                RemoveFromCIOreg(tpn, tindex, tapp)
                DeleteAllExtensions(localFile, False)
                MsgBox("Document marked as 'checked back in'.")
            End If
        End If
        GridCOs.ClearSelection()
        TimerRefresh.Enabled = True
    End Sub
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        Dim line As String
        Dim temparray(4) As String, n As Integer
        On Error Resume Next
        ' Turning the timer off at once makes each enable act as a single refresh.
        TimerRefresh.Enabled = False
        LoadfiletoList(DBPath & "CONFIG\CIOreg.dat", frmNull.lstCIO)
        GridCOs.Rows.Clear()
        For n = 0 To frmNull.lstCIO.Items.Count - 1
            line = frmNull.lstCIO.Items(n).ToString
            ' Only lines whose fourth field equals UserName are shown; field 6 is the local path.
            If GetLineArg(line, 4) = UserName Then
                temparray(0) = doc(GetLineArg(line, 2), GetLineArg(line, 3), 2)
                temparray(1) = DisplayPN2(GetLineArg(line, 1))
                temparray(2) = GetLineArg(line, 6)
                temparray(3) = line
                GridCOs.Rows.Add(temparray)
            End If
        Next
        GridCOs.ClearSelection()
        cmdChkBack.Enabled = False
        ' A count of one is treated as having no entries, so the form tells the user and closes.
        If GridCOs.Rows.Count = 1 Then
            MsgBox("You have no checked-out documents.")
            Me.Close()
        End If
    End Sub
    Private Sub GridCOs_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridCOs.CellMouseClick
        On Error Resume Next
        ' The same one-row test keeps the button disabled when the grid is empty.
        If GridCOs.Rows.Count = 1 Then Exit Sub
        cmdChkBack.Enabled = True
    End Sub
    Private Sub GridCOs_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridCOs.CellMouseDoubleClick
        On Error Resume Next
        If GridCOs.Rows.Count = 1 Then Exit Sub
        Dim startInfo As New ProcessStartInfo
        startInfo.WindowStyle = ProcessWindowStyle.Normal
        ' Double-clicking opens the local copy from column 2 with the program associated with its
        ' file type.
        Call Process.Start(GridCOs.SelectedRows(0).Cells.Item(2).Value.ToString)
    End Sub
    Private Sub frmChkdOut_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    End Sub
End Class
