Partial Class ucDocControl
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kategorien")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Liegenschaften")
        Dim DataGridViewCellStyle3 As TORTERIO.TORTERIO_AlternatingRowsDefaultCellStyleDG = New TORTERIO.TORTERIO_AlternatingRowsDefaultCellStyleDG()
        Dim DefaultTheme1 As TORTERIO.TORTERIO_Theming.Themes.DefaultTheme = New TORTERIO.TORTERIO_Theming.Themes.DefaultTheme()
        Dim DataGridViewCellStyle4 As TORTERIO.TORTERIO_ColumnHeadersDefaultCellStyleDG = New TORTERIO.TORTERIO_ColumnHeadersDefaultCellStyleDG()
        Dim DataGridViewCellStyle5 As TORTERIO.TORTERIO_DefaultCellStyleDG = New TORTERIO.TORTERIO_DefaultCellStyleDG()
        Dim DataGridViewCellStyle6 As TORTERIO.TORTERIO_RowHeadersDefaultCellStyleDG = New TORTERIO.TORTERIO_RowHeadersDefaultCellStyleDG()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocControl))
        Dim DefaultTheme2 As TORTERIO.TORTERIO_Theming.Themes.DefaultTheme = New TORTERIO.TORTERIO_Theming.Themes.DefaultTheme()
        Dim DataGridViewCellStyle1 As TORTERIO.TORTERIO_AlternatingRowsDefaultCellStyleDG = New TORTERIO.TORTERIO_AlternatingRowsDefaultCellStyleDG()
        Dim DataGridViewCellStyle2 As TORTERIO.TORTERIO_ColumnHeadersDefaultCellStyleDG = New TORTERIO.TORTERIO_ColumnHeadersDefaultCellStyleDG()
        Dim DataGridViewCellStyle13 As TORTERIO.TORTERIO_DefaultCellStyleDG = New TORTERIO.TORTERIO_DefaultCellStyleDG()
        Dim DataGridViewCellStyle14 As TORTERIO.TORTERIO_RowHeadersDefaultCellStyleDG = New TORTERIO.TORTERIO_RowHeadersDefaultCellStyleDG()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.panDok = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabKat = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.trv1 = New TORTERIO.TORTERIO_TreeView()
        Me.imgDataTree = New System.Windows.Forms.ImageList(Me.components)
        Me.tabLieg = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.trvLieg = New TORTERIO.TORTERIO_TreeView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dgDokumente = New TORTERIO.ADGV.AdvancedDataGridView()
        Me.cmsZuweisung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKeine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuSelDokSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuSelDokIntoDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDocBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuBerichtCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnZuweisungKat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SchlagworterZuweisenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripCMBSchlagwort = New System.Windows.Forms.ToolStripComboBox()
        Me.ZuweisenToolStripAddSchlagwort = New System.Windows.Forms.ToolStripMenuItem()
        Me.DokumentenartZuweisenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripCMBDokumentenart = New System.Windows.Forms.ToolStripComboBox()
        Me.DokumentenartZuweisenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FotosInDbSchreibenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgZugewiesene = New TORTERIO.TORTERIO_DataGridView()
        Me.lbTextZugew = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.bExcelExport = New System.Windows.Forms.Button()
        Me.SplitButton1 = New TORTERIO.SplitButton()
        Me.cmsBerichte = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuStandardReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnReportPersDoku = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnReportZeitraumUpload = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdVerwaltung = New System.Windows.Forms.Button()
        Me.cmsVerwaltung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnSchlagwoerter = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnSchlagwort2Edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKatEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDokKat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnUebernahme = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDokumenteuebernehmen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DokumentenkategorieExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildmetadatenNeuEinlesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdNormen = New System.Windows.Forms.Button()
        Me.cmdAddDok = New System.Windows.Forms.Button()
        Me.chkShowAuchInaktive = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdReload = New System.Windows.Forms.Button()
        Me.tbFilter = New TORTERIO.DataGridFilterBox()
        Me.lbAnzahl = New System.Windows.Forms.Label()
        Me.cmbDokumentenArt = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbSchlagwort = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.fDate = New System.Windows.Forms.Button()
        Me.dtpBis = New System.Windows.Forms.DateTimePicker()
        Me.dtpVon = New System.Windows.Forms.DateTimePicker()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.lbZugewiesenVertrag = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panMain.SuspendLayout()
        Me.panDok.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabKat.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLieg.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgDokumente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsZuweisung.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgZugewiesene, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.cmsBerichte.SuspendLayout()
        Me.cmsVerwaltung.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.panDok)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 0)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(1382, 410)
        Me.panMain.TabIndex = 8
        '
        'panDok
        '
        Me.panDok.Controls.Add(Me.SplitContainer1)
        Me.panDok.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDok.Location = New System.Drawing.Point(0, 0)
        Me.panDok.Name = "panDok"
        Me.panDok.Size = New System.Drawing.Size(1382, 410)
        Me.panDok.TabIndex = 49
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1382, 410)
        Me.SplitContainer1.SplitterDistance = 209
        Me.SplitContainer1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabKat)
        Me.TabControl1.Controls.Add(Me.tabLieg)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(209, 410)
        Me.TabControl1.TabIndex = 1
        '
        'tabKat
        '
        Me.tabKat.Controls.Add(Me.TableLayoutPanel3)
        Me.tabKat.Controls.Add(Me.trv1)
        Me.tabKat.Location = New System.Drawing.Point(4, 22)
        Me.tabKat.Name = "tabKat"
        Me.tabKat.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKat.Size = New System.Drawing.Size(201, 384)
        Me.tabKat.TabIndex = 0
        Me.tabKat.Text = "Kategorie"
        Me.tabKat.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.5!))
        Me.TableLayoutPanel3.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PictureBox2, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 1, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 328)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(192, 55)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(18, 21)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 30)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(18, 21)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 22)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Kategoriebezeichnung kann geändert werden"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 32)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Systemkategorien (Name NICHT änderbar)"
        '
        'trv1
        '
        Me.trv1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trv1.BackColor = System.Drawing.Color.White
        Me.trv1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trv1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.trv1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.trv1.FullRowSelect = True
        Me.trv1.HotTracking = True
        Me.trv1.ImageIndex = 32
        Me.trv1.ImageList = Me.imgDataTree
        Me.trv1.Location = New System.Drawing.Point(3, 3)
        Me.trv1.Name = "trv1"
        TreeNode1.Name = "Kategorien"
        TreeNode1.Text = "Kategorien"
        Me.trv1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.trv1.SelectedImageIndex = 33
        Me.trv1.ShowLines = False
        Me.trv1.Size = New System.Drawing.Size(192, 319)
        Me.trv1.TabIndex = 0
        Me.trv1.Theme = DefaultTheme2
        '
        'imgDataTree
        '
        Me.imgDataTree.ImageStream = CType(resources.GetObject("imgDataTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDataTree.TransparentColor = System.Drawing.Color.White
        Me.imgDataTree.Images.SetKeyName(0, "ansicht")
        Me.imgDataTree.Images.SetKeyName(1, "aussenpl")
        Me.imgDataTree.Images.SetKeyName(2, "gesch")
        Me.imgDataTree.Images.SetKeyName(3, "objekt")
        Me.imgDataTree.Images.SetKeyName(4, "schnitt")
        Me.imgDataTree.Images.SetKeyName(5, "hollaus")
        Me.imgDataTree.Images.SetKeyName(6, "boxout")
        Me.imgDataTree.Images.SetKeyName(7, "box")
        Me.imgDataTree.Images.SetKeyName(8, "dwf_NotFound")
        Me.imgDataTree.Images.SetKeyName(9, "dir")
        Me.imgDataTree.Images.SetKeyName(10, "filedefault")
        Me.imgDataTree.Images.SetKeyName(11, "dwf")
        Me.imgDataTree.Images.SetKeyName(12, "mdb")
        Me.imgDataTree.Images.SetKeyName(13, "zip")
        Me.imgDataTree.Images.SetKeyName(14, "pic")
        Me.imgDataTree.Images.SetKeyName(15, "doc")
        Me.imgDataTree.Images.SetKeyName(16, "dwg")
        Me.imgDataTree.Images.SetKeyName(17, "pdf")
        Me.imgDataTree.Images.SetKeyName(18, "txt")
        Me.imgDataTree.Images.SetKeyName(19, "xls")
        Me.imgDataTree.Images.SetKeyName(20, "GBMP")
        Me.imgDataTree.Images.SetKeyName(21, "lieg")
        Me.imgDataTree.Images.SetKeyName(22, "land")
        Me.imgDataTree.Images.SetKeyName(23, "lieg_ix")
        Me.imgDataTree.Images.SetKeyName(24, "abort")
        Me.imgDataTree.Images.SetKeyName(25, "Refresh.bmp")
        Me.imgDataTree.Images.SetKeyName(26, "16_1.gif")
        Me.imgDataTree.Images.SetKeyName(27, "16_2.gif")
        Me.imgDataTree.Images.SetKeyName(28, "16_3.gif")
        Me.imgDataTree.Images.SetKeyName(29, "16_10.gif")
        Me.imgDataTree.Images.SetKeyName(30, "16_20.gif")
        Me.imgDataTree.Images.SetKeyName(31, "16_30.gif")
        Me.imgDataTree.Images.SetKeyName(32, "book_close.png")
        Me.imgDataTree.Images.SetKeyName(33, "dokument.png")
        Me.imgDataTree.Images.SetKeyName(34, "book_close - Orange.png")
        '
        'tabLieg
        '
        Me.tabLieg.Controls.Add(Me.TableLayoutPanel4)
        Me.tabLieg.Controls.Add(Me.trvLieg)
        Me.tabLieg.Location = New System.Drawing.Point(4, 22)
        Me.tabLieg.Name = "tabLieg"
        Me.tabLieg.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLieg.Size = New System.Drawing.Size(201, 384)
        Me.tabLieg.TabIndex = 1
        Me.tabLieg.Text = "Liegenschaft"
        Me.tabLieg.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.5!))
        Me.TableLayoutPanel4.Controls.Add(Me.PictureBox3, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.PictureBox4, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 1, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 326)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(192, 55)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(18, 21)
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(3, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(18, 21)
        Me.PictureBox4.TabIndex = 1
        Me.PictureBox4.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 5)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 22)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Kategoriebezeichnung kann geändert werden"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 32)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(161, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Systemkategorien (Name NICHT änderbar)"
        '
        'trvLieg
        '
        Me.trvLieg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvLieg.BackColor = System.Drawing.Color.White
        Me.trvLieg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trvLieg.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.trvLieg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.trvLieg.FullRowSelect = True
        Me.trvLieg.HotTracking = True
        Me.trvLieg.ImageIndex = 22
        Me.trvLieg.ImageList = Me.imgDataTree
        Me.trvLieg.Location = New System.Drawing.Point(3, 3)
        Me.trvLieg.Name = "trvLieg"
        TreeNode2.Name = "lieg"
        TreeNode2.Text = "Liegenschaften"
        Me.trvLieg.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.trvLieg.SelectedImageIndex = 21
        Me.trvLieg.ShowLines = False
        Me.trvLieg.Size = New System.Drawing.Size(192, 317)
        Me.trvLieg.TabIndex = 0
        Me.trvLieg.Theme = DefaultTheme2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1169, 410)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 73)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgDokumente)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainer2.Size = New System.Drawing.Size(1163, 334)
        Me.SplitContainer2.SplitterDistance = 232
        Me.SplitContainer2.TabIndex = 7
        '
        'dgDokumente
        '
        Me.dgDokumente.AllowUserToAddRows = False
        Me.dgDokumente.AllowUserToDeleteRows = False
        Me.dgDokumente.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Theme = DefaultTheme1
        Me.dgDokumente.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgDokumente.BackgroundColor = System.Drawing.Color.White
        Me.dgDokumente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDokumente.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgDokumente.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle4.Theme = DefaultTheme1
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDokumente.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgDokumente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDokumente.ContextMenuStrip = Me.cmsZuweisung
        Me.dgDokumente.DefaultCellBehavior = TORTERIO.ADGV.ADGVColumnHeaderCellBehavior.SortAndFilter
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Theme = DefaultTheme1
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDokumente.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgDokumente.DefaultDateTimeGrouping = TORTERIO.ADGV.ADGVFilterMenuDateTimeGrouping.MultipleLevelsAndFilterByMonth
        Me.dgDokumente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDokumente.EnableHeadersVisualStyles = False
        Me.dgDokumente.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgDokumente.GridColor = System.Drawing.Color.White
        Me.dgDokumente.Location = New System.Drawing.Point(0, 0)
        Me.dgDokumente.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgDokumente.MultiSelect = False
        Me.dgDokumente.Name = "dgDokumente"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Theme = DefaultTheme1
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDokumente.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgDokumente.RowHeadersVisible = False
        Me.dgDokumente.RowHeadersWidth = 25
        Me.dgDokumente.RowTemplate.Height = 24
        Me.dgDokumente.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDokumente.ShowEditingIcon = False
        Me.dgDokumente.Size = New System.Drawing.Size(1163, 232)
        Me.dgDokumente.SortDescription = CType(resources.GetObject("dgDokumente.SortDescription"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dgDokumente.TabIndex = 4
        Me.dgDokumente.Theme = DefaultTheme2
        '
        'cmsZuweisung
        '
        Me.cmsZuweisung.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsZuweisung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAlle, Me.cmnuKeine, Me.ToolStripSeparator1, Me.cmnuSelDokSpeichern, Me.ToolStripSeparator3, Me.cmnuSelDokIntoDB, Me.cmnuDocBackup, Me.ToolStripSeparator5, Me.cmnuBerichtCSV, Me.ToolStripSeparator4, Me.cmnZuweisungKat, Me.ToolStripSeparator7, Me.SchlagworterZuweisenToolStripMenuItem, Me.DokumentenartZuweisenToolStripMenuItem, Me.FotosInDbSchreibenToolStripMenuItem})
        Me.cmsZuweisung.Name = "cmsZuweisung"
        Me.cmsZuweisung.Size = New System.Drawing.Size(460, 254)
        '
        'cmnuAlle
        '
        Me.cmnuAlle.Name = "cmnuAlle"
        Me.cmnuAlle.Size = New System.Drawing.Size(459, 22)
        Me.cmnuAlle.Text = "Alle auswählen"
        '
        'cmnuKeine
        '
        Me.cmnuKeine.Name = "cmnuKeine"
        Me.cmnuKeine.Size = New System.Drawing.Size(459, 22)
        Me.cmnuKeine.Text = "Keine auswählen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(456, 6)
        '
        'cmnuSelDokSpeichern
        '
        Me.cmnuSelDokSpeichern.Name = "cmnuSelDokSpeichern"
        Me.cmnuSelDokSpeichern.Size = New System.Drawing.Size(459, 22)
        Me.cmnuSelDokSpeichern.Text = "Selektierte Dokumente speichern ..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(456, 6)
        '
        'cmnuSelDokIntoDB
        '
        Me.cmnuSelDokIntoDB.Name = "cmnuSelDokIntoDB"
        Me.cmnuSelDokIntoDB.Size = New System.Drawing.Size(459, 22)
        Me.cmnuSelDokIntoDB.Text = "Dokumente in die Datenbank übernehmen(die noch nicht in der DB sind)"
        '
        'cmnuDocBackup
        '
        Me.cmnuDocBackup.Name = "cmnuDocBackup"
        Me.cmnuDocBackup.Size = New System.Drawing.Size(459, 22)
        Me.cmnuDocBackup.Text = "Backup aller Dokumente durchführen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(456, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'cmnuBerichtCSV
        '
        Me.cmnuBerichtCSV.Name = "cmnuBerichtCSV"
        Me.cmnuBerichtCSV.Size = New System.Drawing.Size(459, 22)
        Me.cmnuBerichtCSV.Text = "Bericht: Alle Dokumente - Info in csv File schreiben"
        Me.cmnuBerichtCSV.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(456, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'cmnZuweisungKat
        '
        Me.cmnZuweisungKat.Name = "cmnZuweisungKat"
        Me.cmnZuweisungKat.Size = New System.Drawing.Size(459, 22)
        Me.cmnZuweisungKat.Text = "Zuweisung zu Kategorie"
        Me.cmnZuweisungKat.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(456, 6)
        '
        'SchlagworterZuweisenToolStripMenuItem
        '
        Me.SchlagworterZuweisenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripCMBSchlagwort, Me.ZuweisenToolStripAddSchlagwort})
        Me.SchlagworterZuweisenToolStripMenuItem.Name = "SchlagworterZuweisenToolStripMenuItem"
        Me.SchlagworterZuweisenToolStripMenuItem.Size = New System.Drawing.Size(459, 22)
        Me.SchlagworterZuweisenToolStripMenuItem.Text = "Schlagwörter zuweisen"
        '
        'ToolStripCMBSchlagwort
        '
        Me.ToolStripCMBSchlagwort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripCMBSchlagwort.Name = "ToolStripCMBSchlagwort"
        Me.ToolStripCMBSchlagwort.Size = New System.Drawing.Size(250, 23)
        '
        'ZuweisenToolStripAddSchlagwort
        '
        Me.ZuweisenToolStripAddSchlagwort.Image = Global.GarlaRen.My.Resources.Resources.add
        Me.ZuweisenToolStripAddSchlagwort.Name = "ZuweisenToolStripAddSchlagwort"
        Me.ZuweisenToolStripAddSchlagwort.Size = New System.Drawing.Size(310, 22)
        Me.ZuweisenToolStripAddSchlagwort.Text = "Schlagwort zuweisen"
        '
        'DokumentenartZuweisenToolStripMenuItem
        '
        Me.DokumentenartZuweisenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripCMBDokumentenart, Me.DokumentenartZuweisenToolStripMenuItem1})
        Me.DokumentenartZuweisenToolStripMenuItem.Name = "DokumentenartZuweisenToolStripMenuItem"
        Me.DokumentenartZuweisenToolStripMenuItem.Size = New System.Drawing.Size(459, 22)
        Me.DokumentenartZuweisenToolStripMenuItem.Text = "Dokumentenart zuweisen"
        '
        'ToolStripCMBDokumentenart
        '
        Me.ToolStripCMBDokumentenart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripCMBDokumentenart.Name = "ToolStripCMBDokumentenart"
        Me.ToolStripCMBDokumentenart.Size = New System.Drawing.Size(250, 23)
        '
        'DokumentenartZuweisenToolStripMenuItem1
        '
        Me.DokumentenartZuweisenToolStripMenuItem1.Image = Global.GarlaRen.My.Resources.Resources.add
        Me.DokumentenartZuweisenToolStripMenuItem1.Name = "DokumentenartZuweisenToolStripMenuItem1"
        Me.DokumentenartZuweisenToolStripMenuItem1.Size = New System.Drawing.Size(310, 22)
        Me.DokumentenartZuweisenToolStripMenuItem1.Text = "Dokumentenart zuweisen"
        '
        'FotosInDbSchreibenToolStripMenuItem
        '
        Me.FotosInDbSchreibenToolStripMenuItem.Name = "FotosInDbSchreibenToolStripMenuItem"
        Me.FotosInDbSchreibenToolStripMenuItem.Size = New System.Drawing.Size(459, 22)
        Me.FotosInDbSchreibenToolStripMenuItem.Text = "360° Fotos importieren"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.52505!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.47495!))
        Me.TableLayoutPanel2.Controls.Add(Me.dgZugewiesene, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lbTextZugew, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1163, 98)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'dgZugewiesene
        '
        Me.dgZugewiesene.AllowUserToAddRows = False
        Me.dgZugewiesene.AllowUserToDeleteRows = False
        Me.dgZugewiesene.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Theme = DefaultTheme1
        Me.dgZugewiesene.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgZugewiesene.BackgroundColor = System.Drawing.Color.White
        Me.dgZugewiesene.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgZugewiesene.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgZugewiesene.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle2.Theme = DefaultTheme1
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZugewiesene.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgZugewiesene.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel2.SetColumnSpan(Me.dgZugewiesene, 2)
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Theme = DefaultTheme1
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZugewiesene.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgZugewiesene.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgZugewiesene.EnableHeadersVisualStyles = False
        Me.dgZugewiesene.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgZugewiesene.GridColor = System.Drawing.Color.White
        Me.dgZugewiesene.Location = New System.Drawing.Point(6, 27)
        Me.dgZugewiesene.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgZugewiesene.MultiSelect = False
        Me.dgZugewiesene.Name = "dgZugewiesene"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle14.Theme = DefaultTheme1
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZugewiesene.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgZugewiesene.RowHeadersVisible = False
        Me.dgZugewiesene.RowHeadersWidth = 25
        Me.dgZugewiesene.RowTemplate.Height = 24
        Me.dgZugewiesene.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgZugewiesene.ShowEditingIcon = False
        Me.dgZugewiesene.Size = New System.Drawing.Size(1151, 71)
        Me.dgZugewiesene.TabIndex = 5
        Me.dgZugewiesene.Theme = DefaultTheme2
        '
        'lbTextZugew
        '
        Me.lbTextZugew.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lbTextZugew, 2)
        Me.lbTextZugew.Location = New System.Drawing.Point(3, 5)
        Me.lbTextZugew.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbTextZugew.Name = "lbTextZugew"
        Me.lbTextZugew.Size = New System.Drawing.Size(69, 13)
        Me.lbTextZugew.TabIndex = 0
        Me.lbTextZugew.Text = "lbTextZugew"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.bExcelExport)
        Me.FlowLayoutPanel1.Controls.Add(Me.SplitButton1)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdVerwaltung)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdNormen)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdAddDok)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkShowAuchInaktive)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1169, 35)
        Me.FlowLayoutPanel1.TabIndex = 5
        '
        'bExcelExport
        '
        Me.bExcelExport.Location = New System.Drawing.Point(1083, 3)
        Me.bExcelExport.Name = "bExcelExport"
        Me.bExcelExport.Size = New System.Drawing.Size(83, 26)
        Me.bExcelExport.TabIndex = 8
        Me.bExcelExport.Text = "Excel Export"
        Me.bExcelExport.UseVisualStyleBackColor = True
        '
        'SplitButton1
        '
        Me.SplitButton1.AutoSize = True
        Me.SplitButton1.ContextMenuStrip = Me.cmsBerichte
        Me.SplitButton1.Image = Global.GarlaRen.My.Resources.Resources.Printer
        Me.SplitButton1.Location = New System.Drawing.Point(1033, 3)
        Me.SplitButton1.Name = "SplitButton1"
        Me.SplitButton1.Size = New System.Drawing.Size(44, 26)
        Me.SplitButton1.SplitMenu = Nothing
        Me.SplitButton1.SplitMenuStrip = Me.cmsBerichte
        Me.SplitButton1.TabIndex = 5
        Me.SplitButton1.UseVisualStyleBackColor = True
        '
        'cmsBerichte
        '
        Me.cmsBerichte.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsBerichte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuStandardReports, Me.cmnReportPersDoku, Me.cmnReportZeitraumUpload})
        Me.cmsBerichte.Name = "cmsBerichte"
        Me.cmsBerichte.Size = New System.Drawing.Size(258, 70)
        '
        'cmnuStandardReports
        '
        Me.cmnuStandardReports.Name = "cmnuStandardReports"
        Me.cmnuStandardReports.Size = New System.Drawing.Size(257, 22)
        Me.cmnuStandardReports.Text = "Standardreports"
        '
        'cmnReportPersDoku
        '
        Me.cmnReportPersDoku.Name = "cmnReportPersDoku"
        Me.cmnReportPersDoku.Size = New System.Drawing.Size(257, 22)
        Me.cmnReportPersDoku.Text = "Person - Dokumentenupload"
        '
        'cmnReportZeitraumUpload
        '
        Me.cmnReportZeitraumUpload.Name = "cmnReportZeitraumUpload"
        Me.cmnReportZeitraumUpload.Size = New System.Drawing.Size(257, 22)
        Me.cmnReportZeitraumUpload.Text = "Zeitraum des Dokumentenuploads"
        '
        'cmdVerwaltung
        '
        Me.cmdVerwaltung.ContextMenuStrip = Me.cmsVerwaltung
        Me.cmdVerwaltung.Image = CType(resources.GetObject("cmdVerwaltung.Image"), System.Drawing.Image)
        Me.cmdVerwaltung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVerwaltung.Location = New System.Drawing.Point(941, 3)
        Me.cmdVerwaltung.Name = "cmdVerwaltung"
        Me.cmdVerwaltung.Size = New System.Drawing.Size(86, 26)
        Me.cmdVerwaltung.TabIndex = 2
        Me.cmdVerwaltung.Text = "Verwaltung"
        Me.cmdVerwaltung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdVerwaltung.UseVisualStyleBackColor = True
        '
        'cmsVerwaltung
        '
        Me.cmsVerwaltung.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsVerwaltung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnSchlagwoerter, Me.cmnSchlagwort2Edit, Me.cmnuKatEdit, Me.cmnuDokKat, Me.ToolStripSeparator2, Me.cmnUebernahme, Me.cmnuDokumenteuebernehmen, Me.ToolStripSeparator6, Me.DokumentenkategorieExportierenToolStripMenuItem, Me.BildmetadatenNeuEinlesenToolStripMenuItem})
        Me.cmsVerwaltung.Name = "cmsVerwaltung"
        Me.cmsVerwaltung.Size = New System.Drawing.Size(482, 224)
        '
        'cmnSchlagwoerter
        '
        Me.cmnSchlagwoerter.Enabled = False
        Me.cmnSchlagwoerter.Image = Global.GarlaRen.My.Resources.Resources.i_edit
        Me.cmnSchlagwoerter.Name = "cmnSchlagwoerter"
        Me.cmnSchlagwoerter.Size = New System.Drawing.Size(481, 26)
        Me.cmnSchlagwoerter.Text = "Definition der Schlagwörter bearbeiten"
        '
        'cmnSchlagwort2Edit
        '
        Me.cmnSchlagwort2Edit.Enabled = False
        Me.cmnSchlagwort2Edit.Image = Global.GarlaRen.My.Resources.Resources.i_edit
        Me.cmnSchlagwort2Edit.Name = "cmnSchlagwort2Edit"
        Me.cmnSchlagwort2Edit.Size = New System.Drawing.Size(481, 26)
        Me.cmnSchlagwort2Edit.Text = "Definition der Dokumentenart bearbeiten"
        '
        'cmnuKatEdit
        '
        Me.cmnuKatEdit.Enabled = False
        Me.cmnuKatEdit.Name = "cmnuKatEdit"
        Me.cmnuKatEdit.Size = New System.Drawing.Size(481, 26)
        Me.cmnuKatEdit.Text = "Dokumentenbezeichnungen (Kategorien) ändern"
        Me.cmnuKatEdit.Visible = False
        '
        'cmnuDokKat
        '
        Me.cmnuDokKat.Enabled = False
        Me.cmnuDokKat.Name = "cmnuDokKat"
        Me.cmnuDokKat.Size = New System.Drawing.Size(481, 26)
        Me.cmnuDokKat.Text = "Dokumentenkategorien verwalten"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(478, 6)
        '
        'cmnUebernahme
        '
        Me.cmnUebernahme.Enabled = False
        Me.cmnUebernahme.Image = Global.GarlaRen.My.Resources.Resources.verschieben
        Me.cmnUebernahme.Name = "cmnUebernahme"
        Me.cmnUebernahme.Size = New System.Drawing.Size(481, 26)
        Me.cmnUebernahme.Text = "Übernahme: bereits zugewiesen Schlagwörter in die Definition übernehmen"
        '
        'cmnuDokumenteuebernehmen
        '
        Me.cmnuDokumenteuebernehmen.Name = "cmnuDokumenteuebernehmen"
        Me.cmnuDokumenteuebernehmen.Size = New System.Drawing.Size(481, 26)
        Me.cmnuDokumenteuebernehmen.Text = "Dokumente vom Objektmanagement(Wartungsverträge übernehmen) / PVA"
        Me.cmnuDokumenteuebernehmen.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(478, 6)
        '
        'DokumentenkategorieExportierenToolStripMenuItem
        '
        Me.DokumentenkategorieExportierenToolStripMenuItem.Name = "DokumentenkategorieExportierenToolStripMenuItem"
        Me.DokumentenkategorieExportierenToolStripMenuItem.Size = New System.Drawing.Size(481, 26)
        Me.DokumentenkategorieExportierenToolStripMenuItem.Text = "Dokumentenkategorie exportieren"
        Me.DokumentenkategorieExportierenToolStripMenuItem.Visible = False
        '
        'BildmetadatenNeuEinlesenToolStripMenuItem
        '
        Me.BildmetadatenNeuEinlesenToolStripMenuItem.Name = "BildmetadatenNeuEinlesenToolStripMenuItem"
        Me.BildmetadatenNeuEinlesenToolStripMenuItem.Size = New System.Drawing.Size(481, 26)
        Me.BildmetadatenNeuEinlesenToolStripMenuItem.Text = "Fotometadaten neu einlesen"
        '
        'cmdNormen
        '
        Me.cmdNormen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNormen.Location = New System.Drawing.Point(848, 3)
        Me.cmdNormen.Name = "cmdNormen"
        Me.cmdNormen.Size = New System.Drawing.Size(87, 26)
        Me.cmdNormen.TabIndex = 4
        Me.cmdNormen.Text = "vorh. Normen"
        Me.cmdNormen.UseVisualStyleBackColor = True
        '
        'cmdAddDok
        '
        Me.cmdAddDok.Enabled = False
        Me.cmdAddDok.Image = Global.GarlaRen.My.Resources.Resources.add
        Me.cmdAddDok.Location = New System.Drawing.Point(816, 3)
        Me.cmdAddDok.Name = "cmdAddDok"
        Me.cmdAddDok.Size = New System.Drawing.Size(26, 26)
        Me.cmdAddDok.TabIndex = 7
        Me.cmdAddDok.UseVisualStyleBackColor = True
        Me.cmdAddDok.Visible = False
        '
        'chkShowAuchInaktive
        '
        Me.chkShowAuchInaktive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowAuchInaktive.AutoSize = True
        Me.chkShowAuchInaktive.Location = New System.Drawing.Point(594, 8)
        Me.chkShowAuchInaktive.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.chkShowAuchInaktive.Name = "chkShowAuchInaktive"
        Me.chkShowAuchInaktive.Size = New System.Drawing.Size(216, 17)
        Me.chkShowAuchInaktive.TabIndex = 3
        Me.chkShowAuchInaktive.Text = "auch abgelaufene Dokumente anzeigen"
        Me.chkShowAuchInaktive.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdReload)
        Me.FlowLayoutPanel2.Controls.Add(Me.tbFilter)
        Me.FlowLayoutPanel2.Controls.Add(Me.lbAnzahl)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmbDokumentenArt)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmbSchlagwort)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label5)
        Me.FlowLayoutPanel2.Controls.Add(Me.fDate)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpBis)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpVon)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 35)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(1169, 35)
        Me.FlowLayoutPanel2.TabIndex = 8
        '
        'cmdReload
        '
        Me.cmdReload.Image = CType(resources.GetObject("cmdReload.Image"), System.Drawing.Image)
        Me.cmdReload.Location = New System.Drawing.Point(1135, 3)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(31, 23)
        Me.cmdReload.TabIndex = 2
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'tbFilter
        '
        Me.tbFilter.Datagrid = Me.dgDokumente
        Me.tbFilter.ExcludeColumns = New String(-1) {}
        Me.tbFilter.FilterDelay = 250
        Me.tbFilter.FilterLabel = Me.lbAnzahl
        Me.tbFilter.FilterPrefix = Nothing
        Me.tbFilter.FilterPrefixOr = False
        Me.tbFilter.Location = New System.Drawing.Point(931, 4)
        Me.tbFilter.ManualFilter = Nothing
        Me.tbFilter.ManualFilterOr = False
        Me.tbFilter.Margin = New System.Windows.Forms.Padding(4)
        Me.tbFilter.MinimumSize = New System.Drawing.Size(0, 22)
        Me.tbFilter.Name = "tbFilter"
        Me.tbFilter.SetFiltertext = ""
        Me.tbFilter.Size = New System.Drawing.Size(197, 22)
        Me.tbFilter.TabIndex = 0
        '
        'lbAnzahl
        '
        Me.lbAnzahl.AutoSize = True
        Me.lbAnzahl.Location = New System.Drawing.Point(808, 8)
        Me.lbAnzahl.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbAnzahl.Name = "lbAnzahl"
        Me.lbAnzahl.Size = New System.Drawing.Size(116, 13)
        Me.lbAnzahl.TabIndex = 1
        Me.lbAnzahl.Text = "keine Daten gefunden!"
        '
        'cmbDokumentenArt
        '
        Me.cmbDokumentenArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDokumentenArt.FormattingEnabled = True
        Me.cmbDokumentenArt.Location = New System.Drawing.Point(616, 3)
        Me.cmbDokumentenArt.Name = "cmbDokumentenArt"
        Me.cmbDokumentenArt.Size = New System.Drawing.Size(186, 21)
        Me.cmbDokumentenArt.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(530, 7)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Dokumentenart"
        '
        'cmbSchlagwort
        '
        Me.cmbSchlagwort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchlagwort.FormattingEnabled = True
        Me.cmbSchlagwort.Location = New System.Drawing.Point(315, 3)
        Me.cmbSchlagwort.Name = "cmbSchlagwort"
        Me.cmbSchlagwort.Size = New System.Drawing.Size(209, 21)
        Me.cmbSchlagwort.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(249, 7)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Schlagwort"
        '
        'fDate
        '
        Me.fDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fDate.Location = New System.Drawing.Point(166, 3)
        Me.fDate.Name = "fDate"
        Me.fDate.Size = New System.Drawing.Size(77, 20)
        Me.fDate.TabIndex = 6
        Me.fDate.Text = "Datum filtern"
        Me.ToolTip1.SetToolTip(Me.fDate, "Nach Beginndatum filtern")
        Me.fDate.UseVisualStyleBackColor = False
        '
        'dtpBis
        '
        Me.dtpBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBis.Location = New System.Drawing.Point(85, 3)
        Me.dtpBis.Name = "dtpBis"
        Me.dtpBis.Size = New System.Drawing.Size(75, 20)
        Me.dtpBis.TabIndex = 8
        '
        'dtpVon
        '
        Me.dtpVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVon.Location = New System.Drawing.Point(4, 3)
        Me.dtpVon.Name = "dtpVon"
        Me.dtpVon.Size = New System.Drawing.Size(75, 20)
        Me.dtpVon.TabIndex = 9
        '
        'lbZugewiesenVertrag
        '
        Me.lbZugewiesenVertrag.AutoSize = True
        Me.lbZugewiesenVertrag.Location = New System.Drawing.Point(606, 10)
        Me.lbZugewiesenVertrag.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lbZugewiesenVertrag.Name = "lbZugewiesenVertrag"
        Me.lbZugewiesenVertrag.Size = New System.Drawing.Size(39, 13)
        Me.lbZugewiesenVertrag.TabIndex = 6
        Me.lbZugewiesenVertrag.Text = "Label4"
        '
        'ucDocControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "ucDocControl"
        Me.Size = New System.Drawing.Size(1382, 410)
        Me.panMain.ResumeLayout(False)
        Me.panDok.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabKat.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLieg.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgDokumente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsZuweisung.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.dgZugewiesene, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.cmsBerichte.ResumeLayout(False)
        Me.cmsVerwaltung.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
