Namespace FenlaRen
Public Class DataGridComboBoxColumn

    ''' <summary>
    ''' The kind of value a new row gets for a column type named without "System.": below 2 text,
    ''' 2 a date, 3 a number, 4 no value, 5 a Boolean.
    ''' </summary>
    Public Shared Function ColumnDataType(ByVal typeName As String) As Integer
        Select Case typeName
            Case "String", "Char"
                Return 1
            Case "DateTime"
                Return 2
            Case "Byte", "SByte", "Int16", "Int32", "Int64", "UInt16", "UInt32", "UInt64", "Single", "Double", "Decimal"
                Return 3
            Case "Boolean"
                Return 5
            Case Else
                Return 4
        End Select
    End Function

End Class
End Namespace
