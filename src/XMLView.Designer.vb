Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    Public cSize As Size
    Public XMLfileName As String
    Private schema As System.Xml.Schema.XmlSchema
    Private currentFilePath As String
    Public ds As DataSet
    Private editMode As Integer
    Private selectedColumn As Integer
    Private rowCount As Integer
    Private columnCount As Integer
    Private searchText As String
    Private isSchemaLoaded As Boolean
    Private isDirty As Boolean
    Private isValidated As Boolean
    Private isExpanded As Boolean
    Private treeIndent As Integer
    Private gridWidth As Integer
    Public pnlLWidth As Integer
    Private lastNodePath As String
    Private lastTagName As String
    Private pathSegments() As String
    Private clipboard As String
    Private _bindingIndex As Integer
    Private lineCount As Integer
    Private _caretColumn As Integer
    Private _schemaTreeFocused As Boolean
    Private _scriptFocused As Boolean
    Private _imageResources As ImagingVariables
    Private _propertiesForm As frmProperties
    Public NameSpaceName As String
    Public bFiltered As Boolean
    Private components As System.ComponentModel.Container
    Private isUtf16 As Boolean
    Private globalFunctions As GlobFunctions
    Private pictureBox1 As System.Windows.Forms.PictureBox
    Private pictureBox2 As System.Windows.Forms.PictureBox
    Private pictureBox3 As System.Windows.Forms.PictureBox
    Private pictureBox4 As System.Windows.Forms.PictureBox
    Private pictureBox5 As System.Windows.Forms.PictureBox
    Private pictureBox6 As System.Windows.Forms.PictureBox
    Private pictureBox7 As System.Windows.Forms.PictureBox
    Private pictureBox8 As System.Windows.Forms.PictureBox
    Private pictureBox9 As System.Windows.Forms.PictureBox
    Private pictureBox10 As System.Windows.Forms.PictureBox
    Private innerPanel1 As System.Windows.Forms.Panel
    Private panel2 As System.Windows.Forms.Panel
    Private panel3 As System.Windows.Forms.Panel
    Private pictureBox11 As System.Windows.Forms.PictureBox
    Private pictureBox12 As System.Windows.Forms.PictureBox
    Private panel4 As System.Windows.Forms.Panel
    Private panel5 As System.Windows.Forms.Panel
    Private pictureBox13 As System.Windows.Forms.PictureBox
    Private pictureBox14 As System.Windows.Forms.PictureBox
    Private itemsListBox As System.Windows.Forms.ListBox
    Private panel6 As System.Windows.Forms.Panel
    Private panel7 As System.Windows.Forms.Panel
    Private panel8 As System.Windows.Forms.Panel
    Private panel9 As System.Windows.Forms.Panel
    Private panel10 As System.Windows.Forms.Panel
    Private panel11 As System.Windows.Forms.Panel
    Private panel12 As System.Windows.Forms.Panel
    Private pictureBox15 As System.Windows.Forms.PictureBox
    Private pictureBox16 As System.Windows.Forms.PictureBox
    Private pictureBox17 As System.Windows.Forms.PictureBox
    Private pictureBox18 As System.Windows.Forms.PictureBox
    Private pictureBox19 As System.Windows.Forms.PictureBox
    Private pictureBox20 As System.Windows.Forms.PictureBox
    Private pictureBox21 As System.Windows.Forms.PictureBox
    Private panel13 As System.Windows.Forms.Panel
    Private panel14 As System.Windows.Forms.Panel
    Private panel15 As System.Windows.Forms.Panel
    Private panel16 As System.Windows.Forms.Panel
    Private panel17 As System.Windows.Forms.Panel
    Private panel18 As System.Windows.Forms.Panel
    Private panel19 As System.Windows.Forms.Panel
    Private menuItem1 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private menuItem2 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem3 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem4 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private menuItem5 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem6 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem7 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private menuItem8 As System.Windows.Forms.ToolStripMenuItem
    Private _menuSeparator4 As System.Windows.Forms.ToolStripSeparator
    Private menuItem9 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator5 As System.Windows.Forms.ToolStripSeparator
    Private menuItem10 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem11 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator6 As System.Windows.Forms.ToolStripSeparator
    Private _menuItem12 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem13 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem14 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem15 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem16 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem17 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem18 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem19 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem20 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem21 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem22 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem23 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem24 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem25 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem26 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem27 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem28 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem29 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem30 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem31 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem32 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem33 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem34 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem35 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem36 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem37 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem38 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem39 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem40 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem41 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem42 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem43 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem44 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem45 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem46 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem47 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem48 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem49 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem50 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem51 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem52 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem53 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem54 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem55 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem56 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator7 As System.Windows.Forms.ToolStripSeparator
    Private menuSeparator8 As System.Windows.Forms.ToolStripSeparator
    Private menuItem57 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem58 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem59 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem60 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem61 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem62 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem63 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem64 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem65 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator9 As System.Windows.Forms.ToolStripSeparator
    Private menuItem66 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem67 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem68 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator10 As System.Windows.Forms.ToolStripSeparator
    Private menuItem69 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem70 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem71 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem72 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem73 As System.Windows.Forms.ToolStripMenuItem
    Private _menuItem74 As System.Windows.Forms.ToolStripMenuItem
    Private menuSeparator11 As System.Windows.Forms.ToolStripSeparator
    Private menuItem75 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem76 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem77 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem78 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem79 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem80 As System.Windows.Forms.ToolStripMenuItem
    Private menuItem81 As System.Windows.Forms.ToolStripMenuItem
    Private pictureBox22 As System.Windows.Forms.PictureBox
    Private pictureBox23 As System.Windows.Forms.PictureBox
    Private pictureBox24 As System.Windows.Forms.PictureBox
    Private pictureBox25 As System.Windows.Forms.PictureBox
    Private pictureBox26 As System.Windows.Forms.PictureBox
    Private pictureBox27 As System.Windows.Forms.PictureBox
    Private pictureBox28 As System.Windows.Forms.PictureBox
    Private pictureBox29 As System.Windows.Forms.PictureBox
    Private pictureBox30 As System.Windows.Forms.PictureBox
    Private pictureBox31 As System.Windows.Forms.PictureBox
    Private pictureBox32 As System.Windows.Forms.PictureBox
    Private logListBox As System.Windows.Forms.ListBox
    Private _progressBar As System.Windows.Forms.ProgressBar
    Private _imageList As System.Windows.Forms.ImageList
    Private _webBrowser As System.Windows.Forms.WebBrowser
    Private _newTableIcon As System.Windows.Forms.PictureBox
    Private _pictureBox34 As System.Windows.Forms.PictureBox
    Private _pictureBox35 As System.Windows.Forms.PictureBox
    Private filterIcon As System.Windows.Forms.PictureBox
    Private _fontGridIcon As System.Windows.Forms.PictureBox
    Private _convertIcon As System.Windows.Forms.PictureBox
    Private _dropdownIcon As System.Windows.Forms.PictureBox
    Private _pictureBox40 As System.Windows.Forms.PictureBox
    Private _betterViewIcon As System.Windows.Forms.PictureBox
    Private _printDocument As System.Drawing.Printing.PrintDocument
    Private printPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Private printDialog As System.Windows.Forms.PrintDialog
    Private pageSetupDialog As System.Windows.Forms.PageSetupDialog
    Private fontDialog As System.Windows.Forms.FontDialog
    Private dataGridPrint As DataGridPrint
    Private Shared openedViews As New ArrayList
    Public WithEvents XMLTrVw As DBTreeView
    Private WithEvents menuEdit As System.Windows.Forms.ContextMenuStrip
    Private WithEvents menuSchm As System.Windows.Forms.ContextMenuStrip
    Private WithEvents menuTool As System.Windows.Forms.ContextMenuStrip

    Private Sub SaveWidthSetting(ByVal sender As Object, ByVal e As EventArgs)
        SaveSetting("XMLView", "Positions", "pnlLWidth", CStr(pnlLWidth))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tvSchema As System.Windows.Forms.TreeView
    Friend WithEvents openDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HidetvSchema As System.Windows.Forms.Label
    Friend WithEvents TabXML As System.Windows.Forms.TabControl
    Friend WithEvents Tab1 As System.Windows.Forms.TabPage
    Friend WithEvents Tab2 As System.Windows.Forms.TabPage
    Friend WithEvents Tab3 As System.Windows.Forms.TabPage
    Friend WithEvents Tab4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DGXML As System.Windows.Forms.DataGrid
    Friend WithEvents DGXM_ As System.Windows.Forms.DataGrid
    Friend WithEvents rchTextBox As RSRichTextBox
    Friend WithEvents lblLineNumber As System.Windows.Forms.Label
    Friend WithEvents lblColNumber As System.Windows.Forms.Label
    Friend WithEvents lblAscii As System.Windows.Forms.Label
    Friend WithEvents lblRowsCount As System.Windows.Forms.Label
    Friend WithEvents lblSchmLine As System.Windows.Forms.Label
    Friend WithEvents BtnTips As System.Windows.Forms.ToolTip
    Friend WithEvents btnValidate As Button
    Friend WithEvents btnLegend As Button
    Friend WithEvents btnListMbrs As System.Windows.Forms.PictureBox
    Friend WithEvents btnComplTag As System.Windows.Forms.PictureBox

End Class
End Namespace
