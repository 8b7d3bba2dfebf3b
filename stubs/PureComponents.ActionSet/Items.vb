' Stand-in for PureComponents.ActionSet, the ribbon control library that no registry serves:
' the plain data types of its callers (menu items, screen tips, image alignment, licensing).

Namespace PureComponents.ActionSet

    ''' <summary>Run-time licensing. The key is only stored: none is made and none is checked.</summary>
    Public NotInheritable Class Licensing
        Public Shared Property RunTimeLicenseKey As String
    End Class

End Namespace

Namespace PureComponents.ActionSet.Common

    ''' <summary>Where a small button draws its image: at the left, before its text.</summary>
    Public Enum ImageAlignment
        TopLeft
    End Enum

End Namespace

Namespace PureComponents.ActionSet.Controls

    ''' <summary>A screen tip, shown as a tool tip (Text, then Description) while Active.</summary>
    Public Class ActionScreenTip
        Public Property Active As Boolean = True
        Public Property Text As String = ""
        Public Property Description As String = ""
        Public Property Image As Image
    End Class

End Namespace

Namespace PureComponents.ActionSet.Items

    ''' <summary>An entry of a ribbon menu; it becomes a ToolStripMenuItem (Tag = this item) when the menu opens.</summary>
    Public Class RibbonMenuItem
        Public Property Text As String = ""
        Public Property Description As String = ""
        Public Property Image As Image
    End Class

    ''' <summary>A first-level menu entry; with Subitems it opens a sub-menu instead of being clicked.</summary>
    Public Class RibbonMenuTopLevelItem
        Inherits RibbonMenuItem
        Public ReadOnly Property Subitems As New List(Of RibbonMenuItem)
    End Class

    ''' <summary>A line between menu entries.</summary>
    Public Class RibbonMenuSeparator
        Inherits RibbonMenuItem
    End Class

End Namespace
