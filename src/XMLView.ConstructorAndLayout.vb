Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Creates what the designer code expects to exist, runs it, and joins the context menus to
    ''' their controls. The schema pane keeps the width saved by SaveWidthSetting.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _imageResources = New ImagingVariables
        menuEdit = New System.Windows.Forms.ContextMenuStrip
        menuSchm = New System.Windows.Forms.ContextMenuStrip
        menuTool = New System.Windows.Forms.ContextMenuStrip
        InitializeComponent()
        XMLTrVw = New DBTreeView
        _propertiesForm = New frmProperties
        clipboard = String.Empty
        rchTextBox.ContextMenuStrip = menuEdit
        tvSchema.ContextMenuStrip = menuSchm
        pnlLWidth = CInt(GetSetting("XMLView", "Positions", "pnlLWidth", "300"))
    End Sub

    ''' <summary>
    ''' The designer code's name for the view's image set.
    ''' </summary>
    Private ReadOnly Property EmbeddedImages() As ImagingVariables
        Get
            Return _imageResources
        End Get
    End Property

    ''' <summary>
    ''' Lays the panes out from pnlLWidth: the toolbar row and the schema tree on the left, the
    ''' splitter, and the tabs taking the rest; while the tree is hidden, or folded away after a
    ''' plain-text file, the tabs take all below the toolbar row.
    ''' </summary>
    Private Sub LayoutPanes(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If TopPanel Is Nothing Then Exit Sub
        ' A plain-text file leaves the tree pane 1 pixel wide; an XML or XSD file gets the saved
        ' width back.
        If pnlLWidth = 1 And editMode <> 2 Then pnlLWidth = CInt(GetSetting("XMLView", "Positions", "pnlLWidth", "300"))
        TopPanel.Height = ClientSize.Height - BottomPanel.Height
        Dim w As Integer = TopPanel.ClientSize.Width
        Dim h As Integer = TopPanel.ClientSize.Height
        Dim treeTop As Integer = NewXmlButton.Height + 1
        pnlSchemaStat.SetBounds(0, h - pnlSchemaStat.Height, pnlLWidth, pnlSchemaStat.Height)
        tvSchema.SetBounds(0, treeTop, pnlLWidth, h - treeTop - pnlSchemaStat.Height)
        HidetvSchema.Bounds = tvSchema.Bounds
        spltrCenter.SetBounds(pnlLWidth, 0, spltrCenter.Width, h)
        btnHideStructureTree.Location = New Point(pnlLWidth - btnHideStructureTree.Width \ 2, 0)
        If structureTreeHidden Or pnlLWidth = 1 Then
            TabXML.Dock = DockStyle.None
            TabXML.SetBounds(0, treeTop, w, Math.Max(h - treeTop, 0))
        Else
            TabXML.Dock = DockStyle.Right
            TabXML.Width = Math.Max(w - pnlLWidth - spltrCenter.Width, 0)
        End If
        ' Only the selected page shows: PopulateTabs makes the View page visible whichever tab it
        ' selected.
        For Each page As Control In TabXML.TabPages
            page.Visible = page Is TabXML.SelectedTab
        Next
        btnHideStructureTree.BringToFront()
    End Sub

End Class
End Namespace
