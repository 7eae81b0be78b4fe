' Stand-in for the outside page-script library Aspose.ASPXpand.XLib, which no registry serves here:
' only the members that the demo pages call, each writing its script into the page or onto the control.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASPXpand

    Public Module XLib

        Public Enum WINDOW_TARGET
            blank
        End Enum

        Public Enum MOVE_TO
            TOP_RIGHT_SMALL
        End Enum

        Public Enum JAVASCRIPT_EVENT
            ONCLICK
        End Enum

        Private Sub WriteJava(ByVal pgSender As Page, ByVal sBlockName As String, ByVal sJava As String)
            pgSender.ClientScript.RegisterStartupScript(GetType(XLib), sBlockName, sJava, True)
        End Sub

        Private Function YesNo(ByVal bFlag As Boolean) As String
            Return CStr(IIf(bFlag, "yes", "no"))
        End Function

        ''' <summary>The page's context menu is suppressed, with no message.</summary>
        Public Sub NoRightClickSilent(ByVal pgSender As Page)
            WriteJava(pgSender, "NoRightClick", "document.oncontextmenu = function () { return false; };")
        End Sub

        ''' <summary>Once the page has loaded, sUrl opens in a new window named sName, of that size and with those features.</summary>
        Public Sub OpenWindowAdv(ByVal pgSender As Page, ByVal sUrl As String, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bFullScreen As Boolean, ByVal oTarget As WINDOW_TARGET, ByVal sName As String, ByVal bToolbar As Boolean, ByVal bLocation As Boolean, ByVal bDirectories As Boolean, ByVal bStatus As Boolean, ByVal bMenubar As Boolean, ByVal bScrollbars As Boolean, ByVal bResizable As Boolean, ByVal bCopyHistory As Boolean, ByVal bTitlebar As Boolean)
            Dim sFeatures As String = "width=" & nWidth & ",height=" & nHeight & ",fullscreen=" & YesNo(bFullScreen) & _
                ",toolbar=" & YesNo(bToolbar) & ",location=" & YesNo(bLocation) & ",directories=" & YesNo(bDirectories) & _
                ",status=" & YesNo(bStatus) & ",menubar=" & YesNo(bMenubar) & ",scrollbars=" & YesNo(bScrollbars) & _
                ",resizable=" & YesNo(bResizable) & ",copyhistory=" & YesNo(bCopyHistory) & ",titlebar=" & YesNo(bTitlebar)
            If sName = "" Then sName = "_" & oTarget.ToString

            WriteJava(pgSender, "OpenWindow", "window.addEventListener('load', function () { window.open('" & sUrl & "', '" & sName & "', '" & sFeatures & "'); });")
        End Sub

        ''' <summary>The window moves to the top-right corner of the screen.</summary>
        Public Sub MoveWindow_ParentOnly(ByVal pgSender As Page, ByVal oMoveTo As MOVE_TO)
            WriteJava(pgSender, "MoveWindow", "top.moveTo(screen.availWidth - top.outerWidth, 0);")
        End Sub

        ''' <summary>The control runs sJava on that event.</summary>
        Public Sub AddJavaScriptEvent(ByVal oCtl As WebControl, ByVal oEvent As JAVASCRIPT_EVENT, ByVal sJava As String)
            oCtl.Attributes.Add(oEvent.ToString.ToLower, sJava)
        End Sub

        ''' <summary>The page posts its form back after nMilliseconds.</summary>
        Public Sub SetTimer(ByVal pgSender As Page, ByVal nMilliseconds As Integer)
            WriteJava(pgSender, "Timer", "window.setTimeout(function () { document.forms[0].submit(); }, " & nMilliseconds & ");")
        End Sub

        ''' <summary>sMsg, when not empty, is shown; when sOpenerUrl is not empty, the opener loads it; then the window closes.</summary>
        Public Sub ClosePage(ByVal pgSender As Page, ByVal sMsg As String, ByVal sOpenerUrl As String)
            Dim sJava As String = ""
            If sMsg <> "" Then sJava &= "alert('" & sMsg.Replace("\", "\\").Replace("'", "\'") & "'); "
            If sOpenerUrl <> "" Then sJava &= "if (window.opener) { window.opener.location.href = '" & sOpenerUrl & "'; } "
            WriteJava(pgSender, "ClosePage", sJava & "self.close();")
        End Sub

    End Module

End Namespace
