<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Services
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Services))
        Me.ListView_auto = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListView_manual = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListView_disabled = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TopMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export_auto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export_man = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export_deact = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export_all = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_language = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_English = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_German = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Options = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Filter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Font = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label_auto = New System.Windows.Forms.Label()
        Me.Label_manual = New System.Windows.Forms.Label()
        Me.Label_disabled = New System.Windows.Forms.Label()
        Me.Button_accept_changes = New System.Windows.Forms.Button()
        Me.Button_Reload = New System.Windows.Forms.Button()
        Me.ListviewContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_jump_to_Registry = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Start = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Stop = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CheckBox_Running = New System.Windows.Forms.CheckBox()
        Me.TextBox_FilterAutomatic = New System.Windows.Forms.TextBox()
        Me.TextBox_FilterManual = New System.Windows.Forms.TextBox()
        Me.TextBox_FilterDisabled = New System.Windows.Forms.TextBox()
        Me.Label_Description = New System.Windows.Forms.Label()
        Me.Button_ResetFilter_Auto = New System.Windows.Forms.Button()
        Me.Button_ResetFilter_Manual = New System.Windows.Forms.Button()
        Me.Button_ResetFilter_Disabled = New System.Windows.Forms.Button()
        Me.TLP_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelDeactivated = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelManual = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelAutomatic = New System.Windows.Forms.TableLayoutPanel()
        Me.TopMenuStrip.SuspendLayout()
        Me.ListviewContextMenuStrip.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TLP_Main.SuspendLayout()
        Me.TableLayoutPanelDeactivated.SuspendLayout()
        Me.TableLayoutPanelManual.SuspendLayout()
        Me.TableLayoutPanelAutomatic.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView_auto
        '
        Me.ListView_auto.AllowDrop = True
        Me.ListView_auto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView_auto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView_auto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView_auto.FullRowSelect = True
        Me.ListView_auto.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView_auto.HideSelection = False
        Me.ListView_auto.LabelWrap = False
        Me.ListView_auto.Location = New System.Drawing.Point(3, 35)
        Me.ListView_auto.Name = "ListView_auto"
        Me.ListView_auto.ShowGroups = False
        Me.ListView_auto.ShowItemToolTips = True
        Me.ListView_auto.Size = New System.Drawing.Size(314, 584)
        Me.ListView_auto.TabIndex = 5
        Me.ListView_auto.UseCompatibleStateImageBehavior = False
        Me.ListView_auto.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        '
        'ListView_manual
        '
        Me.ListView_manual.AllowDrop = True
        Me.ListView_manual.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ListView_manual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView_manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView_manual.FullRowSelect = True
        Me.ListView_manual.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView_manual.HideSelection = False
        Me.ListView_manual.LabelWrap = False
        Me.ListView_manual.Location = New System.Drawing.Point(323, 35)
        Me.ListView_manual.Name = "ListView_manual"
        Me.ListView_manual.ShowGroups = False
        Me.ListView_manual.ShowItemToolTips = True
        Me.ListView_manual.Size = New System.Drawing.Size(314, 584)
        Me.ListView_manual.TabIndex = 6
        Me.ListView_manual.UseCompatibleStateImageBehavior = False
        Me.ListView_manual.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        '
        'ListView_disabled
        '
        Me.ListView_disabled.AllowDrop = True
        Me.ListView_disabled.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.ListView_disabled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView_disabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView_disabled.FullRowSelect = True
        Me.ListView_disabled.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView_disabled.HideSelection = False
        Me.ListView_disabled.LabelWrap = False
        Me.ListView_disabled.Location = New System.Drawing.Point(643, 35)
        Me.ListView_disabled.Name = "ListView_disabled"
        Me.ListView_disabled.ShowGroups = False
        Me.ListView_disabled.ShowItemToolTips = True
        Me.ListView_disabled.Size = New System.Drawing.Size(315, 584)
        Me.ListView_disabled.TabIndex = 7
        Me.ListView_disabled.UseCompatibleStateImageBehavior = False
        Me.ListView_disabled.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        '
        'TopMenuStrip
        '
        Me.TopMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_File, Me.ToolStripMenuItem_language, Me.ToolStripMenuItem_Options, Me.ToolStripMenuItemAbout})
        Me.TopMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopMenuStrip.Name = "TopMenuStrip"
        Me.TopMenuStrip.Size = New System.Drawing.Size(985, 24)
        Me.TopMenuStrip.TabIndex = 8
        Me.TopMenuStrip.Text = "MenuStrip1"
        '
        'ToolStripMenuItem_File
        '
        Me.ToolStripMenuItem_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Export, Me.ToolStripMenuItem_Import})
        Me.ToolStripMenuItem_File.Name = "ToolStripMenuItem_File"
        Me.ToolStripMenuItem_File.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripMenuItem_File.Text = "Datei"
        '
        'ToolStripMenuItem_Export
        '
        Me.ToolStripMenuItem_Export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Export_auto, Me.ToolStripMenuItem_Export_man, Me.ToolStripMenuItem_Export_deact, Me.ToolStripMenuItem_Export_all})
        Me.ToolStripMenuItem_Export.Name = "ToolStripMenuItem_Export"
        Me.ToolStripMenuItem_Export.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem_Export.Text = "export"
        '
        'ToolStripMenuItem_Export_auto
        '
        Me.ToolStripMenuItem_Export_auto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ToolStripMenuItem_Export_auto.Name = "ToolStripMenuItem_Export_auto"
        Me.ToolStripMenuItem_Export_auto.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem_Export_auto.Text = "automatisch"
        '
        'ToolStripMenuItem_Export_man
        '
        Me.ToolStripMenuItem_Export_man.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripMenuItem_Export_man.Name = "ToolStripMenuItem_Export_man"
        Me.ToolStripMenuItem_Export_man.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem_Export_man.Text = "manuell"
        '
        'ToolStripMenuItem_Export_deact
        '
        Me.ToolStripMenuItem_Export_deact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ToolStripMenuItem_Export_deact.Name = "ToolStripMenuItem_Export_deact"
        Me.ToolStripMenuItem_Export_deact.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem_Export_deact.Text = "deaktiviert"
        '
        'ToolStripMenuItem_Export_all
        '
        Me.ToolStripMenuItem_Export_all.Name = "ToolStripMenuItem_Export_all"
        Me.ToolStripMenuItem_Export_all.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem_Export_all.Text = "alles"
        '
        'ToolStripMenuItem_Import
        '
        Me.ToolStripMenuItem_Import.Name = "ToolStripMenuItem_Import"
        Me.ToolStripMenuItem_Import.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem_Import.Text = "import"
        '
        'ToolStripMenuItem_language
        '
        Me.ToolStripMenuItem_language.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_English, Me.ToolStripMenuItem_German})
        Me.ToolStripMenuItem_language.Name = "ToolStripMenuItem_language"
        Me.ToolStripMenuItem_language.Size = New System.Drawing.Size(118, 20)
        Me.ToolStripMenuItem_language.Text = "Language/Sprache"
        '
        'ToolStripMenuItem_English
        '
        Me.ToolStripMenuItem_English.Name = "ToolStripMenuItem_English"
        Me.ToolStripMenuItem_English.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripMenuItem_English.Text = "English"
        '
        'ToolStripMenuItem_German
        '
        Me.ToolStripMenuItem_German.Name = "ToolStripMenuItem_German"
        Me.ToolStripMenuItem_German.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripMenuItem_German.Text = "German"
        '
        'ToolStripMenuItem_Options
        '
        Me.ToolStripMenuItem_Options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Filter, Me.ToolStripMenuItem_Font})
        Me.ToolStripMenuItem_Options.Name = "ToolStripMenuItem_Options"
        Me.ToolStripMenuItem_Options.Size = New System.Drawing.Size(69, 20)
        Me.ToolStripMenuItem_Options.Text = "Optionen"
        '
        'ToolStripMenuItem_Filter
        '
        Me.ToolStripMenuItem_Filter.CheckOnClick = True
        Me.ToolStripMenuItem_Filter.Name = "ToolStripMenuItem_Filter"
        Me.ToolStripMenuItem_Filter.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem_Filter.Text = "Dienste filtern"
        '
        'ToolStripMenuItem_Font
        '
        Me.ToolStripMenuItem_Font.Name = "ToolStripMenuItem_Font"
        Me.ToolStripMenuItem_Font.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem_Font.Text = "Schrift"
        '
        'ToolStripMenuItemAbout
        '
        Me.ToolStripMenuItemAbout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_About})
        Me.ToolStripMenuItemAbout.Name = "ToolStripMenuItemAbout"
        Me.ToolStripMenuItemAbout.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItemAbout.Text = "?"
        '
        'ToolStripMenuItem_About
        '
        Me.ToolStripMenuItem_About.Name = "ToolStripMenuItem_About"
        Me.ToolStripMenuItem_About.Size = New System.Drawing.Size(105, 22)
        Me.ToolStripMenuItem_About.Text = "about"
        '
        'Label_auto
        '
        Me.Label_auto.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label_auto.AutoEllipsis = True
        Me.Label_auto.AutoSize = True
        Me.Label_auto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_auto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label_auto.Location = New System.Drawing.Point(3, 5)
        Me.Label_auto.Name = "Label_auto"
        Me.Label_auto.Size = New System.Drawing.Size(74, 15)
        Me.Label_auto.TabIndex = 9
        Me.Label_auto.Text = "automatisch"
        '
        'Label_manual
        '
        Me.Label_manual.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label_manual.AutoEllipsis = True
        Me.Label_manual.AutoSize = True
        Me.Label_manual.BackColor = System.Drawing.Color.White
        Me.Label_manual.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label_manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_manual.ForeColor = System.Drawing.Color.Blue
        Me.Label_manual.Location = New System.Drawing.Point(3, 5)
        Me.Label_manual.Name = "Label_manual"
        Me.Label_manual.Size = New System.Drawing.Size(52, 15)
        Me.Label_manual.TabIndex = 10
        Me.Label_manual.Text = "manuell"
        '
        'Label_disabled
        '
        Me.Label_disabled.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label_disabled.AutoEllipsis = True
        Me.Label_disabled.AutoSize = True
        Me.Label_disabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_disabled.ForeColor = System.Drawing.Color.Crimson
        Me.Label_disabled.Location = New System.Drawing.Point(3, 5)
        Me.Label_disabled.Name = "Label_disabled"
        Me.Label_disabled.Size = New System.Drawing.Size(62, 15)
        Me.Label_disabled.TabIndex = 11
        Me.Label_disabled.Text = "deaktiviert"
        '
        'Button_accept_changes
        '
        Me.Button_accept_changes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_accept_changes.AutoSize = True
        Me.Button_accept_changes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button_accept_changes.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_accept_changes.FlatAppearance.BorderSize = 0
        Me.Button_accept_changes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button_accept_changes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.AliceBlue
        Me.Button_accept_changes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_accept_changes.Image = CType(resources.GetObject("Button_accept_changes.Image"), System.Drawing.Image)
        Me.Button_accept_changes.Location = New System.Drawing.Point(942, 105)
        Me.Button_accept_changes.Name = "Button_accept_changes"
        Me.Button_accept_changes.Size = New System.Drawing.Size(30, 30)
        Me.Button_accept_changes.TabIndex = 14
        Me.Button_accept_changes.UseVisualStyleBackColor = True
        '
        'Button_Reload
        '
        Me.Button_Reload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Reload.AutoSize = True
        Me.Button_Reload.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button_Reload.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_Reload.FlatAppearance.BorderSize = 0
        Me.Button_Reload.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button_Reload.FlatAppearance.MouseOverBackColor = System.Drawing.Color.AliceBlue
        Me.Button_Reload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Reload.Image = CType(resources.GetObject("Button_Reload.Image"), System.Drawing.Image)
        Me.Button_Reload.Location = New System.Drawing.Point(906, 105)
        Me.Button_Reload.Name = "Button_Reload"
        Me.Button_Reload.Size = New System.Drawing.Size(30, 30)
        Me.Button_Reload.TabIndex = 15
        Me.Button_Reload.UseVisualStyleBackColor = True
        '
        'ListviewContextMenuStrip
        '
        Me.ListviewContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_jump_to_Registry, Me.ToolStripSeparator1, Me.ToolStripMenuItem_Start, Me.ToolStripMenuItem_Stop})
        Me.ListviewContextMenuStrip.Name = "ContextMenuStrip1"
        Me.ListviewContextMenuStrip.Size = New System.Drawing.Size(185, 76)
        '
        'ToolStripMenuItem_jump_to_Registry
        '
        Me.ToolStripMenuItem_jump_to_Registry.Image = CType(resources.GetObject("ToolStripMenuItem_jump_to_Registry.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_jump_to_Registry.Name = "ToolStripMenuItem_jump_to_Registry"
        Me.ToolStripMenuItem_jump_to_Registry.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem_jump_to_Registry.Text = "zur Registry springen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'ToolStripMenuItem_Start
        '
        Me.ToolStripMenuItem_Start.Image = CType(resources.GetObject("ToolStripMenuItem_Start.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_Start.Name = "ToolStripMenuItem_Start"
        Me.ToolStripMenuItem_Start.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem_Start.Text = "Start"
        '
        'ToolStripMenuItem_Stop
        '
        Me.ToolStripMenuItem_Stop.Image = CType(resources.GetObject("ToolStripMenuItem_Stop.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_Stop.Name = "ToolStripMenuItem_Stop"
        Me.ToolStripMenuItem_Stop.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem_Stop.Text = "Stop"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 766)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(985, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 19
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoToolTip = True
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(119, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Location = New System.Drawing.Point(906, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(79, 80)
        Me.Panel1.TabIndex = 22
        '
        'CheckBox_Running
        '
        Me.CheckBox_Running.AutoSize = True
        Me.CheckBox_Running.Location = New System.Drawing.Point(12, 110)
        Me.CheckBox_Running.Name = "CheckBox_Running"
        Me.CheckBox_Running.Size = New System.Drawing.Size(159, 17)
        Me.CheckBox_Running.TabIndex = 23
        Me.CheckBox_Running.Text = "laufende Prozesse anzeigen"
        Me.CheckBox_Running.UseVisualStyleBackColor = True
        '
        'TextBox_FilterAutomatic
        '
        Me.TextBox_FilterAutomatic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_FilterAutomatic.Location = New System.Drawing.Point(83, 3)
        Me.TextBox_FilterAutomatic.Name = "TextBox_FilterAutomatic"
        Me.TextBox_FilterAutomatic.Size = New System.Drawing.Size(198, 20)
        Me.TextBox_FilterAutomatic.TabIndex = 24
        '
        'TextBox_FilterManual
        '
        Me.TextBox_FilterManual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_FilterManual.Location = New System.Drawing.Point(61, 3)
        Me.TextBox_FilterManual.Name = "TextBox_FilterManual"
        Me.TextBox_FilterManual.Size = New System.Drawing.Size(220, 20)
        Me.TextBox_FilterManual.TabIndex = 25
        '
        'TextBox_FilterDisabled
        '
        Me.TextBox_FilterDisabled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_FilterDisabled.Location = New System.Drawing.Point(71, 3)
        Me.TextBox_FilterDisabled.Name = "TextBox_FilterDisabled"
        Me.TextBox_FilterDisabled.Size = New System.Drawing.Size(211, 20)
        Me.TextBox_FilterDisabled.TabIndex = 26
        '
        'Label_Description
        '
        Me.Label_Description.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Description.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label_Description.Location = New System.Drawing.Point(0, 24)
        Me.Label_Description.Name = "Label_Description"
        Me.Label_Description.Size = New System.Drawing.Size(907, 80)
        Me.Label_Description.TabIndex = 27
        '
        'Button_ResetFilter_Auto
        '
        Me.Button_ResetFilter_Auto.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button_ResetFilter_Auto.BackgroundImage = CType(resources.GetObject("Button_ResetFilter_Auto.BackgroundImage"), System.Drawing.Image)
        Me.Button_ResetFilter_Auto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button_ResetFilter_Auto.FlatAppearance.BorderSize = 0
        Me.Button_ResetFilter_Auto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button_ResetFilter_Auto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.AliceBlue
        Me.Button_ResetFilter_Auto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_ResetFilter_Auto.Location = New System.Drawing.Point(287, 3)
        Me.Button_ResetFilter_Auto.Name = "Button_ResetFilter_Auto"
        Me.Button_ResetFilter_Auto.Size = New System.Drawing.Size(24, 20)
        Me.Button_ResetFilter_Auto.TabIndex = 28
        Me.Button_ResetFilter_Auto.UseVisualStyleBackColor = True
        '
        'Button_ResetFilter_Manual
        '
        Me.Button_ResetFilter_Manual.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button_ResetFilter_Manual.BackgroundImage = CType(resources.GetObject("Button_ResetFilter_Manual.BackgroundImage"), System.Drawing.Image)
        Me.Button_ResetFilter_Manual.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button_ResetFilter_Manual.FlatAppearance.BorderSize = 0
        Me.Button_ResetFilter_Manual.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button_ResetFilter_Manual.FlatAppearance.MouseOverBackColor = System.Drawing.Color.AliceBlue
        Me.Button_ResetFilter_Manual.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_ResetFilter_Manual.Location = New System.Drawing.Point(287, 3)
        Me.Button_ResetFilter_Manual.Name = "Button_ResetFilter_Manual"
        Me.Button_ResetFilter_Manual.Size = New System.Drawing.Size(24, 20)
        Me.Button_ResetFilter_Manual.TabIndex = 29
        Me.Button_ResetFilter_Manual.UseVisualStyleBackColor = True
        '
        'Button_ResetFilter_Disabled
        '
        Me.Button_ResetFilter_Disabled.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button_ResetFilter_Disabled.BackgroundImage = CType(resources.GetObject("Button_ResetFilter_Disabled.BackgroundImage"), System.Drawing.Image)
        Me.Button_ResetFilter_Disabled.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button_ResetFilter_Disabled.FlatAppearance.BorderSize = 0
        Me.Button_ResetFilter_Disabled.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button_ResetFilter_Disabled.FlatAppearance.MouseOverBackColor = System.Drawing.Color.AliceBlue
        Me.Button_ResetFilter_Disabled.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_ResetFilter_Disabled.Location = New System.Drawing.Point(288, 3)
        Me.Button_ResetFilter_Disabled.Name = "Button_ResetFilter_Disabled"
        Me.Button_ResetFilter_Disabled.Size = New System.Drawing.Size(24, 20)
        Me.Button_ResetFilter_Disabled.TabIndex = 30
        Me.Button_ResetFilter_Disabled.UseVisualStyleBackColor = True
        '
        'TLP_Main
        '
        Me.TLP_Main.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP_Main.ColumnCount = 3
        Me.TLP_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TLP_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TLP_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TLP_Main.Controls.Add(Me.ListView_disabled, 2, 1)
        Me.TLP_Main.Controls.Add(Me.ListView_manual, 1, 1)
        Me.TLP_Main.Controls.Add(Me.ListView_auto, 0, 1)
        Me.TLP_Main.Controls.Add(Me.TableLayoutPanelDeactivated, 2, 0)
        Me.TLP_Main.Controls.Add(Me.TableLayoutPanelManual, 1, 0)
        Me.TLP_Main.Controls.Add(Me.TableLayoutPanelAutomatic, 0, 0)
        Me.TLP_Main.Location = New System.Drawing.Point(12, 141)
        Me.TLP_Main.Name = "TLP_Main"
        Me.TLP_Main.RowCount = 2
        Me.TLP_Main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Main.Size = New System.Drawing.Size(961, 622)
        Me.TLP_Main.TabIndex = 33
        '
        'TableLayoutPanelDeactivated
        '
        Me.TableLayoutPanelDeactivated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelDeactivated.ColumnCount = 3
        Me.TableLayoutPanelDeactivated.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDeactivated.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelDeactivated.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDeactivated.Controls.Add(Me.Label_disabled, 0, 0)
        Me.TableLayoutPanelDeactivated.Controls.Add(Me.TextBox_FilterDisabled, 1, 0)
        Me.TableLayoutPanelDeactivated.Controls.Add(Me.Button_ResetFilter_Disabled, 2, 0)
        Me.TableLayoutPanelDeactivated.Location = New System.Drawing.Point(643, 3)
        Me.TableLayoutPanelDeactivated.Name = "TableLayoutPanelDeactivated"
        Me.TableLayoutPanelDeactivated.RowCount = 1
        Me.TableLayoutPanelDeactivated.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanelDeactivated.Size = New System.Drawing.Size(315, 26)
        Me.TableLayoutPanelDeactivated.TabIndex = 35
        '
        'TableLayoutPanelManual
        '
        Me.TableLayoutPanelManual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelManual.ColumnCount = 3
        Me.TableLayoutPanelManual.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelManual.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelManual.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelManual.Controls.Add(Me.Button_ResetFilter_Manual, 2, 0)
        Me.TableLayoutPanelManual.Controls.Add(Me.TextBox_FilterManual, 1, 0)
        Me.TableLayoutPanelManual.Controls.Add(Me.Label_manual, 0, 0)
        Me.TableLayoutPanelManual.Location = New System.Drawing.Point(323, 3)
        Me.TableLayoutPanelManual.Name = "TableLayoutPanelManual"
        Me.TableLayoutPanelManual.RowCount = 1
        Me.TableLayoutPanelManual.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanelManual.Size = New System.Drawing.Size(314, 26)
        Me.TableLayoutPanelManual.TabIndex = 35
        '
        'TableLayoutPanelAutomatic
        '
        Me.TableLayoutPanelAutomatic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelAutomatic.ColumnCount = 3
        Me.TableLayoutPanelAutomatic.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelAutomatic.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelAutomatic.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelAutomatic.Controls.Add(Me.Label_auto, 0, 0)
        Me.TableLayoutPanelAutomatic.Controls.Add(Me.TextBox_FilterAutomatic, 1, 0)
        Me.TableLayoutPanelAutomatic.Controls.Add(Me.Button_ResetFilter_Auto, 2, 0)
        Me.TableLayoutPanelAutomatic.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelAutomatic.Name = "TableLayoutPanelAutomatic"
        Me.TableLayoutPanelAutomatic.RowCount = 1
        Me.TableLayoutPanelAutomatic.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanelAutomatic.Size = New System.Drawing.Size(314, 26)
        Me.TableLayoutPanelAutomatic.TabIndex = 3
        '
        'Form_Services
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(985, 788)
        Me.Controls.Add(Me.TLP_Main)
        Me.Controls.Add(Me.Label_Description)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TopMenuStrip)
        Me.Controls.Add(Me.CheckBox_Running)
        Me.Controls.Add(Me.Button_accept_changes)
        Me.Controls.Add(Me.Button_Reload)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TopMenuStrip
        Me.MinimumSize = New System.Drawing.Size(1001, 300)
        Me.Name = "Form_Services"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ServicesSuite"
        Me.TopMenuStrip.ResumeLayout(False)
        Me.TopMenuStrip.PerformLayout()
        Me.ListviewContextMenuStrip.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TLP_Main.ResumeLayout(False)
        Me.TableLayoutPanelDeactivated.ResumeLayout(False)
        Me.TableLayoutPanelDeactivated.PerformLayout()
        Me.TableLayoutPanelManual.ResumeLayout(False)
        Me.TableLayoutPanelManual.PerformLayout()
        Me.TableLayoutPanelAutomatic.ResumeLayout(False)
        Me.TableLayoutPanelAutomatic.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView_auto As System.Windows.Forms.ListView
    Friend WithEvents ListView_manual As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView_disabled As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TopMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents Label_auto As System.Windows.Forms.Label
    Friend WithEvents Label_manual As System.Windows.Forms.Label
    Friend WithEvents Label_disabled As System.Windows.Forms.Label
    Friend WithEvents Button_accept_changes As System.Windows.Forms.Button
    Friend WithEvents Button_Reload As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListviewContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_jump_to_Registry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_language As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_English As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_German As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripMenuItemAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_Start As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Stop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripMenuItem_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Export_auto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Export_man As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Export_deact As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Export_all As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox_Running As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_FilterAutomatic As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FilterManual As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FilterDisabled As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem_Filter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_Description As System.Windows.Forms.Label
    Friend WithEvents Button_ResetFilter_Auto As System.Windows.Forms.Button
    Friend WithEvents Button_ResetFilter_Manual As System.Windows.Forms.Button
    Friend WithEvents Button_ResetFilter_Disabled As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem_Font As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TLP_Main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelDeactivated As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelManual As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelAutomatic As System.Windows.Forms.TableLayoutPanel
End Class
