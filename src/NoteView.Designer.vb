Partial Class NoteView
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents NotePreview As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MMI_New As System.Windows.Forms.MenuItem
    Friend WithEvents MMI_Open As System.Windows.Forms.MenuItem
    Friend WithEvents MMI_Save As System.Windows.Forms.MenuItem
    Friend WithEvents MMI_SaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MMI_Settings As System.Windows.Forms.MenuItem
    Friend WithEvents MMI_About As System.Windows.Forms.MenuItem
    Friend WithEvents TB_Save As System.Windows.Forms.ToolBarButton
    Friend WithEvents TB_NewSibling As System.Windows.Forms.ToolBarButton
    Friend WithEvents CMI_DeleteNode As System.Windows.Forms.MenuItem
    Friend WithEvents TB_NewChild As System.Windows.Forms.ToolBarButton
    Friend WithEvents TB_Prop As System.Windows.Forms.ToolBarButton
    Friend WithEvents TB_UpList As System.Windows.Forms.ToolBarButton
    Friend WithEvents TB_DownList As System.Windows.Forms.ToolBarButton
    Friend WithEvents TB_UpLevel As System.Windows.Forms.ToolBarButton
    Friend WithEvents TB_DownLevel As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents CMI_NewSibling As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Opt_ShowChecks As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents CMI_MoveNode As System.Windows.Forms.MenuItem
    Friend WithEvents Opt_ShowIcons As System.Windows.Forms.MenuItem
    Friend WithEvents D_OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents D_SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Options As System.Windows.Forms.MenuItem
    Friend WithEvents CMI_DownLevel As System.Windows.Forms.MenuItem
    Friend WithEvents CMI_UpLevel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents CMI_DownList As System.Windows.Forms.MenuItem
    Friend WithEvents CMI_UpList As System.Windows.Forms.MenuItem
    Friend WithEvents NoteList As System.Windows.Forms.TreeView
    Friend WithEvents CMI_Properties As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents NoteMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents CMI_NewChild As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(NoteView))
        Me.ToolBar = New System.Windows.Forms.ToolBar()
        Me.TB_Save = New System.Windows.Forms.ToolBarButton()
        Me.TB_NewSibling = New System.Windows.Forms.ToolBarButton()
        Me.TB_NewChild = New System.Windows.Forms.ToolBarButton()
        Me.TB_Prop = New System.Windows.Forms.ToolBarButton()
        Me.TB_UpList = New System.Windows.Forms.ToolBarButton()
        Me.TB_DownList = New System.Windows.Forms.ToolBarButton()
        Me.TB_UpLevel = New System.Windows.Forms.ToolBarButton()
        Me.TB_DownLevel = New System.Windows.Forms.ToolBarButton()
        Me.NoteList = New System.Windows.Forms.TreeView()
        Me.NoteMenu = New System.Windows.Forms.ContextMenu()
        Me.CMI_NewChild = New System.Windows.Forms.MenuItem()
        Me.CMI_NewSibling = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.CMI_DeleteNode = New System.Windows.Forms.MenuItem()
        Me.CMI_MoveNode = New System.Windows.Forms.MenuItem()
        Me.CMI_UpList = New System.Windows.Forms.MenuItem()
        Me.CMI_DownList = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.CMI_UpLevel = New System.Windows.Forms.MenuItem()
        Me.CMI_DownLevel = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.CMI_Properties = New System.Windows.Forms.MenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.NotePreview = New System.Windows.Forms.TextBox()
        Me.MainMenu = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MMI_New = New System.Windows.Forms.MenuItem()
        Me.MMI_Open = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MMI_Save = New System.Windows.Forms.MenuItem()
        Me.MMI_SaveAs = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.Options = New System.Windows.Forms.MenuItem()
        Me.Opt_ShowIcons = New System.Windows.Forms.MenuItem()
        Me.Opt_ShowChecks = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MMI_Settings = New System.Windows.Forms.MenuItem()
        Me.MMI_About = New System.Windows.Forms.MenuItem()
        Me.D_OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.D_SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'ToolBar
        '
        Me.ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TB_Save, Me.TB_NewSibling, Me.TB_NewChild, Me.TB_Prop, Me.TB_UpList, Me.TB_DownList, Me.TB_UpLevel, Me.TB_DownLevel})
        Me.ToolBar.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar.DropDownArrows = True
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowToolTips = True
        Me.ToolBar.Size = New System.Drawing.Size(600, 28)
        Me.ToolBar.TabIndex = 1
        '
        'NoteList
        '
        Me.NoteList.ContextMenu = Me.NoteMenu
        Me.NoteList.Dock = System.Windows.Forms.DockStyle.Left
        Me.NoteList.ImageIndex = -1
        Me.NoteList.Location = New System.Drawing.Point(0, 28)
        Me.NoteList.Name = "NoteList"
        Me.NoteList.SelectedImageIndex = -1
        Me.NoteList.Size = New System.Drawing.Size(168, 409)
        Me.NoteList.TabIndex = 2
        '
        'NoteMenu
        '
        Me.NoteMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMI_NewChild, Me.CMI_NewSibling, Me.MenuItem7, Me.CMI_DeleteNode, Me.CMI_MoveNode, Me.MenuItem10, Me.CMI_Properties})
        '
        'CMI_NewChild
        '
        Me.CMI_NewChild.Enabled = False
        Me.CMI_NewChild.Index = 0
        Me.CMI_NewChild.Text = "New Child..."
        '
        'CMI_NewSibling
        '
        Me.CMI_NewSibling.Index = 1
        Me.CMI_NewSibling.Text = "New Sibling..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "-"
        '
        'CMI_DeleteNode
        '
        Me.CMI_DeleteNode.Enabled = False
        Me.CMI_DeleteNode.Index = 3
        Me.CMI_DeleteNode.Text = "Delete Note"
        '
        'CMI_MoveNode
        '
        Me.CMI_MoveNode.Enabled = False
        Me.CMI_MoveNode.Index = 4
        Me.CMI_MoveNode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMI_UpList, Me.CMI_DownList, Me.MenuItem8, Me.CMI_UpLevel, Me.CMI_DownLevel})
        Me.CMI_MoveNode.Text = "Move Note"
        '
        'CMI_UpList
        '
        Me.CMI_UpList.Enabled = False
        Me.CMI_UpList.Index = 0
        Me.CMI_UpList.Text = "Up List"
        '
        'CMI_DownList
        '
        Me.CMI_DownList.Enabled = False
        Me.CMI_DownList.Index = 1
        Me.CMI_DownList.Text = "Down List"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "-"
        '
        'CMI_UpLevel
        '
        Me.CMI_UpLevel.Enabled = False
        Me.CMI_UpLevel.Index = 3
        Me.CMI_UpLevel.Text = "Up Level"
        '
        'CMI_DownLevel
        '
        Me.CMI_DownLevel.Enabled = False
        Me.CMI_DownLevel.Index = 4
        Me.CMI_DownLevel.Text = "Down Level"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 5
        Me.MenuItem10.Text = "-"
        '
        'CMI_Properties
        '
        Me.CMI_Properties.Enabled = False
        Me.CMI_Properties.Index = 6
        Me.CMI_Properties.Text = "Properties..."
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(168, 28)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 409)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'NotePreview
        '
        Me.NotePreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotePreview.Location = New System.Drawing.Point(171, 28)
        Me.NotePreview.Multiline = True
        Me.NotePreview.Name = "NotePreview"
        Me.NotePreview.ReadOnly = True
        Me.NotePreview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotePreview.Size = New System.Drawing.Size(429, 409)
        Me.NotePreview.TabIndex = 4
        Me.NotePreview.Text = ""
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.Options})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MMI_New, Me.MMI_Open, Me.MenuItem5, Me.MMI_Save, Me.MMI_SaveAs, Me.MenuItem2, Me.MenuItem3})
        Me.MenuItem1.Text = "File"
        '
        'MMI_New
        '
        Me.MMI_New.Index = 0
        Me.MMI_New.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.MMI_New.Text = "New File"
        '
        'MMI_Open
        '
        Me.MMI_Open.Index = 1
        Me.MMI_Open.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MMI_Open.Text = "Open File..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "-"
        '
        'MMI_Save
        '
        Me.MMI_Save.Index = 3
        Me.MMI_Save.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MMI_Save.Text = "Save"
        '
        'MMI_SaveAs
        '
        Me.MMI_SaveAs.Index = 4
        Me.MMI_SaveAs.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftS
        Me.MMI_SaveAs.Text = "Save As..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "Exit"
        '
        'Options
        '
        Me.Options.Index = 1
        Me.Options.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Opt_ShowIcons, Me.Opt_ShowChecks, Me.MenuItem6, Me.MMI_Settings, Me.MMI_About})
        Me.Options.Text = "Options"
        '
        'Opt_ShowIcons
        '
        Me.Opt_ShowIcons.Index = 0
        Me.Opt_ShowIcons.RadioCheck = True
        Me.Opt_ShowIcons.Text = "Show Icons"
        '
        'Opt_ShowChecks
        '
        Me.Opt_ShowChecks.Index = 1
        Me.Opt_ShowChecks.RadioCheck = True
        Me.Opt_ShowChecks.Text = "Show Checkboxes"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "-"
        '
        'MMI_Settings
        '
        Me.MMI_Settings.Index = 3
        Me.MMI_Settings.Text = "Settings..."
        '
        'MMI_About
        '
        Me.MMI_About.Index = 4
        Me.MMI_About.Text = "About..."
        '
        'D_OpenFile
        '
        Me.D_OpenFile.Filter = "Noterrific Files|*.ntn"
        '
        'D_SaveFile
        '
        Me.D_SaveFile.Filter = "Noterrific Files|*.ntn"
        '
        'NoteView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 437)
        Me.Controls.Add(Me.NotePreview)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.NoteList)
        Me.Controls.Add(Me.ToolBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu
        Me.Name = "NoteView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Noterrific"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
