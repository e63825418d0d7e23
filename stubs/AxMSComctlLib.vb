' Stand-in for the ActiveX wrappers of the common-controls ListView and TreeView, on the Windows Forms ListView and TreeView.
Namespace AxMSComctlLib

    Public Class ListViewEvents_ColumnClickEvent
        Public columnHeader As MSComctlLib.ColumnHeader

        Public Sub New(ByVal columnHeader As MSComctlLib.ColumnHeader)
            Me.columnHeader = columnHeader
        End Sub
    End Class

    Public Delegate Sub ListViewEvents_ColumnClickEventHandler(ByVal sender As Object, ByVal e As ListViewEvents_ColumnClickEvent)

    Public Class AxListView
        Inherits ListView
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _listItems As MSComctlLib.ListItems
        Private ReadOnly _columnHeaders As MSComctlLib.ColumnHeaders
        Private _sorted As Boolean
        Private _sortKey As Short
        Private _sortOrder As MSComctlLib.ListSortOrderConstants

        Public Shadows Event ColumnClick As ListViewEvents_ColumnClickEventHandler

        Public Sub New()
            _listItems = New MSComctlLib.ListItems(Me)
            _columnHeaders = New MSComctlLib.ColumnHeaders(Me)
        End Sub

        ''' <summary>Kept for the designer; not used.</summary>
        Public Property OcxState() As System.Windows.Forms.AxHost.State

        Public ReadOnly Property ListItems() As MSComctlLib.ListItems
            Get
                Return _listItems
            End Get
        End Property

        Public ReadOnly Property ColumnHeaders() As MSComctlLib.ColumnHeaders
            Get
                Return _columnHeaders
            End Get
        End Property

        ''' <summary>While True, the items stay sorted on column SortKey in SortOrder.</summary>
        Public Property Sorted() As Boolean
            Get
                Return _sorted
            End Get
            Set(ByVal value As Boolean)
                _sorted = value
                ApplySort()
            End Set
        End Property

        ''' <summary>Column to sort on, from 0.</summary>
        Public Property SortKey() As Short
            Get
                Return _sortKey
            End Get
            Set(ByVal value As Short)
                _sortKey = value
                ApplySort()
            End Set
        End Property

        Public Property SortOrder() As MSComctlLib.ListSortOrderConstants
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As MSComctlLib.ListSortOrderConstants)
                _sortOrder = value
                ApplySort()
            End Set
        End Property

        Private Sub ApplySort()
            If _sorted Then
                ListViewItemSorter = New ItemComparer(_sortKey, _sortOrder = MSComctlLib.ListSortOrderConstants.lvwDescending)
                Sort()
            Else
                ListViewItemSorter = Nothing
            End If
        End Sub

        ''' <summary>Compares the text of one column, ignoring case.</summary>
        Private Class ItemComparer
            Implements IComparer
            Private ReadOnly column As Integer
            Private ReadOnly descending As Boolean

            Public Sub New(ByVal column As Integer, ByVal descending As Boolean)
                Me.column = column
                Me.descending = descending
            End Sub

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
                Dim result As Integer = String.Compare(ColumnText(x), ColumnText(y), StringComparison.CurrentCultureIgnoreCase)
                Return If(descending, -result, result)
            End Function

            Private Function ColumnText(ByVal item As Object) As String
                Return DirectCast(item, MSComctlLib.ListItem).SubItems(column)
            End Function
        End Class

        Protected Overrides Sub OnColumnClick(ByVal e As ColumnClickEventArgs)
            MyBase.OnColumnClick(e)
            RaiseEvent ColumnClick(Me, New ListViewEvents_ColumnClickEvent(TryCast(Columns(e.Column), MSComctlLib.ColumnHeader)))
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit are empty in this stub, whereas the AxHost-based ActiveX wrapper
        ''' uses EndInit to go on creating its ActiveX control once designer initialization ends.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ITreeViewEvents_KeyUpEvent
        Public keyCode As Short
        Public shift As Short

        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Class AxTreeView
        Inherits TreeView
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _nodes As MSComctlLib.Nodes

        ''' <summary>Raised when the user clicks a node, once it is selected.</summary>
        Public Event ClickEvent(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>Raised on key up, after an arrow key has moved the selection.</summary>
        Public Event KeyUpEvent(ByVal sender As Object, ByVal e As ITreeViewEvents_KeyUpEvent)

        Public Sub New()
            _nodes = New MSComctlLib.Nodes(Me)
        End Sub

        ''' <summary>Kept for the designer; not used.</summary>
        Public Property OcxState() As System.Windows.Forms.AxHost.State

        Public Shadows ReadOnly Property Nodes() As MSComctlLib.Nodes
            Get
                Return _nodes
            End Get
        End Property

        Public Property SelectedItem() As MSComctlLib.Node
            Get
                Return TryCast(SelectedNode, MSComctlLib.Node)
            End Get
            Set(ByVal value As MSComctlLib.Node)
                SelectedNode = value
            End Set
        End Property

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            ' Mono raises this before it selects the clicked node, so select it here; not on a click
            ' on the +/- glyph, which Mono's HitTest reports as Indent.
            Dim where As TreeViewHitTestLocations = HitTest(e.Location).Location
            If where <> TreeViewHitTestLocations.PlusMinus AndAlso where <> TreeViewHitTestLocations.Indent Then SelectedNode = e.Node
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            ' Shift mask as in the ActiveX: 1 Shift, 2 Ctrl, 4 Alt.
            Dim shift As Short = CShort(If(e.Shift, 1, 0) Or If(e.Control, 2, 0) Or If(e.Alt, 4, 0))
            RaiseEvent KeyUpEvent(Me, New ITreeViewEvents_KeyUpEvent(CShort(e.KeyCode), shift))
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
