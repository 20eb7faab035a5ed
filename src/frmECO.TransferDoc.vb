Option Strict Off
Option Explicit On
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Copies the registered document (type tindex, column tappid) of begrev to endrev, as found by
    ''' CompareDocs. A NO LEVEL ECO copies it to the "+update" name that scandocNOLEVEL looks for.
    ''' The document type's copy program (column 11) does the copy when one is set; otherwise the
    ''' file, with all its extensions, or the folder is copied. The transfer is logged.
    ''' </summary>
    Private Sub TransferDoc(ByRef begrev As String, ByRef endrev As String, ByRef Description As String, ByVal tindex As Integer, ByVal tappid As Integer)
        On Error Resume Next
        Dim srcdoc As String
        Dim destdoc As String
        Dim isdir As Boolean

        srcdoc = getanytarget(tindex, tappid, begrev)
        If srcdoc = "" Then Exit Sub
        isdir = (doc(tindex, tappid, 4) = "RPNdir" Or doc(tindex, tappid, 4) = "FPNdir")
        If ECOType = 4 And doc(tindex, tappid, 19) <> "1" Then
            destdoc = getpathNOLEVEL(tindex, tappid, endrev)
            If Not isdir And destdoc <> "" Then destdoc = destdoc & GetDocFileName(endrev, tindex, tappid) & targetextension
        Else
            destdoc = makenewtarget(tindex, tappid, endrev, targetextension)
        End If
        If destdoc = "" Then Exit Sub

        If MsgBox("Copy '" & doc(tindex, tappid, 2) & "' document for '" & DisplayPN2(begrev) & "' to '" & DisplayPN2(endrev) & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If doc(tindex, tappid, 11) <> "" Then
            launchcopyapp(tindex, CShort(tappid), srcdoc, destdoc, begrev)
        ElseIf isdir Then
            ' DirCopy needs the destination folder to exist.
            IO.Directory.CreateDirectory(destdoc)
            DirCopy(srcdoc, destdoc, False)
        Else
            CpyAllFilesOverwrite(srcdoc, destdoc, tindex, tappid, begrev, True)
        End If
        Logxfer(srcdoc, endrev)
    End Sub
End Class
