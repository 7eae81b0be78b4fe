' Shows a small message window whose caption and text are read from Session keys "MsgDesc" and
' "MsgBox". On first load it either closes itself, turns the text yellow and starts a timer, or
' just displays the message. On a postback, if a DataTable is waiting in Session
' "OutputDataTable", the message text chooses the export. The table is sent back as an .xls
' workbook or as a Word document merged from a template. Page_Disposed clears the two message keys
' after every request.
Option Explicit On 


Imports System.IO
Imports System.Web.UI.WebControls
Imports Aspose.Excel
Imports Aspose.Word
Imports Aspose.ASPXpand
Imports Aspose.ASPXpand.XLib
Imports System.Drawing.Color

Partial Public Class MsgBox
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call NoRightClickSilent(Me)
        If Not IsPostBack Then
            Call MoveWindow_ParentOnly(Me, XLib.MOVE_TO.TOP_RIGHT_SMALL)
            lblMsg1.Text = CStr(Session("MsgDesc"))
            txtMsg1.Text = CStr(Session("MsgBox"))
            Call FormatControls()
            ' The button closes the browser window in client script, so a click on it never needs
            ' the server.
            Call XLib.AddJavaScriptEvent(cmdMsg1, XLib.JAVASCRIPT_EVENT.ONCLICK, "self.close();")
            If txtMsg1.Text.Trim = "" And lblMsg1.Text = "" Then
                ' Neither message is in Session (they leave it when each request ends), so the
                ' page closes with no message.
                Call ClosePage(Me, "", "")
            ElseIf txtMsg1.Text.Trim = "" Then
                ' The label is not empty in this branch because the first test caught that case,
                ' so Length - 1 is at least 0. For example, the label "Report title:" loses its
                ' last character and becomes "The report title is empty."
                Call ClosePage(Me, "The " + (Microsoft.VisualBasic.Left(lblMsg1.Text, lblMsg1.Text.Length - 1)).ToLower + " is empty.", "")
            ElseIf Microsoft.VisualBasic.Left(lblMsg1.Text, 4) = "Very" Then
                ' Left returns the whole string when it is shorter than four characters, and the
                ' comparison is case-sensitive, so "very" does not match.
                txtMsg1.ForeColor = Yellow
                Call XLib.SetTimer(Me, 5000)
            End If
        ElseIf Session("OutputDataTable") Is Nothing Then
            ' The table was already taken by an earlier export, so there is nothing to export.
            Call ClosePage(Me, "", "")
        Else
            ' Excel is tested first, so text that mentions both libraries exports a workbook. Text
            ' that mentions neither only closes the page.
            If txtMsg1.Text.IndexOf("Aspose.Excel") > -1 Then
                Call ExportToExcel()
            ElseIf txtMsg1.Text.IndexOf("Aspose.Word") > -1 Then
                Call ExportToWord()
            Else
                Call ClosePage(Me, "", "")
            End If
        End If
    End Sub

    Private Sub ExportToExcel()
        Dim oExcel As New Excel
        Dim oTable As DataTable
        Dim oWorksheet As Worksheet
        Dim stream As MemoryStream
        Dim n As Integer
        ' The table is removed from Session as soon as it is read, so it can be exported once; a
        ' later request finds it gone and only closes the page.
        oTable = CType(Session("OutputDataTable"), DataTable)
        Session.Remove("OutputDataTable")
        oExcel.Worksheets.Add()
        oWorksheet = oExcel.Worksheets(0)
        With oWorksheet
            .Name = "Export from AdHoc"
            ' Writes the table from the first cell, with True putting the column names in the
            ' first row.
            .Cells.ImportDataTable(oTable, True, 0, 0)
            oTable.Dispose()
            ' AutoFitColumn takes a Byte, so CByte throws OverflowException for any column index
            ' above 255.
            For n = 0 To oTable.Columns.Count - 1
                .AutoFitColumn(CByte(n))
            Next
        End With
        ' The Excel 97-2003 format matches the .xls filename and the content type sent below.
        stream = oExcel.SaveToStream(FileFormatType.Excel97To2003)
        oExcel = Nothing
        Dim binary_data() As Byte = stream.ToArray
        Response.ClearContent()
        Response.ClearHeaders()
        ' An inline disposition lets the browser show the file in place, and it still offers
        ' YourFile.xls as the name.
        Response.AppendHeader("Content-Disposition", "inline;filename = YourFile.xls")
        Response.ContentType = "application/msexcel"
        ' The length is taken from the finished byte array, so it matches exactly what BinaryWrite
        ' sends.
        Response.AddHeader("content-length", Convert.ToString(binary_data.Length))
        Response.BinaryWrite(binary_data)
        Response.Flush()
        Response.Close()
        stream.Close()
        oWorksheet = Nothing
    End Sub

    Private Sub ExportToWord()
        Dim oWord As New Word
        Dim stream As New MemoryStream
        Dim oDocument As Document
        Dim oTable As DataTable
        oTable = CType(Session("OutputDataTable"), DataTable)
        Session.Remove("OutputDataTable")
        ' MapPath resolves the template relative to this page's folder, so MergeTemplate.doc must
        ' sit beside it.
        oDocument = oWord.Open(MapPath("MergeTemplate.doc"))
        oDocument.MailMerge.Execute(oTable)
        ' DeleteFields removes any merge fields the table did not fill, so they do not appear in
        ' the saved document.
        oDocument.MailMerge.DeleteFields()
        oDocument.Save(stream, SaveFormat.Doc)
        oTable.Dispose()
        oDocument = Nothing
        oWord = Nothing
        Dim binary_data() As Byte = stream.ToArray
        Response.ClearContent()
        Response.ClearHeaders()
        Response.AppendHeader("Content-Disposition", "inline;filename = YourFile.doc")
        Response.ContentType = "application/msword"
        Response.AddHeader("content-length", Convert.ToString(binary_data.Length))
        Response.BinaryWrite(binary_data)
        Response.Flush()
        Response.Close()
        stream.Close()
    End Sub

    ''' <summary>
    ''' Disposed is raised only after Page_Load has read both keys. A caller must therefore set the
    ''' keys again before each time this page opens.
    ''' </summary>
    Private Sub Page_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Session.Remove("MsgDesc")
        Session.Remove("MsgBox")
    End Sub

    Private Sub FormatControls()
        Call FormatForOtherBrowser(lblMsg1, 16, 400)
        Call FormatForOtherBrowser(txtMsg1, 136, 400)
        Call FormatForOtherBrowser(cmdMsg1, 24, 89)
    End Sub

    ''' <summary>
    ''' Sets both the control's font and size properties and matching inline style entries. A height
    ''' or width of zero or less leaves that dimension unchanged.
    ''' </summary>
    Private Sub FormatForOtherBrowser(ByRef oCtl As WebControl, ByVal nHeight As Long, ByVal nWidth As Long)
        With oCtl
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            If nHeight > 0 Then
                .Style.Item("Height") = nHeight.ToString & "px"
                .Height = New Unit(nHeight.ToString & "px")
            End If
            If nWidth > 0 Then
                .Style.Item("Width") = nWidth.ToString & "px"
                .Width = New Unit(nWidth.ToString & "px")
            End If
        End With
    End Sub

End Class
