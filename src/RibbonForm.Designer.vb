Partial Class RibbonForm
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonForm))
    Dim ClipboardGroup_DialogLauncherScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim PasteButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim CopyButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim CutButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim DeleteButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim FontGroup_DialogLauncherScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim FontDialogButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim BoldButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim ItalicsButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim UnderlineButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim ChangeCaseButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim ParagraphGroup_DialogLauncherScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim BulletsButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim TextIndentsButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim IncreaseIndentButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim OutdentButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim LeftButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim CenterButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim RightButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim FixSpacesButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim EditingGroup_DialogLauncherScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim UndoButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim RedoButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim SpellCheckButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim FindButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim ReplaceButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim SelectAllButton_ScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim ToolsGroup_DialogLauncherScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Dim HelpGroup_DialogLauncherScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip
    Me.Ribbon1 = New PureComponents.ActionSet.RibbonUI.Ribbon
    Me.NewFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.NewFileFromTemplateMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.OpenFileParentMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.OpenFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.OpenRichTextFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.OpenTextFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.SaveFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.SaveFileAsParentMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.SaveFileAsMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.SaveAsWriterPadTemplateMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.SaveAsRichTextFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.SaveAsTextFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.RibbonMenuSeparator1 = New PureComponents.ActionSet.Items.RibbonMenuSeparator
    Me.PrintParentMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.PageSetupMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.PrintPreviewMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.PrintMenuItem = New PureComponents.ActionSet.Items.RibbonMenuItem
    Me.RibbonMenuSeparator2 = New PureComponents.ActionSet.Items.RibbonMenuSeparator
    Me.CloseFileMenuItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.RibbonScrollablePanel1 = New PureComponents.ActionSet.RibbonUI.RibbonScrollablePanel
    Me.RibbonPanel1 = New PureComponents.ActionSet.RibbonUI.RibbonPanel
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
    Me.NavRibbonToolbar = New PureComponents.ActionSet.RibbonUI.RibbonToolbar
    Me.AddGroupRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RemoveGroupRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.AddNodeRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RemoveNodeRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.ProjectInfoRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.HomeRibbonTab = New PureComponents.ActionSet.RibbonUI.RibbonTab
    Me.ClipboardGroupPanel = New PureComponents.ActionSet.RibbonUI.RibbonGroupPanel
    Me.PasteRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RibbonButtonGroup2 = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroup
    Me.CopyRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.CutRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.DeleteRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.FontGroupPanel = New PureComponents.ActionSet.RibbonUI.RibbonGroupPanel
    Me.FontRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RibbonButtonGroup1 = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroup
    Me.BoldRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.ItalicRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.UnderlineRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.CaseRibbonDropDownButton = New PureComponents.ActionSet.RibbonUI.RibbonDropDownButton
    Me.UppercaseRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.LowercaseRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.SentenceCaseRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.TitleCaseRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.ParagraphGroupPanel = New PureComponents.ActionSet.RibbonUI.RibbonGroupPanel
    Me.RibbonButtonGroup3 = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroup
    Me.BulletsRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.IndentsRibbonDropDownButton = New PureComponents.ActionSet.RibbonUI.RibbonDropDownButton
    Me.IndentLeftRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.IndentRightRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.IndentBothRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.HangingIndentRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.IndentFirstLineRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.RibbonMenuSeparator3 = New PureComponents.ActionSet.Items.RibbonMenuSeparator
    Me.ClearIndentsRibbonMenuTopLevelItem = New PureComponents.ActionSet.Items.RibbonMenuTopLevelItem
    Me.IndentRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.OutdentRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.RibbonButtonGroup4 = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroup
    Me.LeftRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.CenterRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.RightRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.FixSpacesRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.EditingGroupPanel = New PureComponents.ActionSet.RibbonUI.RibbonGroupPanel
    Me.UndoRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RedoRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.SpellCheckRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RibbonButtonGroup5 = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroup
    Me.FindRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.ReplaceRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.SelectAllRibbonButtonGroupItem = New PureComponents.ActionSet.RibbonUI.RibbonButtonGroupItem
    Me.HelpRibbonTab = New PureComponents.ActionSet.RibbonUI.RibbonTab
    Me.ToolsRibbonGroupPanel = New PureComponents.ActionSet.RibbonUI.RibbonGroupPanel
    Me.OptionsRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.HelpRibbonGroupPanel = New PureComponents.ActionSet.RibbonUI.RibbonGroupPanel
    Me.HelpContentsRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.HelpIndexRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.HelpSearchRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.AboutRibbonButton = New PureComponents.ActionSet.RibbonUI.RibbonButton
    Me.RibbonThemeController1 = New PureComponents.ActionSet.RibbonUI.RibbonThemeController
    Me.FontDialog1 = New System.Windows.Forms.FontDialog
    Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
    Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
    Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
    Me.PrintGroup1 = New System.Drawing.Printing.PrintDocument
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
    Me.PrintNode1 = New System.Drawing.Printing.PrintDocument
    Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
    Me.WordCountRibbonTextBox = New PureComponents.ActionSet.RibbonUI.RibbonTextBox
    CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Ribbon1.SuspendLayout()
    CType(Me.RibbonScrollablePanel1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonPanel1.SuspendLayout()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    CType(Me.NavRibbonToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.NavRibbonToolbar.SuspendLayout()
    CType(Me.HomeRibbonTab, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.HomeRibbonTab.SuspendLayout()
    CType(Me.ClipboardGroupPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ClipboardGroupPanel.SuspendLayout()
    CType(Me.RibbonButtonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonButtonGroup2.SuspendLayout()
    CType(Me.FontGroupPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.FontGroupPanel.SuspendLayout()
    CType(Me.RibbonButtonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonButtonGroup1.SuspendLayout()
    CType(Me.ParagraphGroupPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ParagraphGroupPanel.SuspendLayout()
    CType(Me.RibbonButtonGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonButtonGroup3.SuspendLayout()
    CType(Me.RibbonButtonGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonButtonGroup4.SuspendLayout()
    CType(Me.EditingGroupPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.EditingGroupPanel.SuspendLayout()
    CType(Me.RibbonButtonGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonButtonGroup5.SuspendLayout()
    CType(Me.HelpRibbonTab, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.HelpRibbonTab.SuspendLayout()
    CType(Me.ToolsRibbonGroupPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ToolsRibbonGroupPanel.SuspendLayout()
    CType(Me.HelpRibbonGroupPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.HelpRibbonGroupPanel.SuspendLayout()
    CType(Me.RibbonThemeController1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Ribbon1
    '
    Me.Ribbon1.ApplicationButton.Icon = CType(resources.GetObject("Ribbon1.ApplicationButton.Icon"), System.Drawing.Image)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.NewFileMenuItem)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.NewFileFromTemplateMenuItem)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.OpenFileParentMenuItem)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.SaveFileMenuItem)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.SaveFileAsParentMenuItem)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.RibbonMenuSeparator1)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.PrintParentMenuItem)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.RibbonMenuSeparator2)
    Me.Ribbon1.ApplicationButton.MenuItems.Add(Me.CloseFileMenuItem)
    Me.Ribbon1.ApplicationButton.OptionsButtonVisible = True
    Me.Ribbon1.ClientContainer = Me.RibbonScrollablePanel1
    Me.Ribbon1.Controls.Add(Me.RibbonScrollablePanel1)
    Me.Ribbon1.Controls.Add(Me.HomeRibbonTab)
    Me.Ribbon1.Controls.Add(Me.HelpRibbonTab)
    Me.Ribbon1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Ribbon1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Ribbon1.DropShadow = False
    Me.Ribbon1.FormBackground = PureComponents.ActionSet.RibbonUI.RibbonBackground.Gradient
    Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
    Me.Ribbon1.Name = "Ribbon1"
    Me.Ribbon1.QuickAccessToolbar.Text = ""
    Me.Ribbon1.Size = New System.Drawing.Size(859, 600)
    Me.Ribbon1.StatusBar.Text = ""
    Me.Ribbon1.TabIndex = 0
    Me.Ribbon1.Tabs.Add(Me.HomeRibbonTab)
    Me.Ribbon1.Tabs.Add(Me.HelpRibbonTab)
    Me.Ribbon1.Text = "WriterPad"
    '
    'NewFileMenuItem
    '
    Me.NewFileMenuItem.Description = "Open a blank WriterPad project file."
    Me.NewFileMenuItem.Image = CType(resources.GetObject("NewFileMenuItem.Image"), System.Drawing.Image)
    Me.NewFileMenuItem.Text = "New"
    '
    'NewFileFromTemplateMenuItem
    '
    Me.NewFileFromTemplateMenuItem.Description = "Open a new WriterPad project file based on a template."
    Me.NewFileFromTemplateMenuItem.Image = CType(resources.GetObject("NewFileFromTemplateMenuItem.Image"), System.Drawing.Image)
    Me.NewFileFromTemplateMenuItem.Text = "New from Template"
    '
    'OpenFileParentMenuItem
    '
    Me.OpenFileParentMenuItem.Description = "Open an existing file."
    Me.OpenFileParentMenuItem.Image = CType(resources.GetObject("OpenFileParentMenuItem.Image"), System.Drawing.Image)
    Me.OpenFileParentMenuItem.Subitems.Add(Me.OpenFileMenuItem)
    Me.OpenFileParentMenuItem.Subitems.Add(Me.OpenRichTextFileMenuItem)
    Me.OpenFileParentMenuItem.Subitems.Add(Me.OpenTextFileMenuItem)
    Me.OpenFileParentMenuItem.Text = "Open"
    '
    'OpenFileMenuItem
    '
    Me.OpenFileMenuItem.Description = "Open a WriterPad project file."
    Me.OpenFileMenuItem.Image = CType(resources.GetObject("OpenFileMenuItem.Image"), System.Drawing.Image)
    Me.OpenFileMenuItem.Text = "Open WriterPad Project"
    '
    'OpenRichTextFileMenuItem
    '
    Me.OpenRichTextFileMenuItem.Description = "Open a rich text file."
    Me.OpenRichTextFileMenuItem.Image = CType(resources.GetObject("OpenRichTextFileMenuItem.Image"), System.Drawing.Image)
    Me.OpenRichTextFileMenuItem.Text = "Open RTF File"
    '
    'OpenTextFileMenuItem
    '
    Me.OpenTextFileMenuItem.Description = "Open a plain text file."
    Me.OpenTextFileMenuItem.Image = CType(resources.GetObject("OpenTextFileMenuItem.Image"), System.Drawing.Image)
    Me.OpenTextFileMenuItem.Text = "Open Text File"
    '
    'SaveFileMenuItem
    '
    Me.SaveFileMenuItem.Description = "Save the current WriterPad project."
    Me.SaveFileMenuItem.Image = CType(resources.GetObject("SaveFileMenuItem.Image"), System.Drawing.Image)
    Me.SaveFileMenuItem.Text = "Save"
    '
    'SaveFileAsParentMenuItem
    '
    Me.SaveFileAsParentMenuItem.Description = "Save the current WriterPad project with a different name or format."
    Me.SaveFileAsParentMenuItem.Image = CType(resources.GetObject("SaveFileAsParentMenuItem.Image"), System.Drawing.Image)
    Me.SaveFileAsParentMenuItem.Subitems.Add(Me.SaveFileAsMenuItem)
    Me.SaveFileAsParentMenuItem.Subitems.Add(Me.SaveAsWriterPadTemplateMenuItem)
    Me.SaveFileAsParentMenuItem.Subitems.Add(Me.SaveAsRichTextFileMenuItem)
    Me.SaveFileAsParentMenuItem.Subitems.Add(Me.SaveAsTextFileMenuItem)
    Me.SaveFileAsParentMenuItem.Text = "Save As"
    '
    'SaveFileAsMenuItem
    '
    Me.SaveFileAsMenuItem.Description = "Save as a WriterPad project file."
    Me.SaveFileAsMenuItem.Image = CType(resources.GetObject("SaveFileAsMenuItem.Image"), System.Drawing.Image)
    Me.SaveFileAsMenuItem.Text = "Save as WriterPad Project"
    '
    'SaveAsWriterPadTemplateMenuItem
    '
    Me.SaveAsWriterPadTemplateMenuItem.Description = "Save as a WriterPad template file."
    Me.SaveAsWriterPadTemplateMenuItem.Text = "Save as Template"
    '
    'SaveAsRichTextFileMenuItem
    '
    Me.SaveAsRichTextFileMenuItem.Description = "Save as a rich text file."
    Me.SaveAsRichTextFileMenuItem.Image = CType(resources.GetObject("SaveAsRichTextFileMenuItem.Image"), System.Drawing.Image)
    Me.SaveAsRichTextFileMenuItem.Text = "Save as RTF File"
    '
    'SaveAsTextFileMenuItem
    '
    Me.SaveAsTextFileMenuItem.Description = "Save as a plain text file."
    Me.SaveAsTextFileMenuItem.Image = CType(resources.GetObject("SaveAsTextFileMenuItem.Image"), System.Drawing.Image)
    Me.SaveAsTextFileMenuItem.Text = "Save as Text File"
    '
    'PrintParentMenuItem
    '
    Me.PrintParentMenuItem.Description = "Options for printing the current WriterPad project."
    Me.PrintParentMenuItem.Image = CType(resources.GetObject("PrintParentMenuItem.Image"), System.Drawing.Image)
    Me.PrintParentMenuItem.Subitems.Add(Me.PageSetupMenuItem)
    Me.PrintParentMenuItem.Subitems.Add(Me.PrintPreviewMenuItem)
    Me.PrintParentMenuItem.Subitems.Add(Me.PrintMenuItem)
    Me.PrintParentMenuItem.Text = "Print"
    '
    'PageSetupMenuItem
    '
    Me.PageSetupMenuItem.Description = "Configure the page layout for printing."
    Me.PageSetupMenuItem.Image = CType(resources.GetObject("PageSetupMenuItem.Image"), System.Drawing.Image)
    Me.PageSetupMenuItem.Text = "Page Setup"
    '
    'PrintPreviewMenuItem
    '
    Me.PrintPreviewMenuItem.Description = "Preview the print version of the current WriterPad project."
    Me.PrintPreviewMenuItem.Image = CType(resources.GetObject("PrintPreviewMenuItem.Image"), System.Drawing.Image)
    Me.PrintPreviewMenuItem.Text = "Print Preview"
    '
    'PrintMenuItem
    '
    Me.PrintMenuItem.Description = "Print the current WriterPad project."
    Me.PrintMenuItem.Image = CType(resources.GetObject("PrintMenuItem.Image"), System.Drawing.Image)
    Me.PrintMenuItem.Text = "Print"
    '
    'CloseFileMenuItem
    '
    Me.CloseFileMenuItem.Description = "Close the current WriterPad project."
    Me.CloseFileMenuItem.Image = CType(resources.GetObject("CloseFileMenuItem.Image"), System.Drawing.Image)
    Me.CloseFileMenuItem.Text = "Close"
    '
    'RibbonScrollablePanel1
    '
    Me.RibbonScrollablePanel1.BackColor = System.Drawing.Color.Transparent
    Me.RibbonScrollablePanel1.FormBackground = PureComponents.ActionSet.RibbonUI.RibbonBackground.Gradient
    Me.RibbonScrollablePanel1.InnerControl = Me.RibbonPanel1
    Me.RibbonScrollablePanel1.Location = New System.Drawing.Point(1, 155)
    Me.RibbonScrollablePanel1.Name = "RibbonScrollablePanel1"
    Me.RibbonScrollablePanel1.Size = New System.Drawing.Size(856, 423)
    Me.RibbonScrollablePanel1.TabIndex = 7
    '
    'RibbonPanel1
    '
    Me.RibbonPanel1.BackColor = System.Drawing.Color.Transparent
    Me.RibbonPanel1.Controls.Add(Me.SplitContainer1)
    Me.RibbonPanel1.FormBackground = PureComponents.ActionSet.RibbonUI.RibbonBackground.Gradient
    Me.RibbonPanel1.Location = New System.Drawing.Point(0, 0)
    Me.RibbonPanel1.Name = "RibbonPanel1"
    Me.RibbonPanel1.Size = New System.Drawing.Size(856, 423)
    Me.RibbonPanel1.TabIndex = 0
    '
    'SplitContainer1
    '
    Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainer1.Name = "SplitContainer1"
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.Controls.Add(Me.NavRibbonToolbar)
    Me.SplitContainer1.Size = New System.Drawing.Size(856, 423)
    Me.SplitContainer1.SplitterDistance = 202
    Me.SplitContainer1.TabIndex = 0
    '
    'NavRibbonToolbar
    '
    Me.NavRibbonToolbar.Controls.Add(Me.AddGroupRibbonButton)
    Me.NavRibbonToolbar.Controls.Add(Me.RemoveGroupRibbonButton)
    Me.NavRibbonToolbar.Controls.Add(Me.AddNodeRibbonButton)
    Me.NavRibbonToolbar.Controls.Add(Me.RemoveNodeRibbonButton)
    Me.NavRibbonToolbar.Controls.Add(Me.ProjectInfoRibbonButton)
    Me.NavRibbonToolbar.Cursor = System.Windows.Forms.Cursors.Default
    Me.NavRibbonToolbar.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.NavRibbonToolbar.Location = New System.Drawing.Point(0, 395)
    Me.NavRibbonToolbar.Name = "NavRibbonToolbar"
    Me.NavRibbonToolbar.Size = New System.Drawing.Size(202, 28)
    Me.NavRibbonToolbar.TabIndex = 3
    Me.NavRibbonToolbar.Text = "RibbonToolbar1"
    '
    'AddGroupRibbonButton
    '
    Me.AddGroupRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.AddGroupRibbonButton.Image = CType(resources.GetObject("AddGroupRibbonButton.Image"), System.Drawing.Image)
    Me.AddGroupRibbonButton.Location = New System.Drawing.Point(3, 3)
    Me.AddGroupRibbonButton.Name = "AddGroupRibbonButton"
    Me.AddGroupRibbonButton.Size = New System.Drawing.Size(33, 21)
    Me.AddGroupRibbonButton.TabIndex = 2
    Me.AddGroupRibbonButton.Text = "RibbonButton1"
    '
    'RemoveGroupRibbonButton
    '
    Me.RemoveGroupRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.RemoveGroupRibbonButton.Image = CType(resources.GetObject("RemoveGroupRibbonButton.Image"), System.Drawing.Image)
    Me.RemoveGroupRibbonButton.Location = New System.Drawing.Point(39, 3)
    Me.RemoveGroupRibbonButton.Name = "RemoveGroupRibbonButton"
    Me.RemoveGroupRibbonButton.Size = New System.Drawing.Size(33, 21)
    Me.RemoveGroupRibbonButton.TabIndex = 3
    '
    'AddNodeRibbonButton
    '
    Me.AddNodeRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.AddNodeRibbonButton.Image = CType(resources.GetObject("AddNodeRibbonButton.Image"), System.Drawing.Image)
    Me.AddNodeRibbonButton.Location = New System.Drawing.Point(75, 3)
    Me.AddNodeRibbonButton.Name = "AddNodeRibbonButton"
    Me.AddNodeRibbonButton.Size = New System.Drawing.Size(33, 21)
    Me.AddNodeRibbonButton.TabIndex = 4
    '
    'RemoveNodeRibbonButton
    '
    Me.RemoveNodeRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.RemoveNodeRibbonButton.Image = CType(resources.GetObject("RemoveNodeRibbonButton.Image"), System.Drawing.Image)
    Me.RemoveNodeRibbonButton.Location = New System.Drawing.Point(111, 3)
    Me.RemoveNodeRibbonButton.Name = "RemoveNodeRibbonButton"
    Me.RemoveNodeRibbonButton.Size = New System.Drawing.Size(33, 21)
    Me.RemoveNodeRibbonButton.TabIndex = 5
    '
    'ProjectInfoRibbonButton
    '
    Me.ProjectInfoRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.ProjectInfoRibbonButton.Image = CType(resources.GetObject("ProjectInfoRibbonButton.Image"), System.Drawing.Image)
    Me.ProjectInfoRibbonButton.Location = New System.Drawing.Point(147, 3)
    Me.ProjectInfoRibbonButton.Name = "ProjectInfoRibbonButton"
    Me.ProjectInfoRibbonButton.Size = New System.Drawing.Size(33, 21)
    Me.ProjectInfoRibbonButton.TabIndex = 6
    '
    'HomeRibbonTab
    '
    Me.HomeRibbonTab.Controls.Add(Me.ClipboardGroupPanel)
    Me.HomeRibbonTab.Controls.Add(Me.FontGroupPanel)
    Me.HomeRibbonTab.Controls.Add(Me.ParagraphGroupPanel)
    Me.HomeRibbonTab.Controls.Add(Me.EditingGroupPanel)
    Me.HomeRibbonTab.Cursor = System.Windows.Forms.Cursors.Default
    Me.HomeRibbonTab.Name = "HomeRibbonTab"
    Me.HomeRibbonTab.TabIndex = 5
    Me.HomeRibbonTab.Text = "Home"
    '
    'ClipboardGroupPanel
    '
    Me.ClipboardGroupPanel.Controls.Add(Me.PasteRibbonButton)
    Me.ClipboardGroupPanel.Controls.Add(Me.RibbonButtonGroup2)
    Me.ClipboardGroupPanel.Cursor = System.Windows.Forms.Cursors.Default
    Me.ClipboardGroupPanel.DialogLauncherScreenTip = ClipboardGroup_DialogLauncherScreenTip1
    Me.ClipboardGroupPanel.Location = New System.Drawing.Point(3, 3)
    Me.ClipboardGroupPanel.Name = "ClipboardGroupPanel"
    Me.ClipboardGroupPanel.ShowDialogLauncher = False
    Me.ClipboardGroupPanel.Size = New System.Drawing.Size(160, 91)
    Me.ClipboardGroupPanel.TabIndex = 2
    Me.ClipboardGroupPanel.Text = "Clipboard"
    '
    'PasteRibbonButton
    '
    Me.PasteRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.PasteRibbonButton.Image = CType(resources.GetObject("PasteRibbonButton.Image"), System.Drawing.Image)
    Me.PasteRibbonButton.Location = New System.Drawing.Point(3, 3)
    Me.PasteRibbonButton.Name = "PasteRibbonButton"
    PasteButton_ScreenTip1.Active = True
    PasteButton_ScreenTip1.Description = "Paste the contents of the clipboard."
    PasteButton_ScreenTip1.Image = Nothing
    PasteButton_ScreenTip1.Text = "Paste (Ctrl + V)"
    Me.PasteRibbonButton.ScreenTip = PasteButton_ScreenTip1
    Me.PasteRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.PasteRibbonButton.TabIndex = 4
    Me.PasteRibbonButton.Text = "Paste"
    '
    'RibbonButtonGroup2
    '
    Me.RibbonButtonGroup2.Controls.Add(Me.CopyRibbonButtonGroupItem)
    Me.RibbonButtonGroup2.Controls.Add(Me.CutRibbonButtonGroupItem)
    Me.RibbonButtonGroup2.Controls.Add(Me.DeleteRibbonButtonGroupItem)
    Me.RibbonButtonGroup2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RibbonButtonGroup2.FillLayout = True
        Me.RibbonButtonGroup2.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Horizontal
    Me.RibbonButtonGroup2.Location = New System.Drawing.Point(63, 3)
    Me.RibbonButtonGroup2.Name = "RibbonButtonGroup2"
    Me.RibbonButtonGroup2.Size = New System.Drawing.Size(75, 70)
    Me.RibbonButtonGroup2.TabIndex = 3
    Me.RibbonButtonGroup2.Text = "RibbonButtonGroup2"
    '
    'CopyRibbonButtonGroupItem
    '
    Me.CopyRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.CopyRibbonButtonGroupItem.Image = CType(resources.GetObject("CopyRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.CopyRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.CopyRibbonButtonGroupItem.LeftEdge = True
    Me.CopyRibbonButtonGroupItem.Location = New System.Drawing.Point(1, 1)
    Me.CopyRibbonButtonGroupItem.Name = "CopyRibbonButtonGroupItem"
    Me.CopyRibbonButtonGroupItem.RightEdge = False
    CopyButton_ScreenTip1.Active = True
    CopyButton_ScreenTip1.Description = "Copy the selected text to the clipboard."
    CopyButton_ScreenTip1.Image = Nothing
    CopyButton_ScreenTip1.Text = "Copy (Ctrl + C)"
    Me.CopyRibbonButtonGroupItem.ScreenTip = CopyButton_ScreenTip1
    Me.CopyRibbonButtonGroupItem.Selectable = False
    Me.CopyRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 68)
    Me.CopyRibbonButtonGroupItem.TabIndex = 4
    Me.CopyRibbonButtonGroupItem.Text = "Copy"
    '
    'CutRibbonButtonGroupItem
    '
    Me.CutRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.CutRibbonButtonGroupItem.Image = CType(resources.GetObject("CutRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.CutRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.CutRibbonButtonGroupItem.LeftEdge = False
    Me.CutRibbonButtonGroupItem.Location = New System.Drawing.Point(25, 1)
    Me.CutRibbonButtonGroupItem.Name = "CutRibbonButtonGroupItem"
    Me.CutRibbonButtonGroupItem.RightEdge = False
    CutButton_ScreenTip1.Active = True
    CutButton_ScreenTip1.Description = "Move the selected text to the clipboard."
    CutButton_ScreenTip1.Image = Nothing
    CutButton_ScreenTip1.Text = "Cut (Ctrl + X)"
    Me.CutRibbonButtonGroupItem.ScreenTip = CutButton_ScreenTip1
    Me.CutRibbonButtonGroupItem.Selectable = False
    Me.CutRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 68)
    Me.CutRibbonButtonGroupItem.TabIndex = 2
    Me.CutRibbonButtonGroupItem.Text = "Cut"
    '
    'DeleteRibbonButtonGroupItem
    '
    Me.DeleteRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.DeleteRibbonButtonGroupItem.Image = CType(resources.GetObject("DeleteRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.DeleteRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.DeleteRibbonButtonGroupItem.LeftEdge = False
    Me.DeleteRibbonButtonGroupItem.Location = New System.Drawing.Point(49, 1)
    Me.DeleteRibbonButtonGroupItem.Name = "DeleteRibbonButtonGroupItem"
    Me.DeleteRibbonButtonGroupItem.RightEdge = True
    DeleteButton_ScreenTip1.Active = True
    DeleteButton_ScreenTip1.Description = "Delete the selected text."
    DeleteButton_ScreenTip1.Image = Nothing
    DeleteButton_ScreenTip1.Text = "Delete (Del)"
    Me.DeleteRibbonButtonGroupItem.ScreenTip = DeleteButton_ScreenTip1
    Me.DeleteRibbonButtonGroupItem.Selectable = False
    Me.DeleteRibbonButtonGroupItem.Size = New System.Drawing.Size(25, 68)
    Me.DeleteRibbonButtonGroupItem.TabIndex = 5
    Me.DeleteRibbonButtonGroupItem.Text = "Delete"
    '
    'FontGroupPanel
    '
    Me.FontGroupPanel.Controls.Add(Me.FontRibbonButton)
    Me.FontGroupPanel.Controls.Add(Me.RibbonButtonGroup1)
    Me.FontGroupPanel.Controls.Add(Me.CaseRibbonDropDownButton)
    Me.FontGroupPanel.Cursor = System.Windows.Forms.Cursors.Default
    Me.FontGroupPanel.DialogLauncherScreenTip = FontGroup_DialogLauncherScreenTip1
    Me.FontGroupPanel.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Vertical
    Me.FontGroupPanel.Location = New System.Drawing.Point(166, 3)
    Me.FontGroupPanel.Name = "FontGroupPanel"
    Me.FontGroupPanel.ShowDialogLauncher = False
    Me.FontGroupPanel.Size = New System.Drawing.Size(153, 91)
    Me.FontGroupPanel.TabIndex = 3
    Me.FontGroupPanel.Text = "Font"
    '
    'FontRibbonButton
    '
    Me.FontRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.FontRibbonButton.Image = CType(resources.GetObject("FontRibbonButton.Image"), System.Drawing.Image)
    Me.FontRibbonButton.Location = New System.Drawing.Point(3, 4)
    Me.FontRibbonButton.Name = "FontRibbonButton"
    FontDialogButton_ScreenTip1.Active = True
    FontDialogButton_ScreenTip1.Description = "Show the font dialog box to format the selected text."
    FontDialogButton_ScreenTip1.Image = Nothing
    FontDialogButton_ScreenTip1.Text = "Font"
    Me.FontRibbonButton.ScreenTip = FontDialogButton_ScreenTip1
    Me.FontRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.FontRibbonButton.TabIndex = 4
    Me.FontRibbonButton.Text = "Font"
    '
    'RibbonButtonGroup1
    '
    Me.RibbonButtonGroup1.Controls.Add(Me.BoldRibbonButtonGroupItem)
    Me.RibbonButtonGroup1.Controls.Add(Me.ItalicRibbonButtonGroupItem)
    Me.RibbonButtonGroup1.Controls.Add(Me.UnderlineRibbonButtonGroupItem)
    Me.RibbonButtonGroup1.Cursor = System.Windows.Forms.Cursors.Default
    Me.RibbonButtonGroup1.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Horizontal
    Me.RibbonButtonGroup1.Location = New System.Drawing.Point(65, 4)
    Me.RibbonButtonGroup1.Name = "RibbonButtonGroup1"
    Me.RibbonButtonGroup1.Size = New System.Drawing.Size(82, 23)
    Me.RibbonButtonGroup1.TabIndex = 3
    Me.RibbonButtonGroup1.Text = "RibbonButtonGroup1"
    '
    'BoldRibbonButtonGroupItem
    '
    Me.BoldRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.BoldRibbonButtonGroupItem.Image = CType(resources.GetObject("BoldRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.BoldRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.BoldRibbonButtonGroupItem.LeftEdge = True
    Me.BoldRibbonButtonGroupItem.Location = New System.Drawing.Point(1, 1)
    Me.BoldRibbonButtonGroupItem.Name = "BoldRibbonButtonGroupItem"
    Me.BoldRibbonButtonGroupItem.RightEdge = False
    BoldButton_ScreenTip1.Active = True
    BoldButton_ScreenTip1.Description = "Make the selected text bold."
    BoldButton_ScreenTip1.Image = Nothing
    BoldButton_ScreenTip1.Text = "Bold (Ctrl + B)"
    Me.BoldRibbonButtonGroupItem.ScreenTip = BoldButton_ScreenTip1
    Me.BoldRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.BoldRibbonButtonGroupItem.TabIndex = 0
    '
    'ItalicRibbonButtonGroupItem
    '
    Me.ItalicRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.ItalicRibbonButtonGroupItem.Image = CType(resources.GetObject("ItalicRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.ItalicRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.ItalicRibbonButtonGroupItem.LeftEdge = False
    Me.ItalicRibbonButtonGroupItem.Location = New System.Drawing.Point(25, 1)
    Me.ItalicRibbonButtonGroupItem.Name = "ItalicRibbonButtonGroupItem"
    Me.ItalicRibbonButtonGroupItem.RightEdge = False
    ItalicsButton_ScreenTip1.Active = True
    ItalicsButton_ScreenTip1.Description = "Italicize the selected text."
    ItalicsButton_ScreenTip1.Image = Nothing
    ItalicsButton_ScreenTip1.Text = "Italics (Ctrl + I)"
    Me.ItalicRibbonButtonGroupItem.ScreenTip = ItalicsButton_ScreenTip1
    Me.ItalicRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.ItalicRibbonButtonGroupItem.TabIndex = 1
    '
    'UnderlineRibbonButtonGroupItem
    '
    Me.UnderlineRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.UnderlineRibbonButtonGroupItem.Image = CType(resources.GetObject("UnderlineRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.UnderlineRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.UnderlineRibbonButtonGroupItem.LeftEdge = False
    Me.UnderlineRibbonButtonGroupItem.Location = New System.Drawing.Point(49, 1)
    Me.UnderlineRibbonButtonGroupItem.Name = "UnderlineRibbonButtonGroupItem"
    Me.UnderlineRibbonButtonGroupItem.RightEdge = True
    UnderlineButton_ScreenTip1.Active = True
    UnderlineButton_ScreenTip1.Description = "Underline the selected text."
    UnderlineButton_ScreenTip1.Image = Nothing
    UnderlineButton_ScreenTip1.Text = "Underline (Ctrl + U)"
    Me.UnderlineRibbonButtonGroupItem.ScreenTip = UnderlineButton_ScreenTip1
    Me.UnderlineRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.UnderlineRibbonButtonGroupItem.TabIndex = 2
    '
    'CaseRibbonDropDownButton
    '
    Me.CaseRibbonDropDownButton.AssociatedMenu = Nothing
    Me.CaseRibbonDropDownButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.CaseRibbonDropDownButton.Image = CType(resources.GetObject("CaseRibbonDropDownButton.Image"), System.Drawing.Image)
        Me.CaseRibbonDropDownButton.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.CaseRibbonDropDownButton.Location = New System.Drawing.Point(65, 29)
    Me.CaseRibbonDropDownButton.MenuItems.Add(Me.UppercaseRibbonMenuTopLevelItem)
    Me.CaseRibbonDropDownButton.MenuItems.Add(Me.LowercaseRibbonMenuTopLevelItem)
    Me.CaseRibbonDropDownButton.MenuItems.Add(Me.SentenceCaseRibbonMenuTopLevelItem)
    Me.CaseRibbonDropDownButton.MenuItems.Add(Me.TitleCaseRibbonMenuTopLevelItem)
    Me.CaseRibbonDropDownButton.Name = "CaseRibbonDropDownButton"
    ChangeCaseButton_ScreenTip1.Active = True
    ChangeCaseButton_ScreenTip1.Description = "Show options for changing the case of the selected text."
    ChangeCaseButton_ScreenTip1.Image = Nothing
    ChangeCaseButton_ScreenTip1.Text = "Case"
    Me.CaseRibbonDropDownButton.ScreenTip = ChangeCaseButton_ScreenTip1
    Me.CaseRibbonDropDownButton.Size = New System.Drawing.Size(73, 21)
    Me.CaseRibbonDropDownButton.TabIndex = 3
    Me.CaseRibbonDropDownButton.Text = "Case"
    '
    'UppercaseRibbonMenuTopLevelItem
    '
    Me.UppercaseRibbonMenuTopLevelItem.Description = "Changes entire selection to uppercase."
    Me.UppercaseRibbonMenuTopLevelItem.Text = "UPPERCASE"
    '
    'LowercaseRibbonMenuTopLevelItem
    '
    Me.LowercaseRibbonMenuTopLevelItem.Description = "Changes entire selection to lowercase."
    Me.LowercaseRibbonMenuTopLevelItem.Text = "lowercase"
    '
    'SentenceCaseRibbonMenuTopLevelItem
    '
    Me.SentenceCaseRibbonMenuTopLevelItem.Description = "Capitalizes first letter in selection and changes remaining selection to lowercase" & _
        "."
    Me.SentenceCaseRibbonMenuTopLevelItem.Text = "Sentence case"
    '
    'TitleCaseRibbonMenuTopLevelItem
    '
    Me.TitleCaseRibbonMenuTopLevelItem.Description = "Capitalizes first letter of each word in selection."
    Me.TitleCaseRibbonMenuTopLevelItem.Text = "Title Case"
    '
    'ParagraphGroupPanel
    '
    Me.ParagraphGroupPanel.Controls.Add(Me.RibbonButtonGroup3)
    Me.ParagraphGroupPanel.Controls.Add(Me.RibbonButtonGroup4)
    Me.ParagraphGroupPanel.Cursor = System.Windows.Forms.Cursors.Default
    Me.ParagraphGroupPanel.DialogLauncherScreenTip = ParagraphGroup_DialogLauncherScreenTip1
    Me.ParagraphGroupPanel.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Vertical
    Me.ParagraphGroupPanel.Location = New System.Drawing.Point(322, 3)
    Me.ParagraphGroupPanel.Name = "ParagraphGroupPanel"
    Me.ParagraphGroupPanel.Size = New System.Drawing.Size(126, 91)
    Me.ParagraphGroupPanel.TabIndex = 4
    Me.ParagraphGroupPanel.Text = "Paragraph"
    '
    'RibbonButtonGroup3
    '
    Me.RibbonButtonGroup3.Controls.Add(Me.BulletsRibbonButtonGroupItem)
    Me.RibbonButtonGroup3.Controls.Add(Me.IndentsRibbonDropDownButton)
    Me.RibbonButtonGroup3.Controls.Add(Me.IndentRibbonButtonGroupItem)
    Me.RibbonButtonGroup3.Controls.Add(Me.OutdentRibbonButtonGroupItem)
    Me.RibbonButtonGroup3.Cursor = System.Windows.Forms.Cursors.Default
    Me.RibbonButtonGroup3.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Horizontal
    Me.RibbonButtonGroup3.Location = New System.Drawing.Point(4, 3)
    Me.RibbonButtonGroup3.Name = "RibbonButtonGroup3"
    Me.RibbonButtonGroup3.Size = New System.Drawing.Size(118, 23)
    Me.RibbonButtonGroup3.TabIndex = 1
    Me.RibbonButtonGroup3.Text = "RibbonButtonGroup3"
    '
    'BulletsRibbonButtonGroupItem
    '
    Me.BulletsRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.BulletsRibbonButtonGroupItem.Image = CType(resources.GetObject("BulletsRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.BulletsRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.BulletsRibbonButtonGroupItem.LeftEdge = True
    Me.BulletsRibbonButtonGroupItem.Location = New System.Drawing.Point(1, 1)
    Me.BulletsRibbonButtonGroupItem.Name = "BulletsRibbonButtonGroupItem"
    Me.BulletsRibbonButtonGroupItem.RightEdge = False
    BulletsButton_ScreenTip1.Active = True
    BulletsButton_ScreenTip1.Description = "Start a bulleted list."
    BulletsButton_ScreenTip1.Image = Nothing
    BulletsButton_ScreenTip1.Text = "Bulleted List"
    Me.BulletsRibbonButtonGroupItem.ScreenTip = BulletsButton_ScreenTip1
    Me.BulletsRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.BulletsRibbonButtonGroupItem.TabIndex = 0
    '
    'IndentsRibbonDropDownButton
    '
    Me.IndentsRibbonDropDownButton.AssociatedMenu = Nothing
    Me.IndentsRibbonDropDownButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.IndentsRibbonDropDownButton.Image = CType(resources.GetObject("IndentsRibbonDropDownButton.Image"), System.Drawing.Image)
        Me.IndentsRibbonDropDownButton.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.IndentsRibbonDropDownButton.Location = New System.Drawing.Point(25, 1)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.IndentLeftRibbonMenuTopLevelItem)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.IndentRightRibbonMenuTopLevelItem)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.IndentBothRibbonMenuTopLevelItem)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.HangingIndentRibbonMenuTopLevelItem)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.IndentFirstLineRibbonMenuTopLevelItem)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.RibbonMenuSeparator3)
    Me.IndentsRibbonDropDownButton.MenuItems.Add(Me.ClearIndentsRibbonMenuTopLevelItem)
    Me.IndentsRibbonDropDownButton.Name = "IndentsRibbonDropDownButton"
    TextIndentsButton_ScreenTip1.Active = True
    TextIndentsButton_ScreenTip1.Description = "Show options for indenting text."
    TextIndentsButton_ScreenTip1.Image = Nothing
    TextIndentsButton_ScreenTip1.Text = "Text Indents"
    Me.IndentsRibbonDropDownButton.ScreenTip = TextIndentsButton_ScreenTip1
    Me.IndentsRibbonDropDownButton.Size = New System.Drawing.Size(40, 21)
    Me.IndentsRibbonDropDownButton.TabIndex = 1
    '
    'IndentLeftRibbonMenuTopLevelItem
    '
    Me.IndentLeftRibbonMenuTopLevelItem.Description = "Left indents selection."
    Me.IndentLeftRibbonMenuTopLevelItem.Image = CType(resources.GetObject("IndentLeftRibbonMenuTopLevelItem.Image"), System.Drawing.Image)
    Me.IndentLeftRibbonMenuTopLevelItem.Text = "Indent Left"
    '
    'IndentRightRibbonMenuTopLevelItem
    '
    Me.IndentRightRibbonMenuTopLevelItem.Description = "Right indents selection."
    Me.IndentRightRibbonMenuTopLevelItem.Image = CType(resources.GetObject("IndentRightRibbonMenuTopLevelItem.Image"), System.Drawing.Image)
    Me.IndentRightRibbonMenuTopLevelItem.Text = "Indent Right"
    '
    'IndentBothRibbonMenuTopLevelItem
    '
    Me.IndentBothRibbonMenuTopLevelItem.Description = "Left and right indents selection."
    Me.IndentBothRibbonMenuTopLevelItem.Text = "Indent Both"
    '
    'HangingIndentRibbonMenuTopLevelItem
    '
    Me.HangingIndentRibbonMenuTopLevelItem.Description = "Left indents all of the selection except the first line."
    Me.HangingIndentRibbonMenuTopLevelItem.Text = "Hanging Indent"
    '
    'IndentFirstLineRibbonMenuTopLevelItem
    '
    Me.IndentFirstLineRibbonMenuTopLevelItem.Description = "Left indents first line of selection."
    Me.IndentFirstLineRibbonMenuTopLevelItem.Text = "Indent First Line"
    '
    'ClearIndentsRibbonMenuTopLevelItem
    '
    Me.ClearIndentsRibbonMenuTopLevelItem.Description = "Clears all indents."
    Me.ClearIndentsRibbonMenuTopLevelItem.Text = "Clear Indents"
    '
    'IndentRibbonButtonGroupItem
    '
    Me.IndentRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.IndentRibbonButtonGroupItem.Image = CType(resources.GetObject("IndentRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.IndentRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.IndentRibbonButtonGroupItem.LeftEdge = False
    Me.IndentRibbonButtonGroupItem.Location = New System.Drawing.Point(65, 1)
    Me.IndentRibbonButtonGroupItem.Name = "IndentRibbonButtonGroupItem"
    Me.IndentRibbonButtonGroupItem.RightEdge = False
    IncreaseIndentButton_ScreenTip1.Active = True
    IncreaseIndentButton_ScreenTip1.Description = "Increase the indent of the selected text."
    IncreaseIndentButton_ScreenTip1.Image = Nothing
    IncreaseIndentButton_ScreenTip1.Text = "Increase Indent"
    Me.IndentRibbonButtonGroupItem.ScreenTip = IncreaseIndentButton_ScreenTip1
    Me.IndentRibbonButtonGroupItem.Selectable = False
    Me.IndentRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.IndentRibbonButtonGroupItem.TabIndex = 2
    Me.IndentRibbonButtonGroupItem.Text = "Increase Indent"
    '
    'OutdentRibbonButtonGroupItem
    '
    Me.OutdentRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.OutdentRibbonButtonGroupItem.Image = CType(resources.GetObject("OutdentRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.OutdentRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.OutdentRibbonButtonGroupItem.LeftEdge = False
    Me.OutdentRibbonButtonGroupItem.Location = New System.Drawing.Point(89, 1)
    Me.OutdentRibbonButtonGroupItem.Name = "OutdentRibbonButtonGroupItem"
    Me.OutdentRibbonButtonGroupItem.RightEdge = True
    OutdentButton_ScreenTip1.Active = True
    OutdentButton_ScreenTip1.Description = "Decrease the indent of the selected text."
    OutdentButton_ScreenTip1.Image = Nothing
    OutdentButton_ScreenTip1.Text = "Decrease Indent"
    Me.OutdentRibbonButtonGroupItem.ScreenTip = OutdentButton_ScreenTip1
    Me.OutdentRibbonButtonGroupItem.Selectable = False
    Me.OutdentRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.OutdentRibbonButtonGroupItem.TabIndex = 3
    '
    'RibbonButtonGroup4
    '
    Me.RibbonButtonGroup4.Controls.Add(Me.LeftRibbonButtonGroupItem)
    Me.RibbonButtonGroup4.Controls.Add(Me.CenterRibbonButtonGroupItem)
    Me.RibbonButtonGroup4.Controls.Add(Me.RightRibbonButtonGroupItem)
    Me.RibbonButtonGroup4.Controls.Add(Me.FixSpacesRibbonButtonGroupItem)
    Me.RibbonButtonGroup4.Cursor = System.Windows.Forms.Cursors.Default
    Me.RibbonButtonGroup4.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Horizontal
    Me.RibbonButtonGroup4.Location = New System.Drawing.Point(5, 29)
    Me.RibbonButtonGroup4.Name = "RibbonButtonGroup4"
    Me.RibbonButtonGroup4.Size = New System.Drawing.Size(118, 23)
    Me.RibbonButtonGroup4.TabIndex = 2
    Me.RibbonButtonGroup4.Text = "RibbonButtonGroup4"
    '
    'LeftRibbonButtonGroupItem
    '
    Me.LeftRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.LeftRibbonButtonGroupItem.Image = CType(resources.GetObject("LeftRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.LeftRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.LeftRibbonButtonGroupItem.LeftEdge = True
    Me.LeftRibbonButtonGroupItem.Location = New System.Drawing.Point(1, 1)
    Me.LeftRibbonButtonGroupItem.Name = "LeftRibbonButtonGroupItem"
    Me.LeftRibbonButtonGroupItem.RightEdge = False
    LeftButton_ScreenTip1.Active = True
    LeftButton_ScreenTip1.Description = "Left align the selected text."
    LeftButton_ScreenTip1.Image = Nothing
    LeftButton_ScreenTip1.Text = "Align Left"
    Me.LeftRibbonButtonGroupItem.ScreenTip = LeftButton_ScreenTip1
    Me.LeftRibbonButtonGroupItem.Selectable = False
    Me.LeftRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.LeftRibbonButtonGroupItem.TabIndex = 0
    '
    'CenterRibbonButtonGroupItem
    '
    Me.CenterRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.CenterRibbonButtonGroupItem.Image = CType(resources.GetObject("CenterRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.CenterRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.CenterRibbonButtonGroupItem.LeftEdge = False
    Me.CenterRibbonButtonGroupItem.Location = New System.Drawing.Point(25, 1)
    Me.CenterRibbonButtonGroupItem.Name = "CenterRibbonButtonGroupItem"
    Me.CenterRibbonButtonGroupItem.RightEdge = False
    CenterButton_ScreenTip1.Active = True
    CenterButton_ScreenTip1.Description = "Center the selected text."
    CenterButton_ScreenTip1.Image = Nothing
    CenterButton_ScreenTip1.Text = "Center"
    Me.CenterRibbonButtonGroupItem.ScreenTip = CenterButton_ScreenTip1
    Me.CenterRibbonButtonGroupItem.Selectable = False
    Me.CenterRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.CenterRibbonButtonGroupItem.TabIndex = 1
    '
    'RightRibbonButtonGroupItem
    '
    Me.RightRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.RightRibbonButtonGroupItem.Image = CType(resources.GetObject("RightRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.RightRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.RightRibbonButtonGroupItem.LeftEdge = False
    Me.RightRibbonButtonGroupItem.Location = New System.Drawing.Point(49, 1)
    Me.RightRibbonButtonGroupItem.Name = "RightRibbonButtonGroupItem"
    Me.RightRibbonButtonGroupItem.RightEdge = False
    RightButton_ScreenTip1.Active = True
    RightButton_ScreenTip1.Description = "Right align the selected text."
    RightButton_ScreenTip1.Image = Nothing
    RightButton_ScreenTip1.Text = "Align Right"
    Me.RightRibbonButtonGroupItem.ScreenTip = RightButton_ScreenTip1
    Me.RightRibbonButtonGroupItem.Selectable = False
    Me.RightRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.RightRibbonButtonGroupItem.TabIndex = 2
    '
    'FixSpacesRibbonButtonGroupItem
    '
    Me.FixSpacesRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.FixSpacesRibbonButtonGroupItem.Image = CType(resources.GetObject("FixSpacesRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.FixSpacesRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.FixSpacesRibbonButtonGroupItem.LeftEdge = False
    Me.FixSpacesRibbonButtonGroupItem.Location = New System.Drawing.Point(73, 1)
    Me.FixSpacesRibbonButtonGroupItem.Name = "FixSpacesRibbonButtonGroupItem"
    Me.FixSpacesRibbonButtonGroupItem.RightEdge = True
    FixSpacesButton_ScreenTip1.Active = True
    FixSpacesButton_ScreenTip1.Description = "Removes extra spaces from between sentences and elsewhere."
    FixSpacesButton_ScreenTip1.Image = Nothing
    FixSpacesButton_ScreenTip1.Text = "Fix Spaces"
    Me.FixSpacesRibbonButtonGroupItem.ScreenTip = FixSpacesButton_ScreenTip1
    Me.FixSpacesRibbonButtonGroupItem.Selectable = False
    Me.FixSpacesRibbonButtonGroupItem.Size = New System.Drawing.Size(24, 21)
    Me.FixSpacesRibbonButtonGroupItem.TabIndex = 3
    '
    'EditingGroupPanel
    '
    Me.EditingGroupPanel.Controls.Add(Me.UndoRibbonButton)
    Me.EditingGroupPanel.Controls.Add(Me.RedoRibbonButton)
    Me.EditingGroupPanel.Controls.Add(Me.SpellCheckRibbonButton)
    Me.EditingGroupPanel.Controls.Add(Me.RibbonButtonGroup5)
    Me.EditingGroupPanel.Cursor = System.Windows.Forms.Cursors.Default
    Me.EditingGroupPanel.DialogLauncherScreenTip = EditingGroup_DialogLauncherScreenTip1
    Me.EditingGroupPanel.Location = New System.Drawing.Point(451, 3)
    Me.EditingGroupPanel.Name = "EditingGroupPanel"
    Me.EditingGroupPanel.ShowDialogLauncher = False
    Me.EditingGroupPanel.Size = New System.Drawing.Size(280, 91)
    Me.EditingGroupPanel.TabIndex = 5
    Me.EditingGroupPanel.Text = "Editing"
    '
    'UndoRibbonButton
    '
    Me.UndoRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.UndoRibbonButton.Image = CType(resources.GetObject("UndoRibbonButton.Image"), System.Drawing.Image)
    Me.UndoRibbonButton.Location = New System.Drawing.Point(3, 3)
    Me.UndoRibbonButton.Name = "UndoRibbonButton"
    UndoButton_ScreenTip1.Active = True
    UndoButton_ScreenTip1.Description = ""
    UndoButton_ScreenTip1.Image = Nothing
    UndoButton_ScreenTip1.Text = "Undo (Ctrl + Z)"
    Me.UndoRibbonButton.ScreenTip = UndoButton_ScreenTip1
    Me.UndoRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.UndoRibbonButton.TabIndex = 1
    Me.UndoRibbonButton.Text = "Undo"
    '
    'RedoRibbonButton
    '
    Me.RedoRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.RedoRibbonButton.Image = CType(resources.GetObject("RedoRibbonButton.Image"), System.Drawing.Image)
    Me.RedoRibbonButton.Location = New System.Drawing.Point(63, 3)
    Me.RedoRibbonButton.Name = "RedoRibbonButton"
    RedoButton_ScreenTip1.Active = True
    RedoButton_ScreenTip1.Description = ""
    RedoButton_ScreenTip1.Image = Nothing
    RedoButton_ScreenTip1.Text = "Redo (Ctrl + Y)"
    Me.RedoRibbonButton.ScreenTip = RedoButton_ScreenTip1
    Me.RedoRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.RedoRibbonButton.TabIndex = 2
    Me.RedoRibbonButton.Text = "Redo"
    '
    'SpellCheckRibbonButton
    '
    Me.SpellCheckRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.SpellCheckRibbonButton.Image = CType(resources.GetObject("SpellCheckRibbonButton.Image"), System.Drawing.Image)
    Me.SpellCheckRibbonButton.Location = New System.Drawing.Point(123, 3)
    Me.SpellCheckRibbonButton.Name = "SpellCheckRibbonButton"
    SpellCheckButton_ScreenTip1.Active = True
    SpellCheckButton_ScreenTip1.Description = "Check the spelling of the current text."
    SpellCheckButton_ScreenTip1.Image = Nothing
    SpellCheckButton_ScreenTip1.Text = "Check Spelling"
    Me.SpellCheckRibbonButton.ScreenTip = SpellCheckButton_ScreenTip1
    Me.SpellCheckRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.SpellCheckRibbonButton.TabIndex = 4
    Me.SpellCheckRibbonButton.Text = "Spelling"
    '
    'RibbonButtonGroup5
    '
    Me.RibbonButtonGroup5.Controls.Add(Me.FindRibbonButtonGroupItem)
    Me.RibbonButtonGroup5.Controls.Add(Me.ReplaceRibbonButtonGroupItem)
    Me.RibbonButtonGroup5.Controls.Add(Me.SelectAllRibbonButtonGroupItem)
    Me.RibbonButtonGroup5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RibbonButtonGroup5.FillLayout = True
    Me.RibbonButtonGroup5.LayoutType = PureComponents.ActionSet.RibbonUI.RibbonLayoutType.Horizontal
    Me.RibbonButtonGroup5.Location = New System.Drawing.Point(183, 3)
    Me.RibbonButtonGroup5.Name = "RibbonButtonGroup5"
    Me.RibbonButtonGroup5.Size = New System.Drawing.Size(86, 70)
    Me.RibbonButtonGroup5.TabIndex = 3
    Me.RibbonButtonGroup5.Text = "RibbonButtonGroup5"
    '
    'FindRibbonButtonGroupItem
    '
    Me.FindRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.FindRibbonButtonGroupItem.Image = CType(resources.GetObject("FindRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.FindRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.FindRibbonButtonGroupItem.LeftEdge = True
    Me.FindRibbonButtonGroupItem.Location = New System.Drawing.Point(1, 1)
    Me.FindRibbonButtonGroupItem.Name = "FindRibbonButtonGroupItem"
    Me.FindRibbonButtonGroupItem.RightEdge = False
    FindButton_ScreenTip1.Active = True
    FindButton_ScreenTip1.Description = "Find text within the project."
    FindButton_ScreenTip1.Image = Nothing
    FindButton_ScreenTip1.Text = "Find (Ctrl + F)"
    Me.FindRibbonButtonGroupItem.ScreenTip = FindButton_ScreenTip1
    Me.FindRibbonButtonGroupItem.Selectable = False
    Me.FindRibbonButtonGroupItem.Size = New System.Drawing.Size(28, 68)
    Me.FindRibbonButtonGroupItem.TabIndex = 0
    Me.FindRibbonButtonGroupItem.Text = "Find"
    '
    'ReplaceRibbonButtonGroupItem
    '
    Me.ReplaceRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.ReplaceRibbonButtonGroupItem.Image = CType(resources.GetObject("ReplaceRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.ReplaceRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.ReplaceRibbonButtonGroupItem.LeftEdge = False
    Me.ReplaceRibbonButtonGroupItem.Location = New System.Drawing.Point(29, 1)
    Me.ReplaceRibbonButtonGroupItem.Name = "ReplaceRibbonButtonGroupItem"
    Me.ReplaceRibbonButtonGroupItem.RightEdge = False
    ReplaceButton_ScreenTip1.Active = True
    ReplaceButton_ScreenTip1.Description = "Find and replace text within the project."
    ReplaceButton_ScreenTip1.Image = Nothing
    ReplaceButton_ScreenTip1.Text = "Replace (Ctrl + H)"
    Me.ReplaceRibbonButtonGroupItem.ScreenTip = ReplaceButton_ScreenTip1
    Me.ReplaceRibbonButtonGroupItem.Selectable = False
    Me.ReplaceRibbonButtonGroupItem.Size = New System.Drawing.Size(28, 68)
    Me.ReplaceRibbonButtonGroupItem.TabIndex = 1
    Me.ReplaceRibbonButtonGroupItem.Text = "Replace"
    '
    'SelectAllRibbonButtonGroupItem
    '
    Me.SelectAllRibbonButtonGroupItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.SelectAllRibbonButtonGroupItem.Image = CType(resources.GetObject("SelectAllRibbonButtonGroupItem.Image"), System.Drawing.Image)
        Me.SelectAllRibbonButtonGroupItem.ImageAlign = PureComponents.ActionSet.Common.ImageAlignment.TopLeft
    Me.SelectAllRibbonButtonGroupItem.LeftEdge = False
    Me.SelectAllRibbonButtonGroupItem.Location = New System.Drawing.Point(57, 1)
    Me.SelectAllRibbonButtonGroupItem.Name = "SelectAllRibbonButtonGroupItem"
    Me.SelectAllRibbonButtonGroupItem.RightEdge = True
    SelectAllButton_ScreenTip1.Active = True
    SelectAllButton_ScreenTip1.Description = "Select all the current text."
    SelectAllButton_ScreenTip1.Image = Nothing
    SelectAllButton_ScreenTip1.Text = "Select All (Ctrl + A)"
    Me.SelectAllRibbonButtonGroupItem.ScreenTip = SelectAllButton_ScreenTip1
    Me.SelectAllRibbonButtonGroupItem.Selectable = False
    Me.SelectAllRibbonButtonGroupItem.Size = New System.Drawing.Size(28, 68)
    Me.SelectAllRibbonButtonGroupItem.TabIndex = 2
    Me.SelectAllRibbonButtonGroupItem.Text = "Select All"
    '
    'HelpRibbonTab
    '
    Me.HelpRibbonTab.Controls.Add(Me.ToolsRibbonGroupPanel)
    Me.HelpRibbonTab.Controls.Add(Me.HelpRibbonGroupPanel)
    Me.HelpRibbonTab.Cursor = System.Windows.Forms.Cursors.Default
    Me.HelpRibbonTab.Name = "HelpRibbonTab"
    Me.HelpRibbonTab.TabIndex = 12
    Me.HelpRibbonTab.Text = "Help"
    '
    'ToolsRibbonGroupPanel
    '
    Me.ToolsRibbonGroupPanel.Controls.Add(Me.OptionsRibbonButton)
    Me.ToolsRibbonGroupPanel.Cursor = System.Windows.Forms.Cursors.Default
    Me.ToolsRibbonGroupPanel.DialogLauncherScreenTip = ToolsGroup_DialogLauncherScreenTip1
    Me.ToolsRibbonGroupPanel.Location = New System.Drawing.Point(11, 3)
    Me.ToolsRibbonGroupPanel.Name = "ToolsRibbonGroupPanel"
    Me.ToolsRibbonGroupPanel.ShowDialogLauncher = False
    Me.ToolsRibbonGroupPanel.Size = New System.Drawing.Size(100, 91)
    Me.ToolsRibbonGroupPanel.TabIndex = 2
    Me.ToolsRibbonGroupPanel.Text = "Tools"
    '
    'OptionsRibbonButton
    '
    Me.OptionsRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.OptionsRibbonButton.Image = CType(resources.GetObject("OptionsRibbonButton.Image"), System.Drawing.Image)
    Me.OptionsRibbonButton.Location = New System.Drawing.Point(3, 3)
    Me.OptionsRibbonButton.Name = "OptionsRibbonButton"
    Me.OptionsRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.OptionsRibbonButton.TabIndex = 1
    Me.OptionsRibbonButton.Text = "Options"
    '
    'HelpRibbonGroupPanel
    '
    Me.HelpRibbonGroupPanel.Controls.Add(Me.HelpContentsRibbonButton)
    Me.HelpRibbonGroupPanel.Controls.Add(Me.HelpIndexRibbonButton)
    Me.HelpRibbonGroupPanel.Controls.Add(Me.HelpSearchRibbonButton)
    Me.HelpRibbonGroupPanel.Controls.Add(Me.AboutRibbonButton)
    Me.HelpRibbonGroupPanel.Cursor = System.Windows.Forms.Cursors.Default
    Me.HelpRibbonGroupPanel.DialogLauncherScreenTip = HelpGroup_DialogLauncherScreenTip1
    Me.HelpRibbonGroupPanel.Location = New System.Drawing.Point(0, 0)
    Me.HelpRibbonGroupPanel.Name = "HelpRibbonGroupPanel"
    Me.HelpRibbonGroupPanel.ShowDialogLauncher = False
    Me.HelpRibbonGroupPanel.Size = New System.Drawing.Size(250, 91)
    Me.HelpRibbonGroupPanel.TabIndex = 3
    Me.HelpRibbonGroupPanel.Text = "Help"
    '
    'HelpContentsRibbonButton
    '
    Me.HelpContentsRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.HelpContentsRibbonButton.Image = CType(resources.GetObject("HelpContentsRibbonButton.Image"), System.Drawing.Image)
    Me.HelpContentsRibbonButton.Location = New System.Drawing.Point(3, 3)
    Me.HelpContentsRibbonButton.Name = "HelpContentsRibbonButton"
    Me.HelpContentsRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.HelpContentsRibbonButton.TabIndex = 1
    Me.HelpContentsRibbonButton.Text = "Contents"
    '
    'HelpIndexRibbonButton
    '
    Me.HelpIndexRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.HelpIndexRibbonButton.Image = CType(resources.GetObject("HelpIndexRibbonButton.Image"), System.Drawing.Image)
    Me.HelpIndexRibbonButton.Location = New System.Drawing.Point(63, 3)
    Me.HelpIndexRibbonButton.Name = "HelpIndexRibbonButton"
    Me.HelpIndexRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.HelpIndexRibbonButton.TabIndex = 2
    Me.HelpIndexRibbonButton.Text = "Index"
    '
    'HelpSearchRibbonButton
    '
    Me.HelpSearchRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.HelpSearchRibbonButton.Image = CType(resources.GetObject("HelpSearchRibbonButton.Image"), System.Drawing.Image)
    Me.HelpSearchRibbonButton.Location = New System.Drawing.Point(123, 3)
    Me.HelpSearchRibbonButton.Name = "HelpSearchRibbonButton"
    Me.HelpSearchRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.HelpSearchRibbonButton.TabIndex = 3
    Me.HelpSearchRibbonButton.Text = "Search"
    '
    'AboutRibbonButton
    '
    Me.AboutRibbonButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.AboutRibbonButton.Image = CType(resources.GetObject("AboutRibbonButton.Image"), System.Drawing.Image)
    Me.AboutRibbonButton.Location = New System.Drawing.Point(183, 3)
    Me.AboutRibbonButton.Name = "AboutRibbonButton"
    Me.AboutRibbonButton.Size = New System.Drawing.Size(60, 70)
    Me.AboutRibbonButton.TabIndex = 4
    Me.AboutRibbonButton.Text = "About"
    '
    'RibbonThemeController1
    '
    Me.RibbonThemeController1.Color = PureComponents.ActionSet.RibbonUI.RibbonThemeColor.Blue
    Me.RibbonThemeController1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.RibbonThemeController1.ScreenTipFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.RibbonThemeController1.TransitionTime = 300
    '
    'FontDialog1
    '
    Me.FontDialog1.FontMustExist = True
    Me.FontDialog1.ShowApply = True
    Me.FontDialog1.ShowColor = True
    Me.FontDialog1.ShowHelp = True
    '
    'PageSetupDialog1
    '
    Me.PageSetupDialog1.Document = Me.PrintDocument1
    '
    'OpenFileDialog1
    '
    Me.OpenFileDialog1.FileName = "OpenFileDialog1"
    '
    'PrintPreviewDialog1
    '
    Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
    Me.PrintPreviewDialog1.Document = Me.PrintDocument1
    Me.PrintPreviewDialog1.Enabled = True
    Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
    Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
    Me.PrintPreviewDialog1.Visible = False
    '
    'PrintDialog1
    '
    Me.PrintDialog1.Document = Me.PrintDocument1
    Me.PrintDialog1.UseEXDialog = True
    '
    'WordCountRibbonTextBox
    '
    Me.WordCountRibbonTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WordCountRibbonTextBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.WordCountRibbonTextBox.Enabled = False
    Me.WordCountRibbonTextBox.Location = New System.Drawing.Point(697, 580)
    Me.WordCountRibbonTextBox.Name = "WordCountRibbonTextBox"
    Me.WordCountRibbonTextBox.ReadOnly = True
    Me.WordCountRibbonTextBox.Size = New System.Drawing.Size(133, 16)
    Me.WordCountRibbonTextBox.TabIndex = 1
    Me.WordCountRibbonTextBox.Text = "words"
    '
    'RibbonForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(859, 600)
    Me.Controls.Add(Me.WordCountRibbonTextBox)
    Me.Controls.Add(Me.Ribbon1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.HelpButton = True
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MinimumSize = New System.Drawing.Size(320, 320)
    Me.Name = "RibbonForm"
    Me.Text = "WriterPad"
    CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Ribbon1.ResumeLayout(False)
    CType(Me.RibbonScrollablePanel1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonPanel1.ResumeLayout(False)
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.ResumeLayout(False)
    CType(Me.NavRibbonToolbar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.NavRibbonToolbar.ResumeLayout(False)
    CType(Me.HomeRibbonTab, System.ComponentModel.ISupportInitialize).EndInit()
    Me.HomeRibbonTab.ResumeLayout(False)
    CType(Me.ClipboardGroupPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ClipboardGroupPanel.ResumeLayout(False)
    CType(Me.RibbonButtonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonButtonGroup2.ResumeLayout(False)
    CType(Me.FontGroupPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.FontGroupPanel.ResumeLayout(False)
    CType(Me.RibbonButtonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonButtonGroup1.ResumeLayout(False)
    CType(Me.ParagraphGroupPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ParagraphGroupPanel.ResumeLayout(False)
    CType(Me.RibbonButtonGroup3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonButtonGroup3.ResumeLayout(False)
    CType(Me.RibbonButtonGroup4, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonButtonGroup4.ResumeLayout(False)
    CType(Me.EditingGroupPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.EditingGroupPanel.ResumeLayout(False)
    CType(Me.RibbonButtonGroup5, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonButtonGroup5.ResumeLayout(False)
    CType(Me.HelpRibbonTab, System.ComponentModel.ISupportInitialize).EndInit()
    Me.HelpRibbonTab.ResumeLayout(False)
    CType(Me.ToolsRibbonGroupPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ToolsRibbonGroupPanel.ResumeLayout(False)
    CType(Me.HelpRibbonGroupPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.HelpRibbonGroupPanel.ResumeLayout(False)
    CType(Me.RibbonThemeController1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
