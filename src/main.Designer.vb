Partial Class main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.HScrollBar = New System.Windows.Forms.HScrollBar
        Me.VScrollBar = New System.Windows.Forms.VScrollBar
        Me.B_Text = New System.Windows.Forms.Button
        Me.T_Modi = New System.Windows.Forms.Button
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TS_Importa = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.EsportazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.A4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.A3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.A4ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.A3PaysageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltroFormatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GestionePagineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EliminaPaginaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpzioniPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KernelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SintesiVocaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Tool1 = New System.Windows.Forms.ToolStrip
        Me.B_play1 = New System.Windows.Forms.ToolStripButton
        Me.B_stop1 = New System.Windows.Forms.ToolStripButton
        Me.b_Pausa = New System.Windows.Forms.ToolStripButton
        Me.CB_tts1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.B_play2 = New System.Windows.Forms.ToolStripButton
        Me.B_stop2 = New System.Windows.Forms.ToolStripButton
        Me.CB_tts2 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.TB_N = New System.Windows.Forms.ToolStripButton
        Me.TB_O = New System.Windows.Forms.ToolStripButton
        Me.TB_S = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.TBpdf = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.Tzoom_piu = New System.Windows.Forms.ToolStripButton
        Me.Tzoom_meno = New System.Windows.Forms.ToolStripButton
        Me.Tzoom_100 = New System.Windows.Forms.ToolStripButton
        Me.CB_zoom = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.B_pag_meno = New System.Windows.Forms.ToolStripButton
        Me.CB_pag = New System.Windows.Forms.ToolStripComboBox
        Me.B_pag_piu = New System.Windows.Forms.ToolStripButton
        Me.B_pag_Add = New System.Windows.Forms.ToolStripButton
        Me.B_pag_modo = New System.Windows.Forms.ToolStripButton
        Me.tb_toolbar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_pro = New System.Windows.Forms.ToolStripButton
        Me.TB_shell = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.Lock_off = New System.Windows.Forms.ToolStripButton
        Me.Lock_on = New System.Windows.Forms.ToolStripButton
        Me.TB_tts = New System.Windows.Forms.ToolStripButton
        Me.T_img = New System.Windows.Forms.Button
        Me.T_Link = New System.Windows.Forms.Button
        Me.T_B = New System.Windows.Forms.Button
        Me.T_tabel = New System.Windows.Forms.Button
        Me.T_fun = New System.Windows.Forms.Button
        Me.T_IRM = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SmallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MediumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolb1 = New System.Windows.Forms.ToolStripSeparator
        Me.tool_layers = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_resize_horizon = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_resize_vertical = New System.Windows.Forms.ToolStripMenuItem
        Me.toolb2 = New System.Windows.Forms.ToolStripSeparator
        Me.tool_alignment_center = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_alignment_middle = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_alignment_top = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_alignment_bottom = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_alignment_left = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_alignment_right = New System.Windows.Forms.ToolStripMenuItem
        Me.toolb3 = New System.Windows.Forms.ToolStripSeparator
        Me.tool_image_export = New System.Windows.Forms.ToolStripMenuItem
        Me.tool_pag = New System.Windows.Forms.PictureBox
        Me.tool_preview = New System.Windows.Forms.PictureBox
        Me.V_preview = New System.Windows.Forms.VScrollBar
        Me.previewStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.add_tool_preview = New System.Windows.Forms.ToolStripMenuItem
        Me.del_tool_preview = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        Me.Tool1.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.MStrip.SuspendLayout()
        CType(Me.tool_pag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tool_preview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.previewStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.Silver
        Me.PictureBox.Location = New System.Drawing.Point(61, 86)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(200, 91)
        Me.PictureBox.TabIndex = 2
        Me.PictureBox.TabStop = False
        '
        'HScrollBar
        '
        Me.HScrollBar.LargeChange = 1
        Me.HScrollBar.Location = New System.Drawing.Point(61, 192)
        Me.HScrollBar.Maximum = 20
        Me.HScrollBar.Name = "HScrollBar"
        Me.HScrollBar.Size = New System.Drawing.Size(200, 18)
        Me.HScrollBar.TabIndex = 10
        '
        'VScrollBar
        '
        Me.VScrollBar.LargeChange = 1
        Me.VScrollBar.Location = New System.Drawing.Point(278, 86)
        Me.VScrollBar.Maximum = 20
        Me.VScrollBar.Name = "VScrollBar"
        Me.VScrollBar.Size = New System.Drawing.Size(18, 91)
        Me.VScrollBar.TabIndex = 9
        '
        'B_Text
        '
        Me.B_Text.Image = CType(resources.GetObject("B_Text.Image"), System.Drawing.Image)
        Me.B_Text.Location = New System.Drawing.Point(0, 111)
        Me.B_Text.Name = "B_Text"
        Me.B_Text.Size = New System.Drawing.Size(36, 36)
        Me.B_Text.TabIndex = 2
        Me.B_Text.UseVisualStyleBackColor = True
        '
        'T_Modi
        '
        Me.T_Modi.Image = CType(resources.GetObject("T_Modi.Image"), System.Drawing.Image)
        Me.T_Modi.Location = New System.Drawing.Point(0, 75)
        Me.T_Modi.Name = "T_Modi"
        Me.T_Modi.Size = New System.Drawing.Size(36, 36)
        Me.T_Modi.TabIndex = 1
        Me.T_Modi.UseVisualStyleBackColor = True
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ToolsMenu, Me.MathToolStripMenuItem, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(819, 24)
        Me.MenuStrip.TabIndex = 16
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.TS_Importa, Me.ToolStripSeparator4, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator5, Me.EsportazioneToolStripMenuItem, Me.ToolStripSeparator14, Me.PrintToolStripMenuItem, Me.ToolStripSeparator6, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.NewToolStripMenuItem.Text = "&Nuovo"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OpenToolStripMenuItem.Text = "&Apri"
        '
        'TS_Importa
        '
        Me.TS_Importa.Name = "TS_Importa"
        Me.TS_Importa.Size = New System.Drawing.Size(158, 22)
        Me.TS_Importa.Text = "Importa"
        Me.TS_Importa.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(155, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.SaveToolStripMenuItem.Text = "&Salva"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.SaveAsToolStripMenuItem.Text = "Salva &con nome"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(155, 6)
        '
        'EsportazioneToolStripMenuItem
        '
        Me.EsportazioneToolStripMenuItem.Name = "EsportazioneToolStripMenuItem"
        Me.EsportazioneToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.EsportazioneToolStripMenuItem.Text = "Esportazione"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(155, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.PrintToolStripMenuItem.Text = "&Stampa"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(155, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ExitToolStripMenuItem.Text = "E&sci"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator7, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator8, Me.SelectAllToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(66, 20)
        Me.EditMenu.Text = "&Modifica"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.UndoToolStripMenuItem.Text = "&Annulla"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Image = CType(resources.GetObject("RedoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RedoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.RedoToolStripMenuItem.Text = "&Ripristina"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(191, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CutToolStripMenuItem.Text = "&Taglia"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CopyToolStripMenuItem.Text = "&Copia"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.PasteToolStripMenuItem.Text = "&Incolla"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(191, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SelectAllToolStripMenuItem.Text = "Seleziona &tutto"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.GestionePagineToolStripMenuItem, Me.EliminaPaginaToolStripMenuItem, Me.ToolStripSeparator13, Me.OptionsToolStripMenuItem, Me.OpzioniPDFToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(71, 20)
        Me.ToolsMenu.Text = "&Strumenti"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.A4ToolStripMenuItem, Me.A3ToolStripMenuItem, Me.A4ToolStripMenuItem1, Me.A3PaysageToolStripMenuItem, Me.AltroFormatoToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(159, 22)
        Me.ToolStripMenuItem1.Text = "Inserire Pagina"
        '
        'A4ToolStripMenuItem
        '
        Me.A4ToolStripMenuItem.Name = "A4ToolStripMenuItem"
        Me.A4ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.A4ToolStripMenuItem.Text = "A4 Portrait"
        '
        'A3ToolStripMenuItem
        '
        Me.A3ToolStripMenuItem.Name = "A3ToolStripMenuItem"
        Me.A3ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.A3ToolStripMenuItem.Text = "A3 Portrait"
        '
        'A4ToolStripMenuItem1
        '
        Me.A4ToolStripMenuItem1.Name = "A4ToolStripMenuItem1"
        Me.A4ToolStripMenuItem1.Size = New System.Drawing.Size(148, 22)
        Me.A4ToolStripMenuItem1.Text = "A4 Paysage"
        '
        'A3PaysageToolStripMenuItem
        '
        Me.A3PaysageToolStripMenuItem.Name = "A3PaysageToolStripMenuItem"
        Me.A3PaysageToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.A3PaysageToolStripMenuItem.Text = "A3 Paysage"
        '
        'AltroFormatoToolStripMenuItem
        '
        Me.AltroFormatoToolStripMenuItem.Name = "AltroFormatoToolStripMenuItem"
        Me.AltroFormatoToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AltroFormatoToolStripMenuItem.Text = "Altro Formato"
        '
        'GestionePagineToolStripMenuItem
        '
        Me.GestionePagineToolStripMenuItem.Name = "GestionePagineToolStripMenuItem"
        Me.GestionePagineToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.GestionePagineToolStripMenuItem.Text = "Gestione Pagine"
        '
        'EliminaPaginaToolStripMenuItem
        '
        Me.EliminaPaginaToolStripMenuItem.Name = "EliminaPaginaToolStripMenuItem"
        Me.EliminaPaginaToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.EliminaPaginaToolStripMenuItem.Text = "Elimina Pagina"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(156, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.OptionsToolStripMenuItem.Text = "&Opzioni"
        '
        'OpzioniPDFToolStripMenuItem
        '
        Me.OpzioniPDFToolStripMenuItem.Name = "OpzioniPDFToolStripMenuItem"
        Me.OpzioniPDFToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.OpzioniPDFToolStripMenuItem.Text = "Opzioni PDF"
        '
        'MathToolStripMenuItem
        '
        Me.MathToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KernelToolStripMenuItem, Me.SintesiVocaleToolStripMenuItem})
        Me.MathToolStripMenuItem.Name = "MathToolStripMenuItem"
        Me.MathToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.MathToolStripMenuItem.Text = "Math"
        Me.MathToolStripMenuItem.Visible = False
        '
        'KernelToolStripMenuItem
        '
        Me.KernelToolStripMenuItem.Name = "KernelToolStripMenuItem"
        Me.KernelToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.KernelToolStripMenuItem.Text = "Kernel"
        '
        'SintesiVocaleToolStripMenuItem
        '
        Me.SintesiVocaleToolStripMenuItem.Name = "SintesiVocaleToolStripMenuItem"
        Me.SintesiVocaleToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SintesiVocaleToolStripMenuItem.Text = "Sintesi Vocale"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndexToolStripMenuItem, Me.ToolStripSeparator12, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(24, 20)
        Me.HelpMenu.Text = "&?"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.IndexToolStripMenuItem.Text = "&Indice"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(162, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.AboutToolStripMenuItem.Text = "&Informazioni su..."
        '
        'Tool1
        '
        Me.Tool1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_play1, Me.B_stop1, Me.b_Pausa, Me.CB_tts1, Me.ToolStripSeparator1, Me.B_play2, Me.B_stop2, Me.CB_tts2, Me.ToolStripSeparator10, Me.ToolStripButton1})
        Me.Tool1.Location = New System.Drawing.Point(0, 49)
        Me.Tool1.Name = "Tool1"
        Me.Tool1.Size = New System.Drawing.Size(819, 25)
        Me.Tool1.TabIndex = 18
        Me.Tool1.Text = "ToolStrip1"
        '
        'B_play1
        '
        Me.B_play1.Image = CType(resources.GetObject("B_play1.Image"), System.Drawing.Image)
        Me.B_play1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_play1.Name = "B_play1"
        Me.B_play1.Size = New System.Drawing.Size(56, 22)
        Me.B_play1.Text = "Leggi"
        '
        'B_stop1
        '
        Me.B_stop1.Image = CType(resources.GetObject("B_stop1.Image"), System.Drawing.Image)
        Me.B_stop1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_stop1.Name = "B_stop1"
        Me.B_stop1.Size = New System.Drawing.Size(51, 22)
        Me.B_stop1.Text = "Stop"
        '
        'b_Pausa
        '
        Me.b_Pausa.Image = CType(resources.GetObject("b_Pausa.Image"), System.Drawing.Image)
        Me.b_Pausa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.b_Pausa.Name = "b_Pausa"
        Me.b_Pausa.Size = New System.Drawing.Size(58, 22)
        Me.b_Pausa.Text = "Pausa"
        '
        'CB_tts1
        '
        Me.CB_tts1.DropDownHeight = 200
        Me.CB_tts1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_tts1.IntegralHeight = False
        Me.CB_tts1.Name = "CB_tts1"
        Me.CB_tts1.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'B_play2
        '
        Me.B_play2.Image = CType(resources.GetObject("B_play2.Image"), System.Drawing.Image)
        Me.B_play2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_play2.Name = "B_play2"
        Me.B_play2.Size = New System.Drawing.Size(56, 22)
        Me.B_play2.Text = "Leggi"
        '
        'B_stop2
        '
        Me.B_stop2.Image = CType(resources.GetObject("B_stop2.Image"), System.Drawing.Image)
        Me.B_stop2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_stop2.Name = "B_stop2"
        Me.B_stop2.Size = New System.Drawing.Size(51, 22)
        Me.B_stop2.Text = "Stop"
        '
        'CB_tts2
        '
        Me.CB_tts2.DropDownHeight = 150
        Me.CB_tts2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_tts2.IntegralHeight = False
        Me.CB_tts2.Name = "CB_tts2"
        Me.CB_tts2.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripButton1.Text = "Opzione"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_N, Me.TB_O, Me.TB_S, Me.ToolStripSeparator2, Me.PrintToolStripButton, Me.TBpdf, Me.ToolStripSeparator9, Me.Tzoom_piu, Me.Tzoom_meno, Me.Tzoom_100, Me.CB_zoom, Me.ToolStripSeparator11, Me.B_pag_meno, Me.CB_pag, Me.B_pag_piu, Me.B_pag_Add, Me.B_pag_modo, Me.tb_toolbar, Me.ToolStripSeparator3, Me.TB_pro, Me.TB_shell, Me.ToolStripSeparator15, Me.Lock_off, Me.Lock_on, Me.TB_tts})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(819, 25)
        Me.ToolStrip.TabIndex = 17
        Me.ToolStrip.Text = "ToolStrip"
        '
        'TB_N
        '
        Me.TB_N.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_N.Image = CType(resources.GetObject("TB_N.Image"), System.Drawing.Image)
        Me.TB_N.ImageTransparentColor = System.Drawing.Color.Black
        Me.TB_N.Name = "TB_N"
        Me.TB_N.Size = New System.Drawing.Size(23, 22)
        Me.TB_N.Text = "Nuova"
        '
        'TB_O
        '
        Me.TB_O.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_O.Image = CType(resources.GetObject("TB_O.Image"), System.Drawing.Image)
        Me.TB_O.ImageTransparentColor = System.Drawing.Color.Black
        Me.TB_O.Name = "TB_O"
        Me.TB_O.Size = New System.Drawing.Size(23, 22)
        Me.TB_O.Text = "Apri"
        '
        'TB_S
        '
        Me.TB_S.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_S.Image = CType(resources.GetObject("TB_S.Image"), System.Drawing.Image)
        Me.TB_S.ImageTransparentColor = System.Drawing.Color.Black
        Me.TB_S.Name = "TB_S"
        Me.TB_S.Size = New System.Drawing.Size(23, 22)
        Me.TB_S.Text = "Salva"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "Stampa"
        '
        'TBpdf
        '
        Me.TBpdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBpdf.Image = CType(resources.GetObject("TBpdf.Image"), System.Drawing.Image)
        Me.TBpdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBpdf.Name = "TBpdf"
        Me.TBpdf.Size = New System.Drawing.Size(23, 22)
        Me.TBpdf.Text = "Stampa PDF"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'Tzoom_piu
        '
        Me.Tzoom_piu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tzoom_piu.Image = CType(resources.GetObject("Tzoom_piu.Image"), System.Drawing.Image)
        Me.Tzoom_piu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tzoom_piu.Name = "Tzoom_piu"
        Me.Tzoom_piu.Size = New System.Drawing.Size(23, 22)
        Me.Tzoom_piu.Text = "zoom +"
        '
        'Tzoom_meno
        '
        Me.Tzoom_meno.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tzoom_meno.Image = CType(resources.GetObject("Tzoom_meno.Image"), System.Drawing.Image)
        Me.Tzoom_meno.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tzoom_meno.Name = "Tzoom_meno"
        Me.Tzoom_meno.Size = New System.Drawing.Size(23, 22)
        Me.Tzoom_meno.Text = "zoom -"
        '
        'Tzoom_100
        '
        Me.Tzoom_100.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tzoom_100.Image = CType(resources.GetObject("Tzoom_100.Image"), System.Drawing.Image)
        Me.Tzoom_100.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tzoom_100.Name = "Tzoom_100"
        Me.Tzoom_100.Size = New System.Drawing.Size(23, 22)
        Me.Tzoom_100.Text = "100%"
        '
        'CB_zoom
        '
        Me.CB_zoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_zoom.Name = "CB_zoom"
        Me.CB_zoom.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'B_pag_meno
        '
        Me.B_pag_meno.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_meno.Image = CType(resources.GetObject("B_pag_meno.Image"), System.Drawing.Image)
        Me.B_pag_meno.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_meno.Name = "B_pag_meno"
        Me.B_pag_meno.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_meno.Text = "Pagina Precedente"
        '
        'CB_pag
        '
        Me.CB_pag.DropDownWidth = 50
        Me.CB_pag.Name = "CB_pag"
        Me.CB_pag.Size = New System.Drawing.Size(75, 25)
        '
        'B_pag_piu
        '
        Me.B_pag_piu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_piu.Image = CType(resources.GetObject("B_pag_piu.Image"), System.Drawing.Image)
        Me.B_pag_piu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_piu.Name = "B_pag_piu"
        Me.B_pag_piu.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_piu.Text = "Pagina Successiva"
        '
        'B_pag_Add
        '
        Me.B_pag_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_Add.Image = CType(resources.GetObject("B_pag_Add.Image"), System.Drawing.Image)
        Me.B_pag_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_Add.Name = "B_pag_Add"
        Me.B_pag_Add.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_Add.Text = "Aggiungi Pagina"
        '
        'B_pag_modo
        '
        Me.B_pag_modo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_modo.Image = CType(resources.GetObject("B_pag_modo.Image"), System.Drawing.Image)
        Me.B_pag_modo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_modo.Name = "B_pag_modo"
        Me.B_pag_modo.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_modo.Text = "ToolStripButton6"
        '
        'tb_toolbar
        '
        Me.tb_toolbar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tb_toolbar.Image = CType(resources.GetObject("tb_toolbar.Image"), System.Drawing.Image)
        Me.tb_toolbar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_toolbar.Name = "tb_toolbar"
        Me.tb_toolbar.Size = New System.Drawing.Size(23, 22)
        Me.tb_toolbar.Text = "Toolbar pag"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'TB_pro
        '
        Me.TB_pro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_pro.Image = CType(resources.GetObject("TB_pro.Image"), System.Drawing.Image)
        Me.TB_pro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_pro.Name = "TB_pro"
        Me.TB_pro.Size = New System.Drawing.Size(23, 22)
        Me.TB_pro.Text = "Configurazione"
        '
        'TB_shell
        '
        Me.TB_shell.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_shell.Image = CType(resources.GetObject("TB_shell.Image"), System.Drawing.Image)
        Me.TB_shell.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_shell.Name = "TB_shell"
        Me.TB_shell.Size = New System.Drawing.Size(23, 22)
        Me.TB_shell.Text = "Shell"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'Lock_off
        '
        Me.Lock_off.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Lock_off.Image = CType(resources.GetObject("Lock_off.Image"), System.Drawing.Image)
        Me.Lock_off.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Lock_off.Name = "Lock_off"
        Me.Lock_off.Size = New System.Drawing.Size(23, 22)
        Me.Lock_off.Text = "Lock OFF"
        '
        'Lock_on
        '
        Me.Lock_on.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Lock_on.Image = CType(resources.GetObject("Lock_on.Image"), System.Drawing.Image)
        Me.Lock_on.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Lock_on.Name = "Lock_on"
        Me.Lock_on.Size = New System.Drawing.Size(23, 22)
        Me.Lock_on.Text = "Lock ON"
        '
        'TB_tts
        '
        Me.TB_tts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_tts.Image = CType(resources.GetObject("TB_tts.Image"), System.Drawing.Image)
        Me.TB_tts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_tts.Name = "TB_tts"
        Me.TB_tts.Size = New System.Drawing.Size(23, 22)
        Me.TB_tts.Text = "ToolBar"
        '
        'T_img
        '
        Me.T_img.Image = CType(resources.GetObject("T_img.Image"), System.Drawing.Image)
        Me.T_img.Location = New System.Drawing.Point(0, 147)
        Me.T_img.Name = "T_img"
        Me.T_img.Size = New System.Drawing.Size(36, 36)
        Me.T_img.TabIndex = 3
        Me.T_img.UseVisualStyleBackColor = True
        '
        'T_Link
        '
        Me.T_Link.Image = CType(resources.GetObject("T_Link.Image"), System.Drawing.Image)
        Me.T_Link.Location = New System.Drawing.Point(0, 219)
        Me.T_Link.Name = "T_Link"
        Me.T_Link.Size = New System.Drawing.Size(36, 36)
        Me.T_Link.TabIndex = 5
        Me.T_Link.UseVisualStyleBackColor = True
        '
        'T_B
        '
        Me.T_B.Image = CType(resources.GetObject("T_B.Image"), System.Drawing.Image)
        Me.T_B.Location = New System.Drawing.Point(0, 183)
        Me.T_B.Name = "T_B"
        Me.T_B.Size = New System.Drawing.Size(36, 36)
        Me.T_B.TabIndex = 4
        Me.T_B.UseVisualStyleBackColor = True
        '
        'T_tabel
        '
        Me.T_tabel.Image = CType(resources.GetObject("T_tabel.Image"), System.Drawing.Image)
        Me.T_tabel.Location = New System.Drawing.Point(0, 255)
        Me.T_tabel.Name = "T_tabel"
        Me.T_tabel.Size = New System.Drawing.Size(36, 36)
        Me.T_tabel.TabIndex = 6
        Me.T_tabel.UseVisualStyleBackColor = True
        '
        'T_fun
        '
        Me.T_fun.Image = CType(resources.GetObject("T_fun.Image"), System.Drawing.Image)
        Me.T_fun.Location = New System.Drawing.Point(0, 291)
        Me.T_fun.Name = "T_fun"
        Me.T_fun.Size = New System.Drawing.Size(36, 36)
        Me.T_fun.TabIndex = 7
        Me.T_fun.UseVisualStyleBackColor = True
        '
        'T_IRM
        '
        Me.T_IRM.Image = CType(resources.GetObject("T_IRM.Image"), System.Drawing.Image)
        Me.T_IRM.Location = New System.Drawing.Point(0, 327)
        Me.T_IRM.Name = "T_IRM"
        Me.T_IRM.Size = New System.Drawing.Size(36, 36)
        Me.T_IRM.TabIndex = 8
        Me.T_IRM.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'MStrip
        '
        Me.MStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SmallToolStripMenuItem, Me.MediumToolStripMenuItem, Me.BigToolStripMenuItem, Me.toolb1, Me.tool_layers, Me.tool_resize_horizon, Me.tool_resize_vertical, Me.toolb2, Me.tool_alignment_center, Me.tool_alignment_middle, Me.tool_alignment_top, Me.tool_alignment_bottom, Me.tool_alignment_left, Me.tool_alignment_right, Me.toolb3, Me.tool_image_export})
        Me.MStrip.Name = "ContextMenuStrip1"
        Me.MStrip.Size = New System.Drawing.Size(190, 308)
        '
        'SmallToolStripMenuItem
        '
        Me.SmallToolStripMenuItem.Name = "SmallToolStripMenuItem"
        Me.SmallToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SmallToolStripMenuItem.Text = "Small"
        '
        'MediumToolStripMenuItem
        '
        Me.MediumToolStripMenuItem.Name = "MediumToolStripMenuItem"
        Me.MediumToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MediumToolStripMenuItem.Text = "Medium"
        '
        'BigToolStripMenuItem
        '
        Me.BigToolStripMenuItem.Name = "BigToolStripMenuItem"
        Me.BigToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.BigToolStripMenuItem.Text = "Big"
        '
        'toolb1
        '
        Me.toolb1.Name = "toolb1"
        Me.toolb1.Size = New System.Drawing.Size(186, 6)
        '
        'tool_layers
        '
        Me.tool_layers.Image = CType(resources.GetObject("tool_layers.Image"), System.Drawing.Image)
        Me.tool_layers.Name = "tool_layers"
        Me.tool_layers.Size = New System.Drawing.Size(189, 22)
        Me.tool_layers.Text = "Copiare le dimensioni"
        '
        'tool_resize_horizon
        '
        Me.tool_resize_horizon.Image = CType(resources.GetObject("tool_resize_horizon.Image"), System.Drawing.Image)
        Me.tool_resize_horizon.Name = "tool_resize_horizon"
        Me.tool_resize_horizon.Size = New System.Drawing.Size(189, 22)
        Me.tool_resize_horizon.Text = "Copiare la larghezza"
        '
        'tool_resize_vertical
        '
        Me.tool_resize_vertical.Image = CType(resources.GetObject("tool_resize_vertical.Image"), System.Drawing.Image)
        Me.tool_resize_vertical.Name = "tool_resize_vertical"
        Me.tool_resize_vertical.Size = New System.Drawing.Size(189, 22)
        Me.tool_resize_vertical.Text = "Copiare l'altezza"
        '
        'toolb2
        '
        Me.toolb2.Name = "toolb2"
        Me.toolb2.Size = New System.Drawing.Size(186, 6)
        '
        'tool_alignment_center
        '
        Me.tool_alignment_center.Image = CType(resources.GetObject("tool_alignment_center.Image"), System.Drawing.Image)
        Me.tool_alignment_center.Name = "tool_alignment_center"
        Me.tool_alignment_center.Size = New System.Drawing.Size(189, 22)
        Me.tool_alignment_center.Text = "Allineato al centro"
        '
        'tool_alignment_middle
        '
        Me.tool_alignment_middle.Image = CType(resources.GetObject("tool_alignment_middle.Image"), System.Drawing.Image)
        Me.tool_alignment_middle.Name = "tool_alignment_middle"
        Me.tool_alignment_middle.Size = New System.Drawing.Size(189, 22)
        Me.tool_alignment_middle.Text = "Allineato in mezzo"
        '
        'tool_alignment_top
        '
        Me.tool_alignment_top.Image = CType(resources.GetObject("tool_alignment_top.Image"), System.Drawing.Image)
        Me.tool_alignment_top.Name = "tool_alignment_top"
        Me.tool_alignment_top.Size = New System.Drawing.Size(189, 22)
        Me.tool_alignment_top.Text = "Allineato in alto"
        '
        'tool_alignment_bottom
        '
        Me.tool_alignment_bottom.Image = CType(resources.GetObject("tool_alignment_bottom.Image"), System.Drawing.Image)
        Me.tool_alignment_bottom.Name = "tool_alignment_bottom"
        Me.tool_alignment_bottom.Size = New System.Drawing.Size(189, 22)
        Me.tool_alignment_bottom.Text = "Allineato in basso"
        '
        'tool_alignment_left
        '
        Me.tool_alignment_left.Image = CType(resources.GetObject("tool_alignment_left.Image"), System.Drawing.Image)
        Me.tool_alignment_left.Name = "tool_alignment_left"
        Me.tool_alignment_left.Size = New System.Drawing.Size(189, 22)
        Me.tool_alignment_left.Text = "Allineato a sinistra"
        '
        'tool_alignment_right
        '
        Me.tool_alignment_right.Image = CType(resources.GetObject("tool_alignment_right.Image"), System.Drawing.Image)
        Me.tool_alignment_right.Name = "tool_alignment_right"
        Me.tool_alignment_right.Size = New System.Drawing.Size(189, 22)
        Me.tool_alignment_right.Text = "Allineato a destra"
        '
        'toolb3
        '
        Me.toolb3.Name = "toolb3"
        Me.toolb3.Size = New System.Drawing.Size(186, 6)
        '
        'tool_image_export
        '
        Me.tool_image_export.Image = CType(resources.GetObject("tool_image_export.Image"), System.Drawing.Image)
        Me.tool_image_export.Name = "tool_image_export"
        Me.tool_image_export.Size = New System.Drawing.Size(189, 22)
        Me.tool_image_export.Text = "Salva immagine"
        '
        'tool_pag
        '
        Me.tool_pag.BackColor = System.Drawing.Color.White
        Me.tool_pag.Location = New System.Drawing.Point(61, 235)
        Me.tool_pag.Name = "tool_pag"
        Me.tool_pag.Size = New System.Drawing.Size(121, 20)
        Me.tool_pag.TabIndex = 19
        Me.tool_pag.TabStop = False
        '
        'tool_preview
        '
        Me.tool_preview.BackColor = System.Drawing.Color.White
        Me.tool_preview.Location = New System.Drawing.Point(61, 261)
        Me.tool_preview.Name = "tool_preview"
        Me.tool_preview.Size = New System.Drawing.Size(121, 20)
        Me.tool_preview.TabIndex = 20
        Me.tool_preview.TabStop = False
        '
        'V_preview
        '
        Me.V_preview.LargeChange = 1
        Me.V_preview.Location = New System.Drawing.Point(363, 86)
        Me.V_preview.Maximum = 20
        Me.V_preview.Name = "V_preview"
        Me.V_preview.Size = New System.Drawing.Size(18, 91)
        Me.V_preview.TabIndex = 21
        '
        'previewStrip
        '
        Me.previewStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.add_tool_preview, Me.del_tool_preview})
        Me.previewStrip.Name = "previewStrip"
        Me.previewStrip.Size = New System.Drawing.Size(163, 48)
        '
        'add_tool_preview
        '
        Me.add_tool_preview.Name = "add_tool_preview"
        Me.add_tool_preview.Size = New System.Drawing.Size(162, 22)
        Me.add_tool_preview.Text = "Aggiungi pagina"
        '
        'del_tool_preview
        '
        Me.del_tool_preview.Name = "del_tool_preview"
        Me.del_tool_preview.Size = New System.Drawing.Size(162, 22)
        Me.del_tool_preview.Text = "Elimina pagina"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(819, 502)
        Me.Controls.Add(Me.V_preview)
        Me.Controls.Add(Me.tool_preview)
        Me.Controls.Add(Me.tool_pag)
        Me.Controls.Add(Me.T_IRM)
        Me.Controls.Add(Me.T_fun)
        Me.Controls.Add(Me.T_tabel)
        Me.Controls.Add(Me.T_B)
        Me.Controls.Add(Me.T_Link)
        Me.Controls.Add(Me.T_img)
        Me.Controls.Add(Me.Tool1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.B_Text)
        Me.Controls.Add(Me.T_Modi)
        Me.Controls.Add(Me.VScrollBar)
        Me.Controls.Add(Me.HScrollBar)
        Me.Controls.Add(Me.PictureBox)
        Me.KeyPreview = True
        Me.Name = "main"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.Tool1.ResumeLayout(False)
        Me.Tool1.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.MStrip.ResumeLayout(False)
        CType(Me.tool_pag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tool_preview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.previewStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
