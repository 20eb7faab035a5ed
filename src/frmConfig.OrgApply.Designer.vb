Friend Partial Class frmConfig
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents txtAButLbl As System.Windows.Forms.TextBox
    Public WithEvents txtDefBut As System.Windows.Forms.TextBox
    Public WithEvents chkA10 As System.Windows.Forms.CheckBox
    Public WithEvents _Label_11 As System.Windows.Forms.Label
    Public WithEvents _Label_12 As System.Windows.Forms.Label
    Public WithEvents _Label_13 As System.Windows.Forms.Label
    Public WithEvents _Label_24 As System.Windows.Forms.Label
    Public WithEvents _Label_23 As System.Windows.Forms.Label
    Public WithEvents _Label_25 As System.Windows.Forms.Label
    Public WithEvents _Label_16 As System.Windows.Forms.Label
    Public WithEvents _Label_19 As System.Windows.Forms.Label
    Public WithEvents _Label_18 As System.Windows.Forms.Label
    Public WithEvents _Label_17 As System.Windows.Forms.Label
    Public WithEvents _Label_22 As System.Windows.Forms.Label
    Public WithEvents _Label_15 As System.Windows.Forms.Label
    Public WithEvents _Label_14 As System.Windows.Forms.Label
    Public WithEvents _Label_20 As System.Windows.Forms.Label
    Public WithEvents _Label_21 As System.Windows.Forms.Label
    Public WithEvents cmdPathApply As System.Windows.Forms.Button
    Public WithEvents cmdFindDB As System.Windows.Forms.Button
    Public WithEvents txtNetDrv As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Shape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Check1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
    Public WithEvents Label As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents chkPN As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents cmdViewLog As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents optNoAssEdit As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
#End Region
End Class
