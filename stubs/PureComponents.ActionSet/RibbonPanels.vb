' Stand-in for PureComponents.ActionSet, the ribbon control library that no registry serves:
' its containers (tab, group panel, button group, toolbar, panels), each laying out its own controls.
Imports System.ComponentModel
Imports PureComponents.ActionSet.Controls

Namespace PureComponents.ActionSet.RibbonUI

    ''' <summary>Base of the ribbon's containers: double-buffered, never focused, repainted on resize and on a
    ''' new Text, laid out again by EndInit.</summary>
    Public MustInherit Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Protected Sub New()
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

    ''' <summary>A ribbon tab: its group panels side by side, in the order they were added.</summary>
    Public Class RibbonTab
        Inherits RibbonControl

        Public Sub New()
            BackColor = Theme.Light
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim x As Integer = 3
            For Each c As Control In Controls
                c.Location = New Point(x, 3)
                x += c.Width + 3
            Next
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            Theme.PaintBack(e.Graphics, ClientRectangle, RibbonBackground.Gradient)
            Using p As New Pen(Theme.Border)
                e.Graphics.DrawLine(p, 0, Height - 1, Width, Height - 1)
            End Using
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Parent IsNot Nothing Then Parent.Invalidate()
            MyBase.OnTextChanged(e)
        End Sub
    End Class

    ''' <summary>A framed group of controls with its caption (Text) at the bottom. Horizontal puts the controls
    ''' side by side; Vertical stacks them in columns as high as the space above the caption.</summary>
    Public Class RibbonGroupPanel
        Inherits RibbonControl

        Private Const CaptionHeight As Integer = 17

        Public Property LayoutType As RibbonLayoutType = RibbonLayoutType.Horizontal
        ''' <summary>Kept: the plain rendering draws no dialog launcher.</summary>
        Public Property ShowDialogLauncher As Boolean = True
        Public Property DialogLauncherScreenTip As ActionScreenTip

        Public Sub New()
            BackColor = Theme.Panel
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim bottom As Integer = Height - CaptionHeight - 2
            Dim x As Integer = 3, y As Integer = 3, column As Integer = 0
            For Each c As Control In Controls
                If LayoutType = RibbonLayoutType.Vertical Then
                    If y > 3 AndAlso y + c.Height > bottom Then
                        x += column + 2
                        y = 3
                        column = 0
                    End If
                    c.Location = New Point(x, y)
                    y += c.Height + 3
                    column = Math.Max(column, c.Width)
                Else
                    c.Location = New Point(x, 3)
                    x += c.Width
                End If
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim caption As New Rectangle(0, Height - CaptionHeight, Width, CaptionHeight)
            Using b As New SolidBrush(Theme.Mid), p As New Pen(Theme.Border)
                e.Graphics.FillRectangle(b, caption)
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
            TextRenderer.DrawText(e.Graphics, Text, Theme.TextFont, caption, Theme.Ink, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>Buttons joined in a framed row (Horizontal) or column (Vertical). With FillLayout the items share
    ''' the group's length equally; across they always fill a column and keep their height in a row.</summary>
    Public Class RibbonButtonGroup
        Inherits RibbonControl

        Private _layoutType As RibbonLayoutType = RibbonLayoutType.Horizontal

        Public Property FillLayout As Boolean

        Public Property LayoutType As RibbonLayoutType
            Get
                Return _layoutType
            End Get
            Set(ByVal value As RibbonLayoutType)
                _layoutType = value
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim n As Integer = Controls.Count
            If n = 0 Then Return
            Dim pos As Integer = 1
            For Each c As Control In Controls
                If _layoutType = RibbonLayoutType.Horizontal Then
                    Dim w As Integer = If(FillLayout, (Width - 1) \ n - 1, c.Width)
                    c.SetBounds(pos, 1, w, If(FillLayout, Height - 2, c.Height))
                    pos += w + 1
                Else
                    Dim h As Integer = If(FillLayout, (Height - 1) \ n - 1, c.Height)
                    c.SetBounds(1, pos, Width - 2, h)
                    pos += h + 1
                End If
            Next
            Invalidate()
        End Sub

        ''' <summary>Frames the items: the border colour shows around them and in the 1 px gaps between them.</summary>
        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            Dim r As Rectangle = Rectangle.Empty
            For Each c As Control In Controls
                r = If(r.IsEmpty, c.Bounds, Rectangle.Union(r, c.Bounds))
            Next
            r.Inflate(1, 1)
            Using b As New SolidBrush(Theme.Border)
                e.Graphics.FillRectangle(b, r)
            End Using
        End Sub
    End Class

    ''' <summary>A strip of buttons laid out left to right inside its Padding, centred vertically.</summary>
    Public Class RibbonToolbar
        Inherits RibbonControl

        Public Sub New()
            BackColor = Theme.Mid
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim x As Integer = Padding.Left + 3
            For Each c As Control In Controls
                c.Location = New Point(x, Padding.Top + (Height - Padding.Vertical - c.Height) \ 2)
                x += c.Width + 3
            Next
        End Sub

        Protected Overrides Sub OnPaddingChanged(ByVal e As EventArgs)
            MyBase.OnPaddingChanged(e)
            PerformLayout()
        End Sub
    End Class

    ''' <summary>A panel painted with the ribbon's background.</summary>
    Public Class RibbonPanel
        Inherits Panel

        Public Property FormBackground As RibbonBackground

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            Theme.PaintBack(e.Graphics, ClientRectangle, FormBackground)
        End Sub
    End Class

    ''' <summary>A panel showing its InnerControl over all of its area.</summary>
    Public Class RibbonScrollablePanel
        Inherits RibbonPanel
        Implements ISupportInitialize

        Private _inner As Control

        Public Property InnerControl As Control
            Get
                Return _inner
            End Get
            Set(ByVal value As Control)
                If _inner IsNot Nothing Then Controls.Remove(_inner)
                _inner = value
                If value IsNot Nothing Then
                    value.Dock = DockStyle.Fill
                    Controls.Add(value)
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

End Namespace
