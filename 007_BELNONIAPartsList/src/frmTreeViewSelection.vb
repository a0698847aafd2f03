' Lets the user tick which positions go into the parts list. On load it builds a checked tree from
' the shared BELNONIAData root component: one root node, a node per component recursed through its
' children, and a leaf per position that keeps its data element. Just before the wizard leaves
' this page, BeforeIndexChanged walks the tree and adds every checked leaf whose status is Final
' to the shared PartsListy. It then has the list create its sums of positions.
Imports BELNONIA.Project
Imports SellaVia.Windows

Public Class frmTreeViewSelection
    Implements IWizard

    Private Class DataTreeNode
        Inherits System.Windows.Forms.TreeNode

        ''' <summary>
        ''' Stays Nothing on the root and component nodes and is set on position leaves, so
        ''' AddPositionAtPartList can tell leaves from branches by this field alone.
        ''' </summary>
        Public Property NodeDataElement As SellaVia.Data.DataElement = Nothing

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Sub New(ByVal text As String, ByVal children() As TreeNode)
            MyBase.New(text, children)
        End Sub

        Public Sub New(ByVal text As String, ByVal ImageIndex As Integer, ByVal SelectedImageIndex As Integer)
            MyBase.New(text, ImageIndex, SelectedImageIndex)
        End Sub

        Public Sub New(ByVal text As String, ByVal ImageIndex As Integer, ByVal SelectedImageIndex As Integer, ByVal children() As TreeNode)
            MyBase.New(text, ImageIndex, SelectedImageIndex, children)
        End Sub

        ''' <summary>
        ''' Makes the node display as its own text wherever it is turned into a string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function

    End Class

    ''' <summary>
    ''' Image-list slots: 0 serves the root, components and any collapsed node, 1 an expanded
    ''' folder, 2 a position.
    ''' </summary>
    Private MainIconIndex As Integer = 0
    Private OpenfolderIconIndex As Integer = 1
    Private ComponentIconIndex As Integer = 0
    Private PositionIconIndex As Integer = 2
    Private isBusy As Boolean = False

    Private Sub frmTreeViewSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim project As BELNONIAData = BELNONIAData.GetInstance
        _PartsListy = PartsListy.GetInstance


        With TreeView1
            .BeginUpdate()
            .Nodes.Clear()

            ' With an empty root list no node is created, so the tree stays empty, and every later
            ' use of Nodes(0) is guarded by a Count check.
            If project.RootComponent.List.Count > 0 Then
                Dim _DataTreeNode As DataTreeNode = .AddTreeNode(Of DataTreeNode)(.Nodes, My.Resources.BELNONIAPartListResx.Positions, MainIconIndex, CheckBoxState.Checked)
                For Each Element As SellaVia.Data.StructureElement In project.RootComponent.List
                    AddDataTreeNode(_DataTreeNode, Element)
                Next
                .SelectedNode = .Nodes(0)
            End If
            .ExpandAll()
            .EndUpdate()
            ' Runs after ExpandAll and EndUpdate so the view scrolls back to the root node instead
            ' of staying at the last expanded branch.
            .TopNode = .SelectedNode
        End With

    End Sub

    ''' <summary>
    ''' Recursive builder: a component gets a node and recurses into its List, and a position
    ''' becomes a leaf. Any other element type adds nothing and returns Nothing.
    ''' </summary>
    Private Function AddDataTreeNode(ParentNode As DataTreeNode, NewElement As SellaVia.Data.StructureElement) As DataTreeNode
        Dim NewChildnode As DataTreeNode = Nothing
        If TypeOf NewElement Is SellaVia.Data.StructureComponent Then
            NewChildnode = TreeView1.AddTreeNode(Of DataTreeNode)(ParentNode.Nodes, NewElement.Text, ComponentIconIndex, CheckBoxState.Checked)
            ' Components keep no element, so the walk in AddPositionAtPartList descends into them
            ' rather than treating them as positions.
            NewChildnode.NodeDataElement = Nothing
            Dim comp As SellaVia.Data.StructureComponent = NewElement
            For Each Element As SellaVia.Data.StructureElement In comp.List
                AddDataTreeNode(NewChildnode, Element)
            Next
        ElseIf TypeOf NewElement Is SellaVia.Data.StructurePosition Then
            NewChildnode = TreeView1.AddTreeNode(Of DataTreeNode)(ParentNode.Nodes, NewElement.Text, PositionIconIndex, CheckBoxState.Checked)
            NewChildnode.NodeDataElement = NewElement
        End If
        Return NewChildnode
    End Function

    Private Sub TreeView1_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse
        ' Both indexes are set together, so the icon does not change when the node gets selected.
        e.Node.ImageIndex = MainIconIndex
        e.Node.SelectedImageIndex = e.Node.ImageIndex
    End Sub

    Private Sub TreeView1_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterExpand
        e.Node.ImageIndex = OpenfolderIconIndex
        e.Node.SelectedImageIndex = e.Node.ImageIndex
    End Sub

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        If TreeView1.Nodes.Count > 0 Then
            ' Starting at the single root node sets the state on the whole tree.
            TreeView1.SetTreeNodeAndChildrenState(TreeView1.Nodes(0), CheckBoxState.Checked)
        End If
    End Sub

    Private Sub SelectionClearButton_Click(sender As Object, e As EventArgs) Handles SelectionClearButton.Click
        If TreeView1.Nodes.Count > 0 Then
            TreeView1.SetTreeNodeAndChildrenState(TreeView1.Nodes(0), CheckBoxState.Unchecked)
        End If
    End Sub

    Private Sub EscButton_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub ComtinueButton_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared parts list, filled in on Load; BeforeIndexChanged depends on Load having run first.
    ''' </summary>
    Private _PartsListy As PartsListy


    Public Sub AfterIndexChanged(sender As Object, e As EventArgs) Implements IWizard.AfterIndexChanged
        'nothing
    End Sub

    Public Sub BeforeIndexChanged(sender As Object, e As EventArgs) Implements IWizard.BeforeIndexChanged
        ' Leaf positions are added in tree order, and the sum is built only after the whole walk
        ' has finished.
        If TreeView1.Nodes.Count > 0 Then
            AddPositionAtPartList(TreeView1.Nodes(0))
            _PartsListy.CreateSumOfPositions()
        End If
    End Sub

    ''' <summary>
    ''' Only a leaf's own check state counts; a component's state is never read. Example: root →
    ''' component A → P1 (checked, Final) and P2 (unchecked). The root and A have no element, so the
    ''' walk recurses into them; P1 is added and P2 is skipped.
    ''' </summary>
    Private Sub AddPositionAtPartList(node As DataTreeNode)
        If Not (node.NodeDataElement Is Nothing) Then
            If TreeView1.GetTreeNodeState(node) = CheckBoxState.Checked Then
                ' A position element must be a BELNONIAPosition, or DirectCast throws
                ' InvalidCastException.
                If DirectCast(node.NodeDataElement, BELNONIAPosition).Status = SellaVia.Data.PositionStatus.Final Then
                    _PartsListy.AddPosition(node.NodeDataElement)
                End If
            End If
        Else
            ' Branch nodes are recursed child by child, so positions at any depth are reached.
            For i As Integer = 0 To node.Nodes.Count - 1
                AddPositionAtPartList(node.Nodes(i))
            Next
        End If
    End Sub

End Class
