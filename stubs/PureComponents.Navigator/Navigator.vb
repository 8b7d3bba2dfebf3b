' Stand-in for PureComponents.Navigator, the navigator control library that no registry serves:
' the control. It keeps the groups (one open) and the selected node, raises the events its owner
' follows to keep its data in step, and draws the group headers with the open group's nodes as an
' indented tree under its header.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace PureComponents.Navigator

    ''' <summary>A navigator of groups (sections) holding trees of nodes (items).</summary>
    Public Class Navigator
        Inherits ScrollableControl

        Private Const Indent As Integer = 16
        Private Const TextFlags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
        Private _groups As GroupCollection
        Private _selectedGroup As Group
        Private _selectedNode As Node
        Private _style As New NavigatorStyle
        Private _theme As NavigatorTheme
        Private _hover As Object
        Private _dragItem As Object
        Private _downPoint As Point
        Private _tip As New ToolTip

        Public Event GroupAdded(ByVal oGroup As Group)
        Public Event GroupRemoved(ByVal oGroup As Group)
        Public Event BeforeGroupCollapse(ByVal oGroup As Group, ByVal e As CancelEventArgs)
        Public Event AfterGroupCollapse(ByVal oGroup As Group)
        Public Event BeforeGroupExpand(ByVal oGroup As Group, ByVal e As CancelEventArgs)
        Public Event AfterGroupExpand(ByVal oGroup As Group)
        Public Event AfterGroupPositionChange(ByVal oGroup As Group)
        Public Event NodeAdded(ByVal oNode As Node)
        Public Event NodeRemoved(ByVal oNode As Node)
        Public Event BeforeNodeSelect(ByVal oNode As Node, ByVal e As CancelEventArgs)
        Public Event AfterNodeSelect(ByVal oNode As Node)
        Public Event AfterNodePositionChange(ByVal oNode As Node)
        Public Event GroupMouseDown(ByVal e As MouseEventArgs, ByVal oGroup As Group)
        Public Event GroupMouseUp(ByVal e As MouseEventArgs, ByVal oGroup As Group)
        Public Event GroupMouseMove(ByVal e As MouseEventArgs, ByVal oGroup As Group)
        Public Event NodeMouseDown(ByVal e As MouseEventArgs, ByVal oNode As Node)
        Public Event NodeMouseUp(ByVal e As MouseEventArgs, ByVal oNode As Node)
        ''' <summary>Raised only while a button is held and the pointer has left the press's drag box.</summary>
        Public Event NodeMouseMove(ByVal e As MouseEventArgs, ByVal oNode As Node)
        Public Event NodeMouseDblClick(ByVal e As EventArgs, ByVal oNode As Node)
        Public Event GroupDragEnter(ByVal e As DragEventArgs, ByVal oGroup As Group)
        Public Event GroupDragDrop(ByVal e As DragEventArgs, ByVal oGroup As Group)
        Public Event NodeDragEnter(ByVal e As DragEventArgs, ByVal oNode As Node)
        Public Event NodeDragDrop(ByVal e As DragEventArgs, ByVal oNode As Node)

        Public Sub New()
            _groups = New GroupCollection(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
            AutoScroll = True
        End Sub

        Public ReadOnly Property Groups As GroupCollection
            Get
                Return _groups
            End Get
        End Property

        ''' <summary>The open group. Setting it closes the open one, then opens the new one.</summary>
        Public Property SelectedGroup As Group
            Get
                Return _selectedGroup
            End Get
            Set(ByVal value As Group)
                If value Is _selectedGroup OrElse (value IsNot Nothing AndAlso value._navigator IsNot Me) Then Return
                Dim e As New CancelEventArgs
                Dim old As Group = _selectedGroup
                If old IsNot Nothing Then
                    RaiseEvent BeforeGroupCollapse(old, e)
                    If e.Cancel Then Return
                    _selectedGroup = Nothing
                    Changed()
                    RaiseEvent AfterGroupCollapse(old)
                End If
                If value Is Nothing Then Return
                RaiseEvent BeforeGroupExpand(value, e)
                If e.Cancel Then Return
                _selectedGroup = value
                Changed()
                RaiseEvent AfterGroupExpand(value)
            End Set
        End Property

        ''' <summary>The selected node. Setting Nothing clears the selection without events.</summary>
        Public Property SelectedNode As Node
            Get
                Return _selectedNode
            End Get
            Set(ByVal value As Node)
                If value IsNot Nothing Then
                    SelectNode(value)
                Else
                    _selectedNode = Nothing
                    Changed()
                End If
            End Set
        End Property

        ''' <summary>The look; Nothing, empty colours and fonts left Nothing fall back to defaults.</summary>
        Public Property Style As NavigatorStyle
            Get
                Return _style
            End Get
            Set(ByVal value As NavigatorStyle)
                _style = value
                Changed()
            End Set
        End Property

        Public Property Theme As NavigatorTheme
            Get
                Return _theme
            End Get
            Set(ByVal value As NavigatorTheme)
                _theme = value
                Changed()
            End Set
        End Property

        ''' <summary>The menu shown on a right click away from any group or node.</summary>
        Public Shadows Property ContextMenu As ContextMenu

        ''' <summary>Opens the node's group if another is open, then selects the node unless BeforeNodeSelect cancels.</summary>
        Friend Sub SelectNode(ByVal oNode As Node)
            If oNode.Navigator IsNot Me Then Return
            If oNode.Group IsNot _selectedGroup Then SelectedGroup = oNode.Group
            If oNode Is _selectedNode OrElse oNode.Navigator IsNot Me Then Return
            Dim e As New CancelEventArgs
            RaiseEvent BeforeNodeSelect(oNode, e)
            If e.Cancel Then Return
            _selectedNode = oNode
            Dim p As Node = oNode.Parent
            While p IsNot Nothing
                p._expanded = True
                p = p.Parent
            End While
            Changed()
            ScrollToNode(oNode)
            RaiseEvent AfterNodeSelect(oNode)
        End Sub

        ''' <summary>Drops a selected node that has left the navigator, and redraws.</summary>
        Friend Sub Changed()
            If _selectedNode IsNot Nothing AndAlso _selectedNode.Navigator IsNot Me Then _selectedNode = Nothing
            Invalidate()
        End Sub

        Friend Sub OnGroupAdded(ByVal oGroup As Group)
            Changed()
            RaiseEvent GroupAdded(oGroup)
            If _selectedGroup Is Nothing Then SelectedGroup = oGroup
        End Sub

        ''' <summary>When the open group goes, the group now at its place (or the last one) opens.</summary>
        Friend Sub OnGroupRemoved(ByVal oGroup As Group, ByVal index As Integer)
            Changed()
            RaiseEvent GroupRemoved(oGroup)
            If oGroup Is _selectedGroup Then SelectedGroup = If(_groups.Count = 0, Nothing, _groups(Math.Min(index, _groups.Count - 1)))
        End Sub

        Friend Sub OnGroupsCleared()
            _selectedGroup = Nothing
            Changed()
        End Sub

        Friend Sub OnNodeAdded(ByVal oNode As Node)
            Changed()
            RaiseEvent NodeAdded(oNode)
        End Sub

        Friend Sub OnNodeRemoved(ByVal oNode As Node)
            Changed()
            RaiseEvent NodeRemoved(oNode)
        End Sub

        Friend Sub OnMoved(ByVal item As Object)
            If TypeOf item Is Group Then RaiseEvent AfterGroupPositionChange(CType(item, Group)) Else RaiseEvent AfterNodePositionChange(CType(item, Node))
        End Sub

        ''' <summary>Reports each item other than moved whose position differs from before.</summary>
        Friend Sub ReportShifts(Of T)(ByVal items As IList(Of T), ByVal before As List(Of T), ByVal moved As T)
            For i As Integer = 0 To items.Count - 1
                If Not Object.Equals(items(i), moved) AndAlso before.IndexOf(items(i)) <> i Then OnMoved(items(i))
            Next
        End Sub

        ''' <summary>One drawn line: a group header, or a node of the open group at a tree level.</summary>
        Private Class Row
            Public Group As Group
            Public Node As Node
            Public Level As Integer
            Public Bounds As Rectangle
        End Class

        Private Function GroupStyleOrDefault() As GroupStyle
            Return If(_style IsNot Nothing AndAlso _style.DefaultGroupStyle IsNot Nothing, _style.DefaultGroupStyle, New GroupStyle)
        End Function

        Private Function NodeStyleOrDefault() As NodeStyle
            Dim ts As TreeStyle = GroupStyleOrDefault().TreeStyle
            Return If(ts IsNot Nothing AndAlso ts.NodeStyle IsNot Nothing, ts.NodeStyle, New NodeStyle)
        End Function

        ''' <summary>Stacks all headers with the open group's visible nodes under its header, in client coordinates.</summary>
        Private Function GetRows() As List(Of Row)
            Dim rows As New List(Of Row)
            Dim y As Integer = AutoScrollPosition.Y + 1
            Dim headerHeight As Integer = If(GroupStyleOrDefault().Font, Font).Height + 10
            For Each g As Group In _groups
                rows.Add(New Row With {.Group = g, .Bounds = New Rectangle(1, y, ClientSize.Width - 2, headerHeight)})
                y += headerHeight
                If g Is _selectedGroup Then
                    y += 3
                    AddNodeRows(rows, g, g.Nodes, 0, y, If(NodeStyleOrDefault().Font, Font).Height + 6)
                    y += 3
                End If
            Next
            Dim total As Integer = y - AutoScrollPosition.Y + 1
            If AutoScrollMinSize.Height <> total Then AutoScrollMinSize = New Size(0, total)
            Return rows
        End Function

        Private Sub AddNodeRows(ByVal rows As List(Of Row), ByVal g As Group, ByVal nodes As NodeCollection, ByVal level As Integer, ByRef y As Integer, ByVal height As Integer)
            For Each n As Node In nodes
                rows.Add(New Row With {.Group = g, .Node = n, .Level = level, .Bounds = New Rectangle(1, y, ClientSize.Width - 2, height)})
                y += height
                If n._expanded Then AddNodeRows(rows, g, n.Nodes, level + 1, y, height)
            Next
        End Sub

        Private Function HitTest(ByVal p As Point) As Row
            Return GetRows().Find(Function(r) r.Bounds.Contains(p))
        End Function

        Private Shared Function ItemOf(ByVal r As Row) As Object
            If r Is Nothing Then Return Nothing
            Return If(r.Node, CObj(r.Group))
        End Function

        Private Shared Function ExpanderBounds(ByVal r As Row) As Rectangle
            Return New Rectangle(6 + r.Level * Indent, r.Bounds.Y + (r.Bounds.Height - 9) \ 2, 9, 9)
        End Function

        Private Sub ScrollToNode(ByVal oNode As Node)
            Dim r As Row = GetRows().Find(Function(x) x.Node Is oNode)
            If r IsNot Nothing AndAlso (r.Bounds.Top < 0 OrElse r.Bounds.Bottom > ClientSize.Height) Then
                AutoScrollPosition = New Point(0, r.Bounds.Top - AutoScrollPosition.Y - ClientSize.Height \ 2)
                Invalidate()
            End If
        End Sub

        Private Shared Function Pick(ByVal c As Color, ByVal fallback As Color) As Color
            Return If(c.IsEmpty, fallback, c)
        End Function

        Private Shared Sub FillFade(ByVal gr As Graphics, ByVal rect As Rectangle, ByVal c1 As Color, ByVal c2 As Color)
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return
            Using b As New LinearGradientBrush(rect, c1, c2, LinearGradientMode.Vertical)
                gr.FillRectangle(b, rect)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim gr As Graphics = e.Graphics
            gr.Clear(BackColor)
            Dim border As Color = If(_style Is Nothing, SystemColors.ControlDark, Pick(_style.BorderColor, SystemColors.ControlDark))
            For Each r As Row In GetRows()
                If r.Node Is Nothing Then PaintGroup(gr, r, border) Else PaintNode(gr, r)
            Next
            Using p As New Pen(border)
                gr.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End Using
        End Sub

        ''' <summary>Classic: a gradient header with an icon box holding the open/closed arrow. OfficeXP: a flat header.</summary>
        Private Sub PaintGroup(ByVal gr As Graphics, ByVal r As Row, ByVal border As Color)
            Dim gs As GroupStyle = GroupStyleOrDefault()
            Dim isOpen As Boolean = r.Group Is _selectedGroup
            Dim isHover As Boolean = r.Group Is _hover AndAlso Not isOpen
            Dim back As Color = Pick(gs.BackColor, Color.FromArgb(228, 236, 247))
            Dim fade As Color = Pick(gs.BackFadeColor, Color.LightSteelBlue)
            Dim iconBack As Color = Pick(gs.IconBackColor, fade), iconFade As Color = Pick(gs.IconBackFadeColor, back)
            If isOpen Then
                back = Pick(gs.SelectedBackColor, Color.FromArgb(255, 213, 140))
                fade = Pick(gs.SelectedBackFadeColor, Color.FromArgb(255, 244, 214))
                iconBack = Pick(gs.IconSelectedBackColor, fade)
                iconFade = Pick(gs.IconSelectedBackFadeColor, back)
            ElseIf isHover Then
                fade = Pick(gs.HoverBackFadeColor, Color.FromArgb(255, 244, 214))
                iconBack = Pick(gs.IconHoverBackColor, iconBack)
                iconFade = Pick(gs.IconHoverBackFadeColor, iconFade)
            End If
            ' The style has no selected fore colour, so a fore colour too close to the header's turns black or white.
            Dim fore As Color = Pick(gs.ForeColor, SystemColors.ControlText)
            Dim shade As Single = (back.GetBrightness() + fade.GetBrightness()) / 2
            If Math.Abs(fore.GetBrightness() - shade) < 0.25 Then fore = If(shade > 0.5, Color.Black, Color.White)
            Dim rect As Rectangle = r.Bounds
            Dim textLeft As Integer = rect.X + 8
            If _theme = NavigatorTheme.OfficeXP Then
                Using b As New SolidBrush(If(isHover, fade, back))
                    gr.FillRectangle(b, rect)
                End Using
            Else
                FillFade(gr, rect, back, fade)
                Dim box As New Rectangle(rect.X + 4, rect.Y + 4, rect.Height - 8, rect.Height - 8)
                FillFade(gr, box, iconBack, iconFade)
                Dim cx As Integer = box.X + box.Width \ 2, cy As Integer = box.Y + box.Height \ 2
                Using b As New SolidBrush(fore)
                    If isOpen Then
                        gr.FillPolygon(b, {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 3)})
                    Else
                        gr.FillPolygon(b, {New Point(cx - 2, cy - 4), New Point(cx - 2, cy + 4), New Point(cx + 3, cy)})
                    End If
                End Using
                textLeft = box.Right + 6
            End If
            Using p As New Pen(border)
                gr.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right, rect.Bottom - 1)
            End Using
            TextRenderer.DrawText(gr, r.Group.Text, If(gs.Font, Font), New Rectangle(textLeft, rect.Y, rect.Right - textLeft - 4, rect.Height), fore, TextFlags)
        End Sub

        ''' <summary>An expander box for a node with children, then the text, framed and filled when selected.</summary>
        Private Sub PaintNode(ByVal gr As Graphics, ByVal r As Row)
            Dim ns As NodeStyle = NodeStyleOrDefault()
            Dim font As Font = If(ns.Font, Me.Font)
            Dim exp As Rectangle = ExpanderBounds(r)
            If r.Node.Nodes.Count > 0 Then
                gr.FillRectangle(Brushes.White, exp)
                gr.DrawRectangle(Pens.Gray, exp)
                gr.DrawLine(Pens.Black, exp.X + 2, exp.Y + 4, exp.Right - 2, exp.Y + 4)
                If Not r.Node._expanded Then gr.DrawLine(Pens.Black, exp.X + 4, exp.Y + 2, exp.X + 4, exp.Bottom - 2)
            End If
            Dim left As Integer = exp.Right + 5
            Dim width As Integer = Math.Min(TextRenderer.MeasureText(r.Node.Text, font).Width + 6, r.Bounds.Right - left - 2)
            Dim mark As New Rectangle(left, r.Bounds.Y + 1, Math.Max(width, 8), r.Bounds.Height - 2)
            Dim isSelected As Boolean = r.Node Is _selectedNode
            If isSelected Then
                Dim back As Color = Pick(ns.SelectedBackColor, Color.FromArgb(193, 210, 238))
                FillFade(gr, mark, back, Pick(ns.SelectedBackFadeColor, back))
            End If
            If isSelected OrElse (r.Node Is _hover AndAlso _style IsNot Nothing AndAlso _style.TrackNodeHover) Then
                Using p As New Pen(Pick(ns.SelectedBorderColor, Color.FromArgb(49, 106, 197)))
                    gr.DrawRectangle(p, mark)
                End Using
            End If
            TextRenderer.DrawText(gr, r.Node.Text, font, mark, ForeColor, TextFlags)
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Invalidate()
        End Sub

        ''' <summary>A left press opens a group or selects a node (or toggles its expander); a right press selects a node too, so its menu acts on it.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            _downPoint = e.Location
            Dim r As Row = HitTest(e.Location)
            If r Is Nothing OrElse r.Node Is Nothing Then
                RaiseEvent GroupMouseDown(e, If(r Is Nothing, Nothing, r.Group))
                If r IsNot Nothing AndAlso e.Button = MouseButtons.Left Then r.Group.Select()
            Else
                RaiseEvent NodeMouseDown(e, r.Node)
                If e.Button = MouseButtons.Left AndAlso r.Node.Nodes.Count > 0 AndAlso ExpanderBounds(r).Contains(e.Location) Then
                    r.Node._expanded = Not r.Node._expanded
                    Changed()
                ElseIf e.Button = MouseButtons.Left OrElse e.Button = MouseButtons.Right Then
                    r.Node.Select()
                End If
            End If
        End Sub

        ''' <summary>A right click shows the item's ContextMenu, or the navigator's when the item has none or none is hit.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim r As Row = HitTest(e.Location)
            Dim menu As ContextMenu = ContextMenu
            If r Is Nothing OrElse r.Node Is Nothing Then
                RaiseEvent GroupMouseUp(e, If(r Is Nothing, Nothing, r.Group))
                If r IsNot Nothing AndAlso r.Group.ContextMenu IsNot Nothing Then menu = r.Group.ContextMenu
            Else
                RaiseEvent NodeMouseUp(e, r.Node)
                If r.Node.ContextMenu IsNot Nothing Then menu = r.Node.ContextMenu
            End If
            If e.Button = MouseButtons.Right AndAlso menu IsNot Nothing Then menu.Show(Me, e.Location)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim r As Row = HitTest(e.Location)
            Dim item As Object = ItemOf(r)
            If item IsNot _hover Then
                _hover = item
                Dim g As Group = TryCast(item, Group)
                _tip.Hide(Me)
                If g IsNot Nothing AndAlso Not String.IsNullOrEmpty(g.Tooltip) Then _tip.Show(g.Tooltip, Me, e.X, e.Y + 20, 4000)
                Invalidate()
            End If
            If r Is Nothing Then Return
            If r.Node Is Nothing Then
                RaiseEvent GroupMouseMove(e, r.Group)
            ElseIf e.Button <> MouseButtons.None AndAlso (Math.Abs(e.X - _downPoint.X) > SystemInformation.DragSize.Width \ 2 OrElse Math.Abs(e.Y - _downPoint.Y) > SystemInformation.DragSize.Height \ 2) Then
                RaiseEvent NodeMouseMove(e, r.Node)
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _hover = Nothing
            _tip.Hide(Me)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim r As Row = HitTest(e.Location)
            If r IsNot Nothing AndAlso r.Node IsNot Nothing AndAlso Not ExpanderBounds(r).Contains(e.Location) Then RaiseEvent NodeMouseDblClick(e, r.Node)
        End Sub

        ''' <summary>
        ''' Mono builds every DragEventArgs with KeyState 0, whatever is held. The drag events get a
        ''' copy with the key state of the keys and buttons held, as Windows sets it: left button 1,
        ''' right 2, Shift 4, Ctrl 8, middle 16, Alt 32. The copy's Effect is handed back to Mono's.
        ''' </summary>
        Private Shared Function Keyed(ByVal e As DragEventArgs) As DragEventArgs
            Dim state As Integer = If((MouseButtons And MouseButtons.Left) <> 0, 1, 0) Or If((MouseButtons And MouseButtons.Right) <> 0, 2, 0) Or
                If((ModifierKeys And Keys.Shift) <> 0, 4, 0) Or If((ModifierKeys And Keys.Control) <> 0, 8, 0) Or
                If((MouseButtons And MouseButtons.Middle) <> 0, 16, 0) Or If((ModifierKeys And Keys.Alt) <> 0, 32, 0)
            Return New DragEventArgs(e.Data, state, e.X, e.Y, e.AllowedEffect, e.Effect)
        End Function

        ''' <summary>Raises the drag enter of the group or node under the pointer.</summary>
        Private Sub DragEnterItem(ByVal e As DragEventArgs)
            Dim r As Row = HitTest(PointToClient(New Point(e.X, e.Y)))
            _dragItem = ItemOf(r)
            If r Is Nothing Then Return
            If r.Node Is Nothing Then RaiseEvent GroupDragEnter(e, r.Group) Else RaiseEvent NodeDragEnter(e, r.Node)
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            Dim k As DragEventArgs = Keyed(e)
            DragEnterItem(k)
            MyBase.OnDragEnter(k)
            e.Effect = k.Effect
        End Sub

        ''' <summary>Raises the item drag enter again whenever the pointer reaches another group or node.</summary>
        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            Dim k As DragEventArgs = Keyed(e)
            If ItemOf(HitTest(PointToClient(New Point(e.X, e.Y)))) IsNot _dragItem Then DragEnterItem(k)
            MyBase.OnDragOver(k)
            e.Effect = k.Effect
        End Sub

        ''' <summary>The drop on the group or node under the pointer is raised before the control's own DragDrop.</summary>
        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            Dim k As DragEventArgs = Keyed(e)
            Dim r As Row = HitTest(PointToClient(New Point(e.X, e.Y)))
            _dragItem = Nothing
            If r IsNot Nothing Then
                If r.Node Is Nothing Then RaiseEvent GroupDragDrop(k, r.Group) Else RaiseEvent NodeDragDrop(k, r.Node)
            End If
            MyBase.OnDragDrop(k)
            e.Effect = k.Effect
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
