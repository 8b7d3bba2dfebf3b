' Stand-in for PureComponents.ActionSet, the ribbon control library that no registry serves:
' the ribbon that draws a borderless window's chrome, its application button, and RibbonForm.
Imports System.ComponentModel
Imports PureComponents.ActionSet.Controls
Imports PureComponents.ActionSet.Items

Namespace PureComponents.ActionSet.RibbonUI

    ''' <summary>The application button: a "File" button whose menu is its ContextMenuStrip, built by the ribbon
    ''' each time it opens from MenuItems, RecentFiles, Options (while OptionsButtonVisible) and Exit.</summary>
    Public Class RibbonApplicationButton
        Inherits RibbonButton

        Public ReadOnly Property MenuItems As New List(Of RibbonMenuItem)
        Public ReadOnly Property RecentFiles As New List(Of String)
        Public Property OptionsButtonVisible As Boolean = True

        ''' <summary>Drawn before the "File" text when set.</summary>
        Public Property Icon As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            ContextMenuStrip.Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>
    ''' Fills a borderless form with its chrome: a caption (application button, Text, help, minimize,
    ''' maximize/restore and close buttons; dragging it moves the form, a double-click maximizes or restores it),
    ''' the strip of Tabs, the selected tab, the ClientContainer below it and a status bar whose grip at its right
    ''' end resizes the form.
    ''' </summary>
    ''' <remarks>
    ''' Menus are ordinary ContextMenuStrips rebuilt each time they open: ApplicationButton.PerformClick() opens
    ''' ApplicationButton.ContextMenuStrip, whose ToolStripMenuItems (Tag = the ribbon item) raise the ribbon's
    ''' events on PerformClick() or a mouse click. RibbonDropDownButton works the same way.
    ''' </remarks>
    Public Class Ribbon
        Inherits RibbonControl

        Private Const CaptionHeight As Integer = 26, TabHeight As Integer = 23, StatusHeight As Integer = 22
        Private ReadOnly _captionButtons() As RibbonButton
        Private _selected As Integer
        Private _dragFrom As Point
        Private _dragging As Boolean
        ''' <summary>The form's bounds before the maximize button filled the screen with it; Empty otherwise.</summary>
        Private _restoreBounds As Rectangle
        ''' <summary>The form's size when a press on the grip started resizing it; Empty otherwise.</summary>
        Private _sizeFrom As Size

        Public Event RibbonApplicationMenuItemClick(ByVal sender As Object, ByVal e As RibbonMenuItemEventArgs)
        Public Event RibbonApplicationMenuRecentFileClick(ByVal sender As Object, ByVal e As RibbonRecentFileClickEventArgs)
        Public Event RibbonApplicationMenuOptionsButtonClick As EventHandler
        Public Event RibbonApplicationMenuExitButtonClick As EventHandler
        ''' <summary>Never raised: the quick access toolbar has no buttons here.</summary>
        Public Event RibbonQuickAccessBarItemClick(ByVal sender As Object, ByVal e As RibbonQuickAccessBarButtonEventArgs)
        Public Event HelpButtonClick As EventHandler

        Public Sub New()
            BackColor = Theme.Mid
            QuickAccessToolbar = New RibbonStrip(Me)
            StatusBar = New RibbonStrip(Me)
            ApplicationButton.Name = "ApplicationButton"
            ApplicationButton.Text = "File"
            ApplicationButton.BackColor = Theme.Border
            ApplicationButton.ContextMenuStrip = New ContextMenuStrip() With {.ShowItemToolTips = True}
            AddHandler ApplicationButton.ContextMenuStrip.Opening, AddressOf BuildApplicationMenu
            _captionButtons = {CaptionButton("HelpButton", "?", "Help", Sub() RaiseEvent HelpButtonClick(Me, EventArgs.Empty)),
                               CaptionButton("MinimizeButton", "_", "Minimize", Sub() FindForm().WindowState = FormWindowState.Minimized),
                               CaptionButton("MaximizeButton", "□", "Maximize or Restore", AddressOf MaximizeOrRestore),
                               CaptionButton("CloseButton", "×", "Close", Sub() FindForm().Close())}
            Controls.Add(ApplicationButton)
            Controls.AddRange(_captionButtons)
        End Sub

        ''' <summary>A button of the caption's right end, raising click.</summary>
        Private Function CaptionButton(ByVal name As String, ByVal text As String, ByVal tip As String, ByVal click As Action) As RibbonButton
            Dim button As New RibbonButton() With {.Name = name, .Text = text, .ScreenTip = New ActionScreenTip() With {.Text = tip}}
            AddHandler button.Click, Sub() click()
            Return button
        End Function

        ''' <summary>Fills the screen's working area with the form, or gives it back the bounds it had. Mono reads
        ''' a maximized borderless form's WindowState back as Normal and then restores nothing, so no WindowState.</summary>
        Private Sub MaximizeOrRestore()
            Dim form As Form = FindForm()
            If _restoreBounds.IsEmpty Then
                _restoreBounds = form.Bounds
                form.Bounds = Screen.FromControl(form).WorkingArea
            Else
                form.Bounds = _restoreBounds
                _restoreBounds = Rectangle.Empty
            End If
        End Sub

        Private Function GripBounds() As Rectangle
            Return New Rectangle(Width - 16, Height - 16, 16, 16)
        End Function

        Public ReadOnly Property ApplicationButton As New RibbonApplicationButton()
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        ''' <summary>Text shown in the caption after the application button.</summary>
        Public ReadOnly Property QuickAccessToolbar As RibbonStrip
        Public ReadOnly Property StatusBar As RibbonStrip
        Public Property FormBackground As RibbonBackground
        ''' <summary>Kept: the plain rendering draws no shadow.</summary>
        Public Property DropShadow As Boolean

        ''' <summary>The control filling the space between the tabs and the status bar.</summary>
        Public Property ClientContainer As Control

        Private Sub BuildApplicationMenu(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim items As ToolStripItemCollection = ApplicationButton.ContextMenuStrip.Items
            items.Clear()
            Theme.AddMenuItems(items, ApplicationButton.MenuItems, Sub(item) RaiseEvent RibbonApplicationMenuItemClick(Me, New RibbonMenuItemEventArgs(item)))
            items.Add(New ToolStripSeparator())
            For i As Integer = 0 To ApplicationButton.RecentFiles.Count - 1
                Dim index As Integer = i
                items.Add(ApplicationButton.RecentFiles(i), Nothing, Sub() RaiseEvent RibbonApplicationMenuRecentFileClick(Me, New RibbonRecentFileClickEventArgs(index)))
            Next
            If ApplicationButton.RecentFiles.Count > 0 Then items.Add(New ToolStripSeparator())
            If ApplicationButton.OptionsButtonVisible Then items.Add("Options", Nothing, Sub() RaiseEvent RibbonApplicationMenuOptionsButtonClick(Me, EventArgs.Empty))
            items.Add("Exit", Nothing, Sub() RaiseEvent RibbonApplicationMenuExitButtonClick(Me, EventArgs.Empty))
            e.Cancel = False
        End Sub

        Private Function HeaderBounds(ByVal index As Integer) As Rectangle
            Dim x As Integer = 6, w As Integer = 0
            For i As Integer = 0 To index
                x += w
                w = TextRenderer.MeasureText(Tabs(i).Text, Theme.TextFont).Width + 16
            Next
            Return New Rectangle(x, CaptionHeight, w, TabHeight)
        End Function

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ApplicationButton.SetBounds(3, 2, 50, CaptionHeight - 4)
            For i As Integer = 0 To _captionButtons.Length - 1
                _captionButtons(i).SetBounds(Width - 26 * (_captionButtons.Length - i), 3, 22, CaptionHeight - 6)
            Next
            Dim top As Integer = CaptionHeight + TabHeight, area As Integer = 0
            For Each tab As RibbonTab In Tabs
                For Each c As Control In tab.Controls
                    area = Math.Max(area, c.Height + 6)
                Next
            Next
            For i As Integer = 0 To Tabs.Count - 1
                Tabs(i).SetBounds(0, top, Width, area)
                Tabs(i).Visible = (i = _selected)
            Next
            top += area
            If ClientContainer IsNot Nothing Then ClientContainer.SetBounds(0, top, Width, Math.Max(0, Height - top - StatusHeight))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Theme.PaintBack(g, ClientRectangle, FormBackground)
            Theme.DrawCaption(g, New Rectangle(0, 0, Width, CaptionHeight), Text, Nothing)
            TextRenderer.DrawText(g, QuickAccessToolbar.Text, Theme.TextFont, New Rectangle(58, 0, 200, CaptionHeight), Theme.Ink, TextFormatFlags.VerticalCenter)
            For i As Integer = 0 To Tabs.Count - 1
                Dim r As Rectangle = HeaderBounds(i)
                If i = _selected Then
                    Using b As New SolidBrush(Theme.Light), p As New Pen(Theme.Border)
                        g.FillRectangle(b, r)
                        g.DrawLines(p, New Point() {New Point(r.Left, r.Bottom), New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(r.Right, r.Bottom)})
                    End Using
                End If
                TextRenderer.DrawText(g, Tabs(i).Text, Theme.TextFont, r, Theme.Ink, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            Dim status As New Rectangle(0, Height - StatusHeight, Width, StatusHeight)
            Using b As New SolidBrush(Theme.Dark)
                g.FillRectangle(b, status)
            End Using
            status.Inflate(-6, 0)
            TextRenderer.DrawText(g, StatusBar.Text, Theme.TextFont, status, Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            ControlPaint.DrawSizeGrip(g, Theme.Dark, GripBounds())
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>A click on a tab header selects that tab; a press elsewhere on the caption starts moving the form,
        ''' one on the grip resizing it.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For i As Integer = 0 To Tabs.Count - 1
                If HeaderBounds(i).Contains(e.Location) Then
                    _selected = i
                    PerformLayout()
                    Invalidate()
                    Return
                End If
            Next
            _dragging = (e.Button = MouseButtons.Left AndAlso e.Y < CaptionHeight)
            _dragFrom = e.Location
            _sizeFrom = If(e.Button = MouseButtons.Left AndAlso GripBounds().Contains(e.Location), FindForm().Size, Size.Empty)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim form As Form = FindForm()
            If _dragging AndAlso form IsNot Nothing Then form.Location += New Size(e.X - _dragFrom.X, e.Y - _dragFrom.Y)
            If Not _sizeFrom.IsEmpty Then form.Size = _sizeFrom + New Size(e.X - _dragFrom.X, e.Y - _dragFrom.Y)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _dragging = False
            _sizeFrom = Size.Empty
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Y < CaptionHeight Then MaximizeOrRestore()
        End Sub

        ''' <summary>Shows the new text in the caption and as the form's title.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If FindForm() IsNot Nothing Then FindForm().Text = Text
            MyBase.OnTextChanged(e)
        End Sub
    End Class

    ''' <summary>A window frame drawn inside a borderless form: a caption with Icon and Text over its ClientContainer.</summary>
    Public Class RibbonForm
        Inherits RibbonControl

        Private Const CaptionHeight As Integer = 28

        Public Property ClientContainer As Control
        Public Property Icon As Image

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If ClientContainer IsNot Nothing Then ClientContainer.SetBounds(1, CaptionHeight, Width - 2, Math.Max(0, Height - CaptionHeight - 1))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Theme.PaintBack(e.Graphics, ClientRectangle, RibbonBackground.Gradient)
            Theme.DrawCaption(e.Graphics, New Rectangle(0, 0, Width, CaptionHeight), Text, Icon)
            Using p As New Pen(Theme.Dark)
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
