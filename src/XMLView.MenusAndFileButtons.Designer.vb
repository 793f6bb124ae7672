Namespace FenlaRen
Partial Class XMLView
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents MenuSchmAdd28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchemaAddSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSchemaSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSchmCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmMoveDn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuGridPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuGridConvert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridConvert1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridConvert2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridConvert3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridConvert4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridConvert5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuGridSeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuGridRelations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuBetterView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolConvert1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolConvert2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolConvert3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolConvert4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolConvert5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewXmlButton As System.Windows.Forms.PictureBox
    Friend WithEvents NewXsdButton As System.Windows.Forms.PictureBox
    Friend WithEvents btnOpen As System.Windows.Forms.PictureBox
    Friend WithEvents btnSave As System.Windows.Forms.PictureBox
    Friend WithEvents btnPrint As System.Windows.Forms.PictureBox
    Friend WithEvents btnSchmCut As System.Windows.Forms.PictureBox
    Friend WithEvents btnSchmCopy As System.Windows.Forms.PictureBox
    Friend WithEvents btnSchmPaste As System.Windows.Forms.PictureBox
    Friend WithEvents btnSchmPrprt As System.Windows.Forms.PictureBox
    Friend WithEvents btnOpenTo As System.Windows.Forms.PictureBox
    Friend WithEvents btnAssignTo As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorListBox As System.Windows.Forms.ListBox
    Friend WithEvents OpenProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents SchmImgList As System.Windows.Forms.ImageList
    Friend WithEvents IEXMLBrowser As System.Windows.Forms.WebBrowser

End Class
End Namespace
