' The tests' host page for the control's public calls that the demo makes none of: it binds the demo
' data, applies each query-string pair as a call on the control (Property=value, Method=arg|arg), and
' shows what a host reads back: the page and statement in lblOut, the filtered data in lblData.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class HostPage
    Inherits Page

    Protected WithEvents ahMain As Global.Aspose.Report.AdHoc.AdHoc
    Protected lblOut As Label
    Protected lblData As Label

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            ahMain.DataSource = New Aspose.DemoData.DD().LoadDataTable
            ahMain.DataBind()
            For Each sKey As String In Request.QueryString.Keys
                Dim sVal As String = Request.QueryString(sKey)
                If ahMain.GetType.GetProperty(sKey) Is Nothing Then
                    CallByName(ahMain, sKey, CallType.Method, If(sVal = "", New Object() {}, sVal.Split("|"c)))
                Else
                    CallByName(ahMain, sKey, CallType.Let, sVal)
                End If
            Next
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.PreRender
        If ahMain.Visible Then
            lblOut.Text = "Page " & ahMain.CurrentPage & "; " & ahMain.FilteredSQL
            Try
                lblData.Text = ahMain.FilteredCount & " rows, " & ahMain.FilteredDataSet.Tables(0).Columns.Count & " columns"
            Catch ex As Exception
                lblData.Text = ex.Message
            End Try
        End If
    End Sub

    Private Sub ahMain_Canceled() Handles ahMain.Canceled
        lblOut.Text = "Canceled"
    End Sub

End Class
