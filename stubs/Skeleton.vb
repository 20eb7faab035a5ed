' TEMPORARY skeleton so the program's build can proceed; replaced by the real stand-ins.
Namespace Global.Microsoft.VisualBasic.PowerPacks
    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum
    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public Property BorderColor As Color
        Public Property BackColor As Color
        Public Property BackStyle As BackStyle
        Public Property FillColor As Color
        Public Property FillGradientColor As Color
        Public Property Location As Point
        Public Property Size As Size
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Width As Integer
        Public Property Height As Integer
    End Class
    Public Class LineShape
        Inherits Shape
        Public Property X1 As Integer
        Public Property X2 As Integer
        Public Property Y1 As Integer
        Public Property Y2 As Integer
    End Class
    Public Class OvalShape
        Inherits Shape
    End Class
    Public Class RectangleShape
        Inherits Shape
    End Class
    Public Class ShapeCollection
        Inherits System.Collections.Generic.List(Of Shape)
    End Class
    Public Class ShapeContainer
        Inherits Control
        Public ReadOnly Property Shapes As New ShapeCollection
    End Class
End Namespace
Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
    Public Class Printer
        Public Property DeviceName As String
        Public Property Copies As Integer
        Public Property Duplex As Object
        Public Property FontName As String
        Public Property FontSize As Single
        Public Sub Print(ParamArray args() As Object)
        End Sub
        Public Sub EndDoc()
        End Sub
    End Class
    Public Module PrinterModule
        Public ReadOnly Property Printers As New System.Collections.Generic.List(Of Printer)
    End Module
End Namespace
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6
    Public Class BaseControlArray(Of T As Control)
        Inherits System.ComponentModel.Component
        Default Public ReadOnly Property Item(index As Short) As T
            Get
                Return Nothing
            End Get
        End Property
        Public Function GetIndex(c As Control) As Short
            Return 0
        End Function
        Public Sub SetIndex(c As T, i As Short)
        End Sub
        Public Event MouseUp As MouseEventHandler
        Public Event CheckStateChanged As EventHandler
        Public Event Click As EventHandler
    End Class
    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
    End Class
    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
    End Class
    Public Class PanelArray
        Inherits BaseControlArray(Of Panel)
    End Class
    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)
    End Class
    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)
        Public Sub New(c As System.ComponentModel.IContainer)
        End Sub
    End Class
    Public Class FileListBox
        Inherits ListBox
        Public Property Path As String
        Public Property Pattern As String
    End Class
    <HideModuleName()> Public Module Support
        Public Function Format(e As Object, Optional s As String = "") As String
            Return Strings.Format(e, s)
        End Function
        Public Sub SetItemString(l As ListBox, i As Integer, s As String)
            l.Items(i) = s
        End Sub
        Public Function TwipsToPixelsX(x As Double) As Double
            Return x / 15
        End Function
        Public Function TwipsToPixelsY(x As Double) As Double
            Return x / 15
        End Function
        Public Function PixelsToTwipsX(x As Double) As Double
            Return x * 15
        End Function
        Public Function PixelsToTwipsY(x As Double) As Double
            Return x * 15
        End Function
    End Module
End Namespace
