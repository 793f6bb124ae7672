' Declares, inside a Windows Forms user control, the menu items for an edit menu and a schema menu
' as event-bound fields. Because each field is WithEvents, any method with a Handles clause naming
' it is attached to the events of whatever instance is assigned to that field, and detached from
' the previous one. The fields stay Nothing until an instance is assigned, so no handler can run
' before then.
Namespace FenlaRen
Partial Public Class XMLView
    Inherits UserControl

#Region "   Designer Code   "

    ''' <summary>
    ''' Edit commands run from paste through find, replace, font, select all and validate. Friend
    ''' lets any code in the same assembly reach these items, not only this class.
    ''' </summary>
    Friend WithEvents MenuEditPaste As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only draw a divider line between neighbouring items. They are declared WithEvents
    ''' like the rest, though a divider carries no command of its own.
    ''' </summary>
    Friend WithEvents MenuEditSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEditFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEditFindNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEditReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEditSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEditFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEditSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEditSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEditSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEditValidate As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Schema items start here. These fields are all flat declarations, so any nesting of one item
    ''' under another comes from adding it to a DropDownItems collection, not from the order here.
    ''' </summary>
    Friend WithEvents MenuSchmPrpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSchmAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd6 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The facet fields are numbered 1 to 12 and share one type with every other item, so each can
    ''' still get its own Click handler through Handles.
    ''' </summary>
    Friend WithEvents MenuSchmAddFacets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAddFacet12 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The add entries continue after the facets. The numbers in these names are only identifiers,
    ''' so code must name a field directly rather than compute it from an index.
    ''' </summary>
    Friend WithEvents MenuSchmAdd8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSchmAdd27 As System.Windows.Forms.ToolStripMenuItem

#End Region

End Class
End Namespace
