Option Strict On
Option Explicit On

Imports System.Web.UI.WebControls

Partial Public Class MsgBox

    Protected WithEvents cmdMsg1 As System.Web.UI.WebControls.Button
    Protected WithEvents lblMsg1 As System.Web.UI.WebControls.Label
    Protected WithEvents txtMsg1 As System.Web.UI.WebControls.TextBox

End Class
