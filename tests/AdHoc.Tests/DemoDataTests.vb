Imports Aspose.DemoData
Imports Xunit

Public Class DemoDataTests

    <Fact>
    Public Sub EachContainerHoldsTheFiveHundredRows()
        Dim oDD As New DD

        ' Each of the four loaders is checked for the same 500 rows.
        Assert.Equal(500, oDD.LoadDataTable.Rows.Count)
        Assert.Equal(500, oDD.LoadDataView.Count)
        Assert.Equal(500, oDD.LoadDataSet.Tables(0).Rows.Count)
        Assert.Equal(500, CType(oDD.LoadData, DataTable).Rows.Count)
        ' Assert.Single fails when YORORA names no row or more than one.
        Dim oRow As DataRow = Assert.Single(oDD.LoadDataTable.Select("FName = 'YORORA'"))
        ' CStr uses the current culture, so "321.6" assumes a point as the decimal separator.
        Assert.Equal({"YORORA", "GRAYHURST", "321.6", "Female"}, {oRow("FName"), oRow("LName"), CStr(oRow("PurchaseAmt")), oRow("Sex")})
        Assert.Equal(New Date(2004, 6, 22), oRow("dtPurchase"))
    End Sub

End Class
