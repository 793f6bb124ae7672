Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnNewTbl As System.Windows.Forms.PictureBox
    Friend WithEvents btnTblDesign As System.Windows.Forms.PictureBox
    Friend WithEvents btnPrintGrid As System.Windows.Forms.PictureBox
    Friend WithEvents btnFilter As System.Windows.Forms.PictureBox
    Friend WithEvents btnFontGrid As System.Windows.Forms.PictureBox
    Friend WithEvents btnConvert As System.Windows.Forms.PictureBox
    Friend WithEvents btnDropdn As System.Windows.Forms.PictureBox
    Friend WithEvents btnRship As System.Windows.Forms.PictureBox
    Friend WithEvents btnBetterView As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents dialogFont1 As System.Windows.Forms.FontDialog

End Class
End Namespace
