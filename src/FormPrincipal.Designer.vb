<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrincipal
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPrincipal))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_FermerReleve = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_PropReleve = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ParamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SiteWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TSB_PropReleve = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.AccessibleDescription = Nothing
        Me.MenuStrip.AccessibleName = Nothing
        resources.ApplyResources(Me.MenuStrip, "MenuStrip")
        Me.MenuStrip.BackgroundImage = Nothing
        Me.MenuStrip.Font = Nothing
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.ToolTip.SetToolTip(Me.MenuStrip, resources.GetString("MenuStrip.ToolTip"))
        '
        'FileMenu
        '
        Me.FileMenu.AccessibleDescription = Nothing
        Me.FileMenu.AccessibleName = Nothing
        resources.ApplyResources(Me.FileMenu, "FileMenu")
        Me.FileMenu.BackgroundImage = Nothing
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.TSMI_FermerReleve, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator4, Me.TSMI_PropReleve, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.ShortcutKeyDisplayString = Nothing
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.AccessibleDescription = Nothing
        Me.NewToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.NewToolStripMenuItem, "NewToolStripMenuItem")
        Me.NewToolStripMenuItem.BackgroundImage = Nothing
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.AccessibleDescription = Nothing
        Me.OpenToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        Me.OpenToolStripMenuItem.BackgroundImage = Nothing
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'TSMI_FermerReleve
        '
        Me.TSMI_FermerReleve.AccessibleDescription = Nothing
        Me.TSMI_FermerReleve.AccessibleName = Nothing
        resources.ApplyResources(Me.TSMI_FermerReleve, "TSMI_FermerReleve")
        Me.TSMI_FermerReleve.BackgroundImage = Nothing
        Me.TSMI_FermerReleve.Name = "TSMI_FermerReleve"
        Me.TSMI_FermerReleve.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AccessibleDescription = Nothing
        Me.ToolStripSeparator3.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.AccessibleDescription = Nothing
        Me.SaveToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        Me.SaveToolStripMenuItem.BackgroundImage = Nothing
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.AccessibleDescription = Nothing
        Me.SaveAsToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.SaveAsToolStripMenuItem, "SaveAsToolStripMenuItem")
        Me.SaveAsToolStripMenuItem.BackgroundImage = Nothing
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AccessibleDescription = Nothing
        Me.ToolStripSeparator4.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'TSMI_PropReleve
        '
        Me.TSMI_PropReleve.AccessibleDescription = Nothing
        Me.TSMI_PropReleve.AccessibleName = Nothing
        resources.ApplyResources(Me.TSMI_PropReleve, "TSMI_PropReleve")
        Me.TSMI_PropReleve.BackgroundImage = Nothing
        Me.TSMI_PropReleve.Name = "TSMI_PropReleve"
        Me.TSMI_PropReleve.ShortcutKeyDisplayString = Nothing
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.AccessibleDescription = Nothing
        Me.PrintToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.PrintToolStripMenuItem, "PrintToolStripMenuItem")
        Me.PrintToolStripMenuItem.BackgroundImage = Nothing
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.AccessibleDescription = Nothing
        Me.PrintPreviewToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.PrintPreviewToolStripMenuItem, "PrintPreviewToolStripMenuItem")
        Me.PrintPreviewToolStripMenuItem.BackgroundImage = Nothing
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.AccessibleDescription = Nothing
        Me.PrintSetupToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.PrintSetupToolStripMenuItem, "PrintSetupToolStripMenuItem")
        Me.PrintSetupToolStripMenuItem.BackgroundImage = Nothing
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AccessibleDescription = Nothing
        Me.ToolStripSeparator5.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.AccessibleDescription = Nothing
        Me.ExitToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        Me.ExitToolStripMenuItem.BackgroundImage = Nothing
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'EditMenu
        '
        Me.EditMenu.AccessibleDescription = Nothing
        Me.EditMenu.AccessibleName = Nothing
        resources.ApplyResources(Me.EditMenu, "EditMenu")
        Me.EditMenu.BackgroundImage = Nothing
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator7, Me.SelectAllToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.ShortcutKeyDisplayString = Nothing
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.AccessibleDescription = Nothing
        Me.UndoToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.UndoToolStripMenuItem, "UndoToolStripMenuItem")
        Me.UndoToolStripMenuItem.BackgroundImage = Nothing
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.AccessibleDescription = Nothing
        Me.RedoToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.RedoToolStripMenuItem, "RedoToolStripMenuItem")
        Me.RedoToolStripMenuItem.BackgroundImage = Nothing
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AccessibleDescription = Nothing
        Me.ToolStripSeparator6.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.AccessibleDescription = Nothing
        Me.CutToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.CutToolStripMenuItem, "CutToolStripMenuItem")
        Me.CutToolStripMenuItem.BackgroundImage = Nothing
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.AccessibleDescription = Nothing
        Me.CopyToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.CopyToolStripMenuItem, "CopyToolStripMenuItem")
        Me.CopyToolStripMenuItem.BackgroundImage = Nothing
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.AccessibleDescription = Nothing
        Me.PasteToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.PasteToolStripMenuItem, "PasteToolStripMenuItem")
        Me.PasteToolStripMenuItem.BackgroundImage = Nothing
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.AccessibleDescription = Nothing
        Me.ToolStripSeparator7.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.AccessibleDescription = Nothing
        Me.SelectAllToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.SelectAllToolStripMenuItem, "SelectAllToolStripMenuItem")
        Me.SelectAllToolStripMenuItem.BackgroundImage = Nothing
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ViewMenu
        '
        Me.ViewMenu.AccessibleDescription = Nothing
        Me.ViewMenu.AccessibleName = Nothing
        resources.ApplyResources(Me.ViewMenu, "ViewMenu")
        Me.ViewMenu.BackgroundImage = Nothing
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.ShortcutKeyDisplayString = Nothing
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.AccessibleDescription = Nothing
        Me.ToolBarToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolBarToolStripMenuItem, "ToolBarToolStripMenuItem")
        Me.ToolBarToolStripMenuItem.BackgroundImage = Nothing
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.AccessibleDescription = Nothing
        Me.StatusBarToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.StatusBarToolStripMenuItem, "StatusBarToolStripMenuItem")
        Me.StatusBarToolStripMenuItem.BackgroundImage = Nothing
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolsMenu
        '
        Me.ToolsMenu.AccessibleDescription = Nothing
        Me.ToolsMenu.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolsMenu, "ToolsMenu")
        Me.ToolsMenu.BackgroundImage = Nothing
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParamToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.ShortcutKeyDisplayString = Nothing
        '
        'ParamToolStripMenuItem
        '
        Me.ParamToolStripMenuItem.AccessibleDescription = Nothing
        Me.ParamToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.ParamToolStripMenuItem, "ParamToolStripMenuItem")
        Me.ParamToolStripMenuItem.BackgroundImage = Nothing
        Me.ParamToolStripMenuItem.Name = "ParamToolStripMenuItem"
        Me.ParamToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'WindowsMenu
        '
        Me.WindowsMenu.AccessibleDescription = Nothing
        Me.WindowsMenu.AccessibleName = Nothing
        resources.ApplyResources(Me.WindowsMenu, "WindowsMenu")
        Me.WindowsMenu.BackgroundImage = Nothing
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.ShortcutKeyDisplayString = Nothing
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.AccessibleDescription = Nothing
        Me.NewWindowToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.NewWindowToolStripMenuItem, "NewWindowToolStripMenuItem")
        Me.NewWindowToolStripMenuItem.BackgroundImage = Nothing
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.AccessibleDescription = Nothing
        Me.CascadeToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.CascadeToolStripMenuItem, "CascadeToolStripMenuItem")
        Me.CascadeToolStripMenuItem.BackgroundImage = Nothing
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.AccessibleDescription = Nothing
        Me.TileVerticalToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.TileVerticalToolStripMenuItem, "TileVerticalToolStripMenuItem")
        Me.TileVerticalToolStripMenuItem.BackgroundImage = Nothing
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.AccessibleDescription = Nothing
        Me.TileHorizontalToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.TileHorizontalToolStripMenuItem, "TileHorizontalToolStripMenuItem")
        Me.TileHorizontalToolStripMenuItem.BackgroundImage = Nothing
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.AccessibleDescription = Nothing
        Me.CloseAllToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.CloseAllToolStripMenuItem, "CloseAllToolStripMenuItem")
        Me.CloseAllToolStripMenuItem.BackgroundImage = Nothing
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.AccessibleDescription = Nothing
        Me.ArrangeIconsToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.ArrangeIconsToolStripMenuItem, "ArrangeIconsToolStripMenuItem")
        Me.ArrangeIconsToolStripMenuItem.BackgroundImage = Nothing
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'HelpMenu
        '
        Me.HelpMenu.AccessibleDescription = Nothing
        Me.HelpMenu.AccessibleName = Nothing
        resources.ApplyResources(Me.HelpMenu, "HelpMenu")
        Me.HelpMenu.BackgroundImage = Nothing
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SiteWebToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.ShortcutKeyDisplayString = Nothing
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.AccessibleDescription = Nothing
        Me.ContentsToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.ContentsToolStripMenuItem, "ContentsToolStripMenuItem")
        Me.ContentsToolStripMenuItem.BackgroundImage = Nothing
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.AccessibleDescription = Nothing
        Me.IndexToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.IndexToolStripMenuItem, "IndexToolStripMenuItem")
        Me.IndexToolStripMenuItem.BackgroundImage = Nothing
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'SiteWebToolStripMenuItem
        '
        Me.SiteWebToolStripMenuItem.AccessibleDescription = Nothing
        Me.SiteWebToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.SiteWebToolStripMenuItem, "SiteWebToolStripMenuItem")
        Me.SiteWebToolStripMenuItem.BackgroundImage = Nothing
        Me.SiteWebToolStripMenuItem.Name = "SiteWebToolStripMenuItem"
        Me.SiteWebToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.AccessibleDescription = Nothing
        Me.ToolStripSeparator8.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.AccessibleDescription = Nothing
        Me.AboutToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        Me.AboutToolStripMenuItem.BackgroundImage = Nothing
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleDescription = Nothing
        Me.ToolStrip.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStrip, "ToolStrip")
        Me.ToolStrip.BackgroundImage = Nothing
        Me.ToolStrip.Font = Nothing
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator1, Me.PrintToolStripButton, Me.PrintPreviewToolStripButton, Me.ToolStripSeparator2, Me.HelpToolStripButton, Me.TSB_PropReleve})
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolTip.SetToolTip(Me.ToolStrip, resources.GetString("ToolStrip.ToolTip"))
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.AccessibleDescription = Nothing
        Me.NewToolStripButton.AccessibleName = Nothing
        resources.ApplyResources(Me.NewToolStripButton, "NewToolStripButton")
        Me.NewToolStripButton.BackgroundImage = Nothing
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Name = "NewToolStripButton"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.AccessibleDescription = Nothing
        Me.OpenToolStripButton.AccessibleName = Nothing
        resources.ApplyResources(Me.OpenToolStripButton, "OpenToolStripButton")
        Me.OpenToolStripButton.BackgroundImage = Nothing
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.AccessibleDescription = Nothing
        Me.SaveToolStripButton.AccessibleName = Nothing
        resources.ApplyResources(Me.SaveToolStripButton, "SaveToolStripButton")
        Me.SaveToolStripButton.BackgroundImage = Nothing
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AccessibleDescription = Nothing
        Me.ToolStripSeparator1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.AccessibleDescription = Nothing
        Me.PrintToolStripButton.AccessibleName = Nothing
        resources.ApplyResources(Me.PrintToolStripButton, "PrintToolStripButton")
        Me.PrintToolStripButton.BackgroundImage = Nothing
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.AccessibleDescription = Nothing
        Me.PrintPreviewToolStripButton.AccessibleName = Nothing
        resources.ApplyResources(Me.PrintPreviewToolStripButton, "PrintPreviewToolStripButton")
        Me.PrintPreviewToolStripButton.BackgroundImage = Nothing
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AccessibleDescription = Nothing
        Me.ToolStripSeparator2.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.AccessibleDescription = Nothing
        Me.HelpToolStripButton.AccessibleName = Nothing
        resources.ApplyResources(Me.HelpToolStripButton, "HelpToolStripButton")
        Me.HelpToolStripButton.BackgroundImage = Nothing
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        '
        'TSB_PropReleve
        '
        Me.TSB_PropReleve.AccessibleDescription = Nothing
        Me.TSB_PropReleve.AccessibleName = Nothing
        resources.ApplyResources(Me.TSB_PropReleve, "TSB_PropReleve")
        Me.TSB_PropReleve.BackgroundImage = Nothing
        Me.TSB_PropReleve.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_PropReleve.Image = My.Resources.Resources.ProprieteReleve
        Me.TSB_PropReleve.Name = "TSB_PropReleve"
        '
        'StatusStrip
        '
        Me.StatusStrip.AccessibleDescription = Nothing
        Me.StatusStrip.AccessibleName = Nothing
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.BackgroundImage = Nothing
        Me.StatusStrip.Font = Nothing
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Name = "StatusStrip"
        Me.ToolTip.SetToolTip(Me.StatusStrip, resources.GetString("StatusStrip.ToolTip"))
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.AccessibleDescription = Nothing
        Me.ToolStripStatusLabel.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripStatusLabel, "ToolStripStatusLabel")
        Me.ToolStripStatusLabel.BackgroundImage = Nothing
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        '
        'FormPrincipal
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Font = Nothing
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "FormPrincipal"
        Me.ToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SiteWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintPreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PropReleve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_FermerReleve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSB_PropReleve As System.Windows.Forms.ToolStripButton
End Class
