Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents optAprvl3 As System.Windows.Forms.CheckBox
    Public WithEvents optAprvl2 As System.Windows.Forms.CheckBox
    Public WithEvents optAprvl1 As System.Windows.Forms.CheckBox
    Public WithEvents chkDone As System.Windows.Forms.RadioButton
    Public WithEvents frameAprvls As System.Windows.Forms.GroupBox
    Public WithEvents chkNoAction As System.Windows.Forms.CheckBox
    Public WithEvents Check3D4 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D2 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D1 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D3 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D5 As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Check3D14 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D15 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D10 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D9 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D8 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D7 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D6 As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents lblDisp As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Check3D13 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D12 As System.Windows.Forms.CheckBox
    Public WithEvents Check3D11 As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
#End Region
End Class
