' Stand-in for PureComponents.Navigator, the navigator control library that no registry serves:
' the theme and context menu enums, the licensing key holder and the style objects that the
' navigator's drawing reads. Colours left Color.Empty and fonts left Nothing fall back to defaults.
Imports System.Drawing

Namespace PureComponents.Navigator

    ''' <summary>The header look: Classic draws gradient headers with an icon box, OfficeXP flat ones.</summary>
    Public Enum NavigatorTheme
        Classic = 0
        OfficeXP = 1
    End Enum

    ''' <summary>Where an item's menu comes from. Stored only: an item's ContextMenu shows whenever it is set.</summary>
    Public Enum ContextMenuSource
        ContextMenu = 1
        Control = 2
    End Enum

    ''' <summary>Holds the run-time license key. Stored only.</summary>
    Public NotInheritable Class Licensing
        Public Shared Property RunTimeLicenseKey As String
    End Class

    ''' <summary>The whole look of a navigator: its border and the style of its groups.</summary>
    Public Class NavigatorStyle
        Public Property BorderColor As Color
        ''' <summary>When True, the node under the pointer gets a thin frame.</summary>
        Public Property TrackNodeHover As Boolean
        Public Property DefaultGroupStyle As GroupStyle
        Public Property Parent As Navigator
    End Class

    ''' <summary>Colours and font of the group headers, and the style of the tree under them.</summary>
    Public Class GroupStyle
        Public Property BackColor As Color
        Public Property BackFadeColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property HoverBackFadeColor As Color
        Public Property SelectedBackColor As Color
        Public Property SelectedBackFadeColor As Color
        Public Property IconBackColor As Color
        Public Property IconBackFadeColor As Color
        Public Property IconHoverBackColor As Color
        Public Property IconHoverBackFadeColor As Color
        Public Property IconSelectedBackColor As Color
        Public Property IconSelectedBackFadeColor As Color
        Public Property TreeStyle As TreeStyle
        Public Property Parent As NavigatorStyle
    End Class

    ''' <summary>The style of a group's tree of nodes.</summary>
    Public Class TreeStyle
        Public Property NodeStyle As NodeStyle
        Public Property Parent As GroupStyle
    End Class

    ''' <summary>Font of the nodes and the colours that mark the selected node.</summary>
    Public Class NodeStyle
        Public Property Font As Font
        Public Property SelectedBackColor As Color
        Public Property SelectedBackFadeColor As Color
        Public Property SelectedBorderColor As Color
    End Class

End Namespace
