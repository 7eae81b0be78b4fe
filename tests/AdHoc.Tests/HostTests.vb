Imports Xunit

''' <summary>
''' The control's public calls that the demo makes none of, through the tests' host page
''' (tests/Host), which applies each query-string pair as a call and shows "Page N; FilteredSQL" in
''' lblOut and "FilteredCount rows, columns of FilteredDataSet" in lblData.
''' </summary>
Public Class HostTests

    Private Shared Function Host(ByVal ParamArray aCalls() As String) As Browser
        ' Each pair is split at its first "=", and only the value is escaped: "FieldDelimiter={}"
        ' becomes "FieldDelimiter=%7B%7D", and "UpdateFieldChanges=" passes an empty value.
        Return New Browser().Open("host/Host.aspx?" & String.Join("&", From s In aCalls Select s.Split("="c)(0) & "=" & Uri.EscapeDataString(s.Substring(s.IndexOf("="c) + 1))))
    End Function

    <Fact>
    Public Sub WindowsCancelAndCurrentPage()
        ' With the select and sort-order windows hidden, the filter step is the only one, so its
        ' next button reads Finish; hiding the count leaves no lblAHw5 at all.
        Dim b As Browser = Host("ShowSelectWindow=False", "ShowOrderByWindow=False", "ShowWhereCount=False", "ShowCancelButton=True")
        Assert.Equal("Add Filters...", b.Text("lblNav1"))
        Assert.Equal("Finish", b.ButtonText("cmdNav2"))
        Assert.Null(b.Text("lblAHw5"))
        Assert.Equal("Page 2; SELECT * FROM [Temp]", b.Text("lblOut"))
        Assert.Equal("500 rows, 6 columns", b.Text("lblData"))
        ' Cancel ends the wizard, so lblNav1 is gone afterwards.
        b.Click("cmdCncl")
        Assert.Equal("Canceled", b.Text("lblOut"))
        Assert.Null(b.Text("lblNav1"))

        ' With the filter window hidden, step 1 goes straight to sorting, which the host reports
        ' as page 3.
        b = Host("ShowWhereWindow=False").Click("cmdAHs2")
        Assert.StartsWith("Page 1;", b.Text("lblOut"))
        b.Click("cmdNav2")
        Assert.Equal("Determine Sorting...", b.Text("lblNav1"))
        Assert.StartsWith("Page 3;", b.Text("lblOut"))
        ' CurrentPage opens the wizard on that step.
        Assert.Equal("Add Filters...", Host("CurrentPage=2").Text("lblNav1"))
    End Sub

    <Fact>
    Public Sub DelimitersWildCardAndTableNameShapeTheStatement()
        ' Each delimiter shapes one part of the statement: fields go in {}, strings in ", the LIKE
        ' wildcard is *, and dates go in #.
        Dim b As Browser = Host("TableName=Purchases", "FieldDelimiter={}", "StringDelimiter=""", "WildCard=*", "DateDelimiter=#", "CurrentPage=2")
        ' The host shows column names, not display names, so the list is chosen by "LName".
        b.Change("lstAHw1", "LName").Click("cmdAHw3").Type("txtAHw1", "GRAY").Click("cmdAHw11")
        b.Change("lstAHw1", "dtPurchase").Click("cmdAHw7").Type("txtAHw1", "12/15/2003").Click("cmdAHw11")

        ' The LIKE value gets the wildcard on both sides, so "GRAY" becomes "*GRAY*".
        Assert.Equal("Page 2; SELECT * FROM {Purchases} WHERE (({dtPurchase} > #12/15/2003#) AND ({LName} LIKE ""*GRAY*""))", b.Text("lblOut"))
    End Sub

    <Fact>
    Public Sub ParseStatementsFieldVisibilityAndDynamicValues()
        ' A "|" separates a call's arguments, as in "dtFirstPurchase|First Purchase".
        Dim b As Browser = Host("ParseSelectStatement=[LName], [Sex]", "ParseWhereStatement=([Sex] = 'Female') AND ([PurchaseAmt] > 300)", "ParseOrderByStatement=[LName] DESC")
        Assert.Equal("Page 1; SELECT [LName], [Sex] FROM [Temp] WHERE (([Sex] = 'Female') AND ([PurchaseAmt] > 300)) ORDER BY [LName] DESC", b.Text("lblOut"))
        ' The expected row count is taken from the same demo data with the same filter.
        Assert.Equal(WizardTests.DemoData.Select("Sex = 'Female' AND PurchaseAmt > 300").Length & " rows, 2 columns", b.Text("lblData"))

        ' The table name is bracketed when parsed, so Purchases becomes [Purchases].
        Assert.Equal("Page 1; SELECT [LName] FROM [Purchases]", Host("ParseSQLStatement=SELECT [LName] FROM Purchases").Text("lblOut"))
        Assert.Equal("Page 1; SELECT [LName] FROM [Temp] ORDER BY [LName] DESC", Host("ParseSQLStatement=SELECT [LName] FROM [Temp] ORDER BY [LName] DESC").Text("lblOut"))
        Assert.Equal("Page 1; SELECT [LName] FROM [Temp] WHERE (([Sex] = 'Female') AND ([PurchaseAmt] > 300))", Host("ParseSQLStatement=SELECT [LName] FROM [Temp] WHERE (([Sex] = 'Female') AND ([PurchaseAmt] > 300))").Text("lblOut"))
        ' A display name changes what the wizard shows but not the field name written in the
        ' statement.
        Assert.Equal("Page 1; SELECT * FROM [Temp] WHERE (([dtPurchase] > [dtFirstPurchase]))", Host("SetFieldDisplayName=dtFirstPurchase|First Purchase", "ParseWhereStatement=([dtPurchase] > [dtFirstPurchase])").Text("lblOut"))

        ' With True as the second argument, an unknown field is reported in the page.
        Assert.Contains("ParseSelectStatement: Field(Nope) not found in current data.", Host("ParseSelectStatement=[Nope]|True").Html)
        Assert.Contains("ParseWhereStatement: Field not found in current data.", Host("ParseWhereStatement=([Nope] = 'x')|True").Html)
        ' Without that flag, each rule naming an unknown field is dropped, including the
        ' field-to-field rule whose right side is unknown, so only the Sex rule is left.
        Assert.Equal("Page 1; SELECT * FROM [Temp] WHERE (([Sex] = 'Female'))", Host("ParseWhereStatement=([Nope] = 'x') AND ([dtPurchase] > [Nope]) AND ([Sex] = 'Female')").Text("lblOut"))
        ' With Sex hidden, the five other columns are offered under their column names.
        Assert.Equal({"dtFirstPurchase", "dtPurchase", "FName", "LName", "PurchaseAmt"}, Host("SetFieldVisibility=Sex|False", "UpdateFieldChanges=").Texts("lstAHs1"))

        ' The values offered for a field follow the rules already added, unless DynamicWhereCompiling is off.
        Assert.Equal({"Female"}, Host("ParseWhereStatement=([Sex] = 'Female')", "CurrentPage=2").Change("lstAHw1", "Sex").Click("cmdAHw1").Texts("ddlAHw1"))
        Assert.Equal({"Female", "Male"}, Host("DynamicWhereCompiling=False", "ParseWhereStatement=([Sex] = 'Female')", "CurrentPage=2").Change("lstAHw1", "Sex").Click("cmdAHw1").Texts("ddlAHw1"))
    End Sub

End Class
