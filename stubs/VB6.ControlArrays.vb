' Stands in for the control arrays of Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility
' runtime): CheckBoxArray, LabelArray, PanelArray, RadioButtonArray, GroupBoxArray.
Imports System.ComponentModel

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Holds controls by index. SetIndex hooks the element's events; the array raises them again with
    ''' the element as sender, so one handler serves every element (GetIndex(sender) tells which).
    ''' </summary>
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly elements As New Dictionary(Of Short, T)

        Public Event MouseUp As MouseEventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(index As Short) As T
            Get
                Return elements(index)
            End Get
        End Property

        Public Function GetIndex(c As Control) As Short
            For Each kv As KeyValuePair(Of Short, T) In elements
                If kv.Value Is c Then Return kv.Key
            Next
            Return -1
        End Function

        Public Sub SetIndex(c As T, index As Short)
            Dim old As Short = GetIndex(c)
            If old <> -1 Then
                elements.Remove(old)
            Else
                Hook(c)
            End If
            elements(index) = c
        End Sub

        ''' <summary>Hooks the element's events that the array forwards.</summary>
        Protected Overridable Sub Hook(c As T)
            ' Only MouseUp is forwarded here, and CheckBoxArray adds only CheckStateChanged. The
            ' compatibility runtime's arrays also forward the elements' other events, such as
            ' Click, so a handler on any other array event never fires in this stub.
            AddHandler c.MouseUp, Sub(sender As Object, e As MouseEventArgs) RaiseEvent MouseUp(sender, e)
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, because SetIndex hooks each element as soon as it is added.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
        Public Event CheckStateChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub Hook(c As CheckBox)
            MyBase.Hook(c)
            AddHandler c.CheckStateChanged, Sub(sender As Object, e As EventArgs) RaiseEvent CheckStateChanged(sender, e)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class PanelArray
        Inherits BaseControlArray(Of Panel)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace
