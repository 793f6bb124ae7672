Namespace FenlaRen
''' <summary>
''' Holds a grid's colours, fonts, header captions and a two-dimensional array of cells indexed by
''' row and column.
''' </summary>
Public Class Grid
    Private m_Font As Font 'Grid font
    Private m_HeaderFont As Font 'Header font
    Public HeaderBackColor, HeaderForeColor, LineColor, ForeColor, BackColor, CaptionBackColor As Color
    Public CaptionForeColor, AlternatingBackColor As Color
    Public CaptionFont As Font, CaptionText As String
    Private m_Rows, m_Columns As Integer

    Public Property Font() As Font
        Get
            Return m_Font
        End Get
        Set(ByVal Value As Font)
            m_Font = Value
        End Set
    End Property
    Public Property HeaderFont() As Font
        Get
            Return m_HeaderFont
        End Get
        Set(ByVal Value As Font)
            m_HeaderFont = Value
        End Set
    End Property
    Public ReadOnly Property Rows() As Integer
        Get
            Return m_Rows
        End Get
    End Property
    Public ReadOnly Property Columns() As Integer
        Get
            Return m_Columns
        End Get
    End Property

    Public Cells(,) As Cell
    Public Headers() As Header
    Public BlackWhite As Boolean

    Default Public Property Item(ByVal RowNumber As Integer, ByVal ColumnNumber As Integer) As Cell
        'Cells() Property
        Get
            ' Out-of-range indices return Nothing instead of throwing, and the setter ignores
            ' them, so callers must check for Nothing.
            If (RowNumber >= 0 AndAlso ColumnNumber >= 0 AndAlso RowNumber <= Cells.GetUpperBound(0) AndAlso ColumnNumber <= Cells.GetUpperBound(1)) Then
                Return Cells(RowNumber, ColumnNumber)
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Cell)
            If (RowNumber >= 0 AndAlso ColumnNumber >= 0 AndAlso RowNumber <= Cells.GetUpperBound(0) AndAlso ColumnNumber <= Cells.GetUpperBound(1)) Then
                Cells(RowNumber, ColumnNumber) = Value
            End If
        End Set
    End Property
    Default Public ReadOnly Property Item(ByVal Column As Integer) As Header
        'Headers() Property
        Get
            Return Headers(Column)
        End Get
    End Property
    Default Public WriteOnly Property Item(ByVal cell As Cell) As Cell
        'Cells() Property
        Set(ByVal Value As Cell)
            Cells(cell.RowNumber, cell.ColumnNumber) = Value
        End Set
    End Property

    ''' <summary>
    ''' Lays out the table as the grid shows it: row 0 of Cells holds the header places, rows 1 to
    ''' Rows the records, each column as wide as the grid shows it.
    ''' </summary>
    Public Sub New(ByVal grd As DataGrid, ByVal tab As DataTable, ByVal blackWhite As Boolean)
        Me.BlackWhite = blackWhite
        Font = grd.Font
        HeaderFont = grd.HeaderFont
        GetGridStyle(grd, tab)
        Dim style As DataGridTableStyle = grd.TableStyles(tab.TableName)
        Dim rows() As DataRow = tab.Select()
        m_Rows = rows.Length
        m_Columns = style.GridColumnStyles.Count
        ReDim Cells(m_Rows, m_Columns)
        ReDim Headers(m_Columns)
        Dim x As Single = 0
        For c As Integer = 0 To m_Columns - 1
            Dim col As DataGridTextBoxColumn = style.GridColumnStyles(c)
            For r As Integer = 0 To m_Rows
                Cells(r, c) = New Cell(r, c, Font, col.Alignment, New RectangleF(x, r * col.TextBox.Height, col.TextBox.Width, col.TextBox.Height), If(r = 0, "", rows(r - 1)(col.MappingName).ToString))
            Next
            x += col.TextBox.Width
        Next
        GetGridHeaders(grd, tab)
        GetDefaults(grd)
    End Sub

    Private Sub GetGridStyle(ByVal grd As DataGrid, ByVal tab As DataTable)
        'Formats grid
        Dim tbl As New DataGridTableStyle
        Dim g As Graphics = grd.CreateGraphics
        Dim gl As New GlobFunctions
        Try
            ' Clearing first leaves exactly one style after the Add below, which GetDefaults reads
            ' as TableStyles(0).
            grd.TableStyles.Clear()

            'Get grid style
            With tbl
                ' The mapping name must equal the table name, because the grid applies the style
                ' by that name and GetGridHeaders looks it up the same way.
                .MappingName = tab.TableName
                .BackColor = gl.StringToColor(AppDefaults.GridBackColor, False)
                .ForeColor = gl.StringToColor(AppDefaults.GridForeColor, False)
                .GridLineColor = Color.MediumSlateBlue
                .HeaderBackColor = gl.StringToColor(AppDefaults.GridHeaderBackColor, False)
                .HeaderForeColor = gl.StringToColor(AppDefaults.GridHeaderForeColor, False)
                ' When the alternating row colour is off, alternating rows take the back colour, and GetDefaults
                ' relies on that equality.
                If (AppDefaults.UseAlternatingRowColor = True) Then
                    .AlternatingBackColor = gl.StringToColor(AppDefaults.GridAlternatingBackColor, False)
                Else : .AlternatingBackColor = .BackColor
                End If
                .RowHeaderWidth = 10
            End With

            For i As Integer = 0 To (tab.Columns.Count - 1)
                Dim column As DataColumn = tab.Columns(i)

                ' Hidden columns get no style nor place in the grid: the shown column's place is
                ' the number of styles added so far.
                If (column.ColumnMapping <> MappingType.Hidden) Then
                    'Get new column
                    Dim columnStyle As New DataGridTextBoxColumn
                    With columnStyle
                        .HeaderText = column.ColumnName
                        .MappingName = column.ColumnName
                        .TextBox.Width = grd.GetCellBounds(0, tbl.GridColumnStyles.Count).Width
                        ' Height is the header text height plus 10 pixels; for example, a measured
                        ' 13.6 rounds to 14 and gives 24.
                        .TextBox.Height = CInt(g.MeasureString(.HeaderText, grd.HeaderFont).Height) + 10
                    End With

                    'Add column to style
                    tbl.GridColumnStyles.Add(columnStyle)
                End If
            Next

            grd.TableStyles.Add(tbl)
        Catch ex As Exception
            ' The failure is shown, and the columns styled so far still make the grid's style, so
            ' the layout and GetDefaults have the one style they read.
            MessageBox.Show(ex.Message, "Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not grd.TableStyles.Contains(tbl) Then grd.TableStyles.Add(tbl)
        Finally
            ' The Graphics is released even when styling fails.
            g.Dispose()
        End Try
    End Sub

    Private Sub GetGridHeaders(ByVal grd As DataGrid, ByVal tab As DataTable)
        'Determines the alignment of the text in each cell

        Try
            CaptionFont = grd.CaptionFont
            CaptionText = grd.CaptionText

            If (grd.TableStyles.Count > 0) Then
                If (grd.TableStyles(tab.TableName).GridColumnStyles.Count > 0) Then
                    ' This loop runs to Headers.Length - 2, so the last element of Headers is not
                    ' filled here.
                    For i As Integer = 0 To (Headers.Length - 2)
                        'This loops gets the grids alignment and puts it into each cell
                        Dim t As DataGridColumnStyle = grd.TableStyles(tab.TableName).GridColumnStyles(i)
                        ' With more than one row, the header takes row 0's full rectangle
                        ' including its position; with one row it is placed at 0,0 and keeps only
                        ' row 0's size.
                        If (Cells.GetLength(0) - 1 > 0) Then
                            Headers(i) = New Header(i, grd.HeaderFont, t.Alignment, New RectangleF(Cells(0, i).Location.X, Cells(0, i).Location.Y, Cells(0, i).Location.Width, Cells(0, i).Location.Height), t.HeaderText)
                        Else : Headers(i) = New Header(i, grd.HeaderFont, t.Alignment, New Rectangle(0, 0, CInt(Cells(0, i).Location.Width), CInt(Cells(0, i).Location.Height)), t.HeaderText)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the public colour fields either with a fixed black-and-white set or with the grid's
    ''' current colours.
    ''' </summary>
    Private Sub GetDefaults(ByVal grd As DataGrid)
        'Formats black and white style
        If (BlackWhite = True) Then
            HeaderBackColor = Color.FloralWhite
            HeaderForeColor = Color.Black
            LineColor = Color.Gray
            ForeColor = Color.Black
            BackColor = Color.White
            CaptionBackColor = Color.GhostWhite
            CaptionForeColor = Color.Black
            ' GetGridStyle makes AlternatingBackColor equal BackColor when the alternating row colour is off, so
            ' this equality picks plain white rows instead of grey banding.
            If grd.TableStyles(0).AlternatingBackColor.Equals(grd.TableStyles(0).BackColor) Then
                AlternatingBackColor = Color.White
            Else : AlternatingBackColor = Color.LightGray
            End If
        Else 'If return to default, restore settings
            ' Restoring reads the first table style, so GetGridStyle must have added one
            ' beforehand.
            HeaderBackColor = grd.TableStyles(0).HeaderBackColor
            HeaderForeColor = grd.TableStyles(0).HeaderForeColor
            LineColor = grd.TableStyles(0).GridLineColor
            ForeColor = grd.TableStyles(0).ForeColor
            BackColor = grd.TableStyles(0).BackColor
            CaptionBackColor = grd.CaptionBackColor
            CaptionForeColor = grd.CaptionForeColor
            AlternatingBackColor = grd.TableStyles(0).AlternatingBackColor
        End If
    End Sub
End Class
Public Class Header
    Inherits Cell
    Private m_HeaderColumnNumber As Integer
    Public Sub New(ByVal column As Integer, ByVal headerFont As Font, ByVal align As HorizontalAlignment, ByVal bounds As RectangleF, ByVal caption As String)
        MyBase.New(0, column, headerFont, align, bounds, caption)
        m_HeaderColumnNumber = column
    End Sub
    ''' <summary>
    ''' A header reports its own column number field instead of the base cell's.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnNumber() As Integer 'Assigns a column header number
        Get
            Return m_HeaderColumnNumber
        End Get
    End Property
End Class
Public Class Cell
    Private m_Location As RectangleF, m_Height, m_Width, m_X, m_Y As Single, m_Font As Font, m_Alignment As HorizontalAlignment
    Private m_ColumnNumber, m_RowNumber As Integer

    Public Sub New(ByVal row As Integer, ByVal column As Integer, ByVal cellFont As Font, ByVal align As HorizontalAlignment, ByVal bounds As RectangleF, ByVal cellText As String)
        m_RowNumber = row
        m_ColumnNumber = column
        Font = cellFont
        Alignment = align
        RectLocation = bounds
        Text = cellText
    End Sub

    Public Property Text As String
    Public Property Font() As Font
        'Cell font
        Get
            Return m_Font
        End Get
        Set(ByVal Value As Font)
            m_Font = Value
        End Set
    End Property
    Public ReadOnly Property Location() As RectangleF
        'Cell location is read only (cannot be modified)
        Get
            Return m_Location
        End Get
    End Property
    Protected WriteOnly Property RectLocation() As RectangleF
        'Rectangle is write only (cannot be checked) but gets the starting point
        'of each cell and assigns it into the the correct Cells.
        Set(ByVal Value As RectangleF)
            ' Location and the separate X, Y, Width and Height fields are set together so they
            ' stay consistent.
            m_Location = Value
            m_Width = Value.Width
            m_Height = Value.Height
            m_X = Value.X
            m_Y = Value.Y
        End Set
    End Property
    Public ReadOnly Property Height() As Single
        Get
            Return m_Height
        End Get
    End Property
    Public ReadOnly Property Width() As Single
        Get
            Return m_Width
        End Get
    End Property
    Public ReadOnly Property X() As Single
        Get
            Return m_X
        End Get
    End Property
    Public ReadOnly Property Y() As Single
        Get
            Return m_Y
        End Get
    End Property
    Public Overridable ReadOnly Property ColumnNumber() As Integer
        'Assigns a column number
        Get
            Return m_ColumnNumber
        End Get
    End Property
    Public ReadOnly Property RowNumber() As Integer
        'Assigns a row number
        Get
            Return m_RowNumber
        End Get
    End Property
    Public Property Alignment() As HorizontalAlignment
        Get
            Return m_Alignment
        End Get
        Set(ByVal value As HorizontalAlignment)
            m_Alignment = value
        End Set
    End Property
End Class
End Namespace
