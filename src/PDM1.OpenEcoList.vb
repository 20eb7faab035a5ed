' Fills the open-ECO grid window, builds and reads a day-count code, looks up this computer's
' authorization, picks a part's next revision, formats part numbers for display, and writes a
' condensed BOM file. MakeECOList and addtocondbom both use the hidden frmNull.lstFile list box as
' a scratch buffer. MakeECOList loads each file into it and scans it. addtocondbom clears it,
' refills it and writes it out, so neither may run while another caller still needs its contents.
' MakeTrlDateCode writes a code whose layout GetDaysSinceInstall reads back from a registry value.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module PDM1


    ''' <summary>
    ''' Loads ECO files into frmNull.lstFile and adds one grid row per matching "-WHOOPN-" line.
    ''' With showall, every *.ECO file in DBPath &amp; ECOPath is scanned; otherwise only the files
    ''' named by frmNull.lstOpenECOs are. justuser keeps only rows whose user matches UserName.
    ''' lockout changes only the window title. If no row was added, a message box is shown instead
    ''' of the form.
    ''' </summary>
    Public Sub MakeECOList(ByRef justuser As Boolean, ByRef showall As Boolean, ByRef lockout As Boolean)
        Dim ECOName, x, datestr, RN, LN, NT, pnstr As String

        Dim EC, i As Integer
        Dim filecomp As Boolean
        ' Row buffer passed whole to Grid.Rows.Add, so its values fill the grid columns in order:
        ' 0 part/rev, 1 open date, 2 always blank, 3 description, 4 user, 5 change level. Index 6
        ' is never set.
        Dim myECO() As Object

        datestr = ""
        Debug.Print("CHECKING FOR CURRENT USER'S ECOS")
        ReDim myECO(6)
        ' Any failing step (a bad date, an index off either end of the list) is skipped and the
        ' scan carries on with the next statement.
        On Error Resume Next

        frmMyECOs.lstFile.Items.Clear()
        filecomp = False
        frmMyECOs.Grid.MultiSelect = False
        frmMyECOs.Tm.Visible = False
        ' Old rows are cleared only when the form is already showing.
        If frmMyECOs.Visible = True Then
            frmMyECOs.Grid.Rows.Clear()
        End If

        If showall = True Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & ECOPath, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.ECO")
                ECOName = UCase(foundFile)
                RN = getfilefrompath(ECOName)
                ' ECOName holds the upper-cased full path, so this compares the upper-cased file
                ' name against OPENECOFILE and skips that one file.
                If RN = OPENECOFILE Then GoTo nextfile
                'read ECO to get to latest

                LoadfiletoList(ECOName, (frmNull.lstFile))

                ' Only indices 0, 2 and 3 are cleared per file. The user (4) and level (5) keep
                ' the previous file's values until a line in this file overwrites them.
                myECO(0) = "" 'to reset the display
                myECO(2) = "" 'to reset the display
                myECO(3) = "" 'to reset the display
                ' The scan runs from the last line to the first. Tag lines near the end of the
                ' file are read first, and earlier ones then overwrite them. "-OPNDAT-" is
                ' expected on the line just before "-WHOOPN-", and an "-APLDTO-" value on the line
                ' just after its tag.
                For EC = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                    x = frmNull.lstFile.Items(EC).ToString
                    If Left(x, 8) = "-NEWDSC-" Then
                        myECO(3) = Right(x, Len(x) - 8)
                    ElseIf Left(x, 8) = "-NEWREV-" Then
                        RN = Right(x, Len(x) - 8)
                        ' A new rev ending in "_" is replaced by the latest existing revision of
                        ' its root, and the description is taken from that part.
                        If Right(RN, 1) = "_" Then
                            Dim rootPN As String
                            rootPN = GetPNRoot(RN)
                            RN = GetLatestRevPN(rootPN)
                            myECO(3) = ReturnDescription(RN)
                        ElseIf InStr(RN, "+") > 0 Then
                            pnstr = "+"
                            RN = GetLeftOf(RN, pnstr) 'split pn off from new rev
                        End If
                        myECO(0) = RN
                    ElseIf Left(x, 8) = "-WHOOPN-" Then
                        myECO(4) = Right(x, Len(x) - 8)
                        ' Keeps the user name left of the first "/", e.g. "JSMITH/ENG" becomes
                        ' "JSMITH".
                        If InStr(myECO(4).ToString, "/") <> 0 Then
                            myECO(4) = Left(myECO(4).ToString, InStr(myECO(4).ToString, "/") - 1)
                        End If
                        ' A row is added only if the line just above is "-OPNDAT-". In this branch
                        ' the scan continues after a match, so each further matching "-WHOOPN-"
                        ' line adds another row, while a non-matching user ends this file.
                        If justuser = False Or UserName = Trim(myECO(4).ToString) Then
                            x = frmNull.lstFile.Items(EC - 1).ToString
                            If Left(x, 8) = "-OPNDAT-" Then
                                datestr = Right(x, Len(x) - 8)
                                myECO(1) = CDate(ConvertDate(datestr))
                                frmMyECOs.Grid.Rows.Add(myECO)
                                filecomp = True
                            End If
                        Else
                            Exit For
                        End If
                    ElseIf Left(x, 8) = "-APLDTO-" Then
                        ' If "-APLDTO-" is the last line, the lookup fails and x keeps the tag
                        ' text itself. That matches none of the keywords below, so the type
                        ' becomes "ALL LEVEL".
                        x = frmNull.lstFile.Items(EC + 1).ToString
                        ' Maps the applied-to keyword to the Type column. Any keyword not listed
                        ' here falls to "ALL LEVEL".
                        If x = "ONELEVEL" Or x = "1LEVEL" Then
                            'show all levels changed
                            myECO(5) = "1 LEVEL"
                        ElseIf x = "TRIVIAL" Or x = "NOLEVEL" Then
                            'show no levels changed
                            myECO(5) = "NO LEVEL"
                        ElseIf x = "OBSOLETE" Then
                            'show no levels changed
                            myECO(5) = "NO LEVEL"
                        ElseIf x = "ACTIVE" Then
                            'show no levels changed
                            myECO(5) = "NO LEVEL"
                        ElseIf x = "INACTIVE" Then
                            'show no levels changed
                            myECO(5) = "NO LEVEL"
                        ElseIf x = "PNSUBSTITUTION" Then
                            'show no levels changed
                            myECO(5) = "PN SUBSTITUTION"
                        ElseIf x = "ONELEVEL+1" Or x = "2LEVEL" Then
                            'show 2 levels changed
                            myECO(5) = "2 LEVEL"
                        Else
                            'show all levels changed
                            myECO(5) = "ALL LEVEL"
                        End If
                    End If
                Next EC
nextfile:

            Next foundFile
        Else 'showall = false
            ' Each entry is reduced to its end rev, then its root, then a document part number,
            ' which gives the file name DBPath & ECOPath & RN & ECOPattern. Entries with no such
            ' file are skipped.
            For i = 0 To frmNull.lstOpenECOs.Items.Count - 1
                LN = frmNull.lstOpenECOs.Items(i).ToString
                NT = GetEndrevFromStr(LN)
                pnstr = GetPNRoot(NT)
                RN = ConverRootToDocPN(pnstr)
                If System.IO.File.Exists(DBPath & ECOPath & RN & ECOPattern) Then
                    ECOName = DBPath & ECOPath & RN & ECOPattern
                    LoadfiletoList(ECOName, (frmNull.lstFile))

                    myECO(0) = "" 'to reset the display
                    myECO(2) = "" 'to reset the display
                    myECO(3) = "" 'to reset the display
                    For EC = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                        x = frmNull.lstFile.Items(EC).ToString
                        If Left(x, 8) = "-NEWDSC-" Then
                            myECO(3) = Right(x, Len(x) - 8)
                        ElseIf Left(x, 8) = "-NEWREV-" Then
                            RN = Right(x, Len(x) - 8)
                            If Right(RN, 1) = "_" Then
                                Dim rootPN As String
                                rootPN = GetPNRoot(RN)
                                RN = GetLatestRevPN(rootPN)
                                myECO(3) = ReturnDescription(RN)
                            ElseIf InStr(RN, "+") > 0 Then
                                pnstr = "+"
                                RN = GetLeftOf(RN, pnstr) 'split pn off from new rev
                            End If
                            myECO(0) = RN
                        ElseIf Left(x, 8) = "-WHOOPN-" Then
                            myECO(4) = Right(x, Len(x) - 8)
                            If InStr(myECO(4).ToString, "/") <> 0 Then
                                myECO(4) = Left(myECO(4).ToString, InStr(myECO(4).ToString, "/") - 1)
                            End If
                            If justuser = False Or UserName = Trim(myECO(4).ToString) Then
                                x = frmNull.lstFile.Items(EC - 1).ToString
                                If Left(x, 8) = "-OPNDAT-" Then
                                    datestr = Right(x, Len(x) - 8)
                                    myECO(1) = CDate(ConvertDate(datestr))
                                    frmMyECOs.Grid.Rows.Add(myECO)
                                    filecomp = True
                                End If
                            End If
                            ' In this branch the first "-WHOOPN-" met from the end always stops
                            ' the file, whether or not a row was added.
                            Exit For    'to get out of the loop after One-level lines
                        ElseIf Left(x, 8) = "-APLDTO-" Then
                            x = frmNull.lstFile.Items(EC + 1).ToString
                            If x = "ONELEVEL" Or x = "1LEVEL" Then
                                'show all levels changed
                                myECO(5) = "1 LEVEL"
                            ElseIf x = "TRIVIAL" Or x = "NOLEVEL" Then
                                'show no levels changed
                                myECO(5) = "NO LEVEL"
                            ElseIf x = "OBSOLETE" Then
                                'show no levels changed
                                myECO(5) = "NO LEVEL"
                            ElseIf x = "ACTIVE" Then
                                'show no levels changed
                                myECO(5) = "NO LEVEL"
                            ElseIf x = "INACTIVE" Then
                                'show no levels changed
                                myECO(5) = "NO LEVEL"
                            ElseIf x = "PNSUBSTITUTION" Then
                                'show no levels changed
                                myECO(5) = "PN SUBSTITUTION"
                            ElseIf x = "ONELEVEL+1" Or x = "2LEVEL" Then
                                'show 2 levels changed
                                myECO(5) = "2 LEVEL"
                            Else
                                'show all levels changed
                                myECO(5) = "ALL LEVEL"
                            End If
                        ElseIf Left(x, 5) = "*****" Then
                            ' A line starting with "*****" also ends the scan of this file, so
                            ' lines above it are never read.
                            Exit For
                        End If
                    Next EC
                End If
            Next i
        End If
        ' Title choice, e.g. justuser True and showall False gives "Open " & CmpnyECOname & "s
        ' for: " & UserName. lockout then replaces it with a title that names no user.
        If filecomp = True Then
            If justuser = True And showall = True Then
                frmMyECOs.Text = CmpnyECOname & "s for: " & UserName
            ElseIf justuser = True Then
                frmMyECOs.Text = "Open " & CmpnyECOname & "s for: " & UserName
            ElseIf showall = True Then
                frmMyECOs.Text = "All " & CmpnyECOname & "s"
            Else
                frmMyECOs.Text = "All Open " & CmpnyECOname & "s"
            End If
            If lockout = True Then
                If showall = True Then
                    frmMyECOs.Text = CmpnyECOname & "s"
                Else
                    frmMyECOs.Text = "Open " & CmpnyECOname & "s"
                End If
            End If
            frmMyECOs.PN.HeaderText = "P/N"
            frmMyECOs.Desc.HeaderText = "Description"
            frmMyECOs.Dt.HeaderText = "Date/Time"
            frmMyECOs.Tm.HeaderText = "Time"
            frmMyECOs.Usr.HeaderText = "User"
            frmMyECOs.Ref.HeaderText = "Type"
            ' Column 4 is made visible here, while the Tm column stays hidden.
            frmMyECOs.Grid.Columns(4).Visible = True
            frmMyECOs.Show()

            ' Sorting by the Date/Time column, newest first, runs after Show.
            frmMyECOs.Grid.Sort(frmMyECOs.Dt, ComponentModel.ListSortDirection.Descending)

            frmMyECOs.WindowState = FormWindowState.Normal
            frmMyECOs.Focus()

        Else
            ' The user-specific message takes precedence over the showall wording.
            If justuser = True Then
                MsgBox("'" & UserName & "' has no open " & CmpnyECOname & "s.")
            Else
                If showall = True Then
                    MsgBox("There are no " & CmpnyECOname & "s.")
                Else
                    MsgBox("There are no open " & CmpnyECOname & "s.")
                End If
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Builds a code from the day count (year - 2000) * 365 + day of year, written in hex. For
    ''' example, in 2024 on day 100 the count is 8860, hex "229C". Assuming TrlJunkCode has at least
    ''' 20 characters, the code is its first 20 characters, then "229C", then its last 6 characters,
    ''' then "04", the hex length as two digits: 32 characters in all.
    ''' </summary>
    Public Function MakeTrlDateCode() As String
        'make code = daysinceinstall
        On Error Resume Next
        Dim x As String
        Dim MoNum As String
        Dim DayNum As String

        x = Trim(Hex(((Val(VB6.Format(Today, "yyyy")) - 2000) * 365) + Val(VB6.Format(Today, "y"))))
        MoNum = Left(TrlJunkCode, 20) + x
        ' Takes enough right-hand filler to bring the code to 30 characters before the two-digit
        ' length is added.
        DayNum = Right(TrlJunkCode, 30 - Len(MoNum))
        DayNum = DayNum + VB6.Format(Len(x), "00")
        MakeTrlDateCode = MoNum & DayNum

    End Function

    ''' <summary>
    ''' Reads the value named RegTrlCode under the fixed key in par1 and returns today's day count
    ''' minus the stored one. Both counts use the same 365-per-year formula as MakeTrlDateCode.
    ''' </summary>
    Public Function GetDaysSinceInstall() As Integer

        On Error Resume Next
        Dim reg_code_out As String
        Dim par1 As String
        Dim par2 As String
        Dim ledigit As Integer
        Dim installday As Integer
        Dim today As Integer
        par1 = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData\S-1-5-18\Components\7A94B81E00CFB48D947502FF375109E3"
        par2 = RegTrlCode
        reg_code_out = ADVAPI32.RegGetValue(par1, par2)
        ' The last 12 characters are read as the day-count digits, then filler, then a two-digit
        ' length at the end. This is the same tail MakeTrlDateCode produces, e.g. "229C" + 6
        ' filler + "04".
        reg_code_out = Right(reg_code_out, 12)
        ledigit = Right(reg_code_out, 2)
        today = ((Val(VB6.Format(Microsoft.VisualBasic.DateAndTime.Today, "yyyy")) - 2000) * 365) + Val(VB6.Format(Microsoft.VisualBasic.DateAndTime.Today, "y"))
        ' The first ledigit characters are parsed in the number base held by ADMINISTER.
        installday = Convert.ToInt32(Left(reg_code_out, ledigit), ADMINISTER)
        GetDaysSinceInstall = today - installday

    End Function

    ''' <summary>
    ''' Returns argument 5 of the first line in frmNull.lstComp whose argument 1 equals
    ''' computername, or "" if none matches.
    ''' </summary>
    Public Function GetCompAuth() As String
        On Error Resume Next
        Dim comp_num As Integer
        Dim CA, comp As String
        GetCompAuth = ""
        For comp_num = 0 To frmNull.lstComp.Items.Count - 1
            comp = frmNull.lstComp.Items(comp_num).ToString
            CA = GetLineArg(comp, 1)
            If CA = computername Then
                GetCompAuth = GetLineArg(comp, 5)
                Exit Function
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the root of key, then revsepform, then the chosen next revision. key is trimmed in
    ''' place, so the caller's variable changes too. Branches on revrel, the current revision's
    ''' form, and Yes/No prompts.
    ''' </summary>
    Public Function AssignNewRev(ByRef key As String, ByVal isobs As Boolean) As String
        On Error Resume Next
        Dim root, oldrev As String
        Dim compnum As String
        Dim ans As MsgBoxResult
        root = GetPNPrfx(key)
        key = Trim(key)
        compnum = key
        oldrev = GetPNRev(compnum)
        ' An empty revision is held as " " so it can be told apart in the tests below. The Trim
        ' before returning removes it.
        If oldrev = "" Then oldrev = " "
        ' An obsolete part gets an underscore revision set by revcharlen: 1→"_", 2→"__", 3→"___",
        ' 4 or 5→"__", 6→"___". Any other length keeps the old revision.
        If isobs = True Then
            If revcharlen = 1 Then
                oldrev = "_"
            ElseIf revcharlen = 2 Then
                oldrev = "__"
            ElseIf revcharlen = 3 Then
                oldrev = "___"
            ElseIf revcharlen = 4 Then
                oldrev = "__"
            ElseIf revcharlen = 5 Then
                oldrev = "__"
            ElseIf revcharlen = 6 Then
                oldrev = "___"
            End If
        Else
            ' revrel "L": a blank revision asks whether to start alpha; Yes gives initrelrev and
            ' No gives beginningrev.
            If revrel = "L" Then 'alphanumeric
                If oldrev = " " Then
                    ans = MsgBox("Do you want to release '" & GetPNRoot(key) & "' to an alpha revision?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
                    If ans = MsgBoxResult.Yes Then
                        oldrev = initrelrev
                    Else
                        oldrev = beginningrev
                    End If
                ElseIf Right(oldrev, 1) Like nonrelrevform Then 'not the first rev
                    If oldrev = endnonrelrev Then
                        MsgBox("Numeric Rev at '" & endnonrelrev & "'.  Using Alpha Rev '" & initrelrev _
                            & "'")
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        oldrev = initrelrev
                    Else
                        ans = MsgBox("Do you want to release '" & GetPNRoot(key) & "' to an alpha revision?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
                        If ans = MsgBoxResult.Yes Then
                            oldrev = initrelrev
                        Else
                            oldrev = GetNextNumericRev(oldrev)
                        End If
                    End If
                Else 'out of numeric revs, go alpha
                    ' Any other revision is stepped to the next alpha one, wrapping back to
                    ' initrelrev at endrelrev.
                    If oldrev = endrelrev Then
                        MsgBox("Alpha Rev at '" & endrelrev & "'.  Restarting at Rev '" & initrelrev _
                            & "'")
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        oldrev = initrelrev
                    Else
                        oldrev = GetNextAlphaRev(oldrev)
                    End If
                End If
            Else 'it's numeric
                ' Here Yes gives beginningrev and No gives initrelrev, the reverse of the alpha
                ' branch above.
                If oldrev = " " Then 'made first revision
                    ans = MsgBox("Do you want to release '" & GetPNRoot(key) & "' to a numeric revision?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
                    If ans = MsgBoxResult.Yes Then
                        oldrev = beginningrev
                    Else
                        oldrev = initrelrev
                    End If
                ElseIf Right(oldrev, 1) Like nonrelrevform Then 'not the first rev
                    If oldrev = endnonrelrev Then
                        MsgBox("Alpha Rev at '" & endnonrelrev & "'.  Using Numeric Rev '" _
                            & initrelrev & "'")
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        oldrev = initrelrev
                    Else
                        ans = MsgBox("Do you want to release '" & GetPNRoot(key) & "' to a numeric revision?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
                        If ans = MsgBoxResult.Yes Then
                            oldrev = initrelrev
                        Else
                            oldrev = GetNextAlphaRev(oldrev)
                        End If
                    End If
                Else 'out of Alpha revs, go Numeric


                    If oldrev = endrelrev Then
                        MsgBox("Numeric Rev at '" & endrelrev & "'.  Restarting at Rev '" _
                                & initrelrev & "'")
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        oldrev = initrelrev
                    Else
                        oldrev = GetNextNumericRev(oldrev)
                    End If
                End If
            End If
        End If
        ' Example: obsolete with revcharlen 2 gives the root & revsepform & "__".
        oldrev = Trim(oldrev)
        compnum = GetPNRoot(compnum) & revsepform & oldrev
        AssignNewRev = compnum
    End Function

    ''' <summary>
    ''' Trims pn and drops the revision unless IncludeRev is True.
    ''' </summary>
    Public Function DisplayPN(ByRef pn As String) As String
        On Error Resume Next
        Dim pn2 As String
        pn2 = Trim(pn)
        If IncludeRev = False Then
            DisplayPN = GetPNRoot(pn2)
        Else
            DisplayPN = pn2
        End If

    End Function
    ''' <summary>
    ''' When IncludeRev is False, a part with a revision shows as root &amp; ", rev " &amp; rev; for
    ''' example rev "B" gives "&lt;root&gt;, rev B". A part without one is returned trimmed.
    ''' </summary>
    Public Function DisplayPN2(ByRef pn As String) As String
        On Error Resume Next
        Dim pn2, rev As String
        pn2 = Trim(pn)
        If IncludeRev = False Then
            rev = GetPNRev(pn2)
            If rev = "" Then
                DisplayPN2 = pn2
            Else
                DisplayPN2 = GetPNRoot(pn2) & ", rev " & rev
            End If
        Else
            DisplayPN2 = pn2
        End If

    End Function
    ''' <summary>
    ''' Like DisplayPN2, except that with IncludeRev False the ", rev" suffix is added only when
    ''' ExportSepRev is True. Otherwise just the root is returned.
    ''' </summary>
    Public Function DisplayPN3(ByRef pn As String) As String
        On Error Resume Next
        Dim pn2, rev As String
        pn2 = Trim(pn)
        If IncludeRev = False Then
            rev = GetPNRev(pn2)
            If rev = "" Then
                DisplayPN3 = pn2
            Else
                If ExportSepRev = True Then
                    DisplayPN3 = GetPNRoot(pn2) & ", rev " & rev
                Else
                    DisplayPN3 = GetPNRoot(pn2)
                End If
            End If
        Else
            DisplayPN3 = pn2
        End If

    End Function

    ''' <summary>
    ''' Writes LocalDataPath &amp; "tempcond.BOM" from inlist. Each line is the part, the quantity
    ''' multiplied by Qty, and argument 3, separated by TB. Parts for which BOMexists is True are
    ''' left out.
    ''' </summary>
    Public Sub addtocondbom(ByRef inlist As System.Windows.Forms.ListBox, ByRef Qty As String)
        On Error Resume Next
        Dim pn, q, CSUM, fn2 As String
        Dim I As Integer
        frmNull.lstFile.Items.Clear()

        For I = 0 To inlist.Items.Count - 1
            pn = Trim(GetLineArg(inlist.Items(I).ToString, 1))
            ' Parts that already have their own BOM are skipped and not written to the file.
            If BOMexists(pn) = True Then GoTo nextone
            q = Trim(GetLineArg(inlist.Items(I).ToString, 2))

            CSUM = Trim(GetLineArg(inlist.Items(I).ToString, 3))

            ' Val turns non-numeric text into 0, and Trim removes the leading space Str puts
            ' before positive numbers. For example, Qty "3" and q "2" give "6".
            frmNull.lstFile.Items.Add(pn & TB & Trim(Str(Val(Qty) * Val(q))) & TB & CSUM)
nextone:
        Next I
        fn2 = LocalDataPath & "tempcond.BOM"
        WriteFileList(fn2, frmNull.lstFile, True)
    End Sub
End Module
