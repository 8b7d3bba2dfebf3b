' Sets up the form's two panes, the navigator tree and the rich-text content box, with their
' context menus, and keeps the navigator, window title and Paste button in step with the loaded
' project. ConfigureContentBox and ConfigureNavigator size each control into its split-container
' panel, and ConfigureNavigator hands colouring to ApplyNavigatorStyle, which swaps in a whole new
' style tree per theme. PopulateNavigator rebuilds the tree from _projectData, recursing through
' GetNodeChildren, and both write the shared _selectedNode that ExpandToNode then reveals. One
' GroupMenu and one NodeMenu instance are attached to every group and node, so items added to
' those menus appear on all of them.
Imports System.ComponentModel
Imports System.Resources
Imports System.Data.OleDb

Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization

Imports PureComponents.Navigator
Imports PureComponents.ActionSet
Imports PureComponents.ActionSet.RibbonUI
Imports PureComponents.ActionSet.Controls

Imports System.Windows.Forms.PrintPreviewDialog
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class RibbonForm
    Inherits System.Windows.Forms.Form

#Region " Private Methods: Configure Controls "

    ''' <summary>
    ''' Places the rich text box in Panel2, sized from the panel's client area, with its context
    ''' menu and its editing and drag-and-drop behaviour set before it is added.
    ''' </summary>
    Private Sub ConfigureContentBox()
        ' With all four anchors the box stretches and shrinks with Panel2, keeping the distances
        ' to the panel edges it has when added.
        Me.ContentBox.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        ' The box is 2 pixels narrower and 2 pixels shorter than the panel's client area: a 400 x
        ' 300 client area gives a 398 x 298 box.
        Me.ContentBox.Size = New System.Drawing.Size(Me.SplitContainer1.Panel2.ClientSize.Width - 2, Me.SplitContainer1.Panel2.ClientSize.Height - 2)
        ' This attaches the ContentBoxMenu instance itself, so the items that
        ' ConfigureContentBoxMenu adds to it show here whichever of the two runs first.
        Me.ContentBox.ContextMenu = Me.ContentBoxMenu
        ' With AcceptsTab the Tab key inserts a tab character into the text instead of moving
        ' focus to the next control.
        Me.ContentBox.AcceptsTab = True
        Me.ContentBox.AllowDrop = True
        Me.ContentBox.AutoWordSelection = True
        ' AllowDrop accepts drops onto the box, and EnableAutoDragDrop lets the rich text box move
        ' dragged text and images itself, with no drag event handlers needed.
        Me.ContentBox.EnableAutoDragDrop = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.ContentBox)
    End Sub
    ''' <summary>
    ''' Places the navigator in Panel1 with its theme, hover tracking, drop support, context menu
    ''' and the Default colour scheme, then adds it to the panel.
    ''' </summary>
    Private Sub ConfigureNavigator()
        ' _navTheme chooses the library theme; the colours are set separately by
        ' ApplyNavigatorStyle further down this method.
        Me.Navigator1.Theme = Me._navTheme
        Me.Navigator1.Style.TrackNodeHover = True
        Me.Navigator1.AllowDrop = True
        Me.Navigator1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        ' Width is Panel1's client width less 2 and height its client height less 30, so a 250 x
        ' 500 area gives 248 x 470; the anchors keep that difference as the panel resizes.
        Me.Navigator1.Size = New System.Drawing.Size(Me.SplitContainer1.Panel1.ClientSize.Width - 2, Me.SplitContainer1.Panel1.ClientSize.Height - 30)
        Me.Navigator1.ContextMenu = Me.NavigatorMenu
        ' TabIndex 0 puts the navigator first in Panel1's tab order.
        Me.Navigator1.TabIndex = 0
        ' The Default scheme is applied before the control joins Panel1, so it first appears
        ' already coloured.
        Me.ApplyNavigatorStyle(NavStyle.Default)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Navigator1)
    End Sub

    ''' <summary>
    ''' Builds a fresh NavigatorStyle with one default GroupStyle, TreeStyle and NodeStyle for the
    ''' chosen theme and assigns it to Navigator1, replacing the style it had. Every case wires the
    ''' objects the same way: node style into tree style, tree style into group style, group style
    ''' as DefaultGroupStyle, then Navigator1 as the outer style's Parent just before assignment.
    ''' Properties a case leaves alone keep the values the new objects start with; Default sets only
    ''' BackFadeColor and the two fonts.
    ''' </summary>
    Public Sub ApplyNavigatorStyle(ByVal newStyle As NavStyle)
        Try
            Dim style As NavigatorStyle
            Dim oGroupStyle As GroupStyle
            Dim oNodeStyle As NodeStyle
            Dim oTreeStyle As TreeStyle

            ' Because the style is cleared first, a NavStyle value with no matching Case leaves
            ' the navigator with no style at all rather than the previous theme.
            Me.Navigator1.Style = Nothing
            ' New objects on every call, so no colour from an earlier theme carries into the next
            ' one.
            style = New NavigatorStyle
            oGroupStyle = New GroupStyle
            oNodeStyle = New NodeStyle
            oTreeStyle = New TreeStyle
            ' The five light themes (SilverLight, SunsetLight, WoodLight, Ocean, ForestLight)
            ' share one pattern: a pale group colour fading to White, one icon colour for the
            ' normal, hover and selected states, White selected groups, and a node selection
            ' colour and border with no fade and no ForeColor. The five dark themes (SilverDark,
            ' SunsetDark, WoodDark, SkyDark, ForestDark) also set a light ForeColor and a node
            ' SelectedBackFadeColor.
            Select Case newStyle
                Case NavStyle.Default
                    oGroupStyle.BackFadeColor = System.Drawing.Color.LightSteelBlue
                    ' Group headers use 10.25-point bold and items 8.25-point regular; every case
                    ' repeats this pair, so a font change has to be made in each case.
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    ' The group and tree styles get no Parent of their own; only the outer
                    ' NavigatorStyle is parented, to Navigator1, at the end of the case.
                    oGroupStyle.Parent = Nothing
                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    ' Assigning last, once the whole chain is built, gives the navigator a
                    ' complete style in one step.
                    Me.Navigator1.Style = style


                ' Dark grey scheme built almost entirely from named greys, with white-smoke header
                ' text for contrast on the grey group bands.
                Case NavStyle.SilverDark
                    style.BorderColor = Color.DimGray

                    oGroupStyle.BackColor = Color.Gray
                    oGroupStyle.BackFadeColor = Color.DarkGray
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.ForeColor = Color.WhiteSmoke
                    oGroupStyle.HoverBackFadeColor = Color.LightGray
                    oGroupStyle.IconBackColor = Color.FromArgb(64, 64, 64)
                    oGroupStyle.IconBackFadeColor = Color.Gray
                    oGroupStyle.IconHoverBackColor = Color.DimGray
                    oGroupStyle.IconHoverBackFadeColor = Color.DarkGray
                    oGroupStyle.IconSelectedBackColor = Color.Gray
                    oGroupStyle.IconSelectedBackFadeColor = Color.DarkGray
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = Color.Silver
                    oGroupStyle.SelectedBackFadeColor = Color.FromArgb(224, 224, 224)

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = Color.Gray
                    oNodeStyle.SelectedBackFadeColor = Color.DarkGray
                    oNodeStyle.SelectedBorderColor = Color.Gray

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' SilverLight gives RGB 229,229,229 for the group band fading to White and
                ' 180,180,180 for all three icon states, the light pattern described at the
                ' Select.
                Case NavStyle.SilverLight
                    style.BorderColor = System.Drawing.Color.FromArgb(97, 97, 97)

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(229, 229, 229)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(180, 180, 180)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(180, 180, 180)
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(180, 180, 180)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.White
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.White

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(207, 207, 207)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(162, 162, 162)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' Same light pattern in sand tones: 240,219,181 for groups and 224,180,97 for
                ' every icon state.
                Case NavStyle.SunsetLight
                    style.BorderColor = System.Drawing.Color.FromArgb(175, 126, 35)

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(240, 219, 181)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(224, 180, 97)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(224, 180, 97)
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(224, 180, 97)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.White
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.White

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(232, 200, 140)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(223, 177, 94)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' Dark orange scheme with NavajoWhite header text and node selection fading from
                ' 180,99,1 to 255,192,128.
                Case NavStyle.SunsetDark
                    style.BorderColor = System.Drawing.Color.DarkRed

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(180, 99, 1)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.FromArgb(255, 192, 128)
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.ForeColor = System.Drawing.Color.NavajoWhite
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.FromArgb(255, 208, 162)
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(130, 0, 0)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.FromArgb(255, 122, 0)
                    ' Unlike the other dark themes, this case does not set IconHoverBackFadeColor,
                    ' so it keeps the starting value of the new GroupStyle.
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(180, 99, 1)
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(185, 97, 0)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.FromArgb(255, 177, 106)
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.FromArgb(224, 180, 97)
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.NavajoWhite

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(180, 99, 1)
                    oNodeStyle.SelectedBackFadeColor = System.Drawing.Color.FromArgb(255, 192, 128)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(180, 99, 1)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' Light pattern in rose tones: 228,214,215 for groups and 198,164,168 for every
                ' icon state.
                Case NavStyle.WoodLight
                    style.BorderColor = System.Drawing.Color.FromArgb(137, 86, 92)

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(228, 214, 215)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(198, 164, 168)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(198, 164, 168)
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(198, 164, 168)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.White
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.White

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(208, 185, 187)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(182, 146, 149)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' Dark brown-red scheme; the hover and selected icon colours repeat the group's
                ' own 149,106,106 to 185,157,157 fade.
                Case NavStyle.WoodDark
                    style.BorderColor = System.Drawing.Color.FromArgb(119, 85, 85)

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(149, 106, 106)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.FromArgb(185, 157, 157)
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.ForeColor = System.Drawing.Color.FromArgb(235, 226, 226)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.FromArgb(208, 189, 189)
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(113, 79, 79)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.FromArgb(169, 131, 131)
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(149, 106, 106)
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.FromArgb(185, 157, 157)
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(149, 106, 106)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.FromArgb(185, 157, 157)
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.FromArgb(190, 163, 163)
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.FromArgb(234, 225, 225)

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(149, 106, 106)
                    oNodeStyle.SelectedBackFadeColor = System.Drawing.Color.FromArgb(185, 157, 157)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(149, 106, 106)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style


                ' Uses named blues only; the border and the group back colour are both RoyalBlue,
                ' and node selection fades from RoyalBlue to LightSteelBlue.
                Case NavStyle.SkyDark
                    style.BorderColor = System.Drawing.Color.RoyalBlue

                    oGroupStyle.BackColor = System.Drawing.Color.RoyalBlue
                    oGroupStyle.BackFadeColor = System.Drawing.Color.SkyBlue
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.ForeColor = System.Drawing.Color.LightCyan
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.LightSkyBlue
                    oGroupStyle.IconBackColor = System.Drawing.Color.MediumBlue
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.DeepSkyBlue
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.RoyalBlue
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.SkyBlue
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.CornflowerBlue
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.LightBlue
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.LightSteelBlue
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.LightCyan

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.RoyalBlue
                    oNodeStyle.SelectedBackFadeColor = System.Drawing.Color.LightSteelBlue
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.Blue

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' Light pattern in sea green: 193,225,216 for groups and 137,197,179 for every
                ' icon state.
                Case NavStyle.Ocean
                    style.BorderColor = System.Drawing.Color.FromArgb(65, 131, 111)

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(193, 225, 216)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(137, 197, 179)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(137, 197, 179)
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(137, 197, 179)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.White
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.White

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(164, 210, 198)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(107, 182, 159)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style


                ' Light pattern in green: 190,227,185 for groups and 139,184,118 for every icon
                ' state.
                Case NavStyle.ForestLight
                    style.BorderColor = System.Drawing.Color.FromArgb(94, 138, 72)

                    oGroupStyle.BackColor = System.Drawing.Color.FromArgb(190, 227, 185)
                    oGroupStyle.BackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconBackColor = System.Drawing.Color.FromArgb(139, 184, 118)
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.FromArgb(139, 184, 118)
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(139, 184, 118)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.White
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.White
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.White

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.FromArgb(167, 217, 159)
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.FromArgb(113, 193, 98)

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style

                ' ForeColor, HoverBackFadeColor and IconSelectedBackFadeColor share the same pale
                ' green, 192,255,192, against ForestGreen group bands.
                Case NavStyle.ForestDark
                    style.BorderColor = System.Drawing.Color.DarkGreen

                    oGroupStyle.BackColor = System.Drawing.Color.ForestGreen
                    oGroupStyle.BackFadeColor = System.Drawing.Color.LightGreen
                    oGroupStyle.Font = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold)
                    oGroupStyle.ForeColor = System.Drawing.Color.FromArgb(192, 255, 192)
                    oGroupStyle.HoverBackFadeColor = System.Drawing.Color.FromArgb(192, 255, 192)
                    oGroupStyle.IconBackColor = System.Drawing.Color.DarkGreen
                    oGroupStyle.IconBackFadeColor = System.Drawing.Color.DarkSeaGreen
                    oGroupStyle.IconHoverBackColor = System.Drawing.Color.ForestGreen
                    oGroupStyle.IconHoverBackFadeColor = System.Drawing.Color.LightGreen
                    oGroupStyle.IconSelectedBackColor = System.Drawing.Color.FromArgb(139, 184, 118)
                    oGroupStyle.IconSelectedBackFadeColor = System.Drawing.Color.FromArgb(192, 255, 192)
                    oGroupStyle.Parent = Nothing
                    oGroupStyle.SelectedBackColor = System.Drawing.Color.FromArgb(155, 207, 152)
                    oGroupStyle.SelectedBackFadeColor = System.Drawing.Color.FromArgb(223, 240, 221)

                    oNodeStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    oNodeStyle.SelectedBackColor = System.Drawing.Color.ForestGreen
                    oNodeStyle.SelectedBackFadeColor = System.Drawing.Color.LightGreen
                    oNodeStyle.SelectedBorderColor = System.Drawing.Color.ForestGreen

                    oTreeStyle.NodeStyle = oNodeStyle
                    oTreeStyle.Parent = Nothing
                    oGroupStyle.TreeStyle = oTreeStyle
                    style.DefaultGroupStyle = oGroupStyle
                    style.Parent = Me.Navigator1
                    Me.Navigator1.Style = style
            End Select
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its stack trace intact, so any
            ' failure while building or assigning the style reaches the caller unchanged.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Cut, Copy and Paste reuse the ribbon buttons' Click handlers, so the menu and the ribbon run
    ''' the same code. A "-" entry becomes a separator, and "&amp;" marks the following letter as
    ''' the access key.
    ''' </summary>
    Private Sub ConfigureContentBoxMenu()
        With Me.ContentBoxMenu.MenuItems
            .Add("Add Item With Selected Content...", AddressOf AddNodeContentMenuItem_Click)
            .Add("-")
            .Add("Cu&t", AddressOf CutRibbonButtonGroupItem_Click)
            .Add("&Copy", AddressOf CopyRibbonButtonGroupItem_Click)
            .Add("&Paste", AddressOf PasteRibbonButton_Click)
            .Add("-")
            .Add("&Import Content...", AddressOf ImportContentMenuItem_Click)
            .Add("&Export Content...", AddressOf ExportContentMenuItem_Click)
        End With
    End Sub
    ''' <summary>
    ''' Menu for the navigator as a whole; Add Item shares AddNodeMenuItem_Click with GroupMenu, so
    ''' both routes run one handler.
    ''' </summary>
    Private Sub ConfigureNavigatorMenu()
        Me.NavigatorMenu.MenuItems.Add("Add &Section...", AddressOf AddGroupMenuItem_Click)
        Me.NavigatorMenu.MenuItems.Add("Add &Item...", AddressOf AddNodeMenuItem_Click)
        Me.NavigatorMenu.MenuItems.Add("-")
        Me.NavigatorMenu.MenuItems.Add("D&elete All", AddressOf DeleteAllGroupsMenuItem_Click)
    End Sub
    ''' <summary>
    ''' One GroupMenu instance is attached to every group by PopulateNavigator, so the menu carries
    ''' no group of its own; the same handler runs whichever group was right-clicked.
    ''' </summary>
    Private Sub ConfigureGroupMenu()
        Me.GroupMenu.MenuItems.Add("Move to &Top", AddressOf MoveGroupTopMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("Move &Up", AddressOf MoveGroupUpMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("Move &Down", AddressOf MoveGroupDownMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("Move to &Bottom", AddressOf MoveGroupBottomMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("-")
        Me.GroupMenu.MenuItems.Add("Edit &Section", AddressOf EditGroupMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("D&elete Section", AddressOf DeleteGroupMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("-")
        Me.GroupMenu.MenuItems.Add("Add &Item...", AddressOf AddNodeMenuItem_Click)
        Me.GroupMenu.MenuItems.Add("-")
        Me.GroupMenu.MenuItems.Add("Export Group Content", AddressOf ExportGroupContent_Click)
        Me.GroupMenu.MenuItems.Add("Print Group Content", AddressOf PrintGroupContent_Click)
    End Sub

    ''' <summary>
    ''' One NodeMenu instance serves every node at every depth, attached both in PopulateNavigator
    ''' and in GetNodeChildren; separators split vertical moves, left and right moves, editing, and
    ''' export and print.
    ''' </summary>
    Private Sub ConfigureNodeMenu()
        Me.NodeMenu.MenuItems.Add("Move to &Top", AddressOf MoveNodeTopMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("Move &Up", AddressOf MoveNodeUpMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("Move &Down", AddressOf MoveNodeDownMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("Move to &Bottom", AddressOf MoveNodeBottomMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("-")
        Me.NodeMenu.MenuItems.Add("Move to &Left", AddressOf MoveNodeLeftMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("Move to &Right", AddressOf MoveNodeRightMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("-")
        Me.NodeMenu.MenuItems.Add("Edit &Item", AddressOf EditNodeMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("D&elete Item", AddressOf DeleteNodeMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("Add &Child...", AddressOf AddChildNodeMenuItem_Click)
        Me.NodeMenu.MenuItems.Add("-")
        Me.NodeMenu.MenuItems.Add("Export Node Content", AddressOf ExportNodeContent_Click)
        Me.NodeMenu.MenuItems.Add("Print Node Content", AddressOf PrintNodeContent_Click)
    End Sub

    ''' <summary>
    ''' Rebuilds the navigator from _projectData. The change flags and the selected item are
    ''' cleared first because a freshly loaded tree has no pending edits. With no project data the
    ''' navigator is left empty and the split container is not enabled here.
    ''' </summary>
    Private Sub PopulateNavigator()
        Try
            Dim navGroup As Group
            Dim oGroup As GroupData
            Dim navNode As Node
            Dim oNode As NodeData

            Me._groupChanged = False
            Me._nodeChanged = False
            Me._contentChanged = False
            ' _selectedNode is reset because the loops below, including those inside
            ' GetNodeChildren, set it whenever a NodeId equals LastSelectedNodeId; the last match
            ' visited wins.
            Me._selectedNode = Nothing
            ' Old content goes in two steps, the nodes inside each group and then the groups
            ' themselves, before any new group is added.
            If Not Me.Navigator1.Groups Is Nothing Then
                For Each navGroup In Me.Navigator1.Groups
                    navGroup.Nodes.Clear()
                Next
                Me.Navigator1.Groups.Clear()
            End If
            If Not Me._projectData Is Nothing Then
                For Each oGroup In Me._projectData.Groups
                    ' Tag holds the GroupId here and the NodeId on nodes, which is how a navigator
                    ' item is matched back to its data record; Text and Tooltip come from the
                    ' group's Text and Description.
                    navGroup = New PureComponents.Navigator.Group
                    navGroup.Text = oGroup.Text
                    navGroup.Tooltip = oGroup.Description
                    navGroup.Tag = oGroup.GroupId
                    'add context menus
                    navGroup.ContextMenu = Me.GroupMenu
                    navGroup.ContextMenuSource = ContextMenuSource.ContextMenu

                    ' The group joins the navigator before its nodes do, which the selection
                    ' fallback further down relies on.
                    Me.Navigator1.Groups.Add(navGroup)
                    For Each oNode In oGroup.Nodes
                        ' Only nodes with ParentId -1 go directly into the group; nested nodes are
                        ' reached through each node's own Nodes collection by GetNodeChildren, so
                        ' an entry of oGroup.Nodes with any other ParentId is not shown by this
                        ' loop.
                        If oNode.ParentId = -1 Then
                            navNode = New Node
                            navNode.Key = oNode.Key
                            navNode.Text = oNode.Caption
                            navNode.Tag = oNode.NodeId
                            ' With LastSelectedNodeId 7, a top-level node with NodeId 7 is
                            ' remembered here, but a node with the same id met later, deeper or in
                            ' a later group, replaces it.
                            If oNode.NodeId = Me._projectData.LastSelectedNodeId Then
                                Me._selectedNode = navNode
                            End If
                            If oNode.Nodes.Count > 0 Then
                                ' The subtree is built recursively before the node is added to its
                                ' group, so each node arrives with all its descendants attached.
                                navNode.Nodes.AddRange(Me.GetNodeChildren(oNode))
                            End If
                            'add context menus
                            navNode.ContextMenu = Me.NodeMenu
                            navNode.ContextMenuSource = ContextMenuSource.ContextMenu

                            navGroup.Nodes.Add(navNode)
                        End If
                    Next
                Next
                ' Trace: LastSelectedNodeId 7 with node 7 present expands its ancestors and
                ' selects it; with -1, or with 7 and no node carrying that id, _selectedNode stays
                ' Nothing and the fallback below runs instead.
                If Me._projectData.LastSelectedNodeId > -1 Then
                    If Not Me._selectedNode Is Nothing Then
                        ' Ancestors are expanded before Select so the chosen node is visible when
                        ' it becomes selected.
                        Me.ExpandToNode(Me._selectedNode)
                        Me._selectedNode.Select()
                    End If
                End If
                ' Otherwise the open section's first item is selected, as on expanding it: the
                ' section opened when it was added, before its items were.
                If Me._selectedNode Is Nothing AndAlso Me.Navigator1.Groups.Count > 0 Then Me.Navigator1_AfterGroupExpand(Me.Navigator1.SelectedGroup)
                Me.SplitContainer1.Enabled = True
                ' Focus moves to the content box last, after any selection step above has run.
                Me.ContentBox.Focus()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Walks up one level per call, expanding each ancestor until it reaches a node with no Parent:
    ''' for C under B under A, it expands B, then A, then stops. The argument must not be Nothing;
    ''' PopulateNavigator checks _selectedNode before calling.
    ''' </summary>
    Private Sub ExpandToNode(ByVal oNode As Node)
        Try
            If Not (oNode.Parent Is Nothing) Then
                oNode.Parent.Expand()
                ExpandToNode(oNode.Parent)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new NodeCollection mirroring parentNode.Nodes depth-first, each child already
    ''' carrying its own subtree; an empty Nodes list gives an empty collection. Besides its result
    ''' it sets _selectedNode when a child's NodeId equals LastSelectedNodeId, and it reads
    ''' _projectData, so it relies on project data being loaded as in PopulateNavigator.
    ''' </summary>
    Private Function GetNodeChildren(ByVal parentNode As NodeData) As NodeCollection
        Try
            Dim oNodes As NodeCollection
            Dim oChild As NodeData
            Dim navNode As Node

            oNodes = New NodeCollection
            If parentNode.Nodes.Count > 0 Then
                For Each oChild In parentNode.Nodes
                    navNode = New Node
                    navNode.Key = oChild.Key
                    navNode.Text = oChild.Caption
                    navNode.Tag = oChild.NodeId
                    ' Matches deeper in the tree overwrite any earlier match, so on duplicate ids
                    ' the node visited last in depth-first order is the one selected.
                    If oChild.NodeId = Me._projectData.LastSelectedNodeId Then
                        Me._selectedNode = navNode
                    End If
                    If oChild.Nodes.Count > 0 Then
                        navNode.Nodes.AddRange(Me.GetNodeChildren(oChild))
                    End If
                    'add context menus
                    navNode.ContextMenu = Me.NodeMenu
                    ' Each child gets the shared NodeMenu, exactly as top-level nodes do in
                    ' PopulateNavigator.
                    navNode.ContextMenuSource = ContextMenuSource.ContextMenu

                    oNodes.Add(navNode)
                Next
            End If

            ' Assigning to the function name sets the value returned.
            GetNodeChildren = oNodes
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Records the change flag and rebuilds the title suffix: the project Title, then " (FileName)
    ''' " when a file name is set, one trailing space when the name is empty, and nothing more when
    ''' it is Nothing; "*" is added while changes are pending. Trace: Title "Notes", FileName
    ''' "n.xml", isChanged True gives "Notes (n.xml) *". With no project data the suffix is empty,
    ''' or just "*" when changed.
    ''' </summary>
    Private Sub SetChanged(ByVal isChanged As Boolean)
        Dim newTitle As String = ""
        Me._appChanged = isChanged
        If Not Me._projectData Is Nothing Then
            newTitle = Me._projectData.Title
            If ((Me._projectData.FileName Is Nothing) = False) Then
                If (Me._projectData.FileName.Length > 0) Then
                    newTitle = newTitle & " (" & Me._projectData.FileName & ") "
                Else
                    newTitle = newTitle & " "
                End If
            End If
        End If
        If Me._appChanged Then
            Me.SetWindowTitle(newTitle & "*")
        Else
            Me.SetWindowTitle(newTitle)
        End If

    End Sub

    ''' <summary>
    ''' Starts from _applicationTitle every time, so repeated calls never stack suffixes; an empty
    ''' appendText leaves the application title alone, otherwise the text reads "title - suffix".
    ''' appendText must not be Nothing, since its Length is read.
    ''' </summary>
    Private Sub SetWindowTitle(ByVal appendText As String)
        Me.Ribbon1.Text = Me._applicationTitle
        If (appendText.Length > 0) Then
            Me.Ribbon1.Text += " - " & appendText
        End If
    End Sub

    ''' <summary>
    ''' Toggles bullets on the current selection and moves BulletIndent by _textIndent with each
    ''' switch. Trace with _textIndent 10: turning on sets BulletIndent to 10, and turning off
    ''' subtracts 10, giving 0.
    ''' </summary>
    Private Sub ToggleBullets()
        If Me.ContentBox.SelectionBullet Then
            Me.ContentBox.BulletIndent = Me.ContentBox.BulletIndent - Me._textIndent
            Me.ContentBox.SelectionBullet = False
        Else
            ' Turning on sets the indent rather than adding to it, so repeated toggles do not grow
            ' it past _textIndent.
            Me.ContentBox.BulletIndent = Me._textIndent
            Me.ContentBox.SelectionBullet = True
        End If
    End Sub


    ''' <summary>
    ''' Enables the Paste button only when the clipboard offers plain text or RTF, so content in
    ''' neither format leaves Paste disabled. Windows Forms clipboard calls need the UI thread,
    ''' which is single-threaded apartment, so call this from form code such as event handlers.
    ''' </summary>
    Private Sub ResetPaste()
        Try
            Dim textPresent As Boolean = Clipboard.GetDataObject.GetDataPresent(DataFormats.Text)
            Dim rtfPresent As Boolean = Clipboard.GetDataObject.GetDataPresent(DataFormats.Rtf)
            ' Or evaluates both flags; either one being True is enough to enable Paste.
            Me.PasteRibbonButton.Enabled = (textPresent = True Or rtfPresent = True)
        Catch ex As Exception
            ' Clipboard errors are rethrown unchanged to the caller, as in the other Try blocks in
            ' this file.
            Throw
        End Try

    End Sub


#End Region
End Class
