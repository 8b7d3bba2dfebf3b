' Stand-in for PureComponents.ActionSet, the ribbon control library that no registry serves:
' its enumerations, event arguments and theme controller, and the shared drawing helpers.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports PureComponents.ActionSet.Items

Namespace PureComponents.ActionSet.RibbonUI

    Public Enum RibbonBackground
        Gradient
        Secondary
    End Enum

    ''' <summary>Vertical stacks controls top to bottom (in columns in a group panel); Horizontal puts them side by side.</summary>
    Public Enum RibbonLayoutType
        Vertical = 0
        Horizontal = 1
    End Enum

    Public Enum RibbonThemeColor
        Blue
    End Enum

    Public Class RibbonMenuItemEventArgs
        Inherits EventArgs
        Public Sub New(ByVal item As RibbonMenuItem)
            MenuItem = item
        End Sub
        ''' <summary>The clicked item object.</summary>
        Public ReadOnly Property MenuItem As RibbonMenuItem
    End Class

    Public Class RibbonRecentFileClickEventArgs
        Inherits EventArgs
        Public Sub New(ByVal index As Integer)
            Me.Index = index
        End Sub
        ''' <summary>The clicked entry's place in RecentFiles, from 0.</summary>
        Public ReadOnly Property Index As Integer
    End Class

    Public Class RibbonQuickAccessBarButtonEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A text strip of the ribbon (quick access toolbar, status bar); setting Text repaints the ribbon.</summary>
    Public Class RibbonStrip
        Private ReadOnly _owner As Control
        Private _text As String = ""

        Friend Sub New(ByVal owner As Control)
            _owner = owner
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
                _owner.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>Sets the colour and fonts that every ribbon control of the program draws with.</summary>
    Public Class RibbonThemeController
        Inherits Component
        Implements ISupportInitialize

        ''' <summary>The colour scheme; Blue is the one drawn.</summary>
        Public Property Color As RibbonThemeColor
        ''' <summary>Kept; plain tool tips have no font of their own.</summary>
        Public Property ScreenTipFont As Font
        ''' <summary>Kept; a plain rendering has no transitions.</summary>
        Public Property TransitionTime As Integer

        Public Property Font As Font
            Get
                Return Theme.TextFont
            End Get
            Set(ByVal value As Font)
                Theme.TextFont = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Blue palette, font, tool tips and the drawing and menu helpers shared by the ribbon controls.</summary>
    Friend NotInheritable Class Theme
        Friend Shared ReadOnly Light As Color = Color.FromArgb(228, 238, 252)
        Friend Shared ReadOnly Mid As Color = Color.FromArgb(196, 218, 247)
        Friend Shared ReadOnly Panel As Color = Color.FromArgb(213, 228, 248)
        Friend Shared ReadOnly Border As Color = Color.FromArgb(141, 178, 227)
        Friend Shared ReadOnly Dark As Color = Color.FromArgb(77, 120, 180)
        Friend Shared ReadOnly Ink As Color = Color.FromArgb(21, 66, 139)
        Friend Shared ReadOnly Hot As Color = Color.FromArgb(255, 231, 162)
        Friend Shared ReadOnly Checked As Color = Color.FromArgb(255, 204, 120)
        Friend Shared ReadOnly Pressed As Color = Color.FromArgb(245, 170, 80)
        Friend Shared ReadOnly Tips As New ToolTip() With {.ShowAlways = True}
        Private Shared _font As Font

        Friend Shared Property TextFont As Font
            Get
                Return If(_font, Control.DefaultFont)
            End Get
            Set(ByVal value As Font)
                _font = value
            End Set
        End Property

        Friend Shared Sub PaintBack(ByVal g As Graphics, ByVal r As Rectangle, ByVal kind As RibbonBackground)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If kind = RibbonBackground.Gradient Then
                Using b As New LinearGradientBrush(r, Light, Mid, LinearGradientMode.Vertical)
                    g.FillRectangle(b, r)
                End Using
            Else
                Using b As New SolidBrush(Light)
                    g.FillRectangle(b, r)
                End Using
            End If
        End Sub

        ''' <summary>A caption bar: darker gradient, optional 16 px icon at the left, text centred.</summary>
        Friend Shared Sub DrawCaption(ByVal g As Graphics, ByVal r As Rectangle, ByVal text As String, ByVal icon As Image)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using b As New LinearGradientBrush(r, Mid, Border, LinearGradientMode.Vertical)
                g.FillRectangle(b, r)
            End Using
            If icon IsNot Nothing Then g.DrawImage(icon, r.X + 4, r.Y + (r.Height - 16) \ 2, 16, 16)
            Using f As New Font(TextFont, FontStyle.Bold)
                TextRenderer.DrawText(g, text, f, r, Ink, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
        End Sub

        ''' <summary>A control's name without its type suffix: "AddGroupRibbonButton" gives "AddGroup".</summary>
        Friend Shared Function NameLabel(ByVal name As String) As String
            Dim i As Integer = name.IndexOf("Ribbon")
            Return If(i > 0, name.Substring(0, i), name)
        End Function

        Friend Shared Function Spaced(ByVal s As String) As String
            Return Regex.Replace(s, "(?<=[a-z])(?=[A-Z])", " ")
        End Function

        ''' <summary>The text, or its capitals ("FixSpaces" gives "FS") when a word or (unwrapped) the whole text is wider than width.</summary>
        Friend Shared Function Fit(ByVal s As String, ByVal width As Integer, ByVal wrap As Boolean) As String
            Dim parts() As String = If(wrap, s.Split(" "c), New String() {s})
            For Each part As String In parts
                If TextRenderer.MeasureText(part, TextFont, Size.Empty, TextFormatFlags.NoPadding).Width > width Then
                    Dim caps As String = ""
                    For Each ch As Char In s
                        If Char.IsUpper(ch) Then caps &= ch
                    Next
                    Return If(caps = "", s.Substring(0, 1), caps)
                End If
            Next
            Return s
        End Function

        ''' <summary>Adds ToolStrip entries for ribbon menu items: separators become lines, items with
        ''' Subitems sub-menus, the others entries whose Click calls click with the ribbon item.</summary>
        Friend Shared Sub AddMenuItems(ByVal target As ToolStripItemCollection, ByVal items As List(Of RibbonMenuItem), ByVal click As Action(Of RibbonMenuItem))
            For Each item As RibbonMenuItem In items
                If TypeOf item Is RibbonMenuSeparator Then
                    target.Add(New ToolStripSeparator())
                    Continue For
                End If
                Dim entry As New ToolStripMenuItem(item.Text, item.Image) With {.Tag = item, .ToolTipText = item.Description}
                Dim parent As RibbonMenuTopLevelItem = TryCast(item, RibbonMenuTopLevelItem)
                If parent IsNot Nothing AndAlso parent.Subitems.Count > 0 Then
                    AddMenuItems(entry.DropDownItems, parent.Subitems, click)
                Else
                    AddHandler entry.Click, Sub() click(item)
                End If
                target.Add(entry)
            Next
        End Sub
    End Class

End Namespace
