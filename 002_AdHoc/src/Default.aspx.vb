' The page binds an ad hoc query control to demo data on its first load, renames and orders the
' control's fields, and then reacts to the control's events. When the user finishes, the filtered
' view is placed in session state and the browser is sent to Output.aspx. On the control's third
' page a row of buttons appears. These buttons store generated SQL text or the filtered table in
' session state and open MsgBox.aspx as a popup. The session keys "dvForGrid", "MsgDesc", "MsgBox"
' and "OutputDataTable" are the only channel to those pages, and every load also restyles the
' buttons.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Aspose.Report
Imports Aspose.Report.AdHoc
Imports Aspose.DemoData
Imports Aspose.ASPXpand.XLib

Public Class _Default

    Inherits System.Web.UI.Page

    Protected WithEvents hlDownload As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblOut2 As System.Web.UI.WebControls.Label
    Protected WithEvents cmdOut9 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut8 As System.Web.UI.WebControls.Button
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents pnlHolder As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The ad hoc control whose Finish and PageChanged events drive the page through the Handles
    ''' clauses below.
    ''' </summary>
    Protected WithEvents ahMain As Global.Aspose.Report.AdHoc.AdHoc
    Protected WithEvents cmdOut6 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut7 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut5 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut4 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut3 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut2 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdOut1 As System.Web.UI.WebControls.Button
    Protected WithEvents cmdShow As System.Web.UI.WebControls.Button
    Protected WithEvents cmdHide As System.Web.UI.WebControls.Button

    ''' <summary>
    ''' InitializeComponent is empty here, so this only keeps the designer's init hook in place.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Web Form Designer Generated Code "
    
    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '========================================================================================
        NoRightClickSilent(Me)
        ' Runs on every request, postbacks included, so button sizes and fonts are set again each
        ' time.
        FormatControls()

        ' Loading, binding and field setup happen only on the first request, not on postbacks.
        If Not Page.IsPostBack Then
            Dim oDD As Aspose.DemoData.DD = New Aspose.DemoData.DD

            With ahMain
                .DataSource = oDD.LoadData
                .DataBind()
                ' The first argument of each call must match a column name in the loaded demo
                ' data. Ordinals 0 to 4 put first name, last name, gender, purchase date and
                ' purchase amount in that order.
                .SetFieldDisplayName("FName", "First Name")
                .SetFieldOrdinal("FName", 0)
                .SetFieldDisplayName("LName", "Last Name")
                .SetFieldOrdinal("LName", 1)
                .SetFieldDisplayName("Sex", "Gender")
                .SetFieldOrdinal("Sex", 2)
                .SetFieldDisplayName("dtPurchase", "Purchase Date")
                .SetFieldOrdinal("dtPurchase", 3)
                .SetFieldDisplayName("PurchaseAmt", "Purchase Amount")
                .SetFieldOrdinal("PurchaseAmt", 4)
                ' Sex is named and placed a second time with the same values, here with the
                ' ordinal passed as the string "2".
                .SetFieldDisplayName("Sex", "Gender")
                .SetFieldOrdinal("Sex", "2")
                ' dtFirstPurchase gets a display name but no ordinal.
                .SetFieldDisplayName("dtFirstPurchase", "First Purchase Date")
                ' Called once, after all the name and ordinal calls above.
                .UpdateFieldChanges()
            End With
            oDD = Nothing
        End If
    End Sub

    Private Sub ahMain_Finish() Handles ahMain.Finish
        '=======================================================
        Dim oDV As DataView = ahMain.FilteredDataView

        ' The key "dvForGrid" must match what Output.aspx reads. It is set before the redirect
        ' because the redirect ends this response.
        Session("dvForGrid") = oDV

        Response.Redirect("Output.aspx")

    End Sub

    Private Sub ahMain_PageChanged() Handles ahMain.PageChanged
        '========================================================================================
        Dim nPage As Integer = ahMain.CurrentPage
        ' For example, CurrentPage 3 gives True and shows the output buttons, while page 1, 2 or 4
        ' hides them. IIf returns Object, which is converted to Boolean here.
        Dim bVis As Boolean = IIf(nPage = 3, True, False)

        ' cmdOut7 is not in this list, so its visibility does not follow the page.
        With Me
            .cmdOut1.Visible = bVis
            .cmdOut2.Visible = bVis
            .cmdOut3.Visible = bVis
            .cmdOut4.Visible = bVis
            .cmdOut5.Visible = bVis
            .cmdOut6.Visible = bVis
            .cmdOut8.Visible = bVis
            .cmdOut9.Visible = bVis
            .lblOut2.Visible = bVis
        End With
    End Sub

    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        ' Takes effect when the control renders on this postback; cmdHide below turns it off
        ' again.
        ahMain.ShowSQLWindow = True
    End Sub

    Private Sub cmdHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHide.Click
        ahMain.ShowSQLWindow = False
    End Sub

