Imports System.Management
Imports System.IO
Partial Module PDM1
    Public Function GetLatestRevPN(ByRef troot As String) As String
        On Error Resume Next
        Dim okay As Boolean
        Dim lastrev As String
        Dim indx As Integer
        Dim relpart As String
        Dim partnum As String

        partnum = Trim(troot)
        lastrev = ""
        okay = False
        'get release prefix
        relpart = GetPNPrfx(partnum)
        'get physical file with all partnumbers present in tpldb
        frmNull.lstTPL.Items.Clear()
        Dim usasc As Integer
        Dim usletter As String
        Dim usint As Integer
        Dim revmk As String
        Dim revcheck As String
        Dim tpnroot As String
        Dim revasc As Integer
        LoadPartfileAppendAllRevs(relpart, frmNull.lstTPL, False)
        'load all revisions of partnumber into temp listbox
        Dim tpn As String
        frmNull.lstTemp.Items.Clear()
        'for now this list box will contain all numbered revs plus first letter rev
        For indx = frmNull.lstTPL.Items.Count - 1 To 0 Step -1
            tpn = frmNull.lstTPL.Items(indx).ToString
            tpnroot = GetLineArg(tpn, 1)
            If GetPNRoot(tpnroot) = partnum Then
                'set the flag (there is something to test against)
                frmNull.lstTemp.Items.Add(tpnroot)
                okay = True
            Else
                'exit once flag is set and root no longer matches
                If okay Then
                    Exit For
                End If
            End If
        Next
        'get the last appended revision of the partnumber from temp revisions list
        'if no rev is appended, default to "A"
        If frmNull.lstTemp.Items.Count > 0 Then
            ' Starts below zero so a numbered revision "0" still counts as found.
            usint = -1
            usasc = 0
            usletter = ""
            revmk = ""
            For indx = 0 To frmNull.lstTemp.Items.Count - 1
                tpn = (frmNull.lstTemp.Items(indx)).ToString
                revcheck = GetPNRev(tpn)
                ' Only the first character decides the kind, so "1A" is taken as numbered with
                ' value 1.
                If Left$(revcheck, 1) Like "[0-9]" Then
                    'this rev is numbered
                    If Val(revcheck) > usint Then
                        usint = CShort(Val(revcheck))
                        usletter = revcheck
                    End If
                Else
                    If revcheck <> "" Then
                        'this is a letter rev
                        If Len(revcheck) = 1 Then
                            ' Letters count from A = 1 to Z = 26, so "AB" scores 26*1 + 2 = 28 and
                            ' beats "Z" at 26.
                            revasc = Asc(revcheck) - ECO_NOTIFS
                        ElseIf Len(revcheck) = 2 Then
                            revasc = 26 * (Asc(Mid$(revcheck, 1, 1)) - ECO_NOTIFS) + (Asc(Mid$(revcheck, 2, 1)) - ECO_NOTIFS)
                        Else
                            ' Three-letter revisions weigh the first letter by 676, so "AAA"
                            ' scores 676 + 26 + 1 = 703.
                            revasc = 676 * (Asc(Mid$(revcheck, 1, 1)) - ECO_NOTIFS) + 26 * (Asc(Mid$(revcheck, 2, 1)) - ECO_NOTIFS) + (Asc(Mid$(revcheck, 3, 1)) - ECO_NOTIFS)
                        End If
                        If revasc > usasc Then
                            usasc = revasc
                            revmk = revcheck
                        End If
                    Else
                        'just a root with no append...use "A" {leave value of revmk as ""}
                    End If
                End If
            Next
            'assign latest rev to lastrev
            If revrel = "L" Then
                If revmk <> "" Then
                    lastrev = partnum & revsepform & revmk
                Else
                    If usletter <> "" Then
                        lastrev = partnum & revsepform & usletter
                    Else
                        lastrev = partnum
                    End If
                End If
            Else
                'revrel is numbered release
                If usletter <> "" Then
                    lastrev = partnum & revsepform & usletter
                Else
                    If revmk <> "" Then
                        lastrev = partnum & revsepform & revmk
                    Else
                        lastrev = partnum
                    End If
                End If
            End If
        Else
            'no revisions found
            GetLatestRevPN = lastrev
            Exit Function
        End If
        If lastrev = "" Then
            GetLatestRevPN = lastrev
            Exit Function
        End If
        testforeco(lastrev)
        ' When a pending change order is flagged, oldkey is returned instead of the newest
        ' revision.
        If opeco Then lastrev = oldkey
        GetLatestRevPN = lastrev
    End Function
    Public Function IsRevdPN(ByRef tpnstr As String) As Boolean
        On Error Resume Next
        Dim indx As Integer
        Dim lens As Integer
        Dim tpnrev As String
        Dim usch As String

        IsRevdPN = False

        If tpnstr = "" Then
            'empty revision
            Exit Function
        Else
            lens = Len(tpnstr)
        End If

        ' Below 4 the suffix is exactly revcharlen characters after the separator, e.g. revcharlen
        ' 2 accepts "123-AB".
        If revcharlen < 4 Then
            If Mid$(tpnstr, lens - revcharlen, 1) <> revsepform Then
                'revision separation character not found
                Exit Function
            Else
                tpnrev = Right(tpnstr, revcharlen)
            End If
        ElseIf revcharlen = 4 Then
            If Mid$(tpnstr, lens - 1, 1) = revsepform Then
                tpnrev = Right(tpnstr, 1)
            ElseIf Mid$(tpnstr, lens - 2, 1) = revsepform Then
                tpnrev = Right(tpnstr, 2)
            Else
                Exit Function
            End If
        ElseIf revcharlen = 5 Then
            If Mid$(tpnstr, lens - 2, 1) = revsepform Then
                tpnrev = Right(tpnstr, 2)
            ElseIf Mid$(tpnstr, lens - 3, 1) = revsepform Then
                tpnrev = Right(tpnstr, 3)
            Else
                Exit Function
            End If
        Else
            If Mid$(tpnstr, lens - 1, 1) = revsepform Then
                tpnrev = Right(tpnstr, 1)
            ElseIf Mid$(tpnstr, lens - 2, 1) = revsepform Then
                tpnrev = Right(tpnstr, 2)
            ElseIf Mid$(tpnstr, lens - 3, 1) = revsepform Then
                tpnrev = Right(tpnstr, 3)
            Else
                Exit Function
            End If
        End If

        For indx = 1 To Len(tpnrev)
            usch = Mid$(tpnrev, indx, 1)
            ' Revision characters may only be uppercase letters, digits or underscore.
            If Not usch Like "[A-Z0-9]" And usch <> "_" Then
                'pn fails revision verification
                Exit Function
            End If
        Next
        IsRevdPN = True
    End Function

End Module
