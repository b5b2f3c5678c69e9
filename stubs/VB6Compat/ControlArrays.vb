' Stand-in for the VB6 control arrays of Microsoft.VisualBasic.Compatibility (Mono has no such assembly). Not the real
' one: only what the kit's forms call: SetIndex/GetIndex, the index to the control, BeginInit/EndInit, and the events
' the forms handle (CheckBoxArray.CheckStateChanged, ButtonArray.Click), forwarded from each control in the array.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly controls As New Dictionary(Of Short, T)

        Public Sub New(ByVal Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            controls(Index) = o
            HookUpEvents(o)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            For Each kv In controls
                If kv.Value Is o Then Return kv.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return controls(Index)
            End Get
        End Property

        Protected Overridable Sub HookUpEvents(ByVal o As T)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits BaseControlArray(Of ComboBox)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
        Public Event CheckStateChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpEvents(ByVal o As CheckBox)
            AddHandler o.CheckStateChanged, Sub(s, e) RaiseEvent CheckStateChanged(s, e)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Event Click As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpEvents(ByVal o As Button)
            AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub
    End Class

End Namespace
