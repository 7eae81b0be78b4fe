Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Aspose.DemoData
Imports Xunit

''' <summary>The demo's wizard, Default.aspx, driven as a browser drives it.</summary>
Public Class WizardTests

    ''' <summary>
    ''' The page results are checked against this copy, loaded in the test process from the same
    ''' loader the site uses.
    ''' </summary>
    Friend Shared ReadOnly DemoData As DataTable = New DD().LoadDataTable

    Friend Shared Function Wizard() As Browser
        Return New Browser().Open("Default.aspx")
    End Function

    Friend Shared Function Matches(ByVal sFilter As String) As String
        ' Gives the text the filter step shows, such as "500 Matches", for the rows a DataTable
        ' filter selects.
        Return DemoData.Select(sFilter).Length & " Matches"
    End Function

    <Fact>
    Public Sub OpensOnStepOneWithTheDemoFieldsInOrder()
        Dim b As Browser = Wizard()

        Assert.Equal("Select Fields...", b.Text("lblNav1"))
        Assert.Equal({"First Name", "Last Name", "Gender", "Purchase Date", "Purchase Amount", "First Purchase Date"}, b.Texts("lstAHs1"))
        Assert.Empty(b.Texts("lstAHs2"))
        ' Output buttons are not offered on step 1.
        Assert.Null(b.ButtonText("cmdOut1"))
        Assert.Contains("id=""cmdShow"" style=""height:24px;width:160px;font-family:Tahoma;font-size:11px;", b.Html)
    End Sub

    <Fact>
    Public Sub RefusesAnyHostNameButLocalhost()
        Dim oResponse As HttpResponseMessage = New HttpClient().GetAsync(Browser.BaseUrl.Replace("localhost", "127.0.0.1") & "Default.aspx").Result

        Assert.Contains("will not function on a domain aside from localhost", oResponse.Content.ReadAsStringAsync.Result)
    End Sub

    <Fact>
    Public Sub SelectFieldsAddsRemovesAndMoves()
        Dim b As Browser = Wizard()

        b.Click("cmdNav2")
        Assert.Contains("At least one field must be selected...", b.Alerts)
        b.Click("cmdAHs1")
        Assert.Contains("No item is selected...", b.Alerts)

        ' Fields are added in click order and leave lstAHs1.
        b.Choose("lstAHs1", "Gender").Click("cmdAHs1").Choose("lstAHs1", "Purchase Amount").Click("cmdAHs1").Choose("lstAHs1", "First Name").Click("cmdAHs1")
        Assert.Equal({"Gender", "Purchase Amount", "First Name"}, b.Texts("lstAHs2"))
        Assert.Equal({"Last Name", "Purchase Date", "First Purchase Date"}, b.Texts("lstAHs1"))

        ' cmdAHs6 moves the chosen field to the top: First Name goes from third to first.
        b.Choose("lstAHs2", "First Name").Click("cmdAHs6")
        Assert.Equal({"First Name", "Gender", "Purchase Amount"}, b.Texts("lstAHs2"))
        ' The choice stays selected in the page, so cmdAHs8 moves First Name to the bottom with no
        ' new Choose.
        b.Click("cmdAHs8")
        Assert.Equal({"Gender", "Purchase Amount", "First Name"}, b.Texts("lstAHs2"))
        ' cmdAHs5 moves it up one place, from third to second.
        b.Click("cmdAHs5")
        Assert.Equal({"Gender", "First Name", "Purchase Amount"}, b.Texts("lstAHs2"))
        ' cmdAHs7 moves Gender down one place, from first to second.
        b.Choose("lstAHs2", "Gender").Click("cmdAHs7")
        Assert.Equal({"First Name", "Gender", "Purchase Amount"}, b.Texts("lstAHs2"))

        ' cmdAHs3 removes the chosen Gender, which returns to lstAHs1 in its original place,
        ' between Last Name and Purchase Date.
        b.Click("cmdAHs3")
        Assert.Equal({"First Name", "Purchase Amount"}, b.Texts("lstAHs2"))
        Assert.Equal({"Last Name", "Gender", "Purchase Date", "First Purchase Date"}, b.Texts("lstAHs1"))
        ' cmdAHs2 adds every field, and cmdAHs4 below returns them all in the original order.
        b.Click("cmdAHs2")
        Assert.Empty(b.Texts("lstAHs1"))
        b.Click("cmdAHs4")
        Assert.Equal({"First Name", "Last Name", "Gender", "Purchase Date", "Purchase Amount", "First Purchase Date"}, b.Texts("lstAHs1"))
    End Sub

    <Fact>
    Public Sub FilterRulesFollowTheFieldTypeAndCountTheMatches()
        ' Adding all fields and going on to the filter step; with no rules the count covers all
        ' 500 rows.
        Dim b As Browser = Wizard().Click("cmdAHs2").Click("cmdNav2")

        Assert.Equal("Add Filters...", b.Text("lblNav1"))
        Assert.Equal("500 Matches", b.Text("lblAHw5"))
        ' Adding with no operator chosen, or removing with no rule chosen, only raises an alert.
        b.Click("cmdAHw11")
        Assert.Contains("Some pieces of the rule are incomplete...", b.Alerts)
        b.Click("cmdAHw13")
        Assert.Contains("No rule was selected to remove...", b.Alerts)

        ' Text: equal, not equal, like, not like; the value from the field's distinct values.
        b.Change("lstAHw1", "First Name")
        ' For a text field cmdAHw4 is offered and cmdAHw5 is not; for dates cmdAHw5 gives "less
        ' than".
        Assert.NotNull(b.ButtonText("cmdAHw4"))
        Assert.Null(b.ButtonText("cmdAHw5"))
        b.Click("cmdAHw1")
        Assert.Equal("Filter where [First Name] is equal to, the value(s): ...", b.Text("lblAHw4"))
        b.Choose("ddlAHw1", "YORORA").Click("cmdAHw11")
        Assert.Equal("1 Matches", b.Text("lblAHw5"))
        ' The same field, operator and value a second time are refused.
        b.Change("lstAHw1", "First Name").Click("cmdAHw1").Choose("ddlAHw1", "YORORA").Click("cmdAHw11")
        Assert.Contains("This rule has already been added...", b.Alerts)
        ' A rule is removed by choosing its text in lstAHw2; the count goes back to 500.
        b.Choose("lstAHw2", "Filter where [First Name] is equal to, the value(s): 'YORORA'").Click("cmdAHw13")
        Assert.Equal("500 Matches", b.Text("lblAHw5"))

        ' Numbers: the comparisons and in between, typed values; like is not offered.
        b.Change("lstAHw1", "Purchase Amount")
        Assert.Null(b.ButtonText("cmdAHw3"))
        ' With two typed values the expected count is of rows below 300 or above 400.
        b.Click("cmdAHw10").Type("txtAHw1", "300").Type("txtAHw2", "400").Click("cmdAHw11")
        Assert.Equal(Matches("PurchaseAmt < 300 OR PurchaseAmt > 400"), b.Text("lblAHw5"))

        ' Dates: typed and checked, or compared with another field of the same type.
        b.Change("lstAHw1", "Purchase Date").Click("cmdAHw7").Type("txtAHw1", "not a date").Click("cmdAHw11")
        Assert.Contains("Invalid date...", b.Alerts)
        ' cmdAHw12 clears the rule under construction but keeps the chosen field.
        b.Click("cmdAHw12")
        Assert.Equal("Filter where [Purchase Date] ...", b.Text("lblAHw4"))
        ' Setting optAHw1 to 1 picks comparison with another field; posting with no button lets
        ' the page fill ddlAHw1 with the other date field only.
        b.Click("cmdAHw5").Type("optAHw1", "1").Post(Nothing)
        Assert.Equal({"First Purchase Date"}, b.Texts("ddlAHw1"))
        b.Click("cmdAHw11")
        Assert.Contains("Filter where [Purchase Date] is less than, another field: [First Purchase Date]", b.Texts("lstAHw2"))
        ' The new date rule is ANDed with the amount rule, which is still in place.
        Assert.Equal(Matches("(PurchaseAmt < 300 OR PurchaseAmt > 400) AND dtPurchase < dtFirstPurchase"), b.Text("lblAHw5"))
    End Sub

    <Fact>
    Public Sub SortOrderStepAndTheButtonsThatGoWithIt()
        Dim b As Browser = Wizard().Choose("lstAHs1", "Last Name").Click("cmdAHs1").Click("cmdNav2")
        Assert.Null(b.ButtonText("cmdOut1"))

        ' On the last step the next button reads Finish and every output button, along with Show
        ' and Hide, is enabled.
        b.Click("cmdNav2")
        Assert.Equal("Determine Sorting...", b.Text("lblNav1"))
        Assert.Equal("Finish", b.ButtonText("cmdNav2"))
        For Each sButton As String In {"cmdOut1", "cmdOut2", "cmdOut3", "cmdOut4", "cmdOut5", "cmdOut6", "cmdOut7", "cmdOut8", "cmdOut9", "cmdShow", "cmdHide"}
            Assert.True(b.ButtonText(sButton) IsNot Nothing, sButton)
        Next

        ' cmdAHsr10 adds DESC to the chosen entry, and cmdAHsr6 moves Last Name to the top.
        b.Choose("lstAHsr1", "Purchase Amount").Click("cmdAHsr1").Choose("lstAHsr2", "Purchase Amount").Click("cmdAHsr10")
        b.Choose("lstAHsr1", "Last Name").Click("cmdAHsr1").Choose("lstAHsr2", "Last Name").Click("cmdAHsr6")
        Assert.Equal({"Last Name", "Purchase Amount DESC"}, b.Texts("lstAHsr2"))
        ' cmdAHsr9 drops the DESC, and cmdAHsr5 then moves Purchase Amount up one place, ahead of
        ' Last Name.
        b.Choose("lstAHsr2", "Purchase Amount DESC").Click("cmdAHsr9").Click("cmdAHsr5")
        Assert.Equal({"Purchase Amount", "Last Name"}, b.Texts("lstAHsr2"))
        ' cmdAHsr4 clears the sort order and returns all six fields to lstAHsr1.
        b.Click("cmdAHsr4")
        Assert.Empty(b.Texts("lstAHsr2"))
        Assert.Equal(6, b.Texts("lstAHsr1").Length)

        ' Going back keeps cmdOut7 on the filter step but not cmdOut1.
        b.Click("cmdNav1")
        Assert.Equal("Add Filters...", b.Text("lblNav1"))
        Assert.Null(b.ButtonText("cmdOut1"))
        Assert.NotNull(b.ButtonText("cmdOut7"))
        b.Click("cmdNav1")
        Assert.Equal("Select Fields...", b.Text("lblNav1"))
    End Sub

    <Fact>
    Public Sub FinishShowsTheFilteredSortedRowsInTheGrid()
        Dim b As Browser = Wizard().Choose("lstAHs1", "Purchase Amount").Click("cmdAHs1").Choose("lstAHs1", "Last Name").Click("cmdAHs1").Click("cmdNav2")
        b.Change("lstAHw1", "Gender").Click("cmdAHw1").Choose("ddlAHw1", "Female").Click("cmdAHw11").Click("cmdNav2")
        b.Choose("lstAHsr1", "Purchase Amount").Click("cmdAHsr1").Choose("lstAHsr2", "Purchase Amount").Click("cmdAHsr10").Click("cmdNav2")

        ' Finish redirects, and the Browser records the address after the redirect.
        Assert.EndsWith("/Output.aspx", b.Response.RequestMessage.RequestUri.AbsolutePath)
        ' Each table row becomes an array of its trimmed td cells; the first array is the grid's
        ' header.
        Dim aRows As String()() = (From r As Match In Regex.Matches(b.Html, "<tr.*?</tr>", RegexOptions.Singleline)
                                   Select (From c As Match In Regex.Matches(r.Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline) Select c.Groups(1).Value.Trim).ToArray).ToArray
        Assert.Equal({"LName", "PurchaseAmt"}, aRows(0))
        Dim aExpected As DataRow() = DemoData.Select("Sex = 'Female'", "PurchaseAmt DESC")
        Assert.Equal(aExpected.Length, aRows.Length - 1)
        For n As Integer = 0 To aExpected.Length - 1
            ' Only the amounts are compared, so rows with equal amounts may come in any order; Val
            ' reads the leading number of the cell text.
            Assert.Equal(CDbl(aExpected(n)("PurchaseAmt")), CDbl(Val(aRows(n + 1)(1))))
        Next
    End Sub

    <Fact>
    Public Sub ShowSqlAndHideSql()
        Dim b As Browser = Wizard().Choose("lstAHs1", "First Name").Click("cmdAHs1").Click("cmdShow")

        ' Trim is needed because the textarea's text can carry surrounding whitespace.
        Assert.Equal("SELECT [FName] FROM [Temp]", b.Field("txtSQL1").Trim)
        b.Choose("lstAHs1", "Gender").Click("cmdAHs1")
        ' The statement shown is rebuilt on each postback.
        Assert.Equal("SELECT [FName], [Sex] FROM [Temp]", b.Field("txtSQL1").Trim)
        b.Click("cmdHide")
        ' Hide takes the textarea out of the page, so no such field is left.
        Assert.Null(b.Field("txtSQL1"))
    End Sub

    <Fact>
    Public Sub StatementPopupsShowTheCurrentStatements()
        Dim b As Browser = Wizard().Choose("lstAHs1", "First Name").Click("cmdAHs1").Choose("lstAHs1", "Last Name").Click("cmdAHs1").Click("cmdNav2")
        b.Change("lstAHw1", "First Name").Click("cmdAHw1").Choose("ddlAHw1", "YORORA").Click("cmdAHw11")
        b.Change("lstAHw1", "Purchase Date").Click("cmdAHw7").Type("txtAHw1", "12/15/2003").Click("cmdAHw11").Click("cmdNav2")

        ' Each value is label|text; the where statement quotes the date as a string, while the row
        ' filter wraps it in # for a DataTable filter.
        Dim oExpected As New Dictionary(Of String, String) From {
            {"cmdOut1", "Select Statement:|[FName], [LName]"},
            {"cmdOut2", "Where Statement:|([FName] = 'YORORA') AND ([dtPurchase] > '12/15/2003')"},
            {"cmdOut4", "Row Filter Statement:|([FName] = 'YORORA') AND ([dtPurchase] > #12/15/2003#)"},
            {"cmdOut5", "Full SQL Statement:|SELECT [FName], [LName] FROM [Temp] WHERE (([FName] = 'YORORA') AND ([dtPurchase] > '12/15/2003'))"},
            {"cmdOut6", "Human-Readable Where Statement:|(First Name is equal to 'YORORA') AND (Purchase Date is greater than '12/15/2003')"}}
        For Each oPair In oExpected
            b.Click(oPair.Key)
            Assert.Contains("window.open('MsgBox.aspx', 'oMsgBox', 'width=420,height=200", b.Html)
            ' Popup shares this session, which is how MsgBox.aspx finds the message to show.
            Dim m As Browser = b.Popup()
            Assert.Equal(oPair.Value, m.Text("lblMsg1") & "|" & m.Field("txtMsg1"))
            Assert.Contains("value=""Close"" onclick=""self.close();""", m.Html)
        Next

        ' With no sort order set, the popup only alerts and closes itself.
        Dim oEmpty As Browser = b.Click("cmdOut3").Popup()
        Assert.Equal({"The order by statement is empty."}, oEmpty.Alerts)
        Assert.Contains("self.close();", oEmpty.Html)
        b.Choose("lstAHsr1", "Last Name").Click("cmdAHsr1").Choose("lstAHsr2", "Last Name").Click("cmdAHsr10")
        Assert.Equal("[LName] DESC", b.Click("cmdOut3").Popup().Field("txtMsg1"))
        ' The message left the session once shown: the popup reloaded closes with no message.
        Dim oReloaded As Browser = b.Click("cmdOut1").Popup().Open("MsgBox.aspx")
        Assert.Empty(oReloaded.Alerts)
        Assert.Contains("self.close();", oReloaded.Html)
    End Sub

    <Fact>
    Public Sub ParseSqlSetsTheFieldsRulesAndSortOrder()
        ' cmdOut7 is enabled on step 1 and fills the fields, rules and sort order from one
        ' statement.
        Dim b As Browser = Wizard().Click("cmdOut7")

        Assert.Equal({"Last Name", "First Name", "Gender", "Purchase Amount"}, b.Texts("lstAHs2"))
        b.Click("cmdNav2")
        Assert.Equal({"Filter where [Gender] is equal to, the value(s): 'Female'", "Filter where [Purchase Amount] is greater than, the value(s): 300"}, b.Texts("lstAHw2"))
        Assert.Equal(Matches("Sex = 'Female' AND PurchaseAmt > 300"), b.Text("lblAHw5"))
        b.Click("cmdNav2")
        Assert.Equal({"Last Name", "First Name"}, b.Texts("lstAHsr2"))
    End Sub

End Class
