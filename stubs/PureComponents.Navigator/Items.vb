' Stand-in for PureComponents.Navigator, the navigator control library that no registry serves:
' the groups (sections) and nodes (items) of a navigator and their collections. Changes made
' through them reach the navigator, which raises its events and redraws.
Imports System.Collections.ObjectModel
Imports System.Windows.Forms

Namespace PureComponents.Navigator

    ''' <summary>A section of the navigator: a header with a tree of nodes.</summary>
    Public Class Group
        Private _text As String = ""
        Friend _navigator As Navigator

        Public Sub New()
            Nodes = New NodeCollection(Me, Nothing)
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If _navigator IsNot Nothing Then _navigator.Changed()
            End Set
        End Property

        ''' <summary>Shown as a tool tip while the pointer is over the header.</summary>
        Public Property Tooltip As String
        Public Property Tag As Object
        Public Property ContextMenu As ContextMenu
        Public Property ContextMenuSource As ContextMenuSource
        Public ReadOnly Property Nodes As NodeCollection

        ''' <summary>The position among the navigator's groups, or -1 outside a navigator.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(_navigator Is Nothing, -1, _navigator.Groups.IndexOf(Me))
            End Get
        End Property

        ''' <summary>Opens this group in its navigator.</summary>
        Public Sub [Select]()
            If _navigator IsNot Nothing Then _navigator.SelectedGroup = Me
        End Sub

        Public Sub Remove()
            If _navigator IsNot Nothing Then _navigator.Groups.Remove(Me)
        End Sub

        Public Sub MoveTop()
            MoveTo(0)
        End Sub

        Public Sub MoveUp()
            MoveTo(Index - 1)
        End Sub

        Public Sub MoveDown()
            MoveTo(Index + 1)
        End Sub

        Public Sub MoveBottom()
            If _navigator IsNot Nothing Then MoveTo(_navigator.Groups.Count - 1)
        End Sub

        Private Sub MoveTo(ByVal newIndex As Integer)
            If _navigator Is Nothing OrElse newIndex < 0 OrElse newIndex >= _navigator.Groups.Count OrElse newIndex = Index Then Return
            _navigator.Groups.Move(Me, newIndex)
        End Sub
    End Class

    ''' <summary>An item of a group's tree; it may hold child nodes.</summary>
    Public Class Node
        Private _text As String = ""
        Friend _owner As NodeCollection
        ''' <summary>The group the node was last removed from, so a removed node still answers Group.</summary>
        Friend _lastGroup As Group
        Friend _expanded As Boolean

        Public Sub New()
            Nodes = New NodeCollection(Nothing, Me)
        End Sub

        ''' <summary>Makes a new node as the last child of parentNode.</summary>
        Public Sub New(ByVal parentNode As Node)
            Me.New()
            parentNode.Nodes.Add(Me)
        End Sub

        Public Property Key As String
        Public Property Tag As Object
        Public Property ContextMenu As ContextMenu
        Public Property ContextMenuSource As ContextMenuSource

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If Navigator IsNot Nothing Then Navigator.Changed()
            End Set
        End Property

        Public ReadOnly Property Nodes As NodeCollection

        ''' <summary>The node holding this one, or Nothing at the top of a group.</summary>
        Public ReadOnly Property Parent As Node
            Get
                Return If(_owner Is Nothing, Nothing, _owner.ParentNode)
            End Get
        End Property

        Public ReadOnly Property Group As Group
            Get
                Return If(_owner Is Nothing, _lastGroup, _owner.Group)
            End Get
        End Property

        ''' <summary>The position in its own collection, or -1 when in none.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(_owner Is Nothing, -1, _owner.IndexOf(Me))
            End Get
        End Property

        ''' <summary>0 at the top of a group, one more for each level down.</summary>
        Public ReadOnly Property IndentLevel As Integer
            Get
                Return If(Parent Is Nothing, 0, Parent.IndentLevel + 1)
            End Get
        End Property

        ''' <summary>The texts from the top node down to this one, joined by "\".</summary>
        Public ReadOnly Property FullPath As String
            Get
                Return If(Parent Is Nothing, Text, Parent.FullPath & "\" & Text)
            End Get
        End Property

        Friend ReadOnly Property Navigator As Navigator
            Get
                Return If(_owner Is Nothing, Nothing, _owner.Navigator)
            End Get
        End Property

        ''' <summary>Selects this node in its navigator, opening its group first.</summary>
        Public Sub [Select]()
            If Navigator IsNot Nothing Then Navigator.SelectNode(Me)
        End Sub

        ''' <summary>Shows the node's children.</summary>
        Public Sub Expand()
            _expanded = True
            If Navigator IsNot Nothing Then Navigator.Changed()
        End Sub

        Public Sub Remove()
            If _owner IsNot Nothing Then _owner.Remove(Me)
        End Sub

        Public Sub MoveTop()
            MoveWithin(0)
        End Sub

        Public Sub MoveUp()
            MoveWithin(Index - 1)
        End Sub

        Public Sub MoveDown()
            MoveWithin(Index + 1)
        End Sub

        Public Sub MoveBottom()
            If _owner IsNot Nothing Then MoveWithin(_owner.Count - 1)
        End Sub

        ''' <summary>Moves the node out of its parent, to just after it.</summary>
        Public Sub MoveLeft()
            Dim p As Node = Parent
            If p Is Nothing OrElse p._owner Is Nothing Then Return
            p._owner.Move(Me, p.Index + 1)
        End Sub

        ''' <summary>Moves the node in, as the last child of the node before it.</summary>
        Public Sub MoveRight()
            Dim i As Integer = Index
            If i < 1 Then Return
            Dim previous As Node = _owner(i - 1)
            previous._expanded = True
            previous.Nodes.Move(Me, previous.Nodes.Count)
        End Sub

        Private Sub MoveWithin(ByVal newIndex As Integer)
            If _owner Is Nothing OrElse newIndex < 0 OrElse newIndex >= _owner.Count OrElse newIndex = Index Then Return
            _owner.Move(Me, newIndex)
        End Sub
    End Class

    ''' <summary>The groups of a navigator. Add, Remove and moves raise the navigator's events; Clear raises none.</summary>
    Public Class GroupCollection
        Inherits Collection(Of Group)
        Private _navigator As Navigator

        Friend Sub New(ByVal navigator As Navigator)
            _navigator = navigator
        End Sub

        ''' <summary>Puts a group at newIndex without add or remove events, then reports it and every shifted group.</summary>
        Friend Sub Move(ByVal item As Group, ByVal newIndex As Integer)
            Dim before As New List(Of Group)(Items)
            Items.Remove(item)
            Items.Insert(newIndex, item)
            _navigator.Changed()
            _navigator.OnMoved(item)
            _navigator.ReportShifts(Me, before, item)
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Group)
            If item._navigator IsNot Nothing Then item._navigator.Groups.Items.Remove(item)
            MyBase.InsertItem(Math.Min(index, Count), item)
            item._navigator = _navigator
            _navigator.OnGroupAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As Group = Items(index)
            Dim before As New List(Of Group)(Items)
            MyBase.RemoveItem(index)
            item._navigator = Nothing
            _navigator.OnGroupRemoved(item, index)
            _navigator.ReportShifts(Me, before, item)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each g As Group In Items
                g._navigator = Nothing
            Next
            MyBase.ClearItems()
            _navigator.OnGroupsCleared()
        End Sub
    End Class

    ''' <summary>
    ''' The nodes of a group, of a node, or standalone (New NodeCollection). Adding a node takes it
    ''' out of a standalone collection it was in; one that stands in a navigator stays there.
    ''' </summary>
    Public Class NodeCollection
        Inherits Collection(Of Node)
        Private _group As Group
        ''' <summary>The node whose Nodes this is, or Nothing.</summary>
        Friend ReadOnly ParentNode As Node

        Public Sub New()
        End Sub

        Friend Sub New(ByVal group As Group, ByVal parent As Node)
            _group = group
            ParentNode = parent
        End Sub

        Friend ReadOnly Property Group As Group
            Get
                Return If(ParentNode IsNot Nothing, ParentNode.Group, _group)
            End Get
        End Property

        Friend ReadOnly Property Navigator As Navigator
            Get
                If ParentNode IsNot Nothing Then Return ParentNode.Navigator
                Return If(_group IsNot Nothing, _group._navigator, Nothing)
            End Get
        End Property

        ''' <summary>Adds (moves) all the given nodes, in order.</summary>
        Public Sub AddRange(ByVal nodes As IEnumerable(Of Node))
            For Each n As Node In New List(Of Node)(nodes)
                Add(n)
            Next
        End Sub

        ''' <summary>Puts a node at newIndex without add or remove events, then reports it and every node that shifted here or in the collection it left.</summary>
        Friend Sub Move(ByVal item As Node, ByVal newIndex As Integer)
            Dim source As NodeCollection = item._owner
            Dim sourceBefore As New List(Of Node)(source.Items)
            Dim before As New List(Of Node)(Items)
            Detach(item)
            Items.Insert(Math.Min(newIndex, Count), item)
            item._owner = Me
            Dim nav As Navigator = Navigator
            If nav Is Nothing Then Return
            nav.Changed()
            nav.OnMoved(item)
            nav.ReportShifts(Me, before, item)
            If source IsNot Me Then nav.ReportShifts(source, sourceBefore, item)
        End Sub

        Private Shared Sub Detach(ByVal item As Node)
            If item._owner Is Nothing Then Return
            item._lastGroup = item._owner.Group
            item._owner.Items.Remove(item)
            item._owner = Nothing
        End Sub

        ' As in a tree control, a node that stands in another collection of a navigator stays there
        ' until it is removed, so it never goes inside itself or one of its descendants either.
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Node)
            If item._owner IsNot Nothing AndAlso item._owner IsNot Me AndAlso item._owner.Navigator IsNot Nothing Then Return
            Detach(item)
            MyBase.InsertItem(Math.Min(index, Count), item)
            item._owner = Me
            If Navigator IsNot Nothing Then Navigator.OnNodeAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As Node = Items(index)
            Dim nav As Navigator = Navigator
            Dim before As New List(Of Node)(Items)
            Detach(item)
            If nav IsNot Nothing Then nav.OnNodeRemoved(item)
            If nav IsNot Nothing Then nav.ReportShifts(Me, before, item)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim nav As Navigator = Navigator
            For Each n As Node In New List(Of Node)(Items)
                Detach(n)
            Next
            If nav IsNot Nothing Then nav.Changed()
        End Sub
    End Class

End Namespace
