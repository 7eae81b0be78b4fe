Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.Mail
Imports Aspose.Excel
Imports Aspose.Word
Imports Aspose.ASPXpand.XLib
Imports system.Drawing.Color

Public Class Output
    Inherits System.Web.UI.Page

    Protected WithEvents pnlHolder As System.Web.UI.WebControls.Panel
    Protected WithEvents dgMain As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm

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

        ' Binding runs only on the first request; on postbacks the grid rebuilds its rows from
        ' view state.
        If Not IsPostBack Then
            Dim dvForGrid As DataView
            ' The view must already be in Session when this page is first requested; it is read
            ' here but never removed.
            dvForGrid = CType(Session("dvForGrid"), DataView)
            With dgMain
                .DataSource = dvForGrid
                .DataBind()
            End With
        End If

    End Sub 'Page_Load

End Class
