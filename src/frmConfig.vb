' Declares the controls and private state of a Windows Forms form: a menu strip and four menu
' items, eight check boxes, three labels, a list box, open and save file dialogs, a text box and a
' tooltip, plus counters, flags, colors and scale factors. Option Strict Off lets late-bound calls
' and implicit narrowing conversions compile without error.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32.Registry
Imports System.Security.Cryptography
Imports System.DirectoryServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets methods with Handles clauses receive these controls' events.
	''' </summary>
	Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuTOC As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSpecial As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Friend WithEvents _cmdViewLog_7 As System.Windows.Forms.CheckBox
	Friend WithEvents _cmdViewLog_3 As System.Windows.Forms.CheckBox
	Friend WithEvents _cmdViewLog_6 As System.Windows.Forms.CheckBox
	Friend WithEvents _cmdViewLog_2 As System.Windows.Forms.CheckBox
	Friend WithEvents _cmdViewLog_4 As System.Windows.Forms.CheckBox
	Friend WithEvents _cmdViewLog_0 As System.Windows.Forms.CheckBox
	Friend WithEvents _Label_1 As System.Windows.Forms.Label
	Friend WithEvents _Label_0 As System.Windows.Forms.Label
	Friend WithEvents cmdExit As System.Windows.Forms.CheckBox
	Friend WithEvents lstPassFile As System.Windows.Forms.ListBox
	''' <summary>
	''' Declared Public, so code elsewhere in the assembly can show these dialogs directly, since
	''' the class itself is Friend.
	''' </summary>
	Public diaImportOpen As System.Windows.Forms.OpenFileDialog
	Public diaImportSave As System.Windows.Forms.SaveFileDialog
	Friend WithEvents _Label_53 As System.Windows.Forms.Label
	Friend WithEvents cmdECOSample As System.Windows.Forms.CheckBox
	Friend WithEvents txtDBName As System.Windows.Forms.TextBox
	Dim butindex As Integer
	Dim userindex As Integer
	Dim doclstindex As Integer
	Dim axlev As Integer
	Dim editorcount As Integer
	Dim tcount As Integer
	Dim cfgprfxlen As Integer
	Dim configID As Integer
	Dim configmsg As String
	Dim cfgcurframe As Integer
	Dim editable As Boolean
	Dim EditMode As Boolean
	''' <summary>
	''' Short is 16-bit, so this holds only -32768 through 32767.
	''' </summary>
	Dim temprevlen As Short
	''' <summary>
	''' Upper bound 2 gives three elements, indices 0 through 2.
	''' </summary>
	Dim doccolors(2) As System.Drawing.Color
	Dim currentdoccolor As System.Drawing.Color
	Dim CFGsclW As Double
	Dim CFGsclH As Double
	''' <summary>
	''' Holds a reference to one Button and is Nothing until assigned.
	''' </summary>
	Dim curbut As System.Windows.Forms.Button
End Class
