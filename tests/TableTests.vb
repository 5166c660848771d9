''' <summary>
''' Checks that Table.parseTableRow splits a name such as Row12 into Row and 12, and returns False
''' when there is no trailing number.
''' </summary>
Public Class TableTests
    <Fact>
    Public Sub ParseTableRowSplitsTheTrailingNumber()
        Dim tableName As String = ""
        Dim tableRow As Integer
        Assert.True(Table.parseTableRow("Row12", tableName, tableRow))
        Assert.Equal("Row", tableName)
        Assert.Equal(12, tableRow)
        Assert.False(Table.parseTableRow("Foo", tableName))
        Assert.False(Table.parseTableRow("", tableName))
    End Sub
End Class