#Region " Internal OutputControl X Buttons "

    ''' <summary>
    ''' Buttons 1 to 6 follow the same pattern: a caption goes into "MsgDesc" and a text into
    ''' "MsgBox", and then MsgBox.aspx opens in a new 420 by 200 window named oMsgBox. The session
    ''' values are written first so they are in place when the popup's request arrives.
    ''' </summary>
    Private Sub cmdOut1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut1.Click
        '========================================================================================
        'Select Method
        Session("MsgDesc") = "Select Statement:"
        ' The SELECT clause the control builds for the current field choices.
        Session("MsgBox") = ahMain.FilteredSelectStatement
        OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
    End Sub

    Private Sub cmdOut2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut2.Click
        '========================================================================================
        'Where Method
        Session("MsgDesc") = "Where Statement:"
        ' Only the WHERE condition for the current filters.
        Session("MsgBox") = ahMain.FilteredWhereStatement
        OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
    End Sub

    Private Sub cmdOut3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut3.Click
        '========================================================================================
        'Order By Method
        Session("MsgDesc") = "Order By Statement:"
        ' Only the ORDER BY part for the current sorting.
        Session("MsgBox") = ahMain.FilteredOrderStatement
        OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
    End Sub

    Private Sub cmdOut4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut4.Click
        '========================================================================================
        'Row Filter Method
        Session("MsgDesc") = "Row Filter Statement:"
        ' The filter as a DataView RowFilter expression, not as SQL.
        Session("MsgBox") = ahMain.FilteredDataViewRowFilterStatement
        OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
    End Sub

    Private Sub cmdOut5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut5.Click
        '========================================================================================
        'Full SQL Method
        Session("MsgDesc") = "Full SQL Statement:"
        ' The complete statement, combining select, where and order by.
        Session("MsgBox") = ahMain.FilteredSQL
        OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
    End Sub

    Private Sub cmdOut6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut6.Click
        '========================================================================================
        'Human Readable Where Method
        Session("MsgDesc") = "Human-Readable Where Statement:"
        ' The current filters worded for display rather than as SQL.
        Session("MsgBox") = ahMain.FilteredHumanReadableWhereStatement
        OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Loads a fixed statement back into the control: four fields, rows where Sex is 'Female' and
    ''' PurchaseAmt is over 300, sorted by last name and then first name. No popup is opened.
    ''' </summary>
    Private Sub cmdOut7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut7.Click
        '========================================================================================
        'Return From SQL Statement Method
        ahMain.ParseSQLStatement("SELECT [LName], [FName], [Sex], [PurchaseAmt] FROM [Temp] WHERE (([Sex] = 'Female') AND ([PurchaseAmt] > 300)) ORDER BY [LName], [FName]")
    End Sub

    Private Sub cmdOut8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut8.Click
        '========================================================================================
        'Export to Excel
        Dim oDT As DataTable = ahMain.FilteredDataTable

        ' If the control returns no table, nothing is stored and no popup opens.
        If Not oDT Is Nothing Then
            ' The table is put under "OutputDataTable" for another page to turn into a file. The
            ' popup text only announces the download; this handler does not start it.
            Session("OutputDataTable") = oDT

            Session("MsgDesc") = "Very Important:"
            Session("MsgBox") = "Aspose.Excel (which is used to create this file) is a seperate product and is not included with Aspose.AdHoc." & vbCrLf & vbCrLf & "Aspose.Excel must be purchased seperately!" & vbCrLf & vbCrLf & "Your download will begin in 5 seconds..."
            OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
        End If
    End Sub

    Private Sub cmdOut9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut9.Click
        '========================================================================================
        'Export to Word
        Dim oDT As DataTable = ahMain.FilteredDataTable

        ' Same flow as the Excel button; only the message differs, so any other page that reads
        ' "OutputDataTable" receives the same table.
        If Not oDT Is Nothing Then
            Session("OutputDataTable") = oDT

            Session("MsgDesc") = "Very Important:"
            Session("MsgBox") = "Aspose.Word (which is used to create this file) is a seperate product and is not included with Aspose.AdHoc." & vbCrLf & vbCrLf & "Aspose.Word must be purchased seperately!" & vbCrLf & vbCrLf & "Your download will begin in 5 seconds..."
            OpenWindowAdv(Me, "MsgBox.aspx", 420, 200, False, WINDOW_TARGET.blank, "oMsgBox", False, False, False, False, False, False, False, False, False)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Gives all eleven buttons a height of 24 px and a width of 160 px through
    ''' FormatForOtherBrowser.
    ''' </summary>
    Private Sub FormatControls()
        '========================================================================================
        FormatForOtherBrowser(cmdShow, 24, 160)
        FormatForOtherBrowser(cmdHide, 24, 160)

        FormatForOtherBrowser(cmdOut1, 24, 160)
        FormatForOtherBrowser(cmdOut2, 24, 160)
        FormatForOtherBrowser(cmdOut3, 24, 160)
        FormatForOtherBrowser(cmdOut4, 24, 160)
        FormatForOtherBrowser(cmdOut5, 24, 160)
        FormatForOtherBrowser(cmdOut6, 24, 160)
        FormatForOtherBrowser(cmdOut7, 24, 160)
        FormatForOtherBrowser(cmdOut8, 24, 160)
        FormatForOtherBrowser(cmdOut9, 24, 160)
    End Sub

    ''' <summary>
    ''' Each value is set twice, once through the control's Font, Height and Width properties and
    ''' once as an inline style, so both the rendered attributes and the CSS carry it. For example,
    ''' nHeight 24 yields the style Height "24px" and a Unit of 24 pixels.
    ''' </summary>
    Private Sub FormatForOtherBrowser(ByRef oCtl As WebControl, ByVal nHeight As Long, ByVal nWidth As Long)
        Dim fuOut As System.Web.UI.WebControls.FontUnit
        Dim uOut As System.Web.UI.WebControls.Unit

        With oCtl
            .Font.Name = "Tahoma"
            .Style("FONT") = "Tahoma"
            fuOut = New FontUnit("11px")
            .Font.Size = fuOut
            .Style("FONT-SIZE") = "11px"
            ' A height or width of zero or less is skipped and leaves that dimension as it was.
            If nHeight > 0 Then
                .Style("Height") = nHeight.ToString & "px"
                uOut = New Unit(nHeight.ToString & "px")
                .Height = uOut
            End If
            If nWidth > 0 Then
                .Style("Width") = nWidth.ToString & "px"
                uOut = New Unit(nWidth.ToString & "px")
                .Width = uOut
            End If
        End With
    End Sub

End Class
