' Part of the stand-in for the Infragistics Windows Forms controls (see Win.vb).

Namespace UltraWinTree

    Public Enum NodeStyle
        [Default]
        CheckBox
    End Enum

    Public Class NodeEventArgs
        Inherits EventArgs

        Public Sub New(ByVal node As UltraTreeNode)
            TreeNode = node
        End Sub

        Public ReadOnly Property TreeNode As UltraTreeNode
    End Class

    Public Class UltraTreeOverride
        Private ReadOnly tree As UltraTree
        Private style As NodeStyle

        Friend Sub New(ByVal owner As UltraTree)
            tree = owner
        End Sub

        ''' <summary>
        ''' CheckBox shows a check box before each node.
        ''' </summary>
        Public Property NodeStyle As NodeStyle
            Get
                Return style
            End Get
            Set(ByVal value As NodeStyle)
                style = value
                tree.CheckBoxes = (value = NodeStyle.CheckBox)
            End Set
        End Property

        ''' <summary>
        ''' ReserveCheckBoxSpace is only stored in this stub and changes no layout, unlike
        ''' Infragistics.
        ''' </summary>
        Public Property ReserveCheckBoxSpace As DefaultableBoolean
    End Class

    Public Class UltraTreeNodesCollection
        Implements IEnumerable

        Private ReadOnly inner As TreeNodeCollection

        Friend Sub New(ByVal nodes As TreeNodeCollection)
            inner = nodes
        End Sub

        Public Function Add(ByVal key As String, ByVal text As String) As UltraTreeNode
            Dim node As New UltraTreeNode(key, text)
            inner.Add(node)
            Return node
        End Function

        Public Function Exists(ByVal key As String) As Boolean
            Return inner.ContainsKey(key)
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraTreeNode
            Get
                Return CType(inner(index), UltraTreeNode)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return inner.Count
            End Get
        End Property

        Public Sub Clear()
            inner.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return inner.GetEnumerator()
        End Function
    End Class

    Public Class UltraTreeNode
        Inherits TreeNode

        Private state As CheckState

        Public Sub New(ByVal key As String, ByVal text As String)
            MyBase.New(text)
            Name = key
            Nodes = New UltraTreeNodesCollection(MyBase.Nodes)
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return Name
            End Get
        End Property

        Public Shadows ReadOnly Property Nodes As UltraTreeNodesCollection

        Public Shadows ReadOnly Property Parent As UltraTreeNode
            Get
                Return TryCast(MyBase.Parent, UltraTreeNode)
            End Get
        End Property

        ''' <summary>
        ''' A change raises the tree's AfterCheck. The check box shows Checked; Indeterminate and
        ''' Unchecked show as not checked.
        ''' </summary>
        Public Property CheckedState As CheckState
            Get
                Return state
            End Get
            Set(ByVal value As CheckState)
                If value = state Then Return
                state = value
                Dim tree As UltraTree = TryCast(TreeView, UltraTree)
                If tree Is Nothing Then
                    Checked = (value = CheckState.Checked)
                Else
                    tree.SetChecked(Me, value = CheckState.Checked)
                    tree.RaiseAfterCheck(Me)
                End If
            End Set
        End Property
    End Class

    Public Class UltraTree
        Inherits TreeView
        Implements ISupportInitialize

        Private settingFromCode As Boolean

        Public Shadows Event AfterCheck(ByVal sender As Object, ByVal e As NodeEventArgs)

        Public Sub New()
            Override = New UltraTreeOverride(Me)
            Nodes = New UltraTreeNodesCollection(MyBase.Nodes)
        End Sub

        Public Shadows ReadOnly Property Nodes As UltraTreeNodesCollection
        Public ReadOnly Property Override As UltraTreeOverride
        ''' <summary>
        ''' These two colours are only stored in this stub and the TreeView draws with its own,
        ''' unlike Infragistics, which uses them for image transparency and connector lines.
        ''' </summary>
        Public Property ImageTransparentColor As Color
        Public Property NodeConnectorColor As Color

        Friend Sub SetChecked(ByVal node As UltraTreeNode, ByVal value As Boolean)
            settingFromCode = True
            Try
                node.Checked = value
            Finally
                settingFromCode = False
            End Try
        End Sub

        Friend Sub RaiseAfterCheck(ByVal node As UltraTreeNode)
            RaiseEvent AfterCheck(Me, New NodeEventArgs(node))
        End Sub

        ' A check box clicked by the user.
        Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            If settingFromCode Then Return
            Dim node As UltraTreeNode = CType(e.Node, UltraTreeNode)
            node.CheckedState = If(node.Checked, CheckState.Checked, CheckState.Unchecked)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
