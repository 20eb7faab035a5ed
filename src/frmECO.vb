' Declares a Windows Forms window: its menu items, list boxes, check boxes, combo boxes, buttons,
' labels, dialogs and image lists, plus private fields that hold state shared across the form. The
' constructor sets up the base Form and then calls InitializeComponent. Dispose releases the
' designer's component container before the base form disposes itself. Controls declared
' WithEvents can be bound to handlers through Handles clauses. Option Strict Off allows late
' binding and implicit narrowing conversions in this file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Object
Imports System.Math
Imports System.DirectoryServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmECO
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' MyBase.New runs first so the Form base is fully built before InitializeComponent attaches
	''' anything to it.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only for an explicit Dispose call. During finalization it is False, so
		' the container is skipped, because other managed objects may already be finalized by
		' then.
		If Disposing Then
			' components stays Nothing when no container was ever created, and this check keeps
			' that case from throwing.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' This runs in every case, after the optional container cleanup, so the base form always
		' gets to release its own resources.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' ToolTip1 lacks WithEvents, so no Handles clause can bind to its events; handlers would need
	''' AddHandler.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuCommit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuUndo As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnudash As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuECOReport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnudash3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpenECO As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents optAprvl5 As System.Windows.Forms.CheckBox
	Public WithEvents optAprvl4 As System.Windows.Forms.CheckBox
	''' <summary>
	''' Like ToolTip1, this dialog lacks WithEvents, so Handles clauses cannot bind to its events.
	''' </summary>
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public WithEvents Button1 As System.Windows.Forms.Button
	Public WithEvents lstUpdtCat As System.Windows.Forms.ListBox
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents lstDisp As System.Windows.Forms.ListBox
	Public WithEvents Check3D19 As System.Windows.Forms.CheckBox
	Public WithEvents Check3D18 As System.Windows.Forms.CheckBox
	Public WithEvents Check3D17 As System.Windows.Forms.CheckBox
	Public WithEvents Check3D16 As System.Windows.Forms.CheckBox
	Public WithEvents cmdSaveECO As System.Windows.Forms.Button
	Public WithEvents mnuToPrinter As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuToScreen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuToFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents cmdBOMDiff As System.Windows.Forms.Button
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents mnuUnimpl As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents ApprovalReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents ImageList2 As System.Windows.Forms.ImageList
	Public WithEvents lblDummy As System.Windows.Forms.Label
	Public WithEvents lblOldStatus As System.Windows.Forms.Label
	Public WithEvents lblOldStatBy As System.Windows.Forms.Label
	Public WithEvents lblOrigin As System.Windows.Forms.Label
	Public WithEvents lblSignoffNotice As System.Windows.Forms.Label
	Public WithEvents SrcParList As System.Windows.Forms.ListBox
	Public WithEvents lstBOM As System.Windows.Forms.ListBox
	Public WithEvents cmbStat As System.Windows.Forms.ComboBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents cmbDispStat As System.Windows.Forms.ComboBox
#End Region 

	''' <summary>
	''' A bare Dim at class level declares a Private field. Each field here starts at 0, False or
	''' Nothing until code assigns it.
	''' </summary>
	Dim ECOCount As Integer
	Dim PresentECO As Integer
	Dim ECOOpen As Boolean
	
	Dim RootDescription As String
	Dim LatestRev As String
	Dim FoundWhereUsed As Short
	Dim ECOApproved As Boolean
	''' <summary>
	''' VB gives the upper bound here, so checkarray has 36 elements, indexed 0 through 35.
	''' </summary>
	Dim checkarray(35) As Short
	Dim firsttimeeco As Boolean
	Dim foundbegrev As String
	Dim foundendrev As String
	Dim foundindex As Integer
	Dim foundappid As Integer
	Dim currentstate As Boolean
	Dim currentindex As Integer
	Dim CurPart As PDM1.PARTATTRIB
	''' <summary>
	''' A Color field defaults to Color.Empty, which is not a visible color, until it is assigned.
	''' </summary>
	Dim currentstatcolor As System.Drawing.Color
	Dim statusmousedown As Boolean
	Dim DoneStat As Boolean
	Dim chgmade As Boolean
	Dim docfound As Boolean
	Dim previndex As Integer
	Dim firsttimesearchdocs As Boolean
	Dim ECOSaveInProcess As Boolean
	Dim TriedtoExit As Boolean
	Dim stdbackcolor As System.Drawing.Color
	Dim readytocontinue As Boolean
	Dim tstat As String
	Dim tempstatus As String

End Class
