Namespace FenlaRen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DBTreeView
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents DBtrVw As System.Windows.Forms.TreeView
    Public WithEvents lblRows As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DBtrVw = New System.Windows.Forms.TreeView
        Me.lblRows = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'DBtrVw
        '
        Me.DBtrVw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DBtrVw.HideSelection = False
        Me.DBtrVw.LabelEdit = True
        Me.DBtrVw.Name = "DBtrVw"
        Me.DBtrVw.TabIndex = 0
        '
        'lblRows
        '
        Me.lblRows.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRows.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRows.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(304, 20)
        Me.lblRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DBTreeView
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DBtrVw, Me.lblRows})
        Me.Name = "DBTreeView"
        Me.Size = New System.Drawing.Size(304, 289)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
