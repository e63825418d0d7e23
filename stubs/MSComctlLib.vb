' Stand-in for the common-controls ActiveX objects (ListView items and columns, TreeView nodes), on the Windows Forms ListView and TreeView.
Namespace MSComctlLib

    ''' <summary>
    ''' Wraps a Windows Forms ListView and TreeView so that code written for the common-controls
    ''' collections can index them from 1: ListItems and ColumnHeaders pass to the control's own
    ''' collections, while Nodes also keeps a flat list of every node added, which Item, Count and
    ''' Node.Index read.
    ''' </summary>
    Public Enum TreeRelationshipConstants
        tvwChild = 4
    End Enum

    Public Enum ListSortOrderConstants
        lvwAscending = 0
        lvwDescending = 1
    End Enum

    Public Class ListItem
        Inherits System.Windows.Forms.ListViewItem

        ''' <summary>SubItems(1) is the first column after the name. An unset one reads "".</summary>
        Public Shadows Property SubItems(ByVal Index As Integer) As String
            Get
                If Index < MyBase.SubItems.Count Then Return MyBase.SubItems(Index).Text
                Return ""
            End Get
            Set(ByVal value As String)
                Do While MyBase.SubItems.Count <= Index
                    MyBase.SubItems.Add("")
                Loop
                MyBase.SubItems(Index).Text = value
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Inherits System.Windows.Forms.ColumnHeader

        ''' <summary>Position in the list's columns, from 1.</summary>
        Public Shadows ReadOnly Property Index() As Integer
            Get
                Return MyBase.Index + 1
            End Get
        End Property
    End Class

    Public Class ListItems
        Implements IEnumerable
        Private ReadOnly list As ListView

        Public Sub New(ByVal list As ListView)
            Me.list = list
        End Sub

        Public Function Add(Optional ByVal Index As Object = Nothing, Optional ByVal Key As Object = Nothing, Optional ByVal Text As Object = Nothing) As ListItem
            Dim item As New ListItem
            item.Text = If(Text Is Nothing, "", CStr(Text))
            If Key IsNot Nothing Then item.Name = CStr(Key)
            If Index Is Nothing Then
                list.Items.Add(item)
            Else
                list.Items.Insert(CInt(Index) - 1, item)
            End If
            Return item
        End Function

        Public Sub Clear()
            list.Items.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.Items.GetEnumerator()
        End Function
    End Class

    Public Class ColumnHeaders
        Implements IEnumerable
        Private ReadOnly list As ListView

        Public Sub New(ByVal list As ListView)
            Me.list = list
        End Sub

        ''' <summary>Index from 1.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As ColumnHeader
            Get
                Return DirectCast(list.Columns(Index - 1), ColumnHeader)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return list.Columns.Count
            End Get
        End Property

        ''' <summary>Width is in pixels.</summary>
        Public Function Add(Optional ByVal Index As Object = Nothing, Optional ByVal Key As Object = Nothing, Optional ByVal Text As Object = Nothing, Optional ByVal Width As Object = Nothing) As ColumnHeader
            Dim column As New ColumnHeader
            If Text IsNot Nothing Then column.Text = CStr(Text)
            If Key IsNot Nothing Then column.Name = CStr(Key)
            If Width IsNot Nothing Then column.Width = CInt(Width)
            If Index Is Nothing Then
                list.Columns.Add(column)
            Else
                list.Columns.Insert(CInt(Index) - 1, column)
            End If
            Return column
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.Columns.GetEnumerator()
        End Function
    End Class

    Public Class Node
        Inherits TreeNode
        Friend Owner As Nodes

        ''' <summary>Position in the tree's Nodes collection, from 1, in the order the nodes were added.</summary>
        Public Shadows ReadOnly Property Index() As Integer
            Get
                Return Owner.IndexOf(Me) + 1
            End Get
        End Property

        Public Property Key() As String

        Public Property Selected() As Boolean
            Get
                Return TreeView IsNot Nothing AndAlso TreeView.SelectedNode Is Me
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    TreeView.SelectedNode = Me
                ElseIf Selected Then
                    TreeView.SelectedNode = Nothing
                End If
            End Set
        End Property
    End Class

    ''' <summary>All the nodes of a tree, from 1 in the order they were added.</summary>
    Public Class Nodes
        Private ReadOnly tree As TreeView
        Private ReadOnly all As New List(Of Node)

        Public Sub New(ByVal tree As TreeView)
            Me.tree = tree
        End Sub

        Public Sub Clear()
            tree.Nodes.Clear()
            all.Clear()
        End Sub

        ''' <summary>No Relative: a root node. Relative (a key or an index) with tvwChild: a child of it.</summary>
        Public Function Add(Optional ByVal Relative As Object = Nothing, Optional ByVal Relationship As Object = Nothing, Optional ByVal Key As Object = Nothing, Optional ByVal Text As Object = Nothing) As Node
            Dim n As New Node
            n.Owner = Me
            n.Text = If(Text Is Nothing, "", CStr(Text))
            ' A key already in use is not rejected, and Item then returns the first node holding
            ' it; the common-controls collection raises an error for a key that is not unique.
            If Key IsNot Nothing Then n.Key = CStr(Key)
            If Relative Is Nothing Then
                tree.Nodes.Add(n)
            ElseIf Relationship IsNot Nothing AndAlso CInt(Relationship) = TreeRelationshipConstants.tvwChild Then
                Item(Relative).Nodes.Add(n)
            Else
                Throw New NotSupportedException("Only tvwChild is supported")
            End If
            all.Add(n)
            Return n
        End Function

        ''' <summary>A key string, or an index from 1.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Node
            Get
                If TypeOf Index Is String Then
                    For Each n As Node In all
                        If n.Key = CStr(Index) Then Return n
                    Next
                    Throw New ArgumentException("Element not found: " & CStr(Index))
                End If
                Return all(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return all.Count
            End Get
        End Property

        Friend Function IndexOf(ByVal n As Node) As Integer
            Return all.IndexOf(n)
        End Function
    End Class

End Namespace
