' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library), which is
' not on Mono and is not served by any registry. Only the members that AlreZo calls are here:
' the control arrays its designers declare and the Support functions it calls.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' A group of controls (or menu items) addressed by index. Each element's events are raised
    ''' again by the array with the element as sender, so one handler serves every element.
    ''' </summary>
    Public MustInherit Class BaseControlArray(Of T As Component)
        Inherits Component
        Implements ISupportInitialize

        ''' <summary>
        ''' This stub keeps only the index-to-control map behind Item, GetIndex and SetIndex, unlike
        ''' the real BaseControlArray, which also offers Count, LBound, UBound, Load and Unload.
        ''' </summary>
        Private ReadOnly items As New Dictionary(Of Short, T)

        ''' <summary>
        ''' The real compatibility arrays also raise many other control events, such as KeyPress,
        ''' KeyDown, GotFocus and Enter, while this stub relays only the nine declared here, so a
        ''' handler for any other event never fires.
        ''' </summary>
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event TextChanged As EventHandler
        Public Event Leave As EventHandler
        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return items(Index)
            End Get
        End Property

        Public Function GetIndex(ByVal o As T) As Short
            For Each pair As KeyValuePair(Of Short, T) In items
                If pair.Value Is o Then Return pair.Key
            Next
            Throw New ArgumentException("The control is not an element of this array.")
        End Function

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            If Not items.ContainsValue(o) Then Hook(o)
            For Each key As Short In New List(Of Short)(items.Keys)
                If items(key) Is o Then items.Remove(key)
            Next
            items(Index) = o
        End Sub

        Private Sub Hook(ByVal o As T)
            Dim c As Control = TryCast(o, Control)
            If c IsNot Nothing Then
                AddHandler c.Click, Sub(s, e) RaiseEvent Click(s, e)
                AddHandler c.DoubleClick, Sub(s, e) RaiseEvent DoubleClick(s, e)
                AddHandler c.TextChanged, Sub(s, e) RaiseEvent TextChanged(s, e)
                AddHandler c.Leave, Sub(s, e) RaiseEvent Leave(s, e)
                AddHandler c.MouseDown, Sub(s, e) RaiseEvent MouseDown(s, e)
                AddHandler c.MouseUp, Sub(s, e) RaiseEvent MouseUp(s, e)
                AddHandler c.MouseMove, Sub(s, e) RaiseEvent MouseMove(s, e)
            End If
            Dim r As RadioButton = TryCast(o, RadioButton)
            If r IsNot Nothing Then AddHandler r.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
            Dim b As CheckBox = TryCast(o, CheckBox)
            If b IsNot Nothing Then
                AddHandler b.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
                AddHandler b.CheckStateChanged, Sub(s, e) RaiseEvent CheckStateChanged(s, e)
            End If
            Dim m As ToolStripMenuItem = TryCast(o, ToolStripMenuItem)
            If m IsNot Nothing Then
                AddHandler m.Click, Sub(s, e) RaiseEvent Click(s, e)
                AddHandler m.DoubleClick, Sub(s, e) RaiseEvent DoubleClick(s, e)
                AddHandler m.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
                AddHandler m.CheckStateChanged, Sub(s, e) RaiseEvent CheckStateChanged(s, e)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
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

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PictureBoxArray
        Inherits BaseControlArray(Of PictureBox)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray(Of ToolStripMenuItem)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

End Namespace
