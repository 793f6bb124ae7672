Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnDecrIntd As System.Windows.Forms.PictureBox
    Friend WithEvents btnIncrIntd As System.Windows.Forms.PictureBox
    Friend WithEvents btnCut As System.Windows.Forms.PictureBox
    Friend WithEvents btnCopy As System.Windows.Forms.PictureBox
    Friend WithEvents btnPaste As System.Windows.Forms.PictureBox
    Friend WithEvents btnUndo As System.Windows.Forms.PictureBox
    Friend WithEvents btnFind As System.Windows.Forms.PictureBox
    Friend WithEvents btnReplace As System.Windows.Forms.PictureBox
    Friend WithEvents btnFont As System.Windows.Forms.PictureBox
    Friend WithEvents btnAssignFrom As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTabXML As System.Windows.Forms.Panel
    Friend WithEvents pnlSchemaStat As System.Windows.Forms.Panel
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents pcbToolBar As System.Windows.Forms.PictureBox
    Friend WithEvents pcbClose As System.Windows.Forms.PictureBox
    Friend WithEvents pnlToolBar As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents spltrCenter As System.Windows.Forms.PictureBox
    Friend WithEvents btnHideStructureTree As System.Windows.Forms.PictureBox
    Friend WithEvents lstbxHints As System.Windows.Forms.ListBox
    Friend WithEvents SeprtrA As System.Windows.Forms.Panel
    Friend WithEvents SeprtrB As System.Windows.Forms.Panel
    Friend WithEvents SeprtrC As System.Windows.Forms.Panel
    Friend WithEvents Seprtr1 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr2 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr3 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr4 As System.Windows.Forms.Panel
    Friend WithEvents btnTreeCut As System.Windows.Forms.PictureBox
    Friend WithEvents btnTreeCopy As System.Windows.Forms.PictureBox
    Friend WithEvents btnTreePaste As System.Windows.Forms.PictureBox
    Friend WithEvents btnTreeEdit As System.Windows.Forms.PictureBox
    Friend WithEvents btnTreeFind As System.Windows.Forms.PictureBox
    Friend WithEvents btnTreeReplace As System.Windows.Forms.PictureBox
    Friend WithEvents btnTreeFont As System.Windows.Forms.PictureBox
    Friend WithEvents Seprtr5 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr6 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr7 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr8 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr9 As System.Windows.Forms.Panel
    Friend WithEvents Seprtr0 As System.Windows.Forms.Panel
    Friend WithEvents SeprtrD As System.Windows.Forms.Panel
    Friend WithEvents MenuEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEdit_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEditCopy As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
