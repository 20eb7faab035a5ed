Imports System.Reflection

Public Class WhereTests
    ''' <summary>
    ''' The test database plus prefix CD, parts with words to find, a second BOM using AB_3000_A
    ''' (and AB_5000_A at quantity "4.0") and two production job files.
    ''' </summary>
    Private Shared Function NewDb() As TestDb
        Dim db As New TestDb
        db.Write("parts\rennenia.PRF", "AB" & TB & "Assemblies", "CD" & TB & "Cables")
        db.Write("parts\AB.DAT", "AB_1000_A" & TB & "Top assembly" & TB & "" & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "" & TB & "MAKE",
              "AB_2000_A" & TB & "Sub assembly" & TB & "" & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "" & TB & "MAKE",
              "AB_3000_A" & TB & "Screw" & TB & "" & TB & "EA" & TB & "N" & TB & "PROTO" & TB & "" & TB & "BUY",
              "AB_4000_A" & TB & "Steel frame" & TB & "" & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "" & TB & "MAKE",
              "AB_5000_A" & TB & "Steel screw" & TB & "" & TB & "EA" & TB & "N" & TB & "PROTO" & TB & "" & TB & "BUY")
        db.Write("parts\CD.DAT", "CD_1000_A" & TB & "Cable" & TB & "" & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "" & TB & "BUY")
        db.Write("boms\AB_4000_A.BOM", "AB_3000_A" & TB & "6" & TB & "R3", "AB_5000_A" & TB & "4.0" & TB & "R4", "CD_1000_A" & TB & "1" & TB & "R5")
        Return db
    End Function

    Private Shared Function Printed(db As TestDb) As String
        Return String.Join(vbLf, Directory.GetFiles(db.Root & "print").Select(Function(x) File.ReadAllText(x))).Replace(vbCr, "")
    End Function

    ''' <summary>Where used in all BOMs, printed and copied, then drilled into and a row deleted.</summary>
    <Fact>
    Public Sub PartInTwoBomsIsFoundInBothPrintedCopiedAndDrilledInto()
        Using db = NewDb()
            Dim r = db.Run("WhereInAllBoms", "USER=ADMIN", "PASS=secret", "RENNENIA_PRINT_DIR=" & db.Root & "print").ToString()
            Assert.Contains("opened: AB-3000 A search enabled: True", r)
            Assert.Contains("AB-2000, Rev A;RELEASED;4;Sub assembly", r)
            Assert.Contains("AB-4000, Rev A;RELEASED;6;Steel frame", r)
            Assert.Contains("| Search Complete.  'AB-3000 'found in 2 BOMs.", r)
            Dim p = Printed(db)
            Assert.Contains("Report:  Where-used in all latest rev BOMs.", p)
            Assert.Contains(", AB-2000, Rev A, RELEASED, 4, Sub assembly", p)
            Assert.Contains(", AB-4000, Rev A, RELEASED, 6, Steel frame", p)
            Assert.Contains(TB & "AB-2000, Rev A" & TB & "RELEASED" & TB & "4" & TB & "Sub assembly", r)
            Assert.Contains("drilled: AB-2000 A AB-2000-A True AB-1000, Rev A;RELEASED;2;Top assembly | Search Complete.  'AB-2000 'found in 1 BOMs.", r)
            Assert.Contains("after Delete: 0 rows, BOM file kept: True", r)
        End Using
    End Sub

    ''' <summary>Where used in the category trees (Qty of each level, printed) (jobs only under a licence that holds them), and a cancelled search.</summary>
    <Fact>
    Public Sub TreesJobsAndCancel()
        Using db = NewDb()
            Dim r = db.Run("WhereInTreesAndJobs", "USER=ADMIN", "PASS=secret", "RENNENIA_PRINT_DIR=" & db.Root & "print").ToString()
            Assert.Contains("trees: AB-1000, Rev A;;2;Top assembly /   AB-2000, Rev A;;4;Sub assembly | Search complete.", r)
            Assert.Contains("in two rows: AB-1000, Rev A;;1;Top assembly /   AB-4000, Rev A;;6;Steel frame / AB-1000, Rev A;;2;Top assembly /   AB-2000, Rev A;;4;Sub assembly", r)
            Dim p = Printed(db)
            Assert.Contains("Report: Where used in all BOMS of all Product Categories", p)
            Assert.Contains("1, AB-1000, Rev A, , 2, Top assembly" & vbLf & "2,   AB-2000, Rev A, , 4, Sub assembly", p)
            Assert.Contains("jobs shown: False", r)
            Assert.Contains("cancel:  | Search Cancelled. | Exit True", r)
        End Using
    End Sub

    ''' <summary>A status search, and a text search with "&amp;" in descriptions.</summary>
    <Fact>
    Public Sub StatusAndTextSearches()
        Using db = NewDb()
            Dim r = db.Run("WhereAttribsAndText", "USER=ADMIN", "PASS=secret").ToString()
            Assert.Contains("status: AB-3000, rev A;;;Screw / AB-5000, rev A;;;Steel screw | Search Complete.  'PROTO' found in 2 Part Numbers.", r)
            Assert.Contains("text: AB-5000-A;;;Steel screw | Search Complete.  'STEEL & SCREW' found in 1 Part Numbers. IncludeRev False", r)
        End Using
    End Sub

    ''' <summary>
    ''' Range: both ends included, over one prefix or several in prefix-file order, a parent row
    ''' per BOM followed by its component rows; an end prefix before the start, or "No", searches
    ''' nothing (not the previous range) and leaves Search ready. Quantity: equal numbers ("4" and
    ''' "4.0") match, counted per line. Range and quantity modes switch into each other.
    ''' </summary>
    <Fact>
    Public Sub RangeAndQuantityRules()
        Using db = NewDb()
            Dim r = db.Run("WhereRangeQty", "USER=ADMIN", "PASS=secret").ToString().Replace(vbCr, "")
            Assert.Contains("AB-1000, Rev A;RELEASED;;Top assembly /     AB-2000, Rev A;RELEASED;2;Sub assembly", r)
            Assert.Contains("AB-2000, Rev A;RELEASED;;Sub assembly /     AB-3000, Rev A;PROTO;4;Screw", r)
            Assert.Contains("'AB-2000 to AB-3000 'found in 3 BOMs.", r)
            Assert.Contains("range2:  | " & vbLf, r)
            Assert.Contains("AB-4000, Rev A;RELEASED;;Steel frame /     AB-3000, Rev A;PROTO;6;Screw /     AB-5000, Rev A;PROTO;4.0;Steel screw /     CD-1000, Rev A;RELEASED;1;Cable", r)
            Assert.Contains("'AB-3000 to CD-1000 'found in 2 BOMs.", r)
            Assert.Contains("qty: Qty True", r)
            Assert.Contains("AB-4000, Rev A;RELEASED;;Steel frame /     AB-5000, Rev A;PROTO;4.0;Steel screw", r)
            Assert.Contains("Search Complete.  2 instances of Qty '4' found in BOMs.", r)
            Assert.Contains("range4: Part# True  |  | True Exit", r)
            Assert.Contains("seen: 2 part numbers have been identified over this range.  PROCEED? | Part number range undeterminable.  Ending prefix comes before Starting prefix. | 4 part numbers have been identified over this range.  PROCEED? | 4 part numbers", r)
        End Using
    End Sub
End Class

Public Class WhereScenarios
    ''' <summary>Logs in and opens the search window for a part as the documents window does.</summary>
    Private Shared Function Open() As frmWhere
        StartScenarios.LogIn()
        WhereKey = "AB-3000-A"
        Forms.frmWhere.Show()
        Return Forms.frmWhere
    End Function

    Public Shared Sub WhereInAllBoms()
        Dim f = Open()
        Say("opened:", f.Text1.Text, f.txtRev.Text, "search enabled:", f.cmdSearch.Enabled)
        Using New Dialogs("OK")
            Search(f)
            Say("found:", Rows(f), "|", f.lblSearch.Text)
            f.mnuPrint.PerformClick()
            f.mnuClip.PerformClick()
            Say("clip:", Clipboard.GetText().Replace(vbCrLf, " // "))
            Dim row = f.GridWhr.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(1).Value).StartsWith("AB-2000")).Index
            Raise(f.GridWhr, "OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(1, row, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
            Dim drilled = String.Join(" ", f.Text1.Text, f.txtRev.Text, WhereKey, f.cmdSearch.Enabled)
            Search(f)
            Say("drilled:", drilled, Rows(f), "|", f.lblSearch.Text)
            f.GridWhr.Rows(0).Selected = True
            Raise(f.GridWhr, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            Say("after Delete:", f.GridWhr.Rows.Count, "rows, BOM file kept:", File.Exists(DBPath & "boms\AB_1000_A.BOM"))
        End Using
    End Sub

    Public Shared Sub WhereInTreesAndJobs()
        Dim f = Open()
        Using New Dialogs("OK")
            f.Check3.CheckState = CheckState.Checked
            Search(f)
            Say("trees:", Rows(f), "|", f.lblSearch.Text)
            f.mnuPrint.PerformClick()
            ' AB-3000 under a second BOM of the tree: each row keeps its own chain up to the top.
            WriteFileLine(DBPath & "boms\AB_1000_A.BOM", "AB_4000_A" & TB & "1" & TB & "R6", True)
            Search(f)
            Say("in two rows:", Rows(f))
            ' Jobs are a licensed feature (WORK_MGR) that the trial does not hold.
            Say("jobs shown:", f.Check4.Visible)
            ' Cancel is pressed as soon as the search of all BOMs starts.
            f.chkAllBOMs.CheckState = CheckState.Checked
            AddHandler f.lblSearch.TextChanged, Sub() If f.lblSearch.Text = "Searching BOMs..." Then f.cmdCancel.CheckState = CheckState.Checked
            Search(f)
            Say("cancel:", Rows(f), "|", f.lblSearch.Text, "|", f.cmdCancel.Text, f.Visible)
        End Using
    End Sub

    Public Shared Sub WhereAttribsAndText()
        Dim f = Open()
        Using New Dialogs()
            ClickTab(f, f.TabPage2)
            f.Check8.CheckState = CheckState.Checked
            Raise(f.Check8, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            f.cmbList.Text = "PROTO"
            Search(f)
            Say("status:", Rows(f), "|", f.lblSearch.Text)
            ClickTab(f, f.TabPage3)
            f.Check12.CheckState = CheckState.Checked
            Raise(f.Check12, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            f.Text2.Text = "steel & screw"
            Search(f)
            Say("text:", Rows(f), "|", f.lblSearch.Text, "IncludeRev", IncludeRev)
        End Using
    End Sub

    Public Shared Sub WhereRangeQty()
        Dim f = Open()
        Using d As New Dialogs("Yes", "OK", "Yes", "No")
            f.chkRange.CheckState = CheckState.Checked
            Range(f, "AB-2000", "AB-3000")
            Say("range1:", Rows(f), "|", f.lblSearch.Text)
            Range(f, "CD-1000", "AB-3000")
            Say("range2:", Rows(f), "|", f.lblSearch.Text)
            Range(f, "AB-3000", "CD-1000")
            Say("range3:", Rows(f), "|", f.lblSearch.Text)
            f.chkqty.CheckState = CheckState.Checked
            f.Text1.Text = "4"
            Raise(f.Text1, "OnKeyUp", New KeyEventArgs(Keys.D4))
            Say("qty:", f.Label1.Text, f.cmdSearch.Enabled)
            Search(f)
            Say(Rows(f), "|", f.lblSearch.Text)
            f.chkRange.CheckState = CheckState.Checked
            Range(f, "AB-3000", "CD-1000")
            Say("range4:", f.Label1.Text, f.chkRange.Checked, Rows(f), "|", f.lblSearch.Text, "|", f.cmdSearch.Enabled, f.cmdCancel.Text)
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
    End Sub

    ''' <summary>Types the first and last part numbers of a range (rev A) and searches.</summary>
    Private Shared Sub Range(f As frmWhere, first As String, last As String)
        f.Text1.Text = first : f.txtRev.Text = "A"
        Raise(f.Text1, "OnKeyUp", New KeyEventArgs(Keys.A))
        f.txtPNrange.Text = last : f.txtRevrange.Text = "A"
        Raise(f.txtPNrange, "OnKeyUp", New KeyEventArgs(Keys.A))
        Search(f)
    End Sub

    ''' <summary>A click on a tab raises both Click and MouseClick.</summary>
    Private Shared Sub ClickTab(f As frmWhere, page As TabPage)
        f.TabStrip1.SelectedTab = page
        Raise(f.TabStrip1, "OnClick", EventArgs.Empty)
        Raise(f.TabStrip1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>Presses Search (a button-look check box), if it is enabled.</summary>
    Private Shared Sub Search(f As frmWhere)
        If f.cmdSearch.Enabled Then f.cmdSearch.CheckState = CheckState.Checked
    End Sub

    ''' <summary>The grid's P/N, Status, Qty and Description cells, row by row.</summary>
    Private Shared Function Rows(f As frmWhere) As String
        Return String.Join(" / ", f.GridWhr.Rows.Cast(Of DataGridViewRow).Select(Function(x) String.Join(";", Enumerable.Range(1, 4).Select(Function(i) CStr(x.Cells(i).Value)))))
    End Function
End Class
