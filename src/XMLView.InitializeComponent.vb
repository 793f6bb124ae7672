Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(XMLView))
        Me.BtnTips = New System.Windows.Forms.ToolTip
        Me.tvSchema = New System.Windows.Forms.TreeView
        Me.openDialog = New System.Windows.Forms.OpenFileDialog
        Me.HidetvSchema = New System.Windows.Forms.Label
        Me.TabXML = New System.Windows.Forms.TabControl
        Me.Tab1 = New System.Windows.Forms.TabPage
        Me.Tab2 = New System.Windows.Forms.TabPage
        Me.Tab3 = New System.Windows.Forms.TabPage
        Me.Tab4 = New System.Windows.Forms.TabPage
        Me.pnlTabXML = New System.Windows.Forms.Panel
        Me.pnlSchemaStat = New System.Windows.Forms.Panel
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.pcbToolBar = New System.Windows.Forms.PictureBox
        Me.pcbClose = New System.Windows.Forms.PictureBox
        Me.pnlToolBar = New System.Windows.Forms.Panel
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.btnValidate = New Button
        Me.btnLegend = New Button
        Me.btnListMbrs = New System.Windows.Forms.PictureBox
        Me.btnComplTag = New System.Windows.Forms.PictureBox
        Me.btnDecrIntd = New System.Windows.Forms.PictureBox
        Me.btnIncrIntd = New System.Windows.Forms.PictureBox
        Me.btnCut = New System.Windows.Forms.PictureBox
        Me.btnCopy = New System.Windows.Forms.PictureBox
        Me.btnPaste = New System.Windows.Forms.PictureBox
        Me.btnUndo = New System.Windows.Forms.PictureBox
        Me.btnFind = New System.Windows.Forms.PictureBox
        Me.btnReplace = New System.Windows.Forms.PictureBox
        Me.btnFont = New System.Windows.Forms.PictureBox
        Me.btnAssignFrom = New System.Windows.Forms.PictureBox
        Me.lblColNumber = New System.Windows.Forms.Label
        Me.lblLineNumber = New System.Windows.Forms.Label
        Me.lblAscii = New System.Windows.Forms.Label
        Me.lblRowsCount = New System.Windows.Forms.Label
        Me.lblSchmLine = New System.Windows.Forms.Label
        Me.rchTextBox = New FenlaRen.RSRichTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DGXML = New System.Windows.Forms.DataGrid
        Me.DGXM_ = New System.Windows.Forms.DataGrid
        Me.spltrCenter = New System.Windows.Forms.PictureBox
        Me.btnHideStructureTree = New System.Windows.Forms.PictureBox
        Me.lstbxHints = New System.Windows.Forms.ListBox
        Me.SeprtrA = New System.Windows.Forms.Panel
        Me.SeprtrB = New System.Windows.Forms.Panel
        Me.SeprtrC = New System.Windows.Forms.Panel
        Me.Seprtr1 = New System.Windows.Forms.Panel
        Me.Seprtr2 = New System.Windows.Forms.Panel
        Me.Seprtr3 = New System.Windows.Forms.Panel
        Me.Seprtr4 = New System.Windows.Forms.Panel
        Me.btnTreeCut = New System.Windows.Forms.PictureBox
        Me.btnTreeCopy = New System.Windows.Forms.PictureBox
        Me.btnTreePaste = New System.Windows.Forms.PictureBox
        Me.btnTreeEdit = New System.Windows.Forms.PictureBox
        Me.btnTreeFind = New System.Windows.Forms.PictureBox
        Me.btnTreeReplace = New System.Windows.Forms.PictureBox
        Me.btnTreeFont = New System.Windows.Forms.PictureBox
        Me.Seprtr5 = New System.Windows.Forms.Panel
        Me.Seprtr6 = New System.Windows.Forms.Panel
        Me.Seprtr7 = New System.Windows.Forms.Panel
        Me.Seprtr8 = New System.Windows.Forms.Panel
        Me.Seprtr9 = New System.Windows.Forms.Panel
        Me.Seprtr0 = New System.Windows.Forms.Panel
        Me.SeprtrD = New System.Windows.Forms.Panel
        Me.MenuEditUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEdit_1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuEditCut = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuEditFind = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditFindNext = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditReplace = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuEditFont = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuEditSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuEditSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuEditValidate = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmPrpt = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuSchmAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd6 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacets = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet6 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet8 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet9 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet10 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet11 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAddFacet12 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd8 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd9 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd10 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd11 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd12 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd13 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd14 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd15 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd16 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd17 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd18 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd19 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd20 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd21 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd22 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd23 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd24 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd25 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd26 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd27 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd28 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd29 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd30 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd31 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmAdd32 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchemaAddSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.MenuSchemaSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.MenuSchmCut = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmMoveUp = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSchmMoveDn = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridDesign = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridSeparatorOne = New System.Windows.Forms.ToolStripSeparator
        Me.MenuGridPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridFont = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridSeparatorTwo = New System.Windows.Forms.ToolStripSeparator
        Me.MenuGridConvert = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridConvert1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridConvert2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridConvert3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridConvert4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridConvert5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuGridSeparatorThree = New System.Windows.Forms.ToolStripSeparator
        Me.MenuGridRelations = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuBetterView = New System.Windows.Forms.ToolStripMenuItem
        Me.toolConvert1 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolConvert2 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolConvert3 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolConvert4 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolConvert5 = New System.Windows.Forms.ToolStripMenuItem
        Me.NewXmlButton = New System.Windows.Forms.PictureBox
        Me.NewXsdButton = New System.Windows.Forms.PictureBox
        Me.btnOpen = New System.Windows.Forms.PictureBox
        Me.btnSave = New System.Windows.Forms.PictureBox
        Me.btnPrint = New System.Windows.Forms.PictureBox
        Me.btnSchmCut = New System.Windows.Forms.PictureBox
        Me.btnSchmCopy = New System.Windows.Forms.PictureBox
        Me.btnSchmPaste = New System.Windows.Forms.PictureBox
        Me.btnSchmPrprt = New System.Windows.Forms.PictureBox
        Me.btnOpenTo = New System.Windows.Forms.PictureBox
        Me.btnAssignTo = New System.Windows.Forms.PictureBox
        Me.btnNewTbl = New System.Windows.Forms.PictureBox
        Me.btnTblDesign = New System.Windows.Forms.PictureBox
        Me.btnPrintGrid = New System.Windows.Forms.PictureBox
        Me.btnFilter = New System.Windows.Forms.PictureBox
        Me.btnFontGrid = New System.Windows.Forms.PictureBox
        Me.btnConvert = New System.Windows.Forms.PictureBox
        Me.btnDropdn = New System.Windows.Forms.PictureBox
        Me.btnRship = New System.Windows.Forms.PictureBox
        Me.btnBetterView = New System.Windows.Forms.PictureBox
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.dialogFont1 = New System.Windows.Forms.FontDialog
        Me.ErrorListBox = New System.Windows.Forms.ListBox
        Me.OpenProgress = New System.Windows.Forms.ProgressBar
        Me.SchmImgList = New System.Windows.Forms.ImageList
        Me.IEXMLBrowser = New System.Windows.Forms.WebBrowser
        Me.TabXML.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.Tab2.SuspendLayout()
        Me.Tab3.SuspendLayout()
        Me.Tab4.SuspendLayout()
        Me.pnlTabXML.SuspendLayout()
        Me.pnlSchemaStat.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.pnlToolBar.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        CType(Me.DGXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGXM_, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvSchema
        '
        Me.tvSchema.ImageList = Me.SchmImgList
        Me.tvSchema.ImageIndex = 0
        Me.tvSchema.Name = "tvSchema"
        Me.tvSchema.SelectedImageIndex = 0
        Me.tvSchema.Size = New System.Drawing.Size(208, 340)
        Me.tvSchema.TabIndex = 0
        '
        'HidetvSchema
        '
        Me.HidetvSchema.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HidetvSchema.Name = "HidetvSchema"
        Me.HidetvSchema.Text = "Please wait..."
        Me.HidetvSchema.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HidetvSchema.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HidetvSchema.ForeColor = System.Drawing.SystemColors.Highlight
        Me.HidetvSchema.BackColor = System.Drawing.SystemColors.Window
        Me.HidetvSchema.Visible = False
        '
        'SchmImgList
        '
        Me.SchmImgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.SchmImgList.ImageSize = New System.Drawing.Size(12, 12)
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif0), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif1), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif2), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif3), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif4), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif5), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif6), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif7), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif8), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif9), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif10), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif11), New Bitmap(12, 12)))
        Me.SchmImgList.Images.Add(If(EmbeddedImages.StringImage(EmbeddedImages.SchGif12), New Bitmap(12, 12)))
        Me.SchmImgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'TabXML
        '
        Me.TabXML.Controls.AddRange(New System.Windows.Forms.Control() {Me.Tab1, Me.Tab2, Me.Tab3, Me.Tab4})
        Me.TabXML.Dock = System.Windows.Forms.DockStyle.Right
        Me.TabXML.Location = New System.Drawing.Point(216, 0)
        Me.TabXML.Name = "TabXML"
        Me.TabXML.SelectedIndex = 0
        Me.TabXML.Size = New System.Drawing.Size(312, 340)
        Me.TabXML.ItemSize = New System.Drawing.Size(20, 13)
        Me.TabXML.Padding = New System.Drawing.Point(20, 2)
        Me.TabXML.TabIndex = 4
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.IEXMLBrowser)
        Me.Tab1.Location = New System.Drawing.Point(4, 22)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Size = New System.Drawing.Size(304, 314)
        Me.Tab1.TabIndex = 0
        Me.Tab1.Text = "View"
        '
        'Tab2
        '
        Me.Tab2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Seprtr1, Me.Seprtr2, Me.Seprtr3, Me.btnFont, Me.SeprtrC, Me.btnAssignFrom, Me.btnReplace, Me.btnFind, Me.btnIncrIntd, Me.btnDecrIntd, Me.btnComplTag, Me.btnListMbrs, Me.btnUndo, Me.btnPaste, Me.btnCopy, Me.btnCut, Me.lstbxHints, Me.pnlTabXML, Me.rchTextBox})
        Me.Tab2.Location = New System.Drawing.Point(4, 22)
        Me.Tab2.Name = "Tab2"
        Me.Tab2.Size = New System.Drawing.Size(304, 314)
        Me.Tab2.TabIndex = 1
        Me.Tab2.Text = "Script"
        '
        'Tab3
        '
        Me.Tab3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1})
        Me.Tab3.Location = New System.Drawing.Point(4, 22)
        Me.Tab3.Name = "Tab3"
        Me.Tab3.Size = New System.Drawing.Size(304, 314)
        Me.Tab3.TabIndex = 2
        Me.Tab3.Text = "Tree"
        '
        'Tab4
        '
        Me.Tab4.Controls.AddRange(New System.Windows.Forms.Control() {Me.pcbToolBar, Me.pnlToolBar, Me.DGXML, Me.DGXM_})
        Me.Tab4.Location = New System.Drawing.Point(4, 22)
        Me.Tab4.Name = "Tab4"
        Me.Tab4.Size = New System.Drawing.Size(304, 314)
        Me.Tab4.TabIndex = 3
        Me.Tab4.Text = "Grid"
        '
        'pnlToolBar
        '
        Me.pnlToolBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlToolBar.BackColor = System.Drawing.Color.Ivory
        Me.pnlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.pnlToolBar.Size = New System.Drawing.Size(236, 36)
        Me.pnlToolBar.Name = "pnlToolBar"
        Me.pnlToolBar.Visible = False
        Me.pnlToolBar.Controls.AddRange(New System.Windows.Forms.Control() {Me.pcbClose, Me.btnNewTbl, Me.btnTblDesign, Me.btnPrintGrid, Me.btnFilter, Me.btnFontGrid, Me.btnConvert, Me.btnDropdn, Me.btnRship, Me.btnBetterView})
        '
        'pcbToolBar
        '
        Me.pcbToolBar.Name = "pcbToolBar"
        Me.pcbToolBar.BackColor = System.Drawing.Color.SlateBlue
        Me.pcbToolBar.Size = New System.Drawing.Size(74, 8)
        Me.pcbToolBar.TabIndex = 1
        Me.pcbToolBar.TabStop = False
        Me.pcbToolBar.Visible = False
        '
        'pcbClose
        '
        Me.pcbClose.Location = New System.Drawing.Point(43, 0)
        Me.pcbClose.BackColor = System.Drawing.Color.SlateBlue
        Me.pcbClose.Name = "pcbClose"
        Me.pcbClose.Size = New System.Drawing.Size(74, 8)
        Me.pcbClose.TabIndex = 5
        Me.pcbClose.TabStop = False
        ' 
        'btnNewTbl
        '
        Me.btnNewTbl.Location = New System.Drawing.Point(2, 10)
        Me.btnNewTbl.Name = "btnNewTbl"
        Me.btnNewTbl.Size = New System.Drawing.Size(26, 25)
        Me.btnNewTbl.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnNewTbl.TabIndex = 0
        Me.btnNewTbl.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnNewTbl, "New Table")
        '
        'btnTblDesign
        '
        Me.btnTblDesign.Location = New System.Drawing.Point(30, 10)
        Me.btnTblDesign.Name = "btnTblDesign"
        Me.btnTblDesign.Size = New System.Drawing.Size(26, 25)
        Me.btnTblDesign.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTblDesign.TabIndex = 0
        Me.btnTblDesign.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnTblDesign, "Table Design")
        '
        'btnPrintGrid
        '
        Me.btnPrintGrid.Location = New System.Drawing.Point(58, 10)
        Me.btnPrintGrid.Name = "btnPrintGrid"
        Me.btnPrintGrid.Size = New System.Drawing.Size(26, 25)
        Me.btnPrintGrid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnPrintGrid.TabIndex = 1
        Me.btnPrintGrid.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnPrintGrid, "Print")
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(86, 10)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(26, 25)
        Me.btnFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnFilter.TabIndex = 2
        Me.btnFilter.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnFilter, "Filter records")
        '
        'btnFontGrid
        '
        Me.btnFontGrid.Location = New System.Drawing.Point(114, 10)
        Me.btnFontGrid.Name = "btnFontGrid"
        Me.btnFontGrid.Size = New System.Drawing.Size(26, 25)
        Me.btnFontGrid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnFontGrid.TabIndex = 3
        Me.btnFontGrid.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnFontGrid, "Font")
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(142, 10)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(23, 25)
        Me.btnConvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnConvert.TabIndex = 4
        Me.btnConvert.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnConvert, "Convert XML")
        '
        'btnDropdn
        '
        Me.btnDropdn.Location = New System.Drawing.Point(164, 10)
        Me.btnDropdn.Name = "btnDropdn"
        Me.btnDropdn.Size = New System.Drawing.Size(10, 25)
        Me.btnDropdn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnDropdn.TabIndex = 5
        Me.btnDropdn.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnDropdn, "Convert XML")
        '
        'btnRship
        '
        Me.btnRship.Location = New System.Drawing.Point(178, 10)
        Me.btnRship.Name = "btnRship"
        Me.btnRship.Size = New System.Drawing.Size(26, 25)
        Me.btnRship.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnRship.TabIndex = 6
        Me.btnRship.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnRship, "Relationships")
        '
        'btnBetterView
        '
        Me.btnBetterView.Location = New System.Drawing.Point(206, 10)
        Me.btnBetterView.Name = "btnBetterView"
        Me.btnBetterView.Size = New System.Drawing.Size(26, 25)
        Me.btnBetterView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnBetterView.TabIndex = 6
        Me.btnBetterView.TabStop = False
        Me.BtnTips.SetToolTip(Me.btnBetterView, "Better Grid View")
        '
        'pnlTabXML
        '
        Me.pnlTabXML.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTabXML.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnValidate, Me.Seprtr8, Me.lblRowsCount, Me.Seprtr6, Me.lblAscii, Me.Seprtr7, Me.lblColNumber, Me.lblLineNumber})
        Me.pnlTabXML.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTabXML.Location = New System.Drawing.Point(0, 294)
        Me.pnlTabXML.Name = "pnlTabXML"
        Me.pnlTabXML.Size = New System.Drawing.Size(304, 24)
        Me.pnlTabXML.TabIndex = 5
        '
        'BtnTips
        '
        Me.BtnTips.InitialDelay = 0
        Me.BtnTips.BackColor = System.Drawing.Color.AliceBlue
        Me.BtnTips.UseAnimation = True
        Me.BtnTips.UseFading = True
        '
        'btnValidate
        '
        Me.btnValidate.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnValidate.Location = New System.Drawing.Point(228, 0)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(90, 20)
        Me.btnValidate.TabIndex = 7
        Me.btnValidate.Image = EmbeddedImages.StringImage(EmbeddedImages.gif0)
        Me.btnValidate.Text = "Validate"
        Me.btnValidate.Enabled = False
        Me.BtnTips.SetToolTip(Me.btnValidate, "Validate XML")
        '
        'btnListMbrs
        '
        Me.btnListMbrs.Location = New System.Drawing.Point(108, 0)
        Me.btnListMbrs.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnListMbrs.Name = "btnListMbrs"
        Me.btnListMbrs.Size = New System.Drawing.Size(25, 25)
        Me.btnListMbrs.TabIndex = 6
        Me.btnListMbrs.Image = EmbeddedImages.StringImage(EmbeddedImages.gif10)
        Me.BtnTips.SetToolTip(Me.btnListMbrs, "List Members")
        '
        'btnComplTag
        '
        Me.btnComplTag.Location = New System.Drawing.Point(133, 0)
        Me.btnComplTag.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnComplTag.Name = "btnComplTag"
        Me.btnComplTag.Size = New System.Drawing.Size(25, 25)
        Me.btnComplTag.TabIndex = 5
        Me.btnComplTag.Image = EmbeddedImages.StringImage(EmbeddedImages.gif20)
        Me.BtnTips.SetToolTip(Me.btnComplTag, "Complete Tag")
        '
        'btnDecrIntd
        '
        Me.btnDecrIntd.Location = New System.Drawing.Point(158, 0)
        Me.btnDecrIntd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnDecrIntd.Name = "btnDecrIntd"
        Me.btnDecrIntd.Size = New System.Drawing.Size(25, 25)
        Me.btnDecrIntd.TabIndex = 4
        Me.btnDecrIntd.Image = EmbeddedImages.StringImage(EmbeddedImages.gif30)
        Me.BtnTips.SetToolTip(Me.btnDecrIntd, "Decrease Line Indent")
        '
        'btnIncrIntd
        '
        Me.btnIncrIntd.Location = New System.Drawing.Point(183, 0)
        Me.btnIncrIntd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnIncrIntd.Name = "btnIncrIntd"
        Me.btnIncrIntd.Size = New System.Drawing.Size(25, 25)
        Me.btnIncrIntd.TabIndex = 3
        Me.btnIncrIntd.Image = EmbeddedImages.StringImage(EmbeddedImages.gif40)
        Me.BtnTips.SetToolTip(Me.btnIncrIntd, "Increase Line Indent")
        '
        'btnCut
        '
        Me.btnCut.Location = New System.Drawing.Point(0, 0)
        Me.btnCut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnCut.ForeColor = System.Drawing.SystemColors.Control
        Me.btnCut.Name = "btnCut"
        Me.btnCut.Size = New System.Drawing.Size(26, 25)
        Me.btnCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut0)
        Me.BtnTips.SetToolTip(Me.btnCut, "Cut")
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(26, 0)
        Me.btnCopy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(26, 25)
        Me.btnCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy0)
        Me.BtnTips.SetToolTip(Me.btnCopy, "Copy")
        '
        'btnPaste
        '
        Me.btnPaste.Location = New System.Drawing.Point(52, 0)
        Me.btnPaste.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(26, 25)
        Me.btnPaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste0)
        Me.BtnTips.SetToolTip(Me.btnPaste, "Paste")
        '
        'btnUndo
        '
        Me.btnUndo.Location = New System.Drawing.Point(78, 0)
        Me.btnUndo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(26, 25)
        Me.btnUndo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifUndo0)
        Me.BtnTips.SetToolTip(Me.btnUndo, "Undo")
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(212, 0)
        Me.btnFind.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(26, 25)
        Me.btnFind.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFind0)
        Me.BtnTips.SetToolTip(Me.btnFind, "Find")
        '
        'btnReplace
        '
        Me.btnReplace.Location = New System.Drawing.Point(237, 0)
        Me.btnReplace.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(26, 25)
        Me.btnReplace.Image = EmbeddedImages.StringImage(EmbeddedImages.gifReplace0)
        Me.BtnTips.SetToolTip(Me.btnReplace, "Replace")
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(265, 0)
        Me.btnFont.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(26, 25)
        Me.btnFont.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont0)
        Me.BtnTips.SetToolTip(Me.btnFont, "Font")
        '
        'SeprtrC
        '
        Me.SeprtrC.Location = New System.Drawing.Point(291, 1)
        Me.SeprtrC.Name = "SeprtrC"
        Me.SeprtrC.Size = New System.Drawing.Size(1, 23)
        Me.SeprtrC.BackColor = System.Drawing.Color.Silver
        '
        'btnAssignFrom
        '
        Me.btnAssignFrom.Location = New System.Drawing.Point(293, 0)
        Me.btnAssignFrom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnAssignFrom.Name = "btnAssignFrom"
        Me.btnAssignFrom.Size = New System.Drawing.Size(26, 25)
        Me.btnAssignFrom.Image = EmbeddedImages.StringImage(EmbeddedImages.gifAssignFrom)
        Me.BtnTips.SetToolTip(Me.btnAssignFrom, "Assign XSD from file")
        '
        'Seprtr1
        '
        Me.Seprtr1.Location = New System.Drawing.Point(105, 1)
        Me.Seprtr1.Name = "Seprtr1"
        Me.Seprtr1.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr1.BackColor = System.Drawing.Color.Silver
        '
        'Seprtr2
        '
        Me.Seprtr2.Location = New System.Drawing.Point(210, 1)
        Me.Seprtr2.Name = "Seprtr2"
        Me.Seprtr2.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr2.BackColor = System.Drawing.Color.Silver
        '
        'Seprtr3
        '
        Me.Seprtr3.Location = New System.Drawing.Point(263, 1)
        Me.Seprtr3.Name = "Seprtr3"
        Me.Seprtr3.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr3.BackColor = System.Drawing.Color.Silver
        '
        'btnTreeCut
        '
        Me.btnTreeCut.Location = New System.Drawing.Point(0, 0)
        Me.btnTreeCut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreeCut.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTreeCut.Name = "btnTreeCut"
        Me.btnTreeCut.Size = New System.Drawing.Size(26, 25)
        Me.btnTreeCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut0)
        Me.BtnTips.SetToolTip(Me.btnTreeCut, "Cut")
        '
        'btnTreeCopy
        '
        Me.btnTreeCopy.Location = New System.Drawing.Point(26, 0)
        Me.btnTreeCopy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreeCopy.Name = "btnTreeCopy"
        Me.btnTreeCopy.Size = New System.Drawing.Size(26, 25)
        Me.btnTreeCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy0)
        Me.BtnTips.SetToolTip(Me.btnTreeCopy, "Copy")
        '
        'btnTreePaste
        '
        Me.btnTreePaste.Location = New System.Drawing.Point(52, 0)
        Me.btnTreePaste.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreePaste.Name = "btnTreePaste"
        Me.btnTreePaste.Size = New System.Drawing.Size(26, 25)
        Me.btnTreePaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste0)
        Me.BtnTips.SetToolTip(Me.btnTreePaste, "Paste")
        '
        'btnTreeEdit
        '
        Me.btnTreeEdit.Location = New System.Drawing.Point(80, 0)
        Me.btnTreeEdit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreeEdit.Name = "btnTreeEdit"
        Me.btnTreeEdit.Size = New System.Drawing.Size(26, 25)
        Me.btnTreeEdit.Image = EmbeddedImages.StringImage(EmbeddedImages.TreeEdit)
        Me.BtnTips.SetToolTip(Me.btnTreeEdit, "Edit")
        '
        'btnTreeFind
        '
        Me.btnTreeFind.Location = New System.Drawing.Point(110, 0)
        Me.btnTreeFind.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreeFind.Name = "btnTreeFind"
        Me.btnTreeFind.Size = New System.Drawing.Size(26, 25)
        Me.btnTreeFind.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFind)
        Me.BtnTips.SetToolTip(Me.btnTreeFind, "Find")
        '
        'btnTreeReplace
        '
        Me.btnTreeReplace.Location = New System.Drawing.Point(136, 0)
        Me.btnTreeReplace.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreeReplace.Name = "btnTreeReplace"
        Me.btnTreeReplace.Size = New System.Drawing.Size(26, 25)
        Me.btnTreeReplace.Image = EmbeddedImages.StringImage(EmbeddedImages.gifReplace)
        Me.BtnTips.SetToolTip(Me.btnTreeReplace, "Replace")
        '
        'btnTreeFont
        '
        Me.btnTreeFont.Location = New System.Drawing.Point(164, 0)
        Me.btnTreeFont.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnTreeFont.Name = "btnTreeFont"
        Me.btnTreeFont.Size = New System.Drawing.Size(26, 25)
        Me.btnTreeFont.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont)
        Me.BtnTips.SetToolTip(Me.btnTreeFont, "Font")
        '
        'Seprtr5
        '
        Me.Seprtr5.Location = New System.Drawing.Point(78, 1)
        Me.Seprtr5.Name = "Seprtr5"
        Me.Seprtr5.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr5.BackColor = System.Drawing.Color.Silver
        '
        'Seprtr9
        '
        Me.Seprtr9.Location = New System.Drawing.Point(108, 1)
        Me.Seprtr9.Name = "Seprtr9"
        Me.Seprtr9.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr9.BackColor = System.Drawing.Color.Silver
        '
        'Seprtr0
        '
        Me.Seprtr0.Location = New System.Drawing.Point(162, 1)
        Me.Seprtr0.Name = "Seprtr0"
        Me.Seprtr0.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr0.BackColor = System.Drawing.Color.Silver
        '
        'lblColNumber
        '
        Me.lblColNumber.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblColNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColNumber.Location = New System.Drawing.Point(60, 0)
        Me.lblColNumber.Name = "lblColNumber"
        Me.lblColNumber.Size = New System.Drawing.Size(60, 16)
        Me.lblColNumber.TabIndex = 6
        Me.lblColNumber.Text = "Col"
        Me.lblColNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLineNumber
        '
        Me.lblLineNumber.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLineNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineNumber.Name = "lblLineNumber"
        Me.lblLineNumber.Size = New System.Drawing.Size(80, 16)
        Me.lblLineNumber.TabIndex = 5
        Me.lblLineNumber.Text = "Ln"
        Me.lblLineNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Seprtr6
        '
        Me.Seprtr6.Name = "Seprtr6"
        Me.Seprtr6.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr6.BackColor = System.Drawing.Color.Silver
        '
        'Seprtr7
        '
        Me.Seprtr7.Name = "Seprtr6"
        Me.Seprtr7.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr7.BackColor = System.Drawing.Color.Silver
        '
        'Seprtr8
        '
        Me.Seprtr8.Name = "Seprtr6"
        Me.Seprtr8.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr8.BackColor = System.Drawing.Color.Silver
        '
        'lblAscii
        '
        Me.lblAscii.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAscii.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAscii.Location = New System.Drawing.Point(120, 0)
        Me.lblAscii.Name = "lblAscii"
        Me.lblAscii.Size = New System.Drawing.Size(120, 16)
        Me.lblAscii.TabIndex = 7
        Me.lblAscii.Text = "ASCII"
        Me.lblAscii.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRowsCount
        '
        Me.lblRowsCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRowsCount.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRowsCount.Location = New System.Drawing.Point(180, 0)
        Me.lblRowsCount.Name = "lblRowsCount"
        Me.lblRowsCount.Size = New System.Drawing.Size(120, 16)
        Me.lblRowsCount.Text = "Rows"
        Me.lblRowsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rchTextBox
        '
        Me.rchTextBox.Name = "rchTextBox"
        Me.rchTextBox.Size = New System.Drawing.Size(304, 295)
        Me.rchTextBox.TabIndex = 2
        Me.rchTextBox.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnTreeFont, Me.Seprtr0, Me.btnTreeReplace, Me.btnTreeFind, Me.Seprtr9, Me.btnTreeEdit, Me.Seprtr5, Me.btnTreePaste, Me.btnTreeCopy, Me.btnTreeCut})
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(304, 314)
        Me.Panel1.TabIndex = 4
        '
        'DGXML
        '
        Me.DGXML.DataMember = ""
        Me.DGXML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGXML.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DGXML.Name = "DGXML"
        Me.DGXML.Size = New System.Drawing.Size(304, 314)
        Me.DGXML.TabIndex = 0
        Me.DGXML.Visible = False
        '
        'DGXM_
        '
        Me.DGXM_.DataMember = ""
        Me.DGXM_.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGXM_.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DGXM_.Name = "DGXM_"
        Me.DGXM_.Size = New System.Drawing.Size(304, 314)
        Me.DGXM_.TabIndex = 20
        Me.DGXM_.Visible = False
        '
        'spltrCenter
        '
        Me.spltrCenter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.spltrCenter.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spltrCenter.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.spltrCenter.Location = New System.Drawing.Point(210, 0)
        Me.spltrCenter.Name = "spltrCenter"
        Me.spltrCenter.Size = New System.Drawing.Size(2, 200)
        Me.spltrCenter.TabIndex = 5
        Me.spltrCenter.TabStop = False
        Me.spltrCenter.Height = Me.Height
        '
        'btnHideStructureTree
        '
        Me.btnHideStructureTree.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnHideStructureTree.BackColor = System.Drawing.Color.Lavender
        Me.btnHideStructureTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHideStructureTree.Location = New System.Drawing.Point(205, 0)
        Me.btnHideStructureTree.Name = "btnHideStructureTree"
        Me.btnHideStructureTree.Size = New System.Drawing.Size(10, 10)
        Me.btnHideStructureTree.TabIndex = 6
        Me.btnHideStructureTree.TabStop = False
        Me.btnHideStructureTree.Height = 10
        Me.btnHideStructureTree.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCloseTree)
        Me.BtnTips.SetToolTip(Me.btnHideStructureTree, "Hide XML Schema Structure Tree")
        '
        'lstbxHints
        '
        Me.lstbxHints.Location = New System.Drawing.Point(10, 10)
        Me.lstbxHints.Name = "lstbxHints"
        Me.lstbxHints.Size = New System.Drawing.Size(180, 80)
        Me.lstbxHints.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstbxHints.Visible = False
        '
        'menuEdit
        '
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuEditUndo})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEdit_1})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuEditCut, Me.MenuEditCopy, Me.MenuEditPaste})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEditSeparator1})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuEditFind, Me.MenuEditFindNext, Me.MenuEditReplace})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEditSeparator2})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuEditFont})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEditSeparator3})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuEditSelectAll})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEditSeparator4})
        Me.menuEdit.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuEditValidate})

        Me.MenuEditUndo.MergeIndex = 0
        Me.MenuEditUndo.ShortcutKeys = System.Windows.Forms.Keys.Z Or System.Windows.Forms.Keys.Control
        Me.MenuEditUndo.Text = "Undo"
        Me.MenuEditUndo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifUndo)
        Me.MenuEdit_1.MergeIndex = 1
        Me.MenuEdit_1.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuEditCut.MergeIndex = 2
        Me.MenuEditCut.ShortcutKeys = System.Windows.Forms.Keys.X Or System.Windows.Forms.Keys.Control
        Me.MenuEditCut.Text = "Cut"
        Me.MenuEditCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut)
        Me.MenuEditCopy.MergeIndex = 3
        Me.MenuEditCopy.ShortcutKeys = System.Windows.Forms.Keys.C Or System.Windows.Forms.Keys.Control
        Me.MenuEditCopy.Text = "Copy"
        Me.MenuEditCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy)
        Me.MenuEditPaste.MergeIndex = 4
        Me.MenuEditPaste.ShortcutKeys = System.Windows.Forms.Keys.V Or System.Windows.Forms.Keys.Control
        Me.MenuEditPaste.Text = "Paste"
        Me.MenuEditPaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste)
        Me.MenuEditSeparator1.MergeIndex = 5
        Me.MenuEditSeparator1.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuEditFind.MergeIndex = 6
        Me.MenuEditFind.ShortcutKeys = System.Windows.Forms.Keys.F Or System.Windows.Forms.Keys.Control
        Me.MenuEditFind.Text = "Find"
        Me.MenuEditFind.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFind)
        Me.MenuEditFindNext.MergeIndex = 7
        Me.MenuEditFindNext.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.MenuEditFindNext.Text = "Find Next"
        Me.MenuEditReplace.MergeIndex = 8
        Me.MenuEditReplace.ShortcutKeys = System.Windows.Forms.Keys.H Or System.Windows.Forms.Keys.Control
        Me.MenuEditReplace.Text = "Replace"
        Me.MenuEditReplace.Image = EmbeddedImages.StringImage(EmbeddedImages.gifReplace)
        Me.MenuEditSeparator2.MergeIndex = 9
        Me.MenuEditSeparator2.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuEditFont.MergeIndex = 10
        Me.MenuEditFont.Text = "Font"
        Me.MenuEditFont.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont)
        Me.MenuEditSeparator3.MergeIndex = 11
        Me.MenuEditSeparator3.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuEditSelectAll.MergeIndex = 12
        Me.MenuEditSelectAll.ShortcutKeys = System.Windows.Forms.Keys.A Or System.Windows.Forms.Keys.Control
        Me.MenuEditSelectAll.Text = "Select All"
        Me.MenuEditSeparator4.MergeIndex = 13
        Me.MenuEditSeparator4.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuEditValidate.MergeIndex = 14
        Me.MenuEditValidate.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.MenuEditValidate.Text = "Validate XML"
        Me.MenuEditValidate.Image = EmbeddedImages.StringImage(EmbeddedImages.gif0)

        '
        'menuSchm
        '
        Me.menuSchm.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuSchmPrpt})
        Me.menuSchm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSchmSeparator1})
        Me.menuSchm.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuSchmAdd})
        Me.menuSchm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSchemaSeparator})
        Me.menuSchm.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuSchmCut, Me.MenuSchmCopy, Me.MenuSchmPaste, Me.MenuSchmDelete, Me.MenuSchmMoveUp, Me.MenuSchmMoveDn})
        Me.MenuSchmPrpt.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.MenuSchmPrpt.Text = "Properties"
        Me.MenuSchmPrpt.Image = EmbeddedImages.StringImage(EmbeddedImages.PrprtGif0)
        Me.MenuSchmSeparator1.MergeIndex = 1
        Me.MenuSchmSeparator1.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuSchmAdd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuSchmAdd1, Me.MenuSchmAdd2, Me.MenuSchmAdd3, Me.MenuSchmAdd4, Me.MenuSchmAdd5, Me.MenuSchmAdd6, Me.MenuSchmAddFacets, Me.MenuSchmAdd17, Me.MenuSchmAdd18, Me.MenuSchmAdd8, Me.MenuSchmAdd9, Me.MenuSchmAdd10, Me.MenuSchmAdd11, Me.MenuSchmAdd12, Me.MenuSchmAdd13, Me.MenuSchmAdd15, Me.MenuSchmAdd16, Me.MenuSchmAdd19, Me.MenuSchmAdd20, Me.MenuSchmAdd21, Me.MenuSchmAdd22, Me.MenuSchmAdd23, Me.MenuSchmAdd24, Me.MenuSchmAdd25, Me.MenuSchmAdd26, Me.MenuSchmAdd27, Me.MenuSchmAdd28, Me.MenuSchmAdd29, Me.MenuSchmAdd30, Me.MenuSchmAdd31, Me.MenuSchmAdd32, Me.MenuSchmAdd14})
        Me.MenuSchmAdd.Text = "Add"
        Me.MenuSchmAdd1.Text = "New Element"
        Me.MenuSchmAdd1.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif10)
        Me.MenuSchmAdd2.Text = "New Attribute"
        Me.MenuSchmAdd2.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif8)
        Me.MenuSchmAdd3.Text = "New ComplexType"
        Me.MenuSchmAdd3.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif1)
        Me.MenuSchmAdd4.Text = "New SimpleType"
        Me.MenuSchmAdd4.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif11)
        Me.MenuSchmAdd5.Text = "New Group"
        Me.MenuSchmAdd5.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif2)
        Me.MenuSchmAdd6.Text = "New AttributeGroup"
        Me.MenuSchmAdd6.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif2)
        Me.MenuSchmAddFacets.Text = "New Facet"
        Me.MenuSchmAddFacets.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacets.DropDownItems.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuSchmAddFacet1, Me.MenuSchmAddFacet2, Me.MenuSchmAddFacet3, Me.MenuSchmAddFacet4, Me.MenuSchmAddFacet5, Me.MenuSchmAddFacet6, Me.MenuSchmAddFacet7, Me.MenuSchmAddFacet8, Me.MenuSchmAddFacet9, Me.MenuSchmAddFacet10, Me.MenuSchmAddFacet11, Me.MenuSchmAddFacet12})
        Me.MenuSchmAddFacet1.Text = "Enumeration"
        Me.MenuSchmAddFacet1.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet2.Text = "Pattern"
        Me.MenuSchmAddFacet2.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet3.Text = "Length"
        Me.MenuSchmAddFacet3.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet4.Text = "FractionDigits"
        Me.MenuSchmAddFacet4.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet5.Text = "MaxExclusive"
        Me.MenuSchmAddFacet5.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet6.Text = "MaxInclusive"
        Me.MenuSchmAddFacet6.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet7.Text = "MaxLength"
        Me.MenuSchmAddFacet7.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet8.Text = "MinExclusive"
        Me.MenuSchmAddFacet8.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet9.Text = "MinInclusive"
        Me.MenuSchmAddFacet9.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet10.Text = "MinLength"
        Me.MenuSchmAddFacet10.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet11.Text = "TotalDigits"
        Me.MenuSchmAddFacet11.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAddFacet12.Text = "WhiteSpace"
        Me.MenuSchmAddFacet12.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAdd8.Text = "New Sequence"
        Me.MenuSchmAdd8.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif4)
        Me.MenuSchmAdd9.Text = "New Choice"
        Me.MenuSchmAdd9.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif4)
        Me.MenuSchmAdd10.Text = "New All"
        Me.MenuSchmAdd10.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif4)
        Me.MenuSchmAdd11.Text = "New Restriction"
        Me.MenuSchmAdd11.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif6)
        Me.MenuSchmAdd12.Text = "New SimpleTypeUnion"
        Me.MenuSchmAdd12.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif6)
        Me.MenuSchmAdd13.Text = "New SimpleTypeList"
        Me.MenuSchmAdd13.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif6)
        Me.MenuSchmAdd14.Text = "Annotation"
        Me.MenuSchmAdd14.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif3)
        Me.MenuSchmAdd15.Text = "Documentation"
        Me.MenuSchmAdd15.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif12)
        Me.MenuSchmAdd16.Text = "AppInfo"
        Me.MenuSchmAdd16.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif7)
        Me.MenuSchmAdd17.Text = "New Any"
        Me.MenuSchmAdd17.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif9)
        Me.MenuSchmAdd18.Text = "New AnyAttribute"
        Me.MenuSchmAdd18.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif9)
        Me.MenuSchmAdd19.Text = "New SimpleContent"
        Me.MenuSchmAdd19.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAdd20.Text = "New ComplexContent"
        Me.MenuSchmAdd20.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif5)
        Me.MenuSchmAdd21.Text = "New Extension"
        Me.MenuSchmAdd21.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif6)
        Me.MenuSchmAdd22.Text = "Group Reference"
        Me.MenuSchmAdd22.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif12)
        Me.MenuSchmAdd23.Text = "AttributeGroup Reference"
        Me.MenuSchmAdd23.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif12)
        Me.MenuSchmAdd24.Text = "Import"
        Me.MenuSchmAdd24.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif7)
        Me.MenuSchmAdd25.Text = "Include"
        Me.MenuSchmAdd25.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif7)
        Me.MenuSchmAdd26.Text = "New Unique"
        Me.MenuSchmAdd26.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif7)
        Me.MenuSchmAdd27.Text = "New Key"
        Me.MenuSchmAdd27.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif7)
        Me.MenuSchmAdd28.Text = "New Key Reference"
        Me.MenuSchmAdd28.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif7)
        Me.MenuSchmAdd29.Text = "New Field"
        Me.MenuSchmAdd29.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif9)
        Me.MenuSchmAdd30.Text = "Selector"
        Me.MenuSchmAdd30.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif9)
        Me.MenuSchmAdd31.Text = "Notation"
        Me.MenuSchmAdd31.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif3)
        Me.MenuSchmAdd32.Text = "Redefine"
        Me.MenuSchmAdd32.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif3)
        Me.MenuSchemaAddSeparator.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuSchemaSeparator.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuSchmCut.Text = "Cut"
        Me.MenuSchmCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut)
        Me.MenuSchmCopy.Text = "Copy"
        Me.MenuSchmCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy)
        Me.MenuSchmPaste.Text = "Paste"
        Me.MenuSchmPaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste)
        Me.MenuSchmDelete.Text = "Delete"
        Me.MenuSchmMoveUp.Text = "Move Up"
        Me.MenuSchmMoveDn.Text = "Move Down"

        'Grid menu items

        Me.MenuGridAdd.Text = "Create Table"
        Me.MenuGridAdd.Image = EmbeddedImages.StringImage(EmbeddedImages.gifNewTbl)
        Me.MenuGridDesign.Text = "Design Table"
        Me.MenuGridDesign.Image = EmbeddedImages.StringImage(EmbeddedImages.gifTblDesign)
        Me.MenuGridDelete.Text = "Delete Table"
        Me.MenuGridSeparatorOne.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuGridPrint.Text = "Print"
        Me.MenuGridPrint.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPrint)
        Me.MenuGridFilter.Text = "Filter records"
        Me.MenuGridFilter.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFilter)
        Me.MenuGridFont.Text = "Font"
        Me.MenuGridFont.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont)
        Me.MenuGridSeparatorTwo.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuGridConvert.Text = "Export to"
        Me.MenuGridConvert.Image = EmbeddedImages.StringImage(EmbeddedImages.gifConvert)
        Me.MenuGridConvert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.MenuGridConvert1, Me.MenuGridConvert2, Me.MenuGridConvert3, Me.MenuGridConvert4, Me.MenuGridConvert5})
        Me.MenuGridSeparatorThree.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
        Me.MenuGridRelations.Text = "Relationships"
        Me.MenuGridRelations.Image = EmbeddedImages.StringImage(EmbeddedImages.gifRship)
        Me.MenuBetterView.Text = "Better Grid View"
        Me.MenuBetterView.Image = EmbeddedImages.StringImage(EmbeddedImages.gifEye)
        Me.DGXML.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
        Me.DGXML.ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuGridAdd, Me.MenuGridDesign, Me.MenuGridDelete, Me.MenuGridSeparatorOne, Me.MenuGridPrint, Me.MenuGridFilter, Me.MenuGridFont, Me.MenuGridSeparatorTwo, Me.MenuGridConvert, Me.MenuGridSeparatorThree, Me.MenuGridRelations, Me.MenuBetterView})
        ' 
        ' menuTool
        '
        Me.menuTool.Items.AddRange(New System.Windows.Forms.ToolStripMenuItem() {Me.toolConvert1, Me.toolConvert2, Me.toolConvert3, Me.toolConvert4, Me.toolConvert5})
        '
        'NewXmlButton
        '
        Me.NewXmlButton.Location = New System.Drawing.Point(0, 0)
        Me.NewXmlButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.NewXmlButton.ForeColor = System.Drawing.SystemColors.Control
        Me.NewXmlButton.Name = "btnNewXML"
        Me.NewXmlButton.Size = New System.Drawing.Size(26, 25)
        Me.NewXmlButton.Image = EmbeddedImages.StringImage(EmbeddedImages.gifNewXML)
        Me.BtnTips.SetToolTip(Me.NewXmlButton, "New XML")
        '
        'NewXsdButton
        '
        Me.NewXsdButton.Location = New System.Drawing.Point(26, 0)
        Me.NewXsdButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.NewXsdButton.Name = "btnNewXSD"
        Me.NewXsdButton.Size = New System.Drawing.Size(26, 25)
        Me.NewXsdButton.Image = EmbeddedImages.StringImage(EmbeddedImages.gifNewXSD)
        Me.BtnTips.SetToolTip(Me.NewXsdButton, "New XSD")
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(52, 0)
        Me.btnOpen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(26, 25)
        Me.btnOpen.Image = EmbeddedImages.StringImage(EmbeddedImages.gifOpen)
        Me.BtnTips.SetToolTip(Me.btnOpen, "Open")
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(78, 0)
        Me.btnSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(26, 25)
        Me.btnSave.Image = EmbeddedImages.StringImage(EmbeddedImages.gifSave)
        Me.BtnTips.SetToolTip(Me.btnSave, "Save")
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(104, 0)
        Me.btnPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(26, 25)
        Me.btnPrint.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPrint)
        Me.BtnTips.SetToolTip(Me.btnPrint, "Print")
        '
        'SeprtrA
        '
        Me.SeprtrA.Location = New System.Drawing.Point(131, 1)
        Me.SeprtrA.Name = "SeprtrA"
        Me.SeprtrA.Size = New System.Drawing.Size(1, 23)
        Me.SeprtrA.BackColor = System.Drawing.Color.Silver
        '
        'btnSchmCut
        '
        Me.btnSchmCut.Location = New System.Drawing.Point(132, 0)
        Me.btnSchmCut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnSchmCut.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSchmCut.Name = "btnSchmCut"
        Me.btnSchmCut.Size = New System.Drawing.Size(26, 25)
        Me.btnSchmCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut0)
        Me.BtnTips.SetToolTip(Me.btnSchmCut, "Cut")
        '
        'btnSchmCopy
        '
        Me.btnSchmCopy.Location = New System.Drawing.Point(158, 0)
        Me.btnSchmCopy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnSchmCopy.Name = "btnSchmCopy"
        Me.btnSchmCopy.Size = New System.Drawing.Size(26, 25)
        Me.btnSchmCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy0)
        Me.BtnTips.SetToolTip(Me.btnSchmCopy, "Copy")
        '
        'btnSchmPaste
        '
        Me.btnSchmPaste.Location = New System.Drawing.Point(184, 0)
        Me.btnSchmPaste.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnSchmPaste.Name = "btnSchmPaste"
        Me.btnSchmPaste.Size = New System.Drawing.Size(26, 25)
        Me.btnSchmPaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste0)
        Me.BtnTips.SetToolTip(Me.btnSchmPaste, "Paste")
        '
        'Seprtr4
        '
        Me.Seprtr4.Location = New System.Drawing.Point(211, 1)
        Me.Seprtr4.Name = "Seprtr4"
        Me.Seprtr4.Size = New System.Drawing.Size(1, 23)
        Me.Seprtr4.BackColor = System.Drawing.Color.Silver
        '
        'btnSchmPrprt
        '
        Me.btnSchmPrprt.Location = New System.Drawing.Point(213, 0)
        Me.btnSchmPrprt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnSchmPrprt.Name = "btnSchmPrprt"
        Me.btnSchmPrprt.Size = New System.Drawing.Size(26, 25)
        Me.btnSchmPrprt.Image = EmbeddedImages.StringImage(EmbeddedImages.PrprtGif0)
        Me.BtnTips.SetToolTip(Me.btnSchmPrprt, "Properties")
        '
        'SeprtrB
        '
        Me.SeprtrB.Location = New System.Drawing.Point(240, 1)
        Me.SeprtrB.Name = "SeprtrB"
        Me.SeprtrB.Size = New System.Drawing.Size(1, 23)
        Me.SeprtrB.BackColor = System.Drawing.Color.Silver
        '
        'btnOpenTo
        '
        Me.btnOpenTo.Location = New System.Drawing.Point(242, 0)
        Me.btnOpenTo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnOpenTo.Name = "btnOpenTo"
        Me.btnOpenTo.Size = New System.Drawing.Size(26, 25)
        Me.btnOpenTo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifOpenTo)
        Me.BtnTips.SetToolTip(Me.btnOpenTo, "Open XSD in separate window")
        '
        'btnAssignTo
        '
        Me.btnAssignTo.Location = New System.Drawing.Point(268, 0)
        Me.btnAssignTo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnAssignTo.Name = "btnAssignTo"
        Me.btnAssignTo.Size = New System.Drawing.Size(26, 25)
        Me.btnAssignTo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifAssignTo)
        Me.BtnTips.SetToolTip(Me.btnAssignTo, "Assign XSD to XML")
        '
        'ErrorListBox
        '
        Me.ErrorListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorListBox.Name = "ErrorListBox"
        Me.ErrorListBox.Size = New System.Drawing.Size(480, 50)
        '
        'OpenProgress
        '
        Me.OpenProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OpenProgress.Name = "OpenProgress"
        Me.OpenProgress.Size = New System.Drawing.Size(480, 16)
        Me.OpenProgress.Visible = False
        '
        'IEXMLBrowser
        '
        Me.IEXMLBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IEXMLBrowser.Visible = True
        '
        'lblSchmLine
        '
        Me.lblSchmLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSchmLine.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSchmLine.Location = New System.Drawing.Point(60, 0)
        Me.lblSchmLine.Name = "lblSchmLine"
        Me.lblSchmLine.Size = New System.Drawing.Size(100, 17)
        Me.lblSchmLine.TabIndex = 6
        Me.lblSchmLine.Text = "Ln "
        Me.lblSchmLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSchemaStat
        '
        Me.pnlSchemaStat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSchemaStat.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnLegend, Me.lblSchmLine})
        Me.pnlSchemaStat.Location = New System.Drawing.Point(0, 294)
        Me.pnlSchemaStat.Name = "pnlSchemaStat"
        Me.pnlSchemaStat.Size = New System.Drawing.Size(304, 25)
        Me.pnlSchemaStat.TabIndex = 5
        '
        'btnLegend
        '
        Me.btnLegend.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnLegend.Location = New System.Drawing.Point(228, 0)
        Me.btnLegend.Image = EmbeddedImages.StringImage(EmbeddedImages.SchGif)
        Me.btnLegend.Name = "btnLegend"
        Me.btnLegend.Size = New System.Drawing.Size(80, 20)
        Me.btnLegend.Text = "Legend"
        Me.BtnTips.SetToolTip(Me.btnLegend, "XSD Schema Legend")
        '
        'TopPanel
        '
        Me.TopPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.spltrCenter, Me.btnHideStructureTree, Me.TabXML, Me.tvSchema, Me.HidetvSchema, Me.NewXmlButton, Me.NewXsdButton, Me.btnOpen, Me.btnSave, Me.btnPrint, Me.SeprtrA, Me.btnSchmCut, Me.btnSchmCopy, Me.btnSchmPaste, _
        Me.Seprtr4, Me.btnSchmPrprt, Me.SeprtrB, Me.btnOpenTo, Me.btnAssignTo, Me.pnlSchemaStat})
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Name = "TopPanel"
        '
        'BottomPanel
        '
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.OpenProgress, Me.ErrorListBox})
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Height = 0
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(739, 0)
        Me.PrintPreviewDialog1.MaximumSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Opacity = 1.0R
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'XMLView
        '
        Me.ClientSize = New System.Drawing.Size(528, 340)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TopPanel, Me.BottomPanel})
        Me.Name = "XMLView"
        Me.TabXML.ResumeLayout(False)
        Me.Tab1.ResumeLayout(False)
        Me.Tab2.ResumeLayout(False)
        Me.Tab3.ResumeLayout(False)
        Me.Tab4.ResumeLayout(False)
        Me.pnlTabXML.ResumeLayout(False)
        Me.pnlSchemaStat.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        Me.pnlToolBar.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.DGXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGXM_, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
