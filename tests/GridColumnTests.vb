''' <summary>
''' The date picker, label and text-edit column styles on the Grid tab's grid, each shown alone
''' for the order table of a typed document.
''' </summary>
Public Class GridColumnTests

    Private Const Typed As String = "<orders><xs:schema id=""orders"" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata""><xs:element name=""orders"" msdata:IsDataSet=""true""><xs:complexType><xs:choice maxOccurs=""unbounded""><xs:element name=""order""><xs:complexType><xs:sequence><xs:element name=""customer"" type=""xs:string"" minOccurs=""0""/><xs:element name=""date"" type=""xs:string"" minOccurs=""0""/><xs:element name=""qty"" type=""xs:int"" minOccurs=""0""/></xs:sequence></xs:complexType></xs:element></xs:choice></xs:complexType></xs:element></xs:schema><order><customer>Ann</customer><date>2024-01-05</date><qty>5</qty></order><order><customer></customer></order></orders>"

    ''' <summary>
    ''' Opens the typed document in the Grid tab and shows its order table through col alone. The
    ''' style is added once the table is shown: Mono's grid fails to open a table whose style is
    ''' already there.
    ''' </summary>
    Private Shared Function Show(ByVal form As MainForm, ByVal col As DataGridColumnStyle) As DataGrid
        Dim v As XMLView = GridTabTests.Open(form, "columns.xml", Typed)
        v.DGXML.NavigateTo(0, "order")
        TestUi.Pump()
        Dim style As New DataGridTableStyle With {.MappingName = "order"}
        style.GridColumnStyles.Add(col)
        v.DGXML.TableStyles.Add(style)
        TestUi.Pump()
        Return v.DGXML
    End Function

    ''' <summary>
    ''' Double-clicks the lower border of the row's header, where the grid fits the row to its cells.
    ''' </summary>
    Private Shared Function FitRow(ByVal grid As DataGrid, ByVal row As Integer) As Integer
        Dim y As Integer = grid.GetCellBounds(row, 0).Bottom - 3
        While grid.HitTest(3, y).Type <> DataGrid.HitTestType.RowResize : y += 1 : End While
        TestUi.Raise(grid, "MouseDown", New MouseEventArgs(MouseButtons.Left, 2, 3, y, 0))
        Return grid.GetCellBounds(row, 0).Height
    End Function

    <Fact>
    Public Sub DatePickerColumnPaintsARowWithNoDate()
        Using form As New MainForm
            Dim col As New DataGridDateTimePicker With {.picker = New RSDateTimePicker, .MappingName = "date"}
            Dim grid As DataGrid = Show(form, col)
            ' Mono's grid paints a cell only through the overload with brushes, which the column
            ' does not override; the one painted here is the one .NET's grid reaches.
            Using bmp As New Bitmap(100, 20), g As Graphics = Graphics.FromImage(bmp)
                TestUi.Invoke(col, "Paint", g, New Rectangle(0, 0, 100, 20), grid.BindingContext(grid.DataSource, grid.DataMember), 1, False)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TextEditColumnKeepsTheValueARefusedEditLeaves()
        Using form As New MainForm
            Dim col As New DataGridTextEditColumn With {.txtBox = New TextEdit, .MappingName = "qty"}
            Dim grid As DataGrid = Show(form, col)
            grid.CurrentCell = New DataGridCell(0, 0)
            col.txtBox.Text = "many"
            grid.EndEdit(col, 0, False)
            Assert.Equal("5", col.txtBox.Text)
            grid.EndEdit(col, 0, False)
            Assert.Equal(5, form.View.ds.Tables("order").Rows(0)("qty"))

            grid.ReadOnly = True
            grid.CurrentCell = New DataGridCell(1, 0)
            Assert.False(col.txtBox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LabelAndTextEditColumnsFitARowToItsLines()
        Dim label As New RSLabel, box As New TextEdit
        For Each col As DataGridColumnStyle In {New DataGridLabelColumn With {.Label = label, .MappingName = "customer"}, New DataGridTextEditColumn With {.txtBox = box, .MappingName = "customer"}}
            Using form As New MainForm
                Dim grid As DataGrid = Show(form, col)
                Dim line As Integer = If(TypeOf col Is DataGridLabelColumn, CType(label, Control), box).Font.Height
                form.View.ds.Tables("order").Rows(0)("customer") = "Ann" & Environment.NewLine & "Lee"
                Assert.Equal(2 * line, FitRow(grid, 0))
                Assert.Equal(line, FitRow(grid, 1))
            End Using
        Next
    End Sub

End Class
