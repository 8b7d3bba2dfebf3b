' Stand-in for PureComponents.ActionSet, the ribbon control library that no registry serves:
' its buttons (large and small buttons, toggling group items, drop-down buttons) and text box.
Imports System.ComponentModel
Imports PureComponents.ActionSet.Common
Imports PureComponents.ActionSet.Controls
Imports PureComponents.ActionSet.Items

Namespace PureComponents.ActionSet.RibbonUI

    ''' <summary>A flat ribbon button raising Click; 40 px or taller it is large (image above the text), else small
    ''' (image left). Without an image and text it shows its name (without the type suffix).</summary>
    Public Class RibbonButton
        Inherits Control

        Private _hot As Boolean
        Private _down As Boolean

        Public Sub New()
            SetStyle(ControlStyles.Selectable Or ControlStyles.StandardDoubleClick, False)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Image As Image

        ''' <summary>Shown as the tool tip while Active.</summary>
        Public Property ScreenTip As ActionScreenTip

        ''' <summary>Clicks the button as the mouse does, if it is enabled.</summary>
        Public Sub PerformClick()
            If Enabled Then OnClick(EventArgs.Empty)
        End Sub

        ''' <summary>Width kept at the right for a drop-down arrow.</summary>
        Friend ArrowWidth As Integer

        ''' <summary>Text, or with no image and no text (or the designer's default "RibbonButton1") the name.</summary>
        Friend Function ShownText() As String
            If Text <> "" AndAlso Not Text Like "Ribbon*#" Then Return Text
            Return If(Image Is Nothing, Theme.NameLabel(Name), "")
        End Function

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            Dim tip As String = ""
            If ScreenTip IsNot Nothing AndAlso ScreenTip.Active Then
                tip = ScreenTip.Text
                If ScreenTip.Description <> "" Then tip &= vbCrLf & ScreenTip.Description
            ElseIf ShownText() <> Text Then
                tip = Theme.Spaced(Theme.NameLabel(Name))
            End If
            Theme.Tips.SetToolTip(Me, tip)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _hot = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _hot = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _down = (e.Button = MouseButtons.Left)
            Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            _down = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnEnabledChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim back As Color = BackColor
            If Enabled AndAlso _down AndAlso _hot Then
                back = Theme.Pressed
            ElseIf TypeOf Me Is RibbonButtonGroupItem AndAlso DirectCast(Me, RibbonButtonGroupItem).Selected Then
                back = Theme.Checked
            ElseIf Enabled AndAlso _hot Then
                back = Theme.Hot
            End If
            If back <> BackColor Then
                Using b As New SolidBrush(back), p As New Pen(Theme.Dark)
                    g.FillRectangle(b, ClientRectangle)
                    g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
                End Using
            End If
            Dim large As Boolean = Height >= 40
            Dim r As New Rectangle(2, 1, Width - 4 - ArrowWidth, Height - 2)
            If ArrowWidth > 0 Then
                Dim x As Integer = Width - ArrowWidth, y As Integer = Height \ 2 - 1
                g.FillPolygon(If(Enabled, Brushes.Black, SystemBrushes.GrayText), New Point() {New Point(x, y), New Point(x + 6, y), New Point(x + 3, y + 3)})
            End If
            If Image IsNot Nothing Then
                Dim side As Integer = If(large, 32, 16)
                Dim ir As Rectangle = If(large, New Rectangle((Width - side) \ 2, 3, side, side), New Rectangle(2, (Height - side) \ 2, side, side))
                If Enabled Then g.DrawImage(Image, ir) Else ControlPaint.DrawImageDisabled(g, Image, ir.X, ir.Y, back)
                If large Then r = New Rectangle(2, ir.Bottom + 2, Width - 4, Height - ir.Bottom - 3) Else r = New Rectangle(ir.Right + 2, 1, r.Right - ir.Right - 2, Height - 2)
            End If
            Dim s As String = ShownText()
            If s = "" OrElse r.Width <= 0 Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding
            If large Then flags = flags Or TextFormatFlags.WordBreak
            If large OrElse Image Is Nothing Then flags = flags Or TextFormatFlags.HorizontalCenter
            TextRenderer.DrawText(g, Theme.Fit(s, r.Width, large), Theme.TextFont, r, If(Enabled, Theme.Ink, SystemColors.GrayText), flags)
        End Sub
    End Class

    ''' <summary>A button in a RibbonButtonGroup. A Selectable item toggles Selected when clicked; Selected shows as pressed.</summary>
    Public Class RibbonButtonGroupItem
        Inherits RibbonButton

        Private _selected As Boolean

        Public Property ImageAlign As ImageAlignment
        ''' <summary>Kept: the plain rendering draws square edges.</summary>
        Public Property LeftEdge As Boolean
        ''' <summary>Kept: the plain rendering draws square edges.</summary>
        Public Property RightEdge As Boolean
        Public Property Selectable As Boolean = True

        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                _selected = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If Selectable Then Selected = Not Selected
            MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>A button that opens a menu of MenuItems (AssociatedMenu instead, when set) and raises MenuItemClick
    ''' with the clicked item. The menu is its ContextMenuStrip, rebuilt each time it opens.</summary>
    Public Class RibbonDropDownButton
        Inherits RibbonButton

        Public ReadOnly Property MenuItems As New List(Of RibbonMenuItem)
        Public Property AssociatedMenu As ContextMenuStrip
        Public Property ImageAlign As ImageAlignment

        Public Event MenuItemClick(ByVal sender As Object, ByVal e As RibbonMenuItemEventArgs)

        Public Sub New()
            ArrowWidth = 10
            ContextMenuStrip = New ContextMenuStrip() With {.ShowItemToolTips = True}
            AddHandler ContextMenuStrip.Opening, AddressOf BuildMenu
        End Sub

        Private Sub BuildMenu(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim menu As ContextMenuStrip = DirectCast(sender, ContextMenuStrip)
            menu.Items.Clear()
            Theme.AddMenuItems(menu.Items, MenuItems, Sub(item) RaiseEvent MenuItemClick(Me, New RibbonMenuItemEventArgs(item)))
            e.Cancel = False
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Dim menu As ContextMenuStrip = If(AssociatedMenu, ContextMenuStrip)
            menu.Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>A plain text box.</summary>
    Public Class RibbonTextBox
        Inherits TextBox
    End Class

End Namespace
