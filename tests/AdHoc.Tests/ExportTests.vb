Imports System.IO
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports Xunit

''' <summary>Export to Excel and to Word: the popup, its timed postback and the download.</summary>
Public Class ExportTests

    ' First Name and Purchase Date of the rows whose Last Name is GRAYHURST, on step 3.
    Private Shared Function ExportPopup(ByVal sButton As String) As Browser
        ' Choosing a field and clicking cmdAHs1 adds it, so two fields are added before cmdNav2
        ' moves on.
        Dim b As Browser = WizardTests.Wizard().Choose("lstAHs1", "First Name").Click("cmdAHs1").Choose("lstAHs1", "Purchase Date").Click("cmdAHs1").Click("cmdNav2")
        ' Change posts the field list back first, so the value list is filled before cmdAHw1 and
        ' the choice.
        b.Change("lstAHw1", "Last Name").Click("cmdAHw1").Choose("ddlAHw1", "GRAYHURST").Click("cmdAHw11").Click("cmdNav2")
        Dim m As Browser = b.Click(sButton).Popup()

        Assert.Equal("Very Important:", m.Text("lblMsg1"))
        Assert.Matches("<textarea[^>]*color:Yellow", m.Html)
        ' Field reads the textarea's decoded text.
        Assert.Contains("Your download will begin in 5 seconds...", m.Field("txtMsg1"))
        Assert.Contains("window.setTimeout(function () { document.forms[0].submit(); }, 5000);", m.Html)
        ' Posting the form again by hand stands in for the page's five-second timer, which is what
        ' starts the download.
        Return m.Post(Nothing)
    End Function

    ''' <summary>
    ''' The expected rows in table order; the checks below assume the export keeps that order.
    ''' </summary>
    Private Shared ReadOnly Grayhursts As DataRow() = WizardTests.DemoData.Select("LName = 'GRAYHURST'")

    <Fact>
    Public Sub ExportToExcelDownloadsTheFilteredTable()
        Dim m As Browser = ExportPopup("cmdOut8")

        Assert.Equal("application/msexcel", m.Response.Content.Headers.ContentType.MediaType)
        Assert.Contains("filename = YourFile.xls", m.Response.Content.Headers.ToString)
        Dim oSheet As ISheet = New HSSFWorkbook(New MemoryStream(m.Bytes)).GetSheet("Export from AdHoc")
        Assert.Equal({"FName", "dtPurchase"}, (From c In oSheet.GetRow(0).Cells Select c.StringCellValue).ToArray)
        ' LastRowNum is zero-based and row 0 holds the column names, so it equals the number of
        ' data rows.
        Assert.Equal(Grayhursts.Length, oSheet.LastRowNum)
        For n As Integer = 0 To Grayhursts.Length - 1
            Assert.Equal(CStr(Grayhursts(n)("FName")), oSheet.GetRow(n + 1).GetCell(0).StringCellValue)
            Assert.Equal(CDate(Grayhursts(n)("dtPurchase")), CDate(oSheet.GetRow(n + 1).GetCell(1).DateCellValue))
        Next

        ' The table left the session with the download: the form sent again closes the popup.
        Assert.Contains("self.close();", m.Post(Nothing).Html)
    End Sub

    <Fact>
    Public Sub ExportToWordDownloadsTheMergedTemplate()
        Dim m As Browser = ExportPopup("cmdOut9")

        Assert.Equal("application/msword", m.Response.Content.Headers.ContentType.MediaType)
        Assert.Contains("filename = YourFile.doc", m.Response.Content.Headers.ToString)
        Dim sDoc As String = Encoding.ASCII.GetString(m.Bytes)
        Assert.StartsWith("{\rtf1", sDoc)
        ' Everything before the first \pard is the RTF header; the test counts on one \pard for
        ' each merged record.
        Dim aRecords As String() = sDoc.Split({"\pard"}, StringSplitOptions.None).Skip(1).ToArray
        Assert.Equal(Grayhursts.Length, aRecords.Length)
        For n As Integer = 0 To Grayhursts.Length - 1
            Assert.Contains(" " & CStr(Grayhursts(n)("FName")) & " ", aRecords(n))
            Dim dPurchase As Date = CDate(Grayhursts(n)("dtPurchase"))
            ' For a purchase on 6/22/2004 the pattern is "0?6/0?22/2004", which also accepts
            ' 06/22/2004.
            Assert.Matches("0?" & dPurchase.Month & "/0?" & dPurchase.Day & "/" & dPurchase.Year, aRecords(n))
        Next
        Assert.DoesNotContain("MERGEFIELD", sDoc)
        ' The surname picked the rows but is not an exported column, so it must appear nowhere.
        Assert.DoesNotContain("GRAYHURST", sDoc)
    End Sub

End Class
