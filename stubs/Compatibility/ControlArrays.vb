' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility): the control arrays
' that upgraded designers build (ButtonArray, LabelArray, RadioButtonArray, TextBoxArray). Elements are
' found by the index given to SetIndex, and from EndInit on each element's events are raised by the
' array with the element as sender.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Keeps controls by index in a SortedList and raises, as its own events, only those control
    ''' events that an override of HookUpControlEvents hooks.
    ''' </summary>
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_Controls As New SortedList(Of Short, T)
        Private m_Ended As Boolean

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Ended = True
            For Each c As T In m_Controls.Values
                HookUpControlEvents(c)
            Next
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            Dim old As Integer = m_Controls.IndexOfValue(o)
            If old >= 0 Then m_Controls.RemoveAt(old)
            m_Controls(Index) = o
            If m_Ended AndAlso old < 0 Then HookUpControlEvents(o)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            Return m_Controls.Keys(m_Controls.IndexOfValue(o))
        End Function

        Public ReadOnly Property Count() As Short
            Get
                Return CShort(m_Controls.Count)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return m_Controls(Index)
            End Get
        End Property

        Protected Overridable Sub HookUpControlEvents(ByVal o As T)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)

        Public Event Click As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpControlEvents(ByVal o As Button)
            AddHandler o.Click, Sub(sender, e) RaiseEvent Click(sender, e)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)

        ''' <summary>
        ''' Hooks no events, so this array raises none, while the library's LabelArray forwards its
        ''' labels' events.
        ''' </summary>
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)

        Public Event CheckedChanged As EventHandler
        Public Event KeyPress As KeyPressEventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpControlEvents(ByVal o As RadioButton)
            AddHandler o.CheckedChanged, Sub(sender, e) RaiseEvent CheckedChanged(sender, e)
            AddHandler o.KeyPress, Sub(sender, e) RaiseEvent KeyPress(sender, e)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)

        Public Event KeyPress As KeyPressEventHandler
        Public Event Enter As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpControlEvents(ByVal o As TextBox)
            AddHandler o.KeyPress, Sub(sender, e) RaiseEvent KeyPress(sender, e)
            AddHandler o.Enter, Sub(sender, e) RaiseEvent Enter(sender, e)
        End Sub
    End Class

End Namespace
