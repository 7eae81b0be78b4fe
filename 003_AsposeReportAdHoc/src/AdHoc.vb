Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.ComponentModel

''' <summary>
''' A wizard-style web control that lets a user build a query over a bound DataTable in up to three
''' steps: choose output fields, add filter rules, and choose sort fields. The choices are kept in
''' list boxes and ViewState, and the table is kept in Session between requests. The Filtered*
''' properties turn the current choices into SQL text, a DataView row filter, readable text, or
''' filtered copies of the data. The host page sets DataSource and then calls DataBind; the results
''' can be read at any point after binding, for example when Finish is raised.
''' </summary>
<DefaultEvent("Finish"), Drawing.ToolboxBitmapAttribute(GetType(AdHoc), "ToolBoxPic.bmp")>
Public Class AdHoc
    Inherits WebControls.WebControl
    Implements INamingContainer

#Region " Constructor "
    ''' <summary>
    ''' Child controls are not built here; CreateChildControls builds them when ASP.NET or one of
    ''' the properties calls EnsureChildControls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub
#End Region

#Region " Events "
    ''' <summary>
    ''' Canceled follows the Cancel button after the control has hidden itself. PageChanged follows
    ''' any change of wizard step. Finish follows Next on the last visible step, or Next on an
    ''' earlier step when no later step is shown.
    ''' </summary>
    Public Event Canceled()
    Public Event PageChanged()
    Public Event Finish()
#End Region

#Region " Enumerations "
    ''' <summary>
    ''' Names the segments of a field key as written by MakeKey, so that GetKeyVal and SetKeyVal
    ''' know which part to read or rewrite.
    ''' </summary>
    Private Enum KeyValType
        FIELD_DISP_NAME
        FIELD_NAME
        FIELD_TYPE
        ORD
        VISIBLE
    End Enum
#End Region

#Region " Private Member Variables "
    ''' <summary>
    ''' The bound source table. It is set through DataSource and restored from Session by LoadVars
    ''' on postbacks, because it is not kept in ViewState.
    ''' </summary>
    Private dtSrc As DataTable
    ''' <summary>
    ''' Results of LoadExportData: a one-table DataSet copy, that table, and a view over the data,
    ''' each reflecting the current rules and sort.
    ''' </summary>
    Private dsFlt As DataSet
    Private dtFlt As DataTable
    Private dvFlt As DataView

    ''' <summary>
    ''' Hold the last string built by the matching Filtered* property. Each read of the property
    ''' rebuilds the string from the current lists.
    ''' </summary>
    Private sFltDVWhr As String = ""
    Private sFltHRWhr As String = ""
    Private sFltOrd As String = ""
    Private sFltSel As String = ""
    Private sFltSQL As String = ""
    Private sFltWhr As String = ""

    ''' <summary>
    ''' Children created in CreateChildControls. oCmd1-8 and oLst1-2 form the field-selection step.
    ''' oCmd9-21, oLst3-4, oOpt1, oTxt1-2, oDDL1 and oCnt1 form the filter step. oCmd22-31 and
    ''' oLst5-6 form the sort step. The oTbl row and cell fields arrange the steps, the SQL box and
    ''' the navigation buttons.
    ''' </summary>
    Private oBeta1 As Label
    Private oCmd1 As Button
    Private oCmd2 As Button
    Private oCmd3 As Button
    Private oCmd4 As Button
    Private oCmd5 As Button
    Private oCmd6 As Button
    Private oCmd7 As Button
    Private oCmd8 As Button
    Private oCmd9 As Button
    Private oCmd10 As Button
    Private oCmd11 As Button
    Private oCmd12 As Button
    Private oCmd13 As Button
    Private oCmd14 As Button
    Private oCmd15 As Button
    Private oCmd16 As Button
    Private oCmd17 As Button
    Private oCmd18 As Button
    Private oCmd19 As Button
    Private oCmd20 As Button
    Private oCmd21 As Button
    Private oCmd22 As Button
    Private oCmd23 As Button
    Private oCmd24 As Button
    Private oCmd25 As Button
    Private oCmd26 As Button
    Private oCmd27 As Button
    Private oCmd28 As Button
    Private oCmd29 As Button
    Private oCmd30 As Button
    Private oCmd31 As Button
    Private oCncl As Button
    Private oCnt1 As Label
    Private oDDL1 As DropDownList
    Private oLbl1 As Label
    Private oLbl2 As Label
    Private oLbl3 As Label
    Private oLbl4 As Label
    Private oLbl5 As Label
    Private oLbl6 As Label
    Private oLbl7 As Label
    Private oLst1 As ListBox
    Private oLst2 As ListBox
    Private oLst3 As ListBox
    Private oLst4 As ListBox
    Private oLst5 As ListBox
    Private oLst6 As ListBox
    Private oNav1 As Button
    Private oNav2 As Button
    Private oNavLable1 As Label
    Private oOpt1 As RadioButtonList
    Private oPnl1 As Panel
    Private oPnl2 As Panel
    Private oPnl3 As Panel
    Private oSQL1 As TextBox
    Private oTbl As HtmlTable
    Private oTblC1 As HtmlTableCell
    Private oTblC2 As HtmlTableCell
    Private oTblC3 As HtmlTableCell
    Private oTblC4 As HtmlTableCell
    Private oTblR1 As HtmlTableRow
    Private oTblR2 As HtmlTableRow
    Private oTblR3 As HtmlTableRow
    Private oTxt1 As TextBox
    Private oTxt2 As TextBox

    ''' <summary>
    ''' Holds one key string per source column in the format MakeKey writes, carrying ordinal, name,
    ''' display name, type code and visibility flag. The same strings are the item values in the
    ''' field list boxes. The list is kept in ViewState under the control ID plus "_Flds".
    ''' </summary>
    Private aFlds As ArrayList

    ''' <summary>
    ''' Defaults used until LoadVars copies the ViewState values over them. bVarLoad records whether
    ''' LoadVars has already run on this instance since the last Load event.
    ''' </summary>
    Private bDataBound As Boolean = False
    Private bDynFlt As Boolean = True
    Private bShowCancel As Boolean = False
    Private bShowCnt As Boolean = True
    Private bShowOrd As Boolean = True
    Private bShowSel As Boolean = True
    Private bShowSQL As Boolean = False
    Private bShowWhr As Boolean = True
    Private bVarLoad As Boolean = False

    ''' <summary>
    ''' Delimiters written into rule text and SQL. String values are wrapped in cStrDlm and date
    ''' values in cDtDlm. Field names are wrapped in cFldDlm1 and cFldDlm2, which LoadVars takes
    ''' from the first two characters of sFldDlm.
    ''' </summary>
    Private cDtDlm As Char = "'"
    Private cStrDlm As Char = "'"
    Private cFldDlm1 As Char = "["
    Private cFldDlm2 As Char = "]"
    Private cWildCard As Char = "%"

    ''' <summary>
    ''' Current wizard step: 1 is select, 2 is filter, 3 is sort, and 0 means no step is shown. The
    ''' persisted copy is kept in ViewState under "_CurPage".
    ''' </summary>
    Private nCurPage As Integer

    Private sFldDlm As String = "[]"
    Private sTblName As String = "Temp"
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' The getter reads the step from ViewState; before SetPaging has stored one, CInt of the
    ''' missing entry gives 0. The setter hands the value to SetCurrentPage, which throws for a step
    ''' that is hidden or outside 1 to 3 and raises PageChanged otherwise.
    ''' </summary>
    <Browsable(False), Description("Returns the current page of the control")> _
    Public Property CurrentPage() As Integer
        Get
            Me.EnsureChildControls()

            LoadVars()

            Return CInt(Me.ViewState(Me.ID & "_CurPage"))
        End Get
        Set(ByVal Value As Integer)
            Me.EnsureChildControls()

            SetCurrentPage(Value)

        End Set
    End Property
    ''' <summary>
    ''' Setting the table also stores it in Session under the control ID plus "_dtSrc", and LoadVars
    ''' reads it back from there on postbacks. Because the slot is keyed only by ID, two controls
    ''' with the same ID in one session share it. Nothing appears in the lists until DataBind runs.
    ''' </summary>
    <Category("Data"), DescriptionAttribute("A DataTable that represents the database object which the AhHoc SQL statement is to be built for."), Bindable(True)> _
    Public Property DataSource() As DataTable
        Get
            Me.EnsureChildControls()
            Return dtSrc
        End Get
        Set(ByVal Value As DataTable)
            Me.EnsureChildControls()
            dtSrc = Value
            Me.Page.Session(Me.ID & "_dtSrc") = dtSrc
        End Set
    End Property
    ''' <summary>
    ''' When True, LoadUnqValues applies the rules already added before collecting distinct values,
    ''' so the value dropdown offers only values from rows that still match. The setter refreshes
    ''' the rule caption and the SQL box.
    ''' </summary>
    <Category("Behavior"), Description("Determines if the where statement is dynamically compiled and used when showing available field values.")> _
    Public Property DynamicWhereCompiling() As Boolean
        Get
            Return bDynFlt
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bDynFlt = Value
            Me.ViewState(Me.ID & "_DynFlt") = bDynFlt
            BuildWhrRule()
            UpdateSQLWindow()
        End Set
    End Property
    ''' <summary>
    ''' Counts rows of the bound table that pass the current rules in DataView filter form.
    ''' GetWhereMatchCount returns 0 when the filter cannot be applied.
    ''' </summary>
    <Browsable(False), Description("A count of the records that match the current criteria...")> _
    Public ReadOnly Property FilteredCount() As Long
        Get
            Me.EnsureChildControls()
            Return GetWhereMatchCount()
        End Get
    End Property
    ''' <summary>
    ''' The LoadExportData argument picks what gets built: 1 builds the view, and 2 or 3 also build
    ''' the copied table and data set. When no table is in Session, the field is returned as it
    ''' stood before.
    ''' </summary>
    <Browsable(False), Description("A DataSet based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredDataSet() As DataSet
        Get
            Me.EnsureChildControls()
            LoadExportData(3)
            Return dsFlt
        End Get
    End Property
    <Browsable(False), Description("A DataTable based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredDataTable() As DataTable
        Get
            Me.EnsureChildControls()
            LoadExportData(2)
            Return dtFlt
        End Get
    End Property
    <Browsable(False), Description("A DataView based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredDataView() As DataView
        Get
            Me.EnsureChildControls()
            LoadExportData(1)
            Return dvFlt
        End Get
    End Property
    ''' <summary>
    ''' The DataView form writes date values between # signs instead of the date delimiter, so the
    ''' result can be assigned directly to DataView.RowFilter.
    ''' </summary>
    <Browsable(False), Description("The DataView RowFilter statement based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredDataViewRowFilterStatement() As String
        Get
            Me.EnsureChildControls()
            LoadVars()
            sFltDVWhr = CvtWhrRulesToWhrStr(True)
            Return sFltDVWhr
        End Get
    End Property
    ''' <summary>
    ''' The readable form drops the field delimiters and spells out operators. For example, a rule
    ''' on Age with operator "&gt;" and value 30 becomes "(Age is greater than 30)".
    ''' </summary>
    <Browsable(False), Description("The Human Readable statement based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredHumanReadableWhereStatement() As String
        Get
            Me.EnsureChildControls()
            LoadVars()
            sFltHRWhr = CvtWhrRulesToWhrStr(False, True)
            Return sFltHRWhr
        End Get
    End Property
    <Browsable(False), Description("The order by items based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredOrderStatement() As String
        Get
            Me.EnsureChildControls()
            sFltOrd = BuildOrd()
            Return sFltOrd
        End Get
    End Property
    <Browsable(False), Description("The select items based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredSelectStatement() As String
        Get
            Me.EnsureChildControls()
            sFltSel = BuildSel()
            Return sFltSel
        End Get
    End Property
    ''' <summary>
    ''' Built by BuildSQL, for example "SELECT [Name], [Age] FROM [Temp] WHERE (([Age] &gt; 30))
    ''' ORDER BY [Name]"; ParseSQLStatement reads text of this shape back into the lists.
    ''' </summary>
    <Browsable(False), Description("A SQL statement based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredSQL() As String
        Get
            Me.EnsureChildControls()
            sFltSQL = BuildSQL()
            Return sFltSQL
        End Get
    End Property
    <Browsable(False), Description("The where statement based on the current Ad-Hoc filter...")> _
    Public ReadOnly Property FilteredWhereStatement() As String
        Get
            Me.EnsureChildControls()
            sFltWhr = CvtWhrRulesToWhrStr()
            Return sFltWhr
        End Get
    End Property
    <Category("Behavior"), Description("Determines the date delimiter character for the SQL statement."), Bindable(True), DefaultValue("'")> _
    Public Property DateDelimiter() As Char
        Get
            Return cDtDlm
        End Get
        Set(ByVal Value As Char)
            Me.EnsureChildControls()
            cDtDlm = Value
            Me.ViewState(Me.ID & "_DtDlm") = cDtDlm
            ' Stored rule texts embed the old delimiter, and SplitRule and JoinRuleParts would
            ' read them with the new one, so every rule is discarded rather than left to mismatch.
            oLst4.Items.Clear()
            BuildWhrRule()
            UpdateSQLWindow()
        End Set
    End Property
    <Category("Behavior"), Description("Determines the field delimiter character(s) for the SQL statement."), DefaultValue("[]"), Bindable(True)> _
    Public Property FieldDelimiter() As String
        Get
            Me.EnsureChildControls()
            ' Returns the ViewState copy, so before anything has stored one it yields Nothing
            ' rather than the "[]" default.
            Return CStr(Me.ViewState(Me.ID & "_FldDlm"))
        End Get
        Set(ByVal Value As String)
            Me.EnsureChildControls()
            sFldDlm = Value
            Me.ViewState(Me.ID & "_FldDlm") = sFldDlm
            ' Rules are cleared for the same reason as with DateDelimiter: the field delimiter is
            ' part of each stored rule text, and SplitRule finds the field by the closing
            ' delimiter.
            oLst4.Items.Clear()
            BuildWhrRule()
            UpdateSQLWindow()
        End Set
    End Property
    <Category("Appearance"), Description("Determines if the cancel button is to be shown."), Bindable(True), DefaultValue(False)> _
    Public Property ShowCancelButton() As Boolean
        Get
            Me.EnsureChildControls()
            ' CBool of the missing ViewState entry gives False, which matches the default when the
            ' property was never set.
            Return CBool(Me.ViewState(Me.ID & "_ShowCancel"))
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bShowCancel = Value
            Me.ViewState(Me.ID & "_ShowCancel") = bShowCancel
            oCncl.Visible = bShowCancel
        End Set
    End Property
    <Category("Appearance"), Description("Determines if the Order By window is to be shown.")> _
    Public Property ShowOrderByWindow() As Boolean
        Get
            Return bShowOrd
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bShowOrd = Value
            Me.ViewState(Me.ID & "_ShowOrd") = bShowOrd
            ' SetPaging returns the wizard to the first visible step, because the set of steps,
            ' and the step the user is on, may no longer be valid.
            SetPaging()
            UpdateSQLWindow()
        End Set
    End Property
    <Category("Appearance"), Description("Determines if the Select window is to be shown.")> _
    Public Property ShowSelectWindow() As Boolean
        Get
            Return bShowSel
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bShowSel = Value
            Me.ViewState(Me.ID & "_ShowSel") = bShowSel
            SetPaging()
            UpdateSQLWindow()

        End Set
    End Property
    <Category("Appearance"), Description("Determines if the SQL window is to be shown."), Bindable(True), DefaultValue(False)> _
    Public Property ShowSQLWindow() As Boolean
        Get
            Me.EnsureChildControls()
            Return CBool(Me.ViewState(Me.ID & "_ShowSQL"))
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bShowSQL = Value
            Me.ViewState(Me.ID & "_ShowSQL") = bShowSQL
            ' The SQL box sits in its own table row, so hiding the row hides the caption along
            ' with the box.
            oTblR2.Visible = bShowSQL
            UpdateSQLWindow()

        End Set
    End Property
    <Category("Appearance"), Description("Determines if the where count is to be shown."), Bindable(True)> Public Property ShowWhereCount() As Boolean
        Get
            Me.EnsureChildControls()
            Return CBool(Me.ViewState(Me.ID & "_ShowCnt"))
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bShowCnt = Value
            Me.ViewState(Me.ID & "_ShowCnt") = bShowCnt
            oCnt1.Visible = bShowCnt
            ' At design time there is no HTTP context, so the designer does not try to count rows
            ' against Session data.
            If Not HttpContext.Current Is Nothing Then
                UpdateWhrCount()
            End If
        End Set
    End Property
    <Category("Appearance"), Description("Determines if the Where window is to be shown.")> _
    Public Property ShowWhereWindow() As Boolean
        Get
            Return bShowWhr
        End Get
        Set(ByVal Value As Boolean)
            Me.EnsureChildControls()
            bShowWhr = Value
            Me.ViewState(Me.ID & "_ShowWhr") = bShowWhr
            SetPaging()
            UpdateSQLWindow()
        End Set
    End Property
    <Category("Behavior"), Description("Determines the string delimiter character for the SQL statement."), Bindable(True), DefaultValue("'")> _
    Public Property StringDelimiter() As Char
        Get
            Me.EnsureChildControls()
            Return CChar(Me.ViewState(Me.ID & "_StrDlm"))
        End Get
        Set(ByVal Value As Char)
            Me.EnsureChildControls()
            cStrDlm = Value
            Me.ViewState(Me.ID & "_StrDlm") = cStrDlm
            oLst4.Items.Clear()
            BuildWhrRule()
            UpdateSQLWindow()
        End Set
    End Property
    <Category("Data"), Description("Determines the table names to be used in the SQL statement."), DefaultValue("Temp"), Bindable(True)> _
    Public Property TableName() As String
        Get
            Me.EnsureChildControls()
            ' The table name appears only in the FROM clause of BuildSQL. ParseSQLStatement
            ' overwrites it with the table named in parsed SQL.
            Return CStr(Me.ViewState(Me.ID & "_TblName"))
        End Get
        Set(ByVal Value As String)
            Me.EnsureChildControls()
            sTblName = Value
            Me.ViewState(Me.ID & "_TblName") = Value
            UpdateSQLWindow()
        End Set
    End Property
    <Category("Behavior"), Description("Determines the character for wild cards in the like clause for the SQL statement."), DefaultValue("%"), Bindable(True)> _
    Public Property WildCard() As Char
        Get
            Me.EnsureChildControls()
            Return CChar(Me.ViewState(Me.ID & "_WildCard"))
        End Get
        Set(ByVal Value As Char)
            Me.EnsureChildControls()
            cWildCard = Value
            Me.ViewState(Me.ID & "_WildCard") = cWildCard
            ' The wildcard is written on both sides of the text of "like" rules, so changing it
            ' would leave stored rules with the old character; they are cleared.
            oLst4.Items.Clear()
            BuildWhrRule()
            UpdateSQLWindow()
        End Set

    End Property
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Builds a key for each source column. The column names are sorted first, so ordinals follow
    ''' alphabetical order and each display name starts out equal to its field name. For example,
    ''' columns Name and Age give "000§1Age§2Age§3N§41" and "001§1Name§2Name§3S§41". The list is
    ''' written to ViewState so later requests can restore it.
    ''' </summary>
    Private Sub BuildFieldArray()
        Dim aTmp As New ArrayList
        Dim sFld As String
        Dim sKey As String
        Dim sTyp As String
        Dim n As Integer

        aFlds = New ArrayList

        For n = 0 To dtSrc.Columns.Count - 1
            aTmp.Add(dtSrc.Columns(n).ColumnName)
        Next
        aTmp.Sort()

        For n = 0 To aTmp.Count - 1
            sFld = CStr(aTmp(n))
            sTyp = GetFieldType(sFld)
            sKey = MakeKey(sFld, sFld, sTyp, n)
            aFlds.Add(sKey)
        Next

        aTmp = Nothing

        Me.ViewState(Me.ID & "_Flds") = aFlds
    End Sub
    ''' <summary>
    ''' GetKey matches on field name and GetKeyByDisp on display name. Both return the whole key
    ''' string.
    ''' </summary>
    Private Function GetKey(ByVal sField As String) As String
        Return GetKey(sField, False)
    End Function
    Private Function GetKeyByDisp(ByVal sField As String) As String
        Return GetKey(sField, True)
    End Function
    ''' <summary>
    ''' Matching ignores case and surrounding spaces, and the first match wins. When nothing
    ''' matches, sKey is still Nothing, which VB's = treats as equal to "", so callers test the
    ''' result against the empty string.
    ''' </summary>
    Private Function GetKey(ByVal sField As String, ByVal bByDisp As Boolean) As String
        Dim n As Integer
        Dim sTmp As String
        Dim sKey As String

        LoadVars()

        If Not aFlds Is Nothing Then
            For n = 0 To aFlds.Count - 1
                If bByDisp Then
                    sTmp = CStr(GetKeyVal(CStr(aFlds(n)), KeyValType.FIELD_DISP_NAME))
                Else
                    sTmp = CStr(GetKeyVal(CStr(aFlds(n)), KeyValType.FIELD_NAME))
                End If

                If sField.ToUpper.Trim = sTmp.ToUpper.Trim Then
                    sKey = CStr(aFlds(n))
                    Exit For
                End If
            Next
        End If

        Return sKey
    End Function
    ''' <summary>
    ''' Reads one segment of a key. Ordinal and visibility sit at fixed places: the first three
    ''' characters and the last character. The three names sit between the "§n" markers, so a field
    ''' or display name that contains one of those markers would split in the wrong place.
    ''' </summary>
    Private Function GetKeyVal(ByVal sKey As String, ByVal ValType As KeyValType) As Object
        Dim n As Integer
        Dim n2 As Integer

        If ValType = KeyValType.ORD Then
            ' Val reads the zero-padded prefix, so "012§1..." yields 12.
            Return CInt(Val(Left(sKey, 3)))
        ElseIf ValType = KeyValType.VISIBLE Then
            ' The last character is the visibility flag written by MakeKey: "1" gives True and "0"
            ' gives False.
            Return Not Val(Right(sKey, 1)) = 0
        Else
            Select Case ValType
                Case KeyValType.FIELD_NAME
                    ' In "002§1Age§2Age§3N§41", IndexOf gives 3 for "§1" and 8 for "§2", so n is 4
                    ' and n2 is 9. Mid then starts at position 6 and takes 9 - 4 - 2 = 3
                    ' characters, giving "Age".
                    n = sKey.IndexOf("§1") + 1
                    n2 = sKey.IndexOf("§2") + 1
                    Return Mid(sKey, n + 2, n2 - n - 2)
                Case KeyValType.FIELD_DISP_NAME
                    n = sKey.IndexOf("§2") + 1
                    n2 = sKey.IndexOf("§3") + 1
                    Return Mid(sKey, n + 2, n2 - n - 2)
                Case KeyValType.FIELD_TYPE
                    n = sKey.IndexOf("§3") + 1
                    n2 = sKey.IndexOf("§4") + 1
                    Return Mid(sKey, n + 2, n2 - n - 2)
            End Select
        End If
    End Function
    ''' <summary>
    ''' Key layout: three-digit ordinal, "§1" field name, "§2" display name, "§3" type code, "§4"
    ''' and a final 1 or 0 for visibility. For example, MakeKey("Age", "Age", "N", 2) gives
    ''' "002§1Age§2Age§3N§41". The zero padding makes a plain string sort of the keys order them by
    ''' ordinal up to 999.
    ''' </summary>
    Private Function MakeKey(ByVal sFldName As String, ByVal sFldDispName As String, ByVal sFldTyp As String, ByVal nOrd As Integer, Optional ByVal bVis As Boolean = True) As String
        Return (nOrd.ToString.PadLeft(3, "0"c) & "§1" & sFldName & "§2" & sFldDispName & "§3" & sFldTyp & "§4" & IIf(bVis, 1, 0))
    End Function
    ''' <summary>
    ''' Returns a rewritten copy of the key with one segment replaced. Callers must store the
    ''' returned string, because the key passed in is not changed.
    ''' </summary>
    Private Function SetKeyVal(ByVal sKey As String, ByVal ValType As KeyValType, ByVal Value As Object) As String
        Dim n As Integer
        Dim n2 As Integer

        If ValType = KeyValType.ORD Then
            ' The new ordinal is padded back to three digits and the old three-digit prefix is
            ' dropped. Setting 7 on "012§1..." gives "007§1...".
            Return (CType(Value, String).PadLeft(3, "0"c) & Right(sKey, sKey.Length - 3))
        ElseIf ValType = KeyValType.VISIBLE Then
            Return (Left(sKey, sKey.Length - 1) & IIf(CBool(Value), "1", "0"))
        Else
            Select Case ValType
                Case KeyValType.FIELD_NAME
                    n = sKey.IndexOf("§1") + 1
                    n2 = sKey.IndexOf("§2") + 1
                    ' Left keeps everything through the opening marker, such as "002§1". Right
                    ' keeps everything from the closing marker on, such as "§2Age§3N§41". The new
                    ' value goes between them.
                    Return CStr(Left(sKey, n + 1) & Value & Right(sKey, sKey.Length - n2 + 1))
                Case KeyValType.FIELD_DISP_NAME
                    n = sKey.IndexOf("§2") + 1
                    n2 = sKey.IndexOf("§3") + 1
                    Return CStr(Left(sKey, n + 1) & Value & Right(sKey, sKey.Length - n2 + 1))
                Case KeyValType.FIELD_TYPE
                    n = sKey.IndexOf("§3") + 1
                    n2 = sKey.IndexOf("§4") + 1
                    Return CStr(Left(sKey, n + 1) & Value & Right(sKey, sKey.Length - n2 + 1))
            End Select
        End If
    End Function
    ''' <summary>
    ''' Changes only the stored key; the list boxes show the new name after UpdateFieldChanges.
    ''' Display names serve as lookup keys in rule text, BuildOrd and BuildSel, so each one should
    ''' stay distinct.
    ''' </summary>
    Public Sub SetFieldDisplayName(ByVal sFieldName As String, ByVal sDisplayName As String)
        Dim sKey As String = GetKey(sFieldName)
        sKey = SetKeyVal(sKey, KeyValType.FIELD_DISP_NAME, sDisplayName)
        UpdateKey(sFieldName, sKey)
    End Sub
    ''' <summary>
    ''' Moves one field to a new ordinal and shifts the fields in between by one so that the
    ''' ordinals stay a gap-free sequence. For example, with A0 B1 C2 D3, moving A to 2 gives B0 C1
    ''' A2 D3, and moving D to 1 instead gives A0 D1 B2 C3. The keys are then re-sorted and saved to
    ''' ViewState; the list boxes change after UpdateFieldChanges.
    ''' </summary>
    Public Sub SetFieldOrdinal(ByVal sFieldName As String, ByVal nOrdinal As Integer)
        Dim n As Integer
        Dim nCur As Integer
        Dim nTmp As Integer
        Dim sKey As String
        Dim sTmp As String
        Dim bGreater As Boolean

        LoadVars()

        ' Accepts ordinals from 0 through the field count. Anything outside that range throws, and
        ' so does a field name GetKey cannot find.
        If nOrdinal <= aFlds.Count And nOrdinal >= 0 Then
            sKey = GetKey(sFieldName)

            If sKey = "" Then
                Throw New Exception("SetFieldOrdinal: Field not found (" & sFieldName & ").")
            Else
                nCur = CInt(GetKeyVal(sKey, KeyValType.ORD))
                If nCur = nOrdinal Then
                    Exit Sub
                End If

                ' bGreater records the direction of the move. Moving down the order pulls the
                ' fields between the old and new places up by one, and moving up the order pushes
                ' them down by one.
                If nOrdinal > nCur Then
                    bGreater = True
                End If

                For n = 0 To aFlds.Count - 1
                    sKey = CStr(aFlds(n))
                    sTmp = CStr(GetKeyVal(sKey, KeyValType.FIELD_NAME))
                    nTmp = CInt(GetKeyVal(sKey, KeyValType.ORD))

                    If sTmp.ToUpper = sFieldName.ToUpper Then
                        sKey = SetKeyVal(sKey, KeyValType.ORD, nOrdinal)
                    ElseIf nTmp > nCur And nTmp <= nOrdinal And bGreater Then
                        sKey = SetKeyVal(sKey, KeyValType.ORD, nTmp - 1)
                    ElseIf nTmp >= nOrdinal And nTmp < nCur And Not bGreater Then
                        sKey = SetKeyVal(sKey, KeyValType.ORD, nTmp + 1)
                    End If

                    aFlds(n) = sKey
                Next
            End If
        Else
            Throw New Exception("SetFieldOrdinal: Invalid ordinal position.")
        End If

        ' Sorting the keys by their zero-padded prefix puts aFlds back in ordinal order, which
        ' LoadFields and the by-value list sorts depend on.
        aFlds.Sort()
        Me.ViewState(Me.ID & "_Flds") = aFlds
    End Sub
    ''' <summary>
    ''' A hidden field keeps its key but LoadFields leaves it out of the three available-field
    ''' lists; the change appears after UpdateFieldChanges.
    ''' </summary>
    Public Sub SetFieldVisibility(ByVal sFieldName As String, ByVal bVisible As Boolean)
        Dim sKey As String = GetKey(sFieldName)
        sKey = SetKeyVal(sKey, KeyValType.VISIBLE, bVisible)
        UpdateKey(sFieldName, sKey)
    End Sub
    ''' <summary>
    ''' The selected-field list, the rules and the sort list are emptied because their items carry
    ''' the old key strings and display names. LoadFields then refills the available lists from
    ''' aFlds. Calling this before DataBind throws.
    ''' </summary>
    Public Sub UpdateFieldChanges()
        LoadVars()
        If bDataBound Then
            oLst2.Items.Clear()
            oLst4.Items.Clear()
            oLst6.Items.Clear()

            LoadFields()
        Else
            Throw New Exception("UpdateFieldChanges: Fields can not be updated until the data has been bound to the control.")
        End If
    End Sub
    ''' <summary>
    ''' Replaces the key whose field name matches, ignoring case and spaces. When no field matches,
    ''' aFlds is left unchanged and no error is raised.
    ''' </summary>
    Private Sub UpdateKey(ByVal sField As String, ByVal sKey As String)
        Dim n As Integer
        Dim sTmp As String

        LoadVars()

        If Not aFlds Is Nothing Then
            For n = 0 To aFlds.Count - 1
                sTmp = CStr(GetKeyVal(CStr(aFlds(n)), KeyValType.FIELD_NAME))
                If sTmp.ToUpper.Trim = sField.ToUpper.Trim Then
                    aFlds(n) = sKey
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Builds every child control and the three wizard panels from scratch. The controls are
    ''' recreated on each request, so the handlers attached here must be attached again each time
    ''' for postback events to reach them. Visibility and texts set here are the starting state;
    ''' SetPaging and the event handlers change them later.
    ''' </summary>
    Protected Overrides Sub CreateChildControls()
        ' Clearing first lets RenderContents call this again at design time without adding a
        ' second table.
        Me.Controls.Clear()

        Me.oBeta1 = New Label
        Me.oCmd1 = New Button
        Me.oCmd2 = New Button
        Me.oCmd3 = New Button
        Me.oCmd4 = New Button
        Me.oCmd5 = New Button
        Me.oCmd6 = New Button
        Me.oCmd7 = New Button
        Me.oCmd8 = New Button
        Me.oCmd9 = New Button
        Me.oCmd10 = New Button
        Me.oCmd11 = New Button
        Me.oCmd12 = New Button
        Me.oCmd13 = New Button
        Me.oCmd14 = New Button
        Me.oCmd15 = New Button
        Me.oCmd16 = New Button
        Me.oCmd17 = New Button
        Me.oCmd18 = New Button
        Me.oCmd19 = New Button
        Me.oCmd20 = New Button
        Me.oCmd21 = New Button
        Me.oCmd22 = New Button
        Me.oCmd23 = New Button
        Me.oCmd24 = New Button
        Me.oCmd25 = New Button
        Me.oCmd26 = New Button
        Me.oCmd27 = New Button
        Me.oCmd28 = New Button
        Me.oCmd29 = New Button
        Me.oCmd30 = New Button
        Me.oCmd31 = New Button
        Me.oCncl = New Button
        Me.oCnt1 = New Label
        Me.oDDL1 = New DropDownList
        Me.oLbl1 = New Label
        Me.oLbl2 = New Label
        Me.oLbl3 = New Label
        Me.oLbl4 = New Label
        Me.oLbl5 = New Label
        Me.oLbl6 = New Label
        Me.oLbl7 = New Label
        Me.oLst1 = New ListBox
        Me.oLst2 = New ListBox
        Me.oLst3 = New ListBox
        Me.oLst4 = New ListBox
        Me.oLst5 = New ListBox
        Me.oLst6 = New ListBox
        Me.oNav1 = New Button
        Me.oNav2 = New Button
        Me.oNavLable1 = New Label
        Me.oOpt1 = New RadioButtonList
        Me.oPnl1 = New Panel
        Me.oPnl2 = New Panel
        Me.oPnl3 = New Panel
        Me.oSQL1 = New TextBox
        Me.oTbl = New HtmlTable
        Me.oTblC1 = New HtmlTableCell
        Me.oTblC2 = New HtmlTableCell
        Me.oTblC3 = New HtmlTableCell
        Me.oTblC4 = New HtmlTableCell
        Me.oTblR1 = New HtmlTableRow
        Me.oTblR2 = New HtmlTableRow
        Me.oTblR3 = New HtmlTableRow
        Me.oTxt1 = New TextBox
        Me.oTxt2 = New TextBox

#Region " Step 1 "
        ' SetBaseAttr takes top, left and z-index in pixels. Every control inside a panel is
        ' positioned absolutely, so these numbers alone lay out the step.
        Me.SetBaseAttr(Me.oLbl1, 0, 0, 1010)
        With Me.oLbl1
            .ID = "lblAHs1"
            .Text = "Available Fields:"
        End With

        Me.SetBaseAttr(Me.oLst1, 16, 0, 1020)
        Me.SetHW(Me.oLst1, 304, 168)
        With Me.oLst1
            .ID = "lstAHs1"
            .Rows = 7
            ' Double-clicking an available field clicks the hidden postback path of "Add Field".
            ' The script expects the rendered id to be the control ID, an underscore and the
            ' button ID, which is the form ASP.NET gives a child of this naming container when the
            ' control is not nested in another one.
            .Attributes.Add("onDblClick", "document.getElementById('" & Me.ID & "_cmdAHs1').click();")
        End With

        Me.SetBaseAttr(Me.oCmd1, 16, 175, 1030)
        Me.SetHW(Me.oCmd1, 24, 168)
        With Me.oCmd1
            .ID = "cmdAHs1"
            .Text = "Add Field >"
        End With

        Me.SetBaseAttr(Me.oCmd2, 42, 175, 1040)
        Me.SetHW(Me.oCmd2, 24, 168)
        With Me.oCmd2
            .ID = "cmdAHs2"
            .Text = "Add All Fields >>"
        End With

        Me.SetBaseAttr(Me.oCmd3, 68, 175, 1050)
        Me.SetHW(Me.oCmd3, 24, 168)
        With Me.oCmd3
            .ID = "cmdAHs3"
            .Text = "< Remove Field"
        End With

        Me.SetBaseAttr(Me.oCmd4, 94, 175, 1060)
        Me.SetHW(Me.oCmd4, 24, 168)
        With Me.oCmd4
            .ID = "cmdAHs4"
            .Text = "<< Remove All Fields"
        End With

        Me.SetBaseAttr(Me.oCmd5, 136, 175, 1070)
        Me.SetHW(Me.oCmd5, 24, 168)
        With Me.oCmd5
            .ID = "cmdAHs5"
            .Text = "Move Field Up"
        End With

        Me.SetBaseAttr(Me.oCmd6, 162, 175, 1080)
        Me.SetHW(Me.oCmd6, 24, 168)
        With Me.oCmd6
            .ID = "cmdAHs6"
            .Text = "Move Field Top"
        End With

        Me.SetBaseAttr(Me.oCmd7, 188, 175, 1090)
        Me.SetHW(Me.oCmd7, 24, 168)
        With Me.oCmd7
            .ID = "cmdAHs7"
            .Text = "Move Field Down"
        End With

        Me.SetHW(Me.oCmd8, 24, 168)
        Me.SetBaseAttr(Me.oCmd8, 214, 175, 1100)
        With Me.oCmd8
            .ID = "cmdAHs8"
            .Text = "Move Field Bottom"
        End With

        Me.SetBaseAttr(Me.oLbl2, 0, 352, 1110)
        With Me.oLbl2
            .ID = "lblAHs2"
            .Text = "Selected Fields:"
        End With

        Me.SetBaseAttr(Me.oLst2, 16, 352, 1120)
        Me.SetHW(Me.oLst2, 304, 168)
        With Me.oLst2
            .ID = "lstAHs2"
            .Rows = 7
            ' Double-clicking a selected field triggers "Remove Field", which mirrors the add
            ' behaviour of the left list.
            .Attributes.Add("onDblClick", "document.getElementById('" & Me.ID & "_cmdAHs3').click();")
        End With

        AddHandler Me.oCmd1.Click, AddressOf Me.cmdSel1_Click
        AddHandler Me.oCmd2.Click, AddressOf Me.cmdSel2_Click
        AddHandler Me.oCmd3.Click, AddressOf Me.cmdSel3_Click
        AddHandler Me.oCmd4.Click, AddressOf Me.cmdSel4_Click
        AddHandler Me.oCmd5.Click, AddressOf Me.cmdSel5_Click
        AddHandler Me.oCmd6.Click, AddressOf Me.cmdSel6_Click
        AddHandler Me.oCmd7.Click, AddressOf Me.cmdSel7_Click
        AddHandler Me.oCmd8.Click, AddressOf Me.cmdSel8_Click

        ' Each step panel has the same size and origin; the three panels share one table cell, and
        ' only one is visible at a time.
        Me.SetBaseAttr(Me.oPnl1, 0, 0, 900)
        Me.SetHW(Me.oPnl1, 328, 528)
        With Me.oPnl1
            .ID = "pnlAH1"
            .Attributes.Item("runat") = "server"
            .Controls.Add(Me.oLbl1)
            .Controls.Add(Me.oLst1)
            .Controls.Add(Me.oCmd1)
            .Controls.Add(Me.oCmd2)
            .Controls.Add(Me.oCmd3)
            .Controls.Add(Me.oCmd4)
            .Controls.Add(Me.oCmd5)
            .Controls.Add(Me.oCmd6)
            .Controls.Add(Me.oCmd7)
            .Controls.Add(Me.oCmd8)
            .Controls.Add(Me.oLbl2)
            .Controls.Add(Me.oLst2)
            .Visible = True
        End With

#End Region

#Region " Step 2 "
        Me.SetBaseAttr(Me.oLbl3, 0, 0, 1130)
        With Me.oLbl3
            .ID = "lblAHw1"
            .Text = "Available Fields:"
        End With

        Me.SetBaseAttr(Me.oLst3, 16, 0, 1140)
        Me.SetHW(Me.oLst3, 170, 168)
        With Me.oLst3
            .ID = "lstAHw1"
            .Rows = 7
            ' Picking a field posts back at once so that lstWhr1_SelectedIndexChanged and
            ' BuildWhrRule can enable the operator buttons that suit the field's type.
            .AutoPostBack = True
        End With

        Me.SetBaseAttr(Me.oCmd9, 16, 176, 1150)
        Me.SetHW(Me.oCmd9, 24, 168)
        With Me.oCmd9
            .ID = "cmdAHw1"
            .Text = "Is equal to..."
            ' Operator buttons start disabled. SetWhrOperators enables them once a field is
            ' picked, based on its type code.
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd10, 16, 352, 1160)
        Me.SetHW(Me.oCmd10, 24, 168)
        With Me.oCmd10
            .ID = "cmdAHw2"
            .Text = "Is not equal to..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd11, 42, 176, 1170)
        Me.SetHW(Me.oCmd11, 24, 168)
        With Me.oCmd11
            .ID = "cmdAHw3"
            .Text = "Is like..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd12, 42, 352, 1180)
        Me.SetHW(Me.oCmd12, 24, 168)
        With Me.oCmd12
            .ID = "cmdAHw4"
            .Text = "Is not like..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd13, 68, 176, 1190)
        Me.SetHW(Me.oCmd13, 24, 168)
        With Me.oCmd13
            .ID = "cmdAHw5"
            .Text = "Is less than..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd14, 68, 352, 1200)
        Me.SetHW(Me.oCmd14, 24, 168)
        With Me.oCmd14
            .ID = "cmdAHw6"
            .Text = "Is less than or equal to..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd15, 94, 176, 1210)
        Me.SetHW(Me.oCmd15, 24, 168)
        With Me.oCmd15
            .ID = "cmdAHw7"
            .Text = "Is greater than..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd16, 94, 352, 1220)
        Me.SetHW(Me.oCmd16, 24, 168)
        With Me.oCmd16
            .ID = "cmdAHw8"
            .Text = "Is greater than or equal to..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd17, 120, 176, 1210)
        Me.SetHW(Me.oCmd17, 24, 168)
        With Me.oCmd17
            .ID = "cmdAHw9"
            .Text = "Is in between..."
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oCmd18, 120, 352, 1220)
        Me.SetHW(Me.oCmd18, 24, 168)
        With Me.oCmd18
            .ID = "cmdAHw10"
            .Text = "Is not in between..."
            .Enabled = False
        End With

        ' Choice between comparing with typed or picked values ("0") and with another field of the
        ' same type ("1"). The lower-cased item text becomes part of the stored rule text, and
        ' SplitRule and WhereToRule depend on that wording.
        Me.SetBaseAttr(Me.oOpt1, 144, 264, 1230)
        With Me.oOpt1
            .ID = "optAHw1"
            .RepeatDirection = RepeatDirection.Horizontal
            .Items.Add(New ListItem("The Value(s)", "0"))
            .SelectedIndex = -1
            .Items.Add(New ListItem("Another Field", "1"))
            .SelectedIndex = 0
            .AutoPostBack = True
            .Enabled = False
        End With

        Me.SetBaseAttr(Me.oTxt1, 176, 176, 1240)
        ' A height of 0 tells SetHW to leave the height alone, so only the width is set.
        Me.SetHW(Me.oTxt1, 0, 152)
        With Me.oTxt1
            .ID = "txtAHw1"
            .Visible = False
        End With

        Me.SetBaseAttr(Me.oLbl4, 176, 336, 1250)
        Me.SetHW(Me.oLbl4, 16, 0)
        With Me.oLbl4
            .ID = "lblAHw2"
            .Text = "AND"
            .Visible = False
        End With

        Me.SetBaseAttr(Me.oTxt2, 176, 368, 1260)
        Me.SetHW(Me.oTxt2, 0, 152)
        With Me.oTxt2
            .ID = "txtAHw2"
            .Visible = False
        End With

        Me.SetBaseAttr(Me.oDDL1, 176, 176, 1270)
        Me.SetHW(Me.oDDL1, 0, 344)
        With Me.oDDL1
            .ID = "ddlAHw1"
            .Visible = False
        End With

        Me.SetBaseAttr(Me.oLbl5, 200, 0, 1280)
        Me.SetHW(Me.oLbl5, 20, 520)
        With Me.oLbl5
            .ID = "lblAHw4"
            ' BuildWhrRule rewrites this caption as the user picks a field, an operator and a
            ' value mode, so it shows the rule under construction.
            .Text = "&nbsp;Filter where ..."
            .BorderColor = Drawing.Color.DarkGray
            .BorderWidth = New System.Web.UI.WebControls.Unit("1px")
            .BorderStyle = BorderStyle.Inset
            .Style.Item("BORDER-WIDTH") = "1px"
            .Style.Item("BORDER-STYLE") = "inset"
        End With

        ' Holds the finished rules as text in the form "Filter where [Field] operator, the
        ' value(s): value". CvtWhrRulesToWhrStr rebuilds the SQL condition from these texts, so
        ' their wording must not change.
        Me.SetBaseAttr(Me.oLst4, 228, 0, 1290)
        Me.SetHW(Me.oLst4, 104, 384)
        With Me.oLst4
            .ID = "lstAHw2"
            .Rows = 7
            .Style.Item("overflow") = "scroll"
        End With

        Me.SetBaseAttr(Me.oCmd19, 228, 392, 1300)
        Me.SetHW(Me.oCmd19, 24, 128)
        With Me.oCmd19
            .ID = "cmdAHw11"
            .Text = "Add Rule"
        End With

        Me.SetBaseAttr(Me.oCmd20, 254, 392, 1310)
        Me.SetHW(Me.oCmd20, 24, 128)
        With Me.oCmd20
            .ID = "cmdAHw12"
            .Text = "Clear / Restart"
        End With

        Me.SetBaseAttr(Me.oCmd21, 280, 392, 1320)
        Me.SetHW(Me.oCmd21, 24, 128)
        With Me.oCmd21
            .ID = "cmdAHw13"
            .Text = "Delete Rule"
        End With

        Me.SetBaseAttr(Me.oCnt1, 306, 392, 1325)
        Me.SetHW(Me.oCnt1, 18, 128)
        With Me.oCnt1
            .ID = "lblAHw5"
            .Text = "0 Matches&nbsp;"
            .BorderColor = Drawing.Color.DarkGray
            .BorderWidth = New System.Web.UI.WebControls.Unit("1px")
            .BorderStyle = BorderStyle.Inset
            .Style.Item("BORDER-WIDTH") = "1px"
            .Style.Item("BORDER-STYLE") = "inset"
            .Style.Item("text-align") = "right"
            ' Shown or hidden according to the ShowWhereCount default; UpdateWhrCount writes the
            ' count into it after binding and after each rule change.
            .Visible = bShowCnt
        End With

        ' All ten operator buttons share cmdWhr1_Click, which takes the operator from the button's
        ' own text. Their Text values are therefore part of the logic.
        AddHandler Me.oCmd9.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd10.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd11.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd12.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd13.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd14.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd15.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd16.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd17.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd18.Click, AddressOf Me.cmdWhr1_Click
        AddHandler Me.oCmd19.Click, AddressOf Me.cmdWhr2_Click
        AddHandler Me.oCmd20.Click, AddressOf Me.cmdWhr3_Click
        AddHandler Me.oCmd21.Click, AddressOf Me.cmdWhr4_Click
        AddHandler Me.oLst3.SelectedIndexChanged, AddressOf Me.lstWhr1_SelectedIndexChanged
        AddHandler Me.oOpt1.SelectedIndexChanged, AddressOf Me.optWhr1_SelectedIndexChanged

        Me.SetBaseAttr(Me.oPnl2, 0, 0, 910)
        Me.SetHW(Me.oPnl2, 328, 528)
        With Me.oPnl2
            .ID = "pnlAH2"
            .Attributes.Item("runat") = "server"
            .Controls.Add(Me.oLbl3)
            .Controls.Add(Me.oLst3)
            .Controls.Add(Me.oCmd9)
            .Controls.Add(Me.oCmd10)
            .Controls.Add(Me.oCmd11)
            .Controls.Add(Me.oCmd12)
            .Controls.Add(Me.oCmd13)
            .Controls.Add(Me.oCmd14)
            .Controls.Add(Me.oCmd15)
            .Controls.Add(Me.oCmd16)
            .Controls.Add(Me.oCmd17)
            .Controls.Add(Me.oCmd18)
            .Controls.Add(Me.oOpt1)
            .Controls.Add(Me.oTxt1)
            .Controls.Add(Me.oLbl4)
            .Controls.Add(Me.oTxt2)
            .Controls.Add(Me.oDDL1)
            .Controls.Add(Me.oLbl5)
            .Controls.Add(Me.oLst4)
            .Controls.Add(Me.oCmd19)
            .Controls.Add(Me.oCmd20)
            .Controls.Add(Me.oCmd21)
            .Controls.Add(Me.oCnt1)
            ' Starts hidden; SetPaging decides which of the three panels is shown.
            .Visible = False
        End With

#End Region

#Region " Step 3 "
        Me.SetBaseAttr(Me.oLbl6, 0, 0, 1330)
        With Me.oLbl6
            .ID = "lblAHsr1"
            .Text = "Available Fields:"
        End With

        Me.SetBaseAttr(Me.oLst5, 16, 0, 1340)
        Me.SetHW(Me.oLst5, 304, 168)
        With Me.oLst5
            .ID = "lstAHsr1"
            .Rows = 7
            .Attributes.Add("onDblClick", "document.getElementById('" & Me.ID & "_cmdAHsr1').click();")
        End With

        Me.SetBaseAttr(Me.oCmd22, 16, 175, 1350)
        Me.SetHW(Me.oCmd22, 24, 168)
        With Me.oCmd22
            .ID = "cmdAHsr1"
            .Text = "Add Field >"
        End With

        Me.SetBaseAttr(Me.oCmd23, 42, 175, 1360)
        Me.SetHW(Me.oCmd23, 24, 168)
        With Me.oCmd23
            .ID = "cmdAHsr2"
            .Text = "Add All Fields >>"
        End With

        Me.SetBaseAttr(Me.oCmd24, 68, 175, 1370)
        Me.SetHW(Me.oCmd24, 24, 168)
        With Me.oCmd24
            .ID = "cmdAHsr3"
            .Text = "< Remove Field"
        End With

        Me.SetBaseAttr(Me.oCmd25, 94, 175, 1380)
        Me.SetHW(Me.oCmd25, 24, 168)
        With Me.oCmd25
            .ID = "cmdAHsr4"
            .Text = "<< Remove All Fields"
        End With

        Me.SetBaseAttr(Me.oCmd26, 136, 175, 1390)
        Me.SetHW(Me.oCmd26, 24, 168)
        With Me.oCmd26
            .ID = "cmdAHsr5"
            .Text = "Move Field Up"
        End With

        Me.SetBaseAttr(Me.oCmd27, 162, 175, 1400)
        Me.SetHW(Me.oCmd27, 24, 168)
        With Me.oCmd27
            .ID = "cmdAHsr6"
            .Text = "Move Field Top"
        End With

        Me.SetBaseAttr(Me.oCmd28, 188, 175, 1410)
        Me.SetHW(Me.oCmd28, 24, 168)
        With Me.oCmd28
            .ID = "cmdAHsr7"
            .Text = "Move Field Down"
        End With

        Me.SetBaseAttr(Me.oCmd29, 214, 175, 1420)
        Me.SetHW(Me.oCmd29, 24, 168)
        With Me.oCmd29
            .ID = "cmdAHsr8"
            .Text = "Move Field Bottom"
        End With

        ' Ascending and Descending toggle a " DESC" suffix on the selected sort item's text, which
        ' BuildOrd reads back.
        Me.SetBaseAttr(Me.oCmd30, 256, 175, 1425)
        Me.SetHW(Me.oCmd30, 24, 168)
        With Me.oCmd30
            .ID = "cmdAHsr9"
            .Text = "Ascending"
        End With

        Me.SetBaseAttr(Me.oCmd31, 282, 175, 1425)
        Me.SetHW(Me.oCmd31, 24, 168)
        With Me.oCmd31
            .ID = "cmdAHsr10"
            .Text = "Descending"
        End With

        Me.SetBaseAttr(Me.oLbl7, 0, 352, 1430)
        With Me.oLbl7
            .ID = "lblAHsr2"
            .Text = "Selected Fields:"
        End With

        Me.SetBaseAttr(Me.oLst6, 16, 352, 1430)
        Me.SetHW(Me.oLst6, 304, 168)
        With Me.oLst6
            .ID = "lstAHsr2"
            .Rows = 7
            .Attributes.Add("onDblClick", "document.getElementById('" & Me.ID & "_cmdAHsr3').click();")
        End With

        AddHandler Me.oCmd22.Click, AddressOf Me.cmdSrt1_Click
        AddHandler Me.oCmd23.Click, AddressOf Me.cmdSrt2_Click
        AddHandler Me.oCmd24.Click, AddressOf Me.cmdSrt3_Click
        AddHandler Me.oCmd25.Click, AddressOf Me.cmdSrt4_Click
        AddHandler Me.oCmd26.Click, AddressOf Me.cmdSrt5_Click
        AddHandler Me.oCmd27.Click, AddressOf Me.cmdSrt6_Click
        AddHandler Me.oCmd28.Click, AddressOf Me.cmdSrt7_Click
        AddHandler Me.oCmd29.Click, AddressOf Me.cmdSrt8_Click
        AddHandler Me.oCmd30.Click, AddressOf Me.cmdSrt9_Click
        AddHandler Me.oCmd31.Click, AddressOf Me.cmdSrt10_Click

        Me.SetBaseAttr(Me.oPnl3, 0, 0, 920)
        Me.SetHW(Me.oPnl3, 328, 528)
        With Me.oPnl3
            .ID = "pnlAH3"
            .Attributes.Item("runat") = "server"
            .Controls.Add(Me.oLbl6)
            .Controls.Add(Me.oLst5)
            .Controls.Add(Me.oCmd22)
            .Controls.Add(Me.oCmd23)
            .Controls.Add(Me.oCmd24)
            .Controls.Add(Me.oCmd25)
            .Controls.Add(Me.oCmd26)
            .Controls.Add(Me.oCmd27)
            .Controls.Add(Me.oCmd28)
            .Controls.Add(Me.oCmd29)
            .Controls.Add(Me.oCmd30)
            .Controls.Add(Me.oCmd31)
            .Controls.Add(Me.oLbl7)
            .Controls.Add(Me.oLst6)
            .Visible = False
        End With

#End Region

#Region " Paging Cell 1 "
        ' The three step panels are stacked in this single cell, so switching steps only changes
        ' their Visible flags.
        With Me.oTblC1
            .ColSpan = 2
            .Height = "330px"
            .Width = "530px"
            .Controls.Add(Me.oPnl1)
            .Controls.Add(Me.oPnl2)
            .Controls.Add(Me.oPnl3)
            .Visible = True
        End With

        With Me.oTblR1
            .Cells.Add(Me.oTblC1)
            .Visible = True
        End With
#End Region

#Region " Paging Cell 2 "
        Me.SetHW(Me.oSQL1, 48, 515)
        With Me.oSQL1
            .ID = "txtSQL1"
            .Text = ""
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .TextMode = TextBoxMode.MultiLine
            .Visible = True
        End With

        With Me.oTblC2
            .ColSpan = 2
            .Height = "50px"
            .Width = "530px"
            .Controls.Add(New LiteralControl("<span style=""font-family:Tahoma;font-size:11px;"">Current SQL Statement:</span><br>"))
            .Controls.Add(Me.oSQL1)
            .Visible = True
        End With
        With Me.oTblR2
            .Cells.Add(Me.oTblC2)
            ' The SQL row follows the ShowSQLWindow value, which UpdateSQLWindow also checks
            ' before it rebuilds the text.
            .Visible = bShowSQL
        End With
#End Region

#Region " Paging Cell 3 - 7  "
        With Me.oNavLable1
            .ID = "lblNav1"
            .Text = "Select Fields:"
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .Font.Bold = True
            .Visible = True
        End With
        ' Step caption next to the navigation buttons. SetPaging, SetCurrentPage and the Back and
        ' Next handlers set its text for each step.
        With Me.oNavLable1
            .ID = "lblNav1"
            .Text = "Select Fields..."
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .Font.Bold = True
            .ForeColor = Drawing.Color.DarkGray
            .Visible = True
        End With

        With Me.oBeta1
            .ID = "lblBeta1"
            .Text = "<span style=""font-size: 25px; font-weight: 700""><font color=""#FF0000"">BETA</font><font color=""#FFFF00"">BETA</font></span>"
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("25px")
            .Style.Item("FONT-SIZE") = "25px"
            .Font.Bold = True
            .ForeColor = Drawing.Color.Red
            ' Hidden label in the caption cell; its markup supplies its own colours.
            .Visible = False
        End With

        With Me.oTblC3
            .Align = "left"
            .Width = "300px"
            .Controls.Add(Me.oNavLable1)
            .Controls.Add(Me.oBeta1)
            .Visible = True
        End With

        Me.SetHW(Me.oCncl, 24, 62)
        With Me.oCncl
            .ID = "cmdCncl"
            .Text = "Cancel"
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .Visible = bShowCancel
            .Enabled = True
            ' Returning false from the confirm cancels the postback, so cmdCncl_Click runs only
            ' after the user agrees.
            .Attributes.Add("onClick", "return confirm('Are you sure you wish to cancel?');")
        End With
        Me.SetHW(Me.oNav1, 24, 62)
        With Me.oNav1
            .ID = "cmdNav1"
            .Text = "<< Back"
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .Visible = True
            .Enabled = False
        End With
        Me.SetHW(Me.oNav2, 24, 62)
        With Me.oNav2
            .ID = "cmdNav2"
            .Text = "Next >>"
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .Visible = True
            ' Back and Next start disabled. SetPaging enables Next once data is bound, and the
            ' step handlers manage both buttons from then on.
            .Enabled = False
        End With

        AddHandler Me.oCncl.Click, AddressOf Me.cmdCncl_Click
        AddHandler Me.oNav1.Click, AddressOf Me.cmdNav1_Click
        AddHandler Me.oNav2.Click, AddressOf Me.cmdNav2_Click

        With Me.oTblC4
            .Align = "right"
            .Width = "210px"
            .Controls.Add(Me.oCncl)
            .Controls.Add(Me.oNav1)
            .Controls.Add(Me.oNav2)
            .Visible = True
        End With

        With Me.oTblR3
            .Cells.Add(Me.oTblC3)
            .Cells.Add(Me.oTblC4)
            .Visible = True
        End With
#End Region

#Region " Add Rows "
        ' Row order: step panels, then the SQL box, then the caption and navigation buttons.
        With Me.oTbl
            .Rows.Add(Me.oTblR1)
            .Rows.Add(Me.oTblR2)
            .Rows.Add(Me.oTblR3)
            .Visible = True
        End With
#End Region

        Me.Controls.Add(Me.oTbl)

    End Sub
    Public Overrides Sub DataBind()
        ' The request host is checked before anything else. Unless it is the local machine or one
        ' of two fixed host names, binding throws.
        Dim sHost As String = Me.Page.Request.Url.Host

        '*****************
        '* Check LC
        '*****************
        If sHost <> "localhost" And _
        LCase(sHost) <> "www.vendor.example" And _
        LCase(sHost) <> "vendor.example" Then
            Throw New Exception("The evaluation version of the component will not function on a domain aside from localhost.  Current domain: '" & sHost.ToLower & "'.")
        End If

        ' With no DataSource set, DataBind does nothing more, so the control stays unbound and
        ' Next stays disabled.
        If Not dtSrc Is Nothing Then
            LoadVars()
            If bDataBound = True Then
                ' A second bind clears the lists, rules and keys left by the earlier one before
                ' the new table's fields are loaded.
                ClearAll()
            End If
            bDataBound = True
            Me.ViewState(Me.ID & "_DB") = True
            ' Order matters here. The keys must exist before LoadFields fills the lists, and
            ' bDataBound must be True before SetPaging so that Next is enabled. The table is
            ' stored in Session again so LoadVars finds the current one on postback.
            BuildFieldArray()
            LoadFields()
            SetPaging()
            UpdateWhrCount()
            Me.Page.Session(Me.ID & "_dtSrc") = dtSrc
        End If
    End Sub
    ''' <summary>
    ''' Without an HTTP context, which is the case in the designer, the children are rebuilt
    ''' directly so a preview can render. At run time EnsureChildControls reuses the controls
    ''' already built for the request.
    ''' </summary>
    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)

        AddAttributesToRender(writer)
        If HttpContext.Current Is Nothing Then
            CreateChildControls()
        Else
            Me.EnsureChildControls()
        End If
        MyBase.RenderContents(writer)

    End Sub
#End Region

#Region " Event Methods "
    ''' <summary>
    ''' Clears the guard so the next LoadVars call reads ViewState and Session again. Any values
    ''' LoadVars cached before Load, when ViewState may not yet have been restored, are then
    ''' replaced by the restored ones.
    ''' </summary>
    Private Sub AdHoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bVarLoad = False

    End Sub
    Private Sub cmdCncl_Click(ByVal sender As Object, ByVal e As EventArgs)
        LoadVars()
        ' Hiding the control stops it rendering; whatever happens next is left to the Canceled
        ' handler.
        Me.Visible = False
        RaiseEvent Canceled()
    End Sub
    ''' <summary>
    ''' Back from step 2 goes to step 1. Back from step 3 goes to step 2 when the filter step is
    ''' shown, otherwise to step 1. Next is re-enabled with its "Next &gt;&gt;" label because the
    ''' step being left was a later one.
    ''' </summary>
    Private Sub cmdNav1_Click(ByVal sender As Object, ByVal e As EventArgs)
        LoadVars()
        nCurPage = CInt(Me.ViewState(Me.ID & "_CurPage"))
        If nCurPage = 2 Then
            oPnl1.Visible = True
            oPnl2.Visible = False
            oPnl3.Visible = False

            oNav1.Enabled = False
            oNav2.Enabled = True

            oNav2.Text = "Next >>"
            oNavLable1.Text = "Select Fields..."

            nCurPage = 1
            Me.ViewState(Me.ID & "_CurPage") = nCurPage
            oNavLable1.Text = "Select Fields..."
        ElseIf nCurPage = 3 Then
            If bShowWhr Then
                oPnl1.Visible = False
                oPnl2.Visible = True
                oPnl3.Visible = False

                ' Back stays usable on the filter step only if the select step is there to go back
                ' to.
                oNav1.Enabled = bShowSel

                oNavLable1.Text = "Add Filters..."

                nCurPage = 2
                Me.ViewState(Me.ID & "_CurPage") = nCurPage

            Else
                oPnl1.Visible = True
                oPnl2.Visible = False
                oPnl3.Visible = False

                oNav1.Enabled = False

                oNavLable1.Text = "Select Fields..."

                nCurPage = 1
                Me.ViewState(Me.ID & "_CurPage") = nCurPage
            End If

            oNav2.Enabled = True
            oNav2.Text = "Next >>"
        End If
        RaiseEvent PageChanged()
    End Sub
    ''' <summary>
    ''' Next from step 1 requires at least one selected field. Each Next moves to the next visible
    ''' step; when no later step is shown, Finish is raised instead. The Next label turns into
    ''' "Finish" on the last visible step so the user can see which click ends the wizard.
    ''' </summary>
    Private Sub cmdNav2_Click(ByVal sender As Object, ByVal e As EventArgs)

        LoadVars()
        nCurPage = CInt(Me.ViewState(Me.ID & "_CurPage"))
        If nCurPage = 1 Then
            If oLst2.Items.Count > 0 Then
                If bShowWhr Then
                    oPnl1.Visible = False
                    oPnl2.Visible = True
                    oPnl3.Visible = False

                    oNav1.Enabled = True
                    oNav2.Enabled = True

                    oNav2.Text = CStr(IIf(bShowOrd, "Next >>", "Finish"))
                    oNavLable1.Text = "Add Filters..."

                    nCurPage = 2
                    Me.ViewState(Me.ID & "_CurPage") = nCurPage

                    RaiseEvent PageChanged()
                Else
                    If bShowOrd Then
                        oPnl1.Visible = False
                        oPnl2.Visible = False
                        oPnl3.Visible = True

                        oNav1.Enabled = True
                        oNav2.Enabled = True

                        oNav2.Text = "Finish"
                        oNavLable1.Text = "Determine Sorting..."

                        nCurPage = 3
                        Me.ViewState(Me.ID & "_CurPage") = nCurPage

                        RaiseEvent PageChanged()
                    Else
                        RaiseEvent Finish()
                    End If
                End If
            Else
                ' The alert is registered as a startup script, so it shows after the postback
                ' returns; the step does not change.
                Me.WriteJava(Me.Page, "alert('At least one field must be selected...');", "UserError")
                Exit Sub
            End If

        ElseIf nCurPage = 2 Then
            If bShowOrd Then
                oPnl1.Visible = False
                oPnl2.Visible = False
                oPnl3.Visible = True

                oNav1.Enabled = True
                oNav2.Enabled = True

                oNav2.Text = "Finish"
                oNavLable1.Text = "Determine Sorting..."

                nCurPage = 3
                Me.ViewState(Me.ID & "_CurPage") = nCurPage

                RaiseEvent PageChanged()
            Else
                RaiseEvent Finish()
            End If
        ElseIf nCurPage = 3 Then
            RaiseEvent Finish()
        End If

    End Sub
    Private Sub cmdSel1_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Each selection change rebuilds the SQL box so it tracks the lists.
        ListMove(oLst1, oLst2)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSel2_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListMoveAll(oLst1, oLst2)
        UpdateSQLWindow()
    End Sub
    ''' <summary>
    ''' A removed field goes back to the available list, which is then re-sorted by item value.
    ''' Since the values are keys with an ordinal prefix, this restores field order. The selection
    ''' index is kept at the same position rather than following the moved item.
    ''' </summary>
    Private Sub cmdSel3_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nTmp As Integer

        ListMove(oLst2, oLst1)
        nTmp = oLst1.SelectedIndex
        SortListBox(oLst1, False, True)
        oLst1.SelectedIndex = nTmp
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSel4_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nTmp As Integer

        ListMoveAll(oLst2, oLst1)
        nTmp = oLst1.SelectedIndex
        SortListBox(oLst1, False, True)
        oLst1.SelectedIndex = nTmp
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSel5_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPos(oLst2, True)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSel6_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPosAll(oLst2, True)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSel7_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPos(oLst2, False)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSel8_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPosAll(oLst2, False)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt1_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListMove(oLst5, oLst6)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt2_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListMoveAll(oLst5, oLst6)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt3_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nTmp As Integer

        ' Moving a sort field back strips its " DESC" suffix so the available list shows plain
        ' display names.
        ListMove(oLst6, oLst5, " DESC", True)
        nTmp = oLst5.SelectedIndex
        SortListBox(oLst5, False, True)
        oLst5.SelectedIndex = nTmp
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt4_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nTmp As Integer

        ListMoveAll(oLst6, oLst5, " DESC", True)
        nTmp = oLst5.SelectedIndex
        SortListBox(oLst5, False, True)
        oLst5.SelectedIndex = nTmp
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt5_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPos(oLst6, True)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt6_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPosAll(oLst6, True)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt7_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPos(oLst6, False)
        UpdateSQLWindow()
    End Sub
    Private Sub cmdSrt8_Click(ByVal sender As Object, ByVal e As EventArgs)
        ListPosAll(oLst6, False)
        UpdateSQLWindow()
    End Sub
    ''' <summary>
    ''' Ascending removes the " DESC" suffix from the selected sort item; an item that has no suffix
    ''' is left alone.
    ''' </summary>
    Private Sub cmdSrt9_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sTxt As String

        If oLst6.SelectedIndex >= 0 Then
            sTxt = oLst6.SelectedItem.Text
            If Right(sTxt, 5) = " DESC" Then
                oLst6.SelectedItem.Text = Left(sTxt, sTxt.Length - 5)
                UpdateSQLWindow()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Descending appends " DESC" once; an item that already ends with it is left alone.
    ''' </summary>
    Private Sub cmdSrt10_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sTxt As String

        If oLst6.SelectedIndex >= 0 Then
            sTxt = oLst6.SelectedItem.Text
            If Not Right(sTxt, 5) = " DESC" Then
                oLst6.SelectedItem.Text = sTxt & " DESC"
                UpdateSQLWindow()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the chosen operator as words taken from the button text. For example, "Is equal
    ''' to..." has 14 characters; Mid(text, 2, 10) gives "s equal to", and the leading "i" restores
    ''' "is equal to". The words are kept in ViewState under "_WhrSign" until the rule is added or
    ''' cleared.
    ''' </summary>
    Private Sub cmdWhr1_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim oCtl As Button
        oCtl = CType(sender, Button)
        Me.ViewState(Me.ID & "_WhrSign") = "i" & Mid(oCtl.Text, 2, oCtl.Text.Length - 4)

        ' Like and between rules can only compare with typed values, so the choice of another
        ' field is switched off for them.
        If oCtl.Text.IndexOf("like...") < 0 And oCtl.Text.IndexOf("between...") < 0 Then
            oOpt1.Enabled = True
        Else
            oOpt1.Enabled = False
        End If
        oCtl = Nothing

        ' BuildWhrRule must run first: it writes the operator into the caption, and SetWhrFields
        ' looks for "between" in that caption to decide whether to show the second box.
        BuildWhrRule()
        SetWhrFields()
    End Sub
    ''' <summary>
    ''' Adds the rule being built. It needs an operator in ViewState and a non-empty value from
    ''' GetWhrValue; GetWhrValue returns nothing for an invalid date, so no rule is added then. The
    ''' rule text is the caption without its "&amp;nbsp;" and " ..." plus the value, for example
    ''' "Filter where [Age] is greater than, the value(s): 30".
    ''' </summary>
    Private Sub cmdWhr2_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sRule As String
        Dim sVal As String

        sVal = GetWhrValue()

        If Not Me.ViewState(Me.ID & "_WhrSign") Is Nothing Then
            If Not sVal = "" Then
                sRule = BuildWhrRule(False)
                sRule = sRule & " " & sVal
                ' Duplicates are detected by exact rule text, so the same condition written with
                ' different spacing or case counts as a separate rule.
                If Not oLst4.Items.FindByText(sRule) Is Nothing Then
                    Me.WriteJava(Me.Page, "alert('This rule has already been added...');", "UserError")
                    Exit Sub
                End If

                oLst4.Items.Add(sRule)
                ' The alphabetical sort places rules with the same field and operator next to each
                ' other. CvtWhrRulesToWhrStr relies on that adjacency to OR them together inside
                ' one bracket.
                SortListBox(oLst4)

                UpdateSQLWindow()
                UpdateWhrCount()

                ' After the rule is stored, the inputs and the pending operator are reset so the
                ' next rule starts clean.
                Me.ViewState.Remove(Me.ID & "_WhrSign")
                oDDL1.Items.Clear()
                oDDL1.Visible = False
                oLbl4.Visible = False
                oTxt1.Text = ""
                oTxt1.Visible = False
                oTxt2.Text = ""
                oTxt2.Visible = False
                oOpt1.SelectedIndex = 0
                oOpt1.Enabled = False

                BuildWhrRule()

                oLst4.SelectedIndex = -1
                ' Reselects the new rule, which may have moved during the sort, so Delete Rule
                ' acts on it.
                oLst4.Items.FindByText(sRule).Selected = True
            End If
        Else
            Me.WriteJava(Me.Page, "alert('Some pieces of the rule are incomplete...');", "UserError")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clear / Restart discards only the rule being built; the rules already in the list stay.
    ''' </summary>
    Private Sub cmdWhr3_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.ViewState.Remove(Me.ID & "_WhrSign")
        oDDL1.Items.Clear()
        oDDL1.Visible = False
        oLbl4.Visible = False
        oTxt1.Text = ""
        oTxt1.Visible = False
        oTxt2.Text = ""
        oTxt2.Visible = False
        oOpt1.SelectedIndex = 0
        oOpt1.Enabled = False

        BuildWhrRule()
    End Sub
    ''' <summary>
    ''' Deletes the selected rule, refreshes the SQL box and the count, and selects the first
    ''' remaining rule so repeated deletes work without reselecting.
    ''' </summary>
    Private Sub cmdWhr4_Click(ByVal sender As Object, ByVal e As EventArgs)
        If oLst4.SelectedIndex >= 0 Then
            oLst4.Items.Remove(oLst4.SelectedItem)
            UpdateSQLWindow()
            UpdateWhrCount()
            If oLst4.Items.Count > 0 Then
                oLst4.SelectedIndex = 0
            End If
        Else
            Me.WriteJava(Me.Page, "alert('No rule was selected to remove...');", "UserError")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' A new field can have a different type, so the pending operator, the value inputs and the
    ''' field-or-value choice are reset before the caption is rebuilt.
    ''' </summary>
    Private Sub lstWhr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.ViewState.Remove(Me.ID & "_WhrSign")
        oDDL1.Items.Clear()
        oDDL1.Visible = False
        oLbl4.Visible = False
        oTxt1.Text = ""
        oTxt1.Visible = False
        oTxt2.Text = ""
        oTxt2.Visible = False
        oOpt1.SelectedIndex = 0
        oOpt1.Enabled = False

        BuildWhrRule()

    End Sub
    ''' <summary>
    ''' Switching between typed values and another field changes which input SetWhrFields shows, so
    ''' both the caption and the inputs are rebuilt.
    ''' </summary>
    Private Sub optWhr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        BuildWhrRule()
        SetWhrFields()

    End Sub
#End Region

#Region " Other Private Methods "
    ''' <summary>
    ''' Returns the control to its unbound look: all six lists emptied, the stored keys removed, the
    ''' rule inputs reset and the wizard on its first visible step.
    ''' </summary>
    Private Sub ClearAll()

        oLst1.Items.Clear()
        oLst2.Items.Clear()
        oLst3.Items.Clear()
        oLst4.Items.Clear()
        oLst5.Items.Clear()
        oLst6.Items.Clear()

        Me.ViewState.Remove(Me.ID & "_Flds")

        Me.ViewState.Remove(Me.ID & "_WhrSign")
        oDDL1.Items.Clear()
        oDDL1.Visible = False
        oLbl4.Visible = False
        oTxt1.Text = ""
        oTxt1.Visible = False
        oTxt2.Text = ""
        oTxt2.Visible = False
        oOpt1.SelectedIndex = 0
        oOpt1.Enabled = False
        oLbl5.Text = "&nbsp;Filter where"

        SetPaging()

    End Sub
    ''' <summary>
    ''' Returns True when the request host is neither the local machine nor one of two fixed host
    ''' names.
    ''' </summary>
    Private Function DemoMode() As Boolean
        Dim sHost As String = Me.Page.Request.Url.Host

        If sHost <> "localhost" And _
        LCase(sHost) <> "www.maker.example" And _
        LCase(sHost) <> "maker.example" Then
            Return True
        End If


        Return False


    End Function
    ''' <summary>
    ''' Applies the rules, in DataView form, to the table's DefaultView and reads the row count,
    ''' then clears the filter. DefaultView is one object shared with LoadExportData and
    ''' LoadUnqValues, which also set its RowFilter. Any failure, such as a missing table or a
    ''' filter the view rejects, yields 0.
    ''' </summary>
    Private Function GetWhereMatchCount() As Long
        Dim sWhr As String
        Dim oDV As DataView
        Dim nTmp As Long

        Try
            sWhr = CvtWhrRulesToWhrStr(True)

            oDV = dtSrc.DefaultView

            oDV.RowFilter = sWhr
            nTmp = oDV.Count
            oDV.RowFilter = ""

            oDV = Nothing

            Return nTmp
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Filters and sorts the source table's DefaultView and, when needed, copies the visible rows
    ''' into a new table and data set. With the select step shown, columns that are not among the
    ''' selected fields are removed from the copy. The work happens only when Session holds a table.
    ''' </summary>
    Private Sub LoadExportData(ByVal nOpt As Integer)

        If Not Me.Page.Session(Me.ID & "_dtSrc") Is Nothing Then

            Dim bFnd As Boolean
            Dim n As Integer
            Dim n2 As Integer
            Dim sFld As String
            Dim sOrd As String
            Dim sSel As String
            Dim sWhr As String
            Dim aTmp As New ArrayList

            LoadVars()

            dvFlt = dtSrc.DefaultView

            sOrd = BuildOrd()

            sWhr = CvtWhrRulesToWhrStr()

            dvFlt.RowFilter = sWhr
            dvFlt.Sort = sOrd

            ' A copy is needed for the table and data set outputs, and also whenever columns must
            ' be trimmed, because columns cannot be removed from the source table's own view.
            If nOpt > 1 Or bShowSel Then
                dsFlt = DataViewToDataSet(dvFlt)
                dtFlt = dsFlt.Tables(0)
            End If

            If bShowSel Then
                For n = 0 To dtFlt.Columns.Count - 1
                    bFnd = False
                    sFld = dtFlt.Columns(n).ColumnName
                    For n2 = 0 To oLst2.Items.Count - 1
                        ' The item value is a key, so GetKeyVal recovers the real column name. The
                        ' comparison with the column name is exact, including case.
                        If GetKeyVal(oLst2.Items(n2).Value, KeyValType.FIELD_NAME) = sFld Then
                            bFnd = True
                            Exit For
                        End If
                    Next

                    If Not bFnd Then
                        aTmp.Add(sFld)
                    End If
                Next

                ' Columns are collected first and removed afterwards, because removing them inside
                ' the scan would shift the indexes being walked.
                For n = 0 To aTmp.Count - 1
                    dtFlt.Columns.Remove(aTmp(n))
                Next
                dvFlt = dtFlt.DefaultView

                ' The table is taken out and added again, which leaves the trimmed table as the
                ' only one in the set.
                dsFlt.Tables.RemoveAt(0)
                dsFlt.Tables.Add(dtFlt)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the three available-field lists with each visible field, showing the display name and
    ''' carrying the full key as the value. Sorting by value orders the items by the ordinal prefix,
    ''' so SetFieldOrdinal controls the order shown.
    ''' </summary>
    Private Sub LoadFields()
        Dim n As Integer
        Dim sTxt As String
        Dim sVal As String

        oLst1.Items.Clear()
        oLst3.Items.Clear()
        oLst5.Items.Clear()

        For n = 0 To aFlds.Count - 1
            sVal = CStr(aFlds(n))

            If CBool(GetKeyVal(sVal, KeyValType.VISIBLE)) Then
                sTxt = CStr(GetKeyVal(sVal, KeyValType.FIELD_DISP_NAME))

                oLst1.Items.Add(New ListItem(sTxt, sVal))
                oLst3.Items.Add(New ListItem(sTxt, sVal))
                oLst5.Items.Add(New ListItem(sTxt, sVal))
            End If
        Next

        SortListBox(oLst1, False, True)
        SortListBox(oLst3, False, True)
        SortListBox(oLst5, False, True)

    End Sub
    ''' <summary>
    ''' Restores per-request state: the table from Session, then the keys, delimiters and flags from
    ''' ViewState. A missing flag is given its default and written back so later reads find it. The
    ''' bVarLoad guard makes the body run once until Load clears the flag, which lets most methods
    ''' call this freely at their start.
    ''' </summary>
    Private Sub LoadVars()

        If bVarLoad = False Then
            bVarLoad = True

            Try
                ' Reading Session throws when session state is unavailable; the error is swallowed
                ' and dtSrc keeps whatever it held.
                If Not Me.Page.Session(Me.ID & "_dtSrc") Is Nothing Then
                    dtSrc = CType(Me.Page.Session(Me.ID & "_dtSrc"), DataTable)
                End If
            Catch
            End Try

            If Not Me.ViewState(Me.ID & "_Flds") Is Nothing Then
                aFlds = CType(Me.ViewState(Me.ID & "_Flds"), ArrayList)
            End If

            If Not Me.ViewState(Me.ID & "_DtDlm") Is Nothing Then
                cDtDlm = CChar(Me.ViewState(Me.ID & "_DtDlm"))
            Else
                cDtDlm = "'"c
                Me.ViewState(Me.ID & "_DtDlm") = "'"
            End If

            If Not Me.ViewState(Me.ID & "_StrDlm") Is Nothing Then
                cStrDlm = CChar(Me.ViewState(Me.ID & "_StrDlm"))
            Else
                cStrDlm = "'"c
                Me.ViewState(Me.ID & "_StrDlm") = "'"
            End If

            If Not Me.ViewState(Me.ID & "_FldDlm") Is Nothing Then
                sFldDlm = CStr(Me.ViewState(Me.ID & "_FldDlm"))
            Else
                sFldDlm = "[]"
                Me.ViewState(Me.ID & "_FldDlm") = "[]"
            End If

            If Not Me.ViewState(Me.ID & "_WildCard") Is Nothing Then
                cWildCard = CChar(Me.ViewState(Me.ID & "_WildCard"))
            Else
                cWildCard = "%"c
                Me.ViewState(Me.ID & "_WildCard") = "%"
            End If

            If Not Me.ViewState(Me.ID & "_TblName") Is Nothing Then
                sTblName = CStr(Me.ViewState(Me.ID & "_TblName"))
            Else
                sTblName = "Temp"
                Me.ViewState(Me.ID & "_TblName") = "Temp"
            End If

            If Not Me.ViewState(Me.ID & "_DB") Is Nothing Then
                bDataBound = CBool(Me.ViewState(Me.ID & "_DB"))
            Else
                bDataBound = False
                Me.ViewState(Me.ID & "_DB") = False
            End If

            If Not Me.ViewState(Me.ID & "_DynFlt") Is Nothing Then
                bDynFlt = CBool(Me.ViewState(Me.ID & "_DynFlt"))
            Else
                bDynFlt = True
                Me.ViewState(Me.ID & "_DynFlt") = True
            End If

            If Not Me.ViewState(Me.ID & "_ShowCancel") Is Nothing Then
                bShowCancel = CBool(Me.ViewState(Me.ID & "_ShowCancel"))
            Else
                bShowCancel = False
                Me.ViewState(Me.ID & "_ShowCancel") = False
            End If

            If Not Me.ViewState(Me.ID & "_ShowCnt") Is Nothing Then
                bShowCnt = CBool(Me.ViewState(Me.ID & "_ShowCnt"))
            Else
                bShowCnt = True
                Me.ViewState(Me.ID & "_ShowCnt") = True
            End If

            If Not Me.ViewState(Me.ID & "_ShowOrd") Is Nothing Then
                bShowOrd = CBool(Me.ViewState(Me.ID & "_ShowOrd"))
            Else
                bShowOrd = True
                Me.ViewState(Me.ID & "_ShowOrd") = True
            End If

            If Not Me.ViewState(Me.ID & "_ShowSel") Is Nothing Then
                bShowSel = CBool(Me.ViewState(Me.ID & "_ShowSel"))
            Else
                bShowSel = True
                Me.ViewState(Me.ID & "_ShowSel") = True
            End If

            If Not Me.ViewState(Me.ID & "_ShowWhr") Is Nothing Then
                bShowWhr = CBool(Me.ViewState(Me.ID & "_ShowWhr"))
            Else
                bShowWhr = True
                Me.ViewState(Me.ID & "_ShowWhr") = True
            End If

            ' The delimiter string is split into an opening and a closing character, so "[]" gives
            ' '[' and ']'. A blank string means no delimiters and sets both characters to null
            ' characters.
            If Trim(sFldDlm) = "" Then
                cFldDlm1 = vbNullChar
                cFldDlm2 = vbNullChar
            Else
                cFldDlm1 = Left(sFldDlm, 1)
                If Len(sFldDlm) > 1 Then
                    cFldDlm2 = Mid(sFldDlm, 2, 1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Gives a control the shared font and an absolute position inside its panel. The z-index keeps
    ''' later controls above earlier ones where they overlap.
    ''' </summary>
    Private Sub SetBaseAttr(ByRef oCtl As WebControl, ByVal nTop As Long, ByVal nLeft As Long, ByVal nZIndex As Long)
        With oCtl
            .Font.Name = "Tahoma"
            .Style.Item("FONT") = "Tahoma"
            .Font.Size = New System.Web.UI.WebControls.FontUnit("11px")
            .Style.Item("FONT-SIZE") = "11px"
            .Style.Item("LEFT") = nLeft.ToString & "px"
            .Style.Item("Z-INDEX") = nZIndex.ToString
            .Style.Item("POSITION") = "absolute"
            .Style.Item("LEFT") = nLeft.ToString & "px"
            .Style.Item("TOP") = nTop.ToString & "px"
            .Visible = True
        End With
    End Sub
    ''' <summary>
    ''' Jumps straight to a step. It shows that step's panel, sets Back, Next and the caption as the
    ''' Next handler would, stores the step and raises PageChanged. It throws when the step is
    ''' hidden or is not 1, 2 or 3.
    ''' </summary>
    Private Sub SetCurrentPage(ByVal nPage As Integer)
        If nPage = 1 Then
            If bShowSel Then
                oPnl1.Visible = True
                oPnl2.Visible = False
                oPnl3.Visible = False

                oNav1.Enabled = False
                oNav2.Enabled = True

                oNav2.Text = "Next >>"
                oNavLable1.Text = "Select Fields..."

                nCurPage = 1
                Me.ViewState(Me.ID & "_CurPage") = nCurPage

                RaiseEvent PageChanged()
            Else
                Throw New Exception("The CurrentPage property has been set to a page that is not visible.")
            End If
        ElseIf nPage = 2 Then
            If bShowWhr Then
                oPnl1.Visible = False
                oPnl2.Visible = True
                oPnl3.Visible = False

                oNav1.Enabled = True
                oNav2.Enabled = True

                oNav2.Text = CStr(IIf(bShowOrd, "Next >>", "Finish"))
                oNavLable1.Text = "Add Filters..."

                nCurPage = 2
                Me.ViewState(Me.ID & "_CurPage") = nCurPage

                RaiseEvent PageChanged()
            Else
                Throw New Exception("The CurrentPage property has been set to a page that is not visible.")
            End If
        ElseIf nPage = 3 Then
            If bShowOrd Then
                oPnl1.Visible = False
                oPnl2.Visible = False
                oPnl3.Visible = True

                oNav1.Enabled = True
                oNav2.Enabled = True

                oNav2.Text = "Finish"
                oNavLable1.Text = "Determine Sorting..."

                nCurPage = 3
                Me.ViewState(Me.ID & "_CurPage") = nCurPage

                RaiseEvent PageChanged()
            Else
                Throw New Exception("The CurrentPage property has been set to a page that is not visible.")
            End If

        Else
            Throw New Exception("The CurrentPage property has been set to a page that does not exist.")
        End If
    End Sub
    ''' <summary>
    ''' Sets both the style entry and the Height or Width property so the size shows whichever one
    ''' the browser uses. A value of zero or less leaves that dimension unset.
    ''' </summary>
    Private Sub SetHW(ByRef oCtl As WebControl, ByVal nHeight As Long, ByVal nWidth As Long)
        With oCtl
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
    ''' <summary>
    ''' Puts the wizard on its first visible step: select, then filter, then sort. When all three
    ''' are hidden, the whole control is hidden and the step is stored as 0. Next is enabled only
    ''' once data is bound, and reads "Finish" when no later step exists.
    ''' </summary>
    Private Sub SetPaging()
        LoadVars()
        If bShowSel Then
            oPnl1.Visible = True
            oPnl2.Visible = False
            oPnl3.Visible = False

            oNav1.Enabled = False
            oNav2.Enabled = bDataBound

            ' On the select step, the label reads "Finish" only when both later steps are hidden.
            oNav2.Text = CStr(IIf(bShowWhr Or bShowOrd, "Next >>", "Finish"))
            oNavLable1.Text = "Select Fields..."
            Me.Visible = True
            nCurPage = 1
        ElseIf bShowWhr Then
            oPnl1.Visible = False
            oPnl2.Visible = True
            oPnl3.Visible = False

            oNav1.Enabled = False
            oNav2.Enabled = bDataBound

            oNav2.Text = CStr(IIf(bShowOrd, "Next >>", "Finish"))
            oNavLable1.Text = "Add Filters..."
            Me.Visible = True
            nCurPage = 2
        ElseIf bShowOrd Then
            oPnl1.Visible = False
            oPnl2.Visible = False
            oPnl3.Visible = True

            oNav1.Enabled = False
            oNav2.Enabled = bDataBound

            oNav2.Text = "Finish"
            oNavLable1.Text = "Determine Sorting..."

            Me.Visible = True
            nCurPage = 3
        Else
            Me.Visible = False
            nCurPage = 0
        End If

        Me.ViewState(Me.ID & "_CurPage") = nCurPage
    End Sub
    ''' <summary>
    ''' Rebuilds the SQL text only when the SQL window is shown, taking that setting from ViewState
    ''' and defaulting it to False. Hidden windows therefore cost no SQL building.
    ''' </summary>
    Private Sub UpdateSQLWindow()

        '/* if SQL window is suppose to be shown, write the 
        '/* latest version of the SQL statement.
        '/*****************************************************
        If Not Me.ViewState(Me.ID & "_ShowSQL") Is Nothing Then
            bShowSQL = CBool(Me.ViewState(Me.ID & "_ShowSQL"))
        Else
            bShowSQL = False
            Me.ViewState(Me.ID & "_ShowSQL") = False
        End If

        If bShowSQL Then
            oSQL1.Text = BuildSQL()
        End If

    End Sub
    ''' <summary>
    ''' Writes the number of matching rows into the count label when the count is shown, formatted
    ''' with thousands separators. For example, 12345 becomes "12,345 Matches".
    ''' </summary>
    Private Sub UpdateWhrCount()
        Dim nCnt As Long

        Me.EnsureChildControls()
        LoadVars()
        If bShowCnt Then
            nCnt = GetWhereMatchCount()
            oCnt1.Text = Format(nCnt, "#,##0") & " Matches&nbsp;"
        End If
    End Sub
#End Region

#Region " Other Public "
    ''' <summary>
    ''' Builds the caption for the rule under construction from the selected field, the stored
    ''' operator and the value mode. For example, with field Age, operator "is greater than" and
    ''' values chosen, the caption reads "&amp;nbsp;Filter where [Age] is greater than, the
    ''' value(s): ...". It also re-enables the operator buttons for the field's type.
    ''' </summary>
    Private Function BuildWhrRule(Optional ByVal bSpace As Boolean = True) As String
        Dim sRule As String
        Dim sTmp As String
        Dim sSgn As String

        LoadVars()

        sRule = "Filter where"
        ' Passing False omits the leading "&nbsp;", so the returned text can become a stored rule.
        sRule = CStr(IIf(bSpace, "&nbsp;", "")) & sRule

        If oLst3.SelectedIndex > -1 Then
            SetWhrOperators()
            sRule = sRule & " " & cFldDlm1 & oLst3.SelectedItem.Text & cFldDlm2
        End If

        If Not Me.ViewState(Me.ID & "_WhrSign") Is Nothing Then
            sSgn = CStr(Me.ViewState(Me.ID & "_WhrSign"))
            ' The option text is lower-cased so stored rules read "the value(s):" or "another
            ' field:", the exact wording that SplitRule and WhereToRule expect.
            sRule = sRule & " " & sSgn & ", " & oOpt1.SelectedItem.Text.ToLower & ":"
        End If

        sTmp = sRule
        sRule = sRule & " ..."
        oLbl5.Text = sRule

        ' Returns the caption without the trailing " ...", so cmdWhr2_Click can append the actual
        ' value.
        Return sTmp
    End Function
    ''' <summary>
    ''' Reduces a column's .NET type to a one-letter code by searching its full type name without
    ''' regard to case. String gives "S", any name containing "Date" gives "D", Boolean gives "B",
    ''' and everything else, integers and decimals included, gives "N". A column name that is not
    ''' found returns Nothing.
    ''' </summary>
    Private Function GetFieldType(ByVal sFld As String) As String
        Dim sTyp As String
        Dim n As Integer

        For n = 0 To dtSrc.Columns.Count - 1
            If dtSrc.Columns(n).ColumnName = sFld Then
                sTyp = dtSrc.Columns(n).DataType.FullName
                If InStr(sTyp, "String", CompareMethod.Text) > 0 Then
                    Return "S"
                ElseIf InStr(sTyp, "Date", CompareMethod.Text) > 0 Then
                    Return "D"
                ElseIf InStr(sTyp, "Bool", CompareMethod.Text) > 0 Then
                    Return "B"
                Else
                    Return "N"
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Turns the inputs into the value part of a rule, quoted to suit the field type. The second
    ''' value of a between rule is joined with " .AND. ", the marker SplitRule splits on. An invalid
    ''' date registers an alert and returns Nothing, which cmdWhr2_Click treats as no value.
    ''' </summary>
    Private Function GetWhrValue() As String
        Dim sTyp As String
        Dim sV1 As String
        Dim sV2 As String
        Dim nV1 As Double
        Dim nV2 As Double
        Dim dV1 As DateTime
        Dim dV2 As DateTime

        LoadVars()

        If oLst3.SelectedIndex >= 0 Then
            sTyp = CStr(GetKeyVal(oLst3.SelectedItem.Value, KeyValType.FIELD_TYPE))
        End If

        If oDDL1.Visible Then
            sV1 = oDDL1.SelectedItem.Text
            If oOpt1.SelectedIndex = 1 Then
                ' A field picked as the comparison target is wrapped in field delimiters;
                ' JoinRuleParts and WhereToRule recognise it by the opening delimiter.
                sV1 = cFldDlm1 & sV1 & cFldDlm2
            ElseIf sTyp = "B" Then
                ' Boolean rules store 1 or 0 rather than the words shown in the dropdown.
                sV1 = CStr(IIf(sV1 = "Yes", "1", "0"))
            Else
                ' Embedded delimiters are doubled, so O'Neil becomes 'O''Neil' with the default
                ' delimiter.
                sV1 = cStrDlm & sV1.Replace(CStr(cStrDlm), cStrDlm & cStrDlm) & cStrDlm
            End If
        ElseIf sTyp = "N" Then
            ' Val reads leading digits and ignores the rest, so "12abc" becomes 12 and an empty
            ' box becomes 0.
            nV1 = Val(oTxt1.Text)
            sV1 = nV1.ToString

            If oTxt2.Visible Then
                nV2 = Val(oTxt2.Text)
                sV2 = nV2.ToString
            End If

            ' For a between rule with 10 and 20 this gives "10 .AND. 20"; with a single value the
            ' text is just that number.
            sV1 = sV1 & CStr(IIf(Not sV2 = "", " .AND. " & sV2, ""))
        ElseIf sTyp = "D" Then

            If CheckDate(oTxt1.Text) Then
                dV1 = CDate(oTxt1.Text)
                sV1 = Format(dV1.ToString, "Short Date")
            Else
                Me.WriteJava(Me.Page, "alert('Invalid date...');", "UserError")
                Exit Function
            End If

            If oTxt2.Visible Then
                If CheckDate(oTxt2.Text) Then
                    dV2 = CDate(oTxt2.Text)
                    sV2 = Format(dV2.ToString, "Short Date")
                Else
                    Me.WriteJava(Me.Page, "alert('Invalid date...');", "UserError")
                    Exit Function
                End If
            End If

            ' Each date is wrapped in the date delimiter. JoinRuleParts later swaps these
            ' delimiters for # signs when building the DataView form.
            sV1 = cDtDlm & sV1 & cDtDlm & CStr(IIf(Not sV2 = "", " .AND. " & cDtDlm & sV2 & cDtDlm, ""))
        Else
            ' String rules reached here are like rules, so the text is wrapped in the wildcard on
            ' both sides: abc becomes '%abc%' with the defaults.
            sV1 = cStrDlm & cWildCard & oTxt1.Text.Replace(CStr(cStrDlm), cStrDlm & cStrDlm) & cWildCard & cStrDlm
        End If

        Return sV1

    End Function
    ''' <summary>
    ''' Lists the other fields that share the selected field's type code, for rules comparing two
    ''' fields. The item value is the type code, an underscore and the display name, while
    ''' GetWhrValue reads only the item text.
    ''' </summary>
    Private Sub LoadFieldsOfType()
        Dim n As Integer
        Dim sTxt As String
        Dim sFld As String
        Dim sTyp As String
        Dim sVal As String

        sFld = oLst3.SelectedItem.Text
        sTyp = CStr(GetKeyVal(oLst3.SelectedItem.Value, KeyValType.FIELD_TYPE))
        oDDL1.Items.Clear()

        For n = 0 To oLst3.Items.Count - 1
            sTxt = oLst3.Items(n).Text
            sVal = CStr(GetKeyVal(oLst3.Items(n).Value, KeyValType.FIELD_TYPE))
            If sVal = sTyp And Not sTxt = sFld Then
                oDDL1.Items.Add(New ListItem(sTxt, sVal & "_" & sTxt))
            End If
        Next

        SortListBox(oDDL1)

    End Sub
    ''' <summary>
    ''' Fills the value dropdown with the distinct, trimmed values of the selected field, skipping
    ''' nulls. With dynamic filtering on, the rules already added restrict which rows are read. The
    ''' shared DefaultView filter is cleared afterwards.
    ''' </summary>
    Private Sub LoadUnqValues()
        Dim n As Integer
        Dim sTmp As String
        Dim sFld As String
        Dim sWhr As String

        LoadVars()

        sFld = CStr(GetKeyVal(oLst3.SelectedItem.Value, KeyValType.FIELD_NAME))

        oDDL1.Items.Clear()

        Dim oDV As DataView = dtSrc.DefaultView

        If bDynFlt Then
            sWhr = CvtWhrRulesToWhrStr(True)
        End If
        oDV.RowFilter = sWhr

        For n = 0 To oDV.Count - 1
            If Not IsDBNull(oDV(n).Item(sFld)) Then
                sTmp = Trim(CStr(oDV(n).Item(sFld)))
                ' Duplicates are detected by exact text after trimming, so values that differ only
                ' in surrounding spaces appear once.
                If oDDL1.Items.FindByText(sTmp) Is Nothing Then
                    oDDL1.Items.Add(New ListItem(sTmp))
                End If
            End If
        Next

        oDV.RowFilter = ""
        oDV = Nothing

        SortListBox(oDDL1)

    End Sub
    ''' <summary>
    ''' Shows the input that suits the value mode and the field type. Another field gives a dropdown
    ''' of same-type fields. Boolean gives a No/Yes dropdown. String gives a text box for like rules
    ''' and a dropdown of existing values otherwise. Date and numeric give one text box, or two for
    ''' between rules.
    ''' </summary>
    Private Sub SetWhrFields()
        If oOpt1.SelectedIndex = 1 Then
            oTxt1.Visible = False
            oLbl4.Visible = False
            oTxt2.Visible = False
            oDDL1.Visible = True
            LoadFieldsOfType()
        Else
            oTxt1.Visible = False
            oLbl4.Visible = False
            oTxt2.Visible = False
            oDDL1.Visible = False

            Select Case GetKeyVal(oLst3.SelectedItem.Value, KeyValType.FIELD_TYPE)
                Case "B" 'Boolean
                    With oDDL1
                        .Visible = True
                        .Items.Clear()
                        .Items.Add(New ListItem("No", "0"))
                        .Items.Add(New ListItem("Yes", "1"))
                    End With
                Case "S" 'String
                    Dim sRule As String = CStr(Me.ViewState(Me.ID & "_WhrSign"))
                    ' The stored operator words end in " like" for both "is like" and "is not
                    ' like", so both get free text for wildcard matching.
                    If Right(sRule, 5) = " like" Then
                        With oTxt1
                            .Visible = True
                            .Text = ""
                            .Style.Item("text-align") = "left"
                        End With
                    Else
                        oDDL1.Visible = True
                        LoadUnqValues()
                    End If
                Case "D" 'Date
                    With oTxt1
                        .Visible = True
                        .Text = ""
                        .Style.Item("text-align") = "left"
                    End With

                    ' The caption already holds the operator words, because BuildWhrRule ran just
                    ' before, so "between" there means a second bound is needed.
                    If InStr(oLbl5.Text, "between", CompareMethod.Text) > 0 Then
                        oLbl4.Visible = True
                        With oTxt2
                            .Visible = True
                            .Text = ""
                            .Style.Item("text-align") = "left"
                        End With
                    End If
                Case "N" 'Numeric
                    With oTxt1
                        .Visible = True
                        .Text = ""
                        .Style.Item("text-align") = "right"
                    End With

                    If InStr(oLbl5.Text, "between", CompareMethod.Text) > 0 Then
                        oLbl4.Visible = True
                        With oTxt2
                            .Visible = True
                            .Text = ""
                            .Style.Item("text-align") = "right"
                        End With
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Enables the operators that make sense for the type code. Equal and not-equal are on for
    ''' every type, like and not-like only for strings, and the ordering and range operators only
    ''' for dates and numbers.
    ''' </summary>
    Private Sub SetWhrOperators()
        Dim sTyp As String

        sTyp = CStr(GetKeyVal(oLst3.SelectedItem.Value, KeyValType.FIELD_TYPE))

        oCmd9.Enabled = True
        oCmd10.Enabled = True
        oCmd11.Enabled = sTyp = "S"
        oCmd12.Enabled = sTyp = "S"

        If sTyp = "S" Or sTyp = "B" Then
            oCmd13.Enabled = False
            oCmd14.Enabled = False
            oCmd15.Enabled = False
            oCmd16.Enabled = False
            oCmd17.Enabled = False
            oCmd18.Enabled = False
        Else
            oCmd13.Enabled = True
            oCmd14.Enabled = True
            oCmd15.Enabled = True
            oCmd16.Enabled = True
            oCmd17.Enabled = True
            oCmd18.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Builds the ORDER BY list from the sort list in its displayed order, mapping each display
    ''' name back to its field name. For example, items "Age DESC" and "Name" give "[Age] DESC,
    ''' [Name]". With an empty list it returns Nothing, which callers compare as "".
    ''' </summary>
    Private Function BuildOrd() As String
        Dim n As Integer
        Dim sTmp As String
        Dim sFld As String
        Dim sKey As String
        Dim sOrd As String
        Dim bDesc As Boolean
        Dim sVal As String

        LoadVars()

        For n = 0 To oLst6.Items.Count - 1
            sTmp = oLst6.Items(n).Text

            If Right(sTmp, 5) = " DESC" Then
                bDesc = True
                sTmp = Left(sTmp, sTmp.Length - 5)
            Else
                bDesc = False
            End If

            sKey = GetKeyByDisp(sTmp)

            sFld = CStr(GetKeyVal(sKey, KeyValType.FIELD_NAME))

            sVal = CStr(sOrd & IIf(sOrd = "", "", ", ") & cFldDlm1 & sFld & cFldDlm2 & IIf(bDesc, " DESC", ""))

            sOrd = sVal
        Next

        Return sVal
    End Function
    ''' <summary>
    ''' Returns the selected fields in delimiters, comma-separated, when the select step is shown,
    ''' and "*" when it is hidden. Fields are looked up by display name, so display names must map
    ''' to one field each.
    ''' </summary>
    Private Function BuildSel() As String
        Dim n As Integer
        Dim sFld As String
        Dim sSel As String

        LoadVars()

        If bShowSel Then
            For n = 0 To oLst2.Items.Count - 1
                sFld = GetKeyByDisp(oLst2.Items(n).Text)
                sSel = sSel & CStr(IIf(sSel = "", "", ", ") & cFldDlm1 & GetKeyVal(sFld, KeyValType.FIELD_NAME) & cFldDlm2)
            Next
        Else
            sSel = "*"
        End If

        Return sSel

    End Function
    ''' <summary>
    ''' Builds the full statement from the selected fields (or "*" when none are selected), the
    ''' table name, the rules and the sort list. The WHERE and ORDER BY clauses are added only when
    ''' they have content, and the whole condition is wrapped in one pair of brackets.
    ''' </summary>
    Private Function BuildSQL() As String
        Dim n As Integer
        Dim sSQL As String
        Dim sSel As String
        Dim sFld As String
        Dim sWhr As String
        Dim sOrd As String

        sSQL = "SELECT "

        LoadVars()

        If oLst2.Items.Count > 0 Then
            For n = 0 To oLst2.Items.Count - 1
                sSel = sSel & CStr(IIf(sSel = "", "", ", ") & cFldDlm1 & GetKeyVal(oLst2.Items(n).Value, KeyValType.FIELD_NAME) & cFldDlm2)
            Next
        Else
            sSel = "*"
        End If

        sSQL = sSQL & sSel & " FROM " & cFldDlm1 & sTblName & cFldDlm2
        sWhr = CvtWhrRulesToWhrStr
        If Not sWhr = "" Then
            sSQL = sSQL & " WHERE (" & sWhr & ")"
        End If

        sOrd = BuildOrd()
        If Not sOrd = "" Then
            sSQL = sSQL & " ORDER BY " & sOrd
        End If

        Return sSQL
    End Function
    ''' <summary>
    ''' Turns the stored rules into one condition. Neighbouring rules with the same field and
    ''' operator are ORed inside a bracket, and everything else is joined with AND. For example,
    ''' rules [A] = 1, [A] = 2 and [B] &gt; 5 give "(([A] = 1) OR ([A] = 2)) AND ([B] &gt; 5)".
    ''' bForDO selects the DataView form and bForHR the readable form. With no rules it returns
    ''' Nothing.
    ''' </summary>
    Private Function CvtWhrRulesToWhrStr(Optional ByVal bForDO As Boolean = False, Optional ByVal bForHR As Boolean = False) As String

        LoadVars()

        If oLst4.Items.Count > 0 Then

            Dim n As Integer
            Dim sTmp As String
            Dim sJoin As String
            Dim sFld As String
            Dim sSgn As String
            Dim sVal1 As String
            Dim sVal2 As String
            Dim aFld As New ArrayList
            Dim aSgn As New ArrayList
            Dim aVal1 As New ArrayList
            Dim aVal2 As New ArrayList
            Dim bInBrackets As Boolean
            Dim bBegBracket As Boolean
            Dim bEndBracket As Boolean

            ' Every rule is split first so that the join loop can look one rule ahead.
            For n = 0 To oLst4.Items.Count - 1
                sTmp = oLst4.Items(n).Text
                SplitRule(sTmp, sFld, sSgn, sVal1, sVal2)
                aFld.Add(sFld)
                aSgn.Add(sSgn)
                aVal1.Add(sVal1)
                aVal2.Add(sVal2)
            Next

            bInBrackets = False

            For n = 0 To aFld.Count - 1
                bBegBracket = False
                bEndBracket = False

                sTmp = JoinRuleParts(CStr(aFld(n)), CStr(aSgn(n)), CStr(aVal1(n)), CStr(aVal2(n)), bForDO, bForHR)

                If n = aFld.Count - 1 Then
                    bEndBracket = True
                End If

                If Not bEndBracket Then
                    ' A bracket opens when the next rule has the same field and operator, which
                    ' the sorted rule list makes adjacent.
                    If aFld(n + 1) = aFld(n) And aSgn(n + 1) = aSgn(n) Then
                        bBegBracket = True
                    End If
                End If

                If n > 0 Then
                    If bInBrackets Then
                        sJoin = " OR "
                    Else
                        sJoin = " AND "
                    End If
                Else
                    sJoin = ""
                End If

                ' Three cases: the last rule closes an open bracket, a new group opens one, and a
                ' rule whose follower differs closes the group it ends. Any other rule is appended
                ' plainly.
                If bInBrackets And bEndBracket Then
                    bInBrackets = False
                    sTmp = sJoin & sTmp & ")"
                ElseIf Not bInBrackets And bBegBracket Then
                    bInBrackets = True
                    sTmp = sJoin & "(" & sTmp
                ElseIf bInBrackets And Not bBegBracket Then
                    bInBrackets = False
                    sTmp = sJoin & sTmp & ")"
                Else
                    sTmp = sJoin & sTmp
                End If

                CvtWhrRulesToWhrStr = CvtWhrRulesToWhrStr & sTmp

            Next

            aFld = Nothing
            aSgn = Nothing
            aVal1 = Nothing
            aVal2 = Nothing

            Return CvtWhrRulesToWhrStr
        Else
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Formats one rule. Outside the readable form, the display name is swapped for the real field
    ''' name. Between becomes ([f] &gt;= a AND [f] &lt;= b), and not between becomes ([f] &lt; a OR
    ''' [f] &gt; b). Other operators become ([f] op value), with a field value also mapped to its
    ''' real name.
    ''' </summary>
    Private Function JoinRuleParts(ByVal sFld As String, ByVal sSgn As String, ByVal sVal1 As String, ByVal sVal2 As String, ByVal bForDO As Boolean, ByVal bForHR As Boolean) As String
        Dim sRule As String
        Dim sTmp As String
        Dim sKey As String
        Dim sTyp As String

        If Not bForHR Then
            ' Delimiters are stripped before the lookup because the stored rule holds the display
            ' name inside them.
            sTmp = sFld.Replace(cFldDlm1, "")
            sTmp = sTmp.Replace(cFldDlm2, "")
            sKey = GetKeyByDisp(sTmp)
            sFld = cFldDlm1 & GetKeyVal(sKey, KeyValType.FIELD_NAME) & cFldDlm2
        End If

        If bForDO Then
            sTmp = sFld.Replace(cFldDlm1, "")
            sTmp = sTmp.Replace(cFldDlm2, "")
            sTyp = GetFieldType(sTmp)
            ' DataView filters need dates between # signs, so the date delimiters are swapped for
            ' # when the first value parses as a date.
            If sTyp = "D" Then
                sTmp = sVal1.Replace(cDtDlm, "")
                If CheckDate(sTmp) Then
                    sVal1 = sVal1.Replace(cDtDlm, "")
                    sVal1 = "#" & sVal1 & "#"
                    If Not sVal2 = "" Then
                        sVal2 = sVal2.Replace(cDtDlm, "")
                        sVal2 = "#" & sVal2 & "#"
                    End If
                End If

            End If
        ElseIf bForHR Then
            sTmp = sFld.Replace(cFldDlm1, "")
            sTmp = sTmp.Replace(cFldDlm2, "")
            sFld = sTmp
        End If

        If sSgn = "~" Or sSgn = "!~" Then
            If bForHR Then
                ' For the readable form the between bounds are spelled out, giving "(Age is
                ' greater than or equal to 10 AND Age is less than or equal to 20)".
                sRule = "(" & sFld & " " & SgnOprToStrOpr(CStr(IIf(sSgn = "~", ">=", "<"))) & " " & sVal1 & CStr(IIf(sSgn = "~", " AND ", " OR ")) & sFld & " " & SgnOprToStrOpr(CStr(IIf(sSgn = "~", "<=", ">"))) & " " & sVal2 & ")"
            Else
                ' Between with 10 and 20 gives "([Age] >= 10 AND [Age] <= 20)"; not between gives
                ' "([Age] < 10 OR [Age] > 20)".
                sRule = "(" & sFld & CStr(IIf(sSgn = "~", " >=", " <")) & " " & sVal1 & CStr(IIf(sSgn = "~", " AND ", " OR ")) & sFld & CStr(IIf(sSgn = "~", " <= ", " > ")) & sVal2 & ")"
            End If
        Else
            Dim sChkVal1 As String

            If bForHR Then
                sRule = "(" & sFld & " " & SgnOprToStrOpr(sSgn) & " " & sVal1 & ")"
            Else
                sChkVal1 = sVal1
                ' A value starting with the opening field delimiter names another field, stored by
                ' its display name, so it is mapped to the real field name here.
                If Left(sVal1, 1) = cFldDlm1 Then
                    sChkVal1 = sVal1.Replace(cFldDlm1, "")
                    sChkVal1 = sChkVal1.Replace(cFldDlm2, "")
                    sChkVal1 = GetKeyVal(GetKey(sChkVal1, True), KeyValType.FIELD_NAME)
                    sChkVal1 = cFldDlm1 & sChkVal1 & cFldDlm2
                End If
                sRule = "(" & sFld & " " & sSgn & " " & sChkVal1 & ")"
            End If
        End If

        Return sRule

    End Function
    ''' <summary>
    ''' Maps an operator symbol to the words shown in rules. Unknown symbols produce "Error".
    ''' </summary>
    Private Function SgnOprToStrOpr(ByVal sSgnOpr As String) As String
        Select Case sSgnOpr
            Case "="
                Return "is equal to"
            Case "<>"
                Return "is not equal to"
            Case "LIKE"
                Return "is like"
            Case "NOT LIKE"
                Return "is not like"
            Case ">"
                Return "is greater than"
            Case ">="
                Return "is greater than or equal to"
            Case "<"
                Return "is less than"
            Case "<="
                Return "is less than or equal to"
            Case "~"
                Return "is in between"
            Case "!~"
                Return "is not in between"
            Case Else
                Return "Error"
        End Select
    End Function
    ''' <summary>
    ''' Splits a stored rule into field, operator symbol and values. For example, "Filter where
    ''' [Age] is in between, the value(s): 10 .AND. 20" gives [Age], "~", "10" and "20". The field
    ''' part ends at the first closing delimiter, so a display name containing that character would
    ''' split early.
    ''' </summary>
    Private Sub SplitRule(ByVal sRule As String, ByRef sFld As String, ByRef sSgn As String, ByRef sVal1 As String, ByRef sVal2 As String)

        Dim n As Integer
        Dim sTmp As String

        'Strips the leading "Filter where " text of the rule.
        sRule = Right(sRule, sRule.Length - 13)

        ' IndexOf is zero-based, so adding 1 makes n the length of the field part including its
        ' closing delimiter: "[Age]" gives 5.
        n = sRule.IndexOf(cFldDlm2) + 1

        'This looks at the left part of the string and gets the field value
        sFld = Left(sRule, n)

        'This gets rid of the field name and any spaces for the trimmed section
        sRule = Trim(Right(sRule, sRule.Length - n))

        'looks for the next item, which is the operator, and ends prior to the comma.
        n = sRule.IndexOf(",")
        ' The operator words run up to the comma that BuildWhrRule writes before the value mode.
        sTmp = Left(sRule, n)
        sSgn = StrOprToSgnOpr(sTmp)

        'Removes everything up to and including the ":" to get the value part
        n = sRule.IndexOf(":") + 1
        sRule = Trim(Right(sRule, sRule.Length - n))

        'Determines if the value just stated uses the .AND. 
        n = sRule.IndexOf(" .AND. ")

        ' The separator " .AND. " is 7 characters long, hence n + 7 to reach the start of the
        ' second value.
        If n > 0 Then
            sVal1 = Trim(Left(sRule, n))
            sVal2 = Trim(Right(sRule, sRule.Length - (n + 7)))
        Else
            sVal1 = sRule
            sVal2 = ""
        End If

    End Sub
    ''' <summary>
    ''' Maps the operator words of a rule back to a symbol. Words that match none of the ten phrases
    ''' return Nothing.
    ''' </summary>
    Private Function StrOprToSgnOpr(ByVal sStrOpr As String) As String
        Dim sOpr As String

        sOpr = Trim(sStrOpr)

        If sOpr = "is equal to" Then
            Return "="
        ElseIf sOpr = "is not equal to" Then
            Return "<>"
        ElseIf sOpr = "is like" Then
            Return "LIKE"
        ElseIf sOpr = "is not like" Then
            Return "NOT LIKE"
        ElseIf sOpr = "is less than" Then
            Return "<"
        ElseIf sOpr = "is less than or equal to" Then
            Return "<="
        ElseIf sOpr = "is greater than" Then
            Return ">"
        ElseIf sOpr = "is greater than or equal to" Then
            Return ">="
        ElseIf sOpr = "is in between" Then
            Return "~"
        ElseIf sOpr = "is not in between" Then
            Return "!~"
        End If

    End Function
    ''' <summary>
    ''' Loads an ORDER BY list into the sort step, for example "[Age] DESC, [Name]". Fields not
    ''' found are skipped unless the two-argument form asks for an exception. Calling it before
    ''' DataBind throws.
    ''' </summary>
    Public Function ParseOrderByStatement(ByVal sOrderBy As String) As Boolean
        Return ParseOrderByStatement(sOrderBy, False, False)
    End Function
    Public Function ParseOrderByStatement(ByVal sOrderBy As String, ByVal bRaiseErrorIfFieldNotFound As Boolean) As Boolean
        Return ParseOrderByStatement(sOrderBy, bRaiseErrorIfFieldNotFound, False)
    End Function
    ''' <summary>
    ''' bInternal is True when ParseSQLStatement is the caller; it changes the wording of errors and
    ''' leaves the SQL box refresh to that caller.
    ''' </summary>
    Private Function ParseOrderByStatement(ByVal sOrderBy As String, ByVal bRaiseErrorIfFieldNotFound As Boolean, ByVal bInternal As Boolean) As Boolean
        LoadVars()
        Me.EnsureChildControls()

        Dim a() As String
        Dim bIsDesc As Boolean
        Dim n As Integer
        Dim sTmp As String
        Dim sFunc As String = CStr(IIf(bInternal, "ParseSQLStatement", "ParseOrderByStatement"))

        If bDataBound Then
            sTmp = sOrderBy.Replace(cFldDlm1, "")
            sTmp = sTmp.Replace(cFldDlm2, "")
            ' Delimiters are removed before splitting on commas. GetKey trims, so the spaces after
            ' each comma do no harm.
            a = sTmp.Split(",")
            ' All current sort fields are moved back first, so the parsed list replaces the
            ' existing one rather than adding to it.
            ListMoveAll(oLst6, oLst5)
            For n = 0 To a.GetUpperBound(0)
                sTmp = a(n)
                If Right(sTmp, 5) = " DESC" Then
                    sTmp = Left(sTmp, sTmp.Length - 5)
                    bIsDesc = True
                Else
                    bIsDesc = False
                End If

                If Not GetKey(sTmp) = "" Then
                    oLst5.SelectedIndex = -1
                    ' The item is found by display name because the available list shows display
                    ' names; the selected item is then moved with a " DESC" suffix when needed.
                    oLst5.Items.FindByText(CStr(GetKeyVal(GetKey(sTmp), KeyValType.FIELD_DISP_NAME))).Selected = True
                    ListMove(oLst5, oLst6, CStr(IIf(bIsDesc, " DESC", "")))
                ElseIf bRaiseErrorIfFieldNotFound Then
                    Throw New Exception(sFunc & ": Field(" & Trim(a(n)) & ") not found in current data.")
                End If

            Next

            If Not bInternal Then
                UpdateSQLWindow()
            End If

            Return True
        Else
            Throw New Exception(sFunc & " method executed prior to DataBind.  The data must be bound in order to process a " & CStr(IIf(bInternal, "SQL", "order by")) & " statement.")
        End If
    End Function
    Public Function ParseSelectStatement(ByVal sSelect As String) As Boolean
        Return ParseSelectStatement(sSelect, False, False)
    End Function
    Public Function ParseSelectStatement(ByVal sSelect As String, ByVal bRaiseErrorIfFieldNotFound As Boolean) As Boolean
        Return ParseSelectStatement(sSelect, bRaiseErrorIfFieldNotFound, False)
    End Function
    ''' <summary>
    ''' Loads a select list into the field-selection step, replacing the current selection. "*"
    ''' matches no field, so it leaves nothing selected unless the caller asked for an exception on
    ''' unknown fields.
    ''' </summary>
    Private Function ParseSelectStatement(ByVal sSelect As String, ByVal bRaiseErrorIfFieldNotFound As Boolean, ByVal bInternal As Boolean) As Boolean
        LoadVars()
        Me.EnsureChildControls()

        Dim a() As String
        Dim n As Integer
        Dim sTmp As String
        Dim sFunc As String = CStr(IIf(bInternal, "ParseSQLStatement", "ParseSelectStatement"))

        If bDataBound Then
            sTmp = sSelect.Replace(cFldDlm1, "")
            sTmp = sTmp.Replace(cFldDlm2, "")
            a = sTmp.Split(",")
            ListMoveAll(oLst2, oLst1)
            For n = 0 To a.GetUpperBound(0)
                If Not GetKey(a(n)) = "" Then
                    oLst1.SelectedIndex = -1
                    oLst1.Items.FindByText(CStr(GetKeyVal(GetKey(a(n)), KeyValType.FIELD_DISP_NAME))).Selected = True
                    ListMove(oLst1, oLst2)
                ElseIf bRaiseErrorIfFieldNotFound Then
                    Throw New Exception(sFunc & ": Field(" & Trim(a(n)) & ") not found in current data.")
                End If
            Next

            If Not bInternal Then
                UpdateSQLWindow()
            End If

            Return True
        Else
            Throw New Exception(sFunc & " method executed prior to DataBind.  The data must be bound in order to process a " & CStr(IIf(bInternal, "SQL", "select")) & " statement.")
        End If
    End Function
    ''' <summary>
    ''' Splits text of the shape BuildSQL writes into select, table, where and order parts and loads
    ''' each into the wizard. The keywords must be upper case with single spaces around them, as
    ''' BuildSQL writes them, because they are found with case-sensitive searches.
    ''' </summary>
    Public Function ParseSQLStatement(ByVal sSQL As String) As Boolean
        Return ParseSQLStatement(sSQL, False)
    End Function
    Public Function ParseSQLStatement(ByVal sSQL As String, ByVal bRaiseErrorIfFieldNotFound As Boolean) As Boolean
        LoadVars()
        Me.EnsureChildControls()

        Dim n As Integer
        Dim n2 As Integer
        Dim sSel As String
        Dim sWhr As String
        Dim sOrd As String
        Dim sFrm As String

        ' For "SELECT [A], [B] FROM [T]", n is 7 and n2 is 16, so Mid(sSQL, 8, 8) yields "[A],
        ' [B]".
        n = sSQL.IndexOf(" ") + 1
        n2 = sSQL.IndexOf(" FROM ") + 1

        sSel = Mid(sSQL, n + 1, n2 - n - 1)

        ' " FROM " is six characters long, so n becomes the one-based position of the table name;
        ' the later searches use n as a zero-based start, which begins one character past it.
        n = n2 + 6
        n2 = sSQL.IndexOf(" WHERE ", n) + 1

        If n2 > 1 Then
            sFrm = Mid(sSQL, n, n2 - n)

            n = n2 + 7
            n2 = sSQL.IndexOf(" ORDER BY ", n) + 1

            If n2 > 1 Then
                sWhr = Mid(sSQL, n, n2 - n)

                n = n2 + 10
                sOrd = Right(sSQL, sSQL.Length - n + 1)
            Else
                sWhr = Right(sSQL, sSQL.Length - n + 1)
            End If

            ' Drops the outer bracket pair BuildSQL puts around the whole condition, leaving the
            ' per-rule brackets for ParseWhereStatement.
            sWhr = Mid(sWhr, 2, sWhr.Length - 2)

        Else
            n2 = sSQL.IndexOf(" ORDER BY ", n) + 1

            If n2 > 1 Then
                sFrm = Mid(sSQL, n, n2 - n)

                n = n2 + 10
                sOrd = Right(sSQL, sSQL.Length - n + 1)
            Else
                sFrm = Right(sSQL, sSQL.Length - n + 1)
            End If

        End If

        sFrm = sFrm.Replace(cFldDlm1, "")
        sFrm = sFrm.Replace(cFldDlm2, "")

        ' The table named in the SQL replaces TableName, both in the field and in ViewState.
        sTblName = sFrm
        Me.ViewState(Me.ID & "_TblName") = sFrm

        ' The where and order parts are parsed only after the select part succeeds; each internal
        ' call skips its own refresh, so the SQL box and count are updated once at the end.
        If ParseSelectStatement(sSel, bRaiseErrorIfFieldNotFound, True) Then
            If Not sWhr = "" Then
                If ParseWhereStatement(sWhr, bRaiseErrorIfFieldNotFound, True) Then
                    If Not sOrd = "" Then
                        Call ParseOrderByStatement(sOrd, bRaiseErrorIfFieldNotFound, True)
                    End If
                End If
            ElseIf Not sOrd = "" Then
                Call ParseOrderByStatement(sOrd, bRaiseErrorIfFieldNotFound, True)
            End If
        End If

        UpdateSQLWindow()
        UpdateWhrCount()

        Return True
    End Function
    Public Function ParseWhereStatement(ByVal sWhere As String) As Boolean
        Return ParseWhereStatement(sWhere, False, False)
    End Function
    Public Function ParseWhereStatement(ByVal sWhere As String, ByVal bRaiseErrorIfFieldNotFound As Boolean) As Boolean
        Return ParseWhereStatement(sWhere, bRaiseErrorIfFieldNotFound, False)
    End Function
    ''' <summary>
    ''' Rebuilds the rule list from a condition by taking each bracketed piece in turn and
    ''' converting it with WhereToRule. The output of CvtWhrRulesToWhrStr parses back rule by rule,
    ''' although its OR grouping is not kept and is formed again from adjacency.
    ''' </summary>
    Private Function ParseWhereStatement(ByVal sWhere As String, ByVal bRaiseErrorIfFieldNotFound As Boolean, ByVal bInternal As Boolean) As Boolean
        LoadVars()
        Me.EnsureChildControls()

        Dim n, n2 As Integer
        Dim sRule As String
        Dim oErr As Exception
        Dim sFunc As String = CStr(IIf(bInternal, "ParseSQLStatement", "ParseWhereStatement"))

        If bDataBound Then
            oLst4.Items.Clear()
            Do
                Try
                    ' For "([Age] > 5) AND ([B] = 1)", n is 1 and n2 is 11. The piece taken
                    ' includes the ")" and the space after it; the brackets are removed and
                    ' WhereToRule trims the value.
                    n = sWhere.IndexOf("(") + 1
                    n2 = sWhere.IndexOf(")", n) + 1

                    If n > 0 Then
                        sRule = Mid(sWhere, n + 1, n2 - n + 1)
                        sRule = sRule.Replace("(", "")
                        sRule = sRule.Replace(")", "")

                        If sRule = "" Then
                            Exit Do
                        End If

                        sRule = WhereToRule(sRule)
                        If Not sRule = "" Then
                            oLst4.Items.Add(sRule)
                        ElseIf bRaiseErrorIfFieldNotFound Then
                            ' Raised after the loop, since its Catch ends the parsing quietly.
                            oErr = New Exception(sFunc & ": Field not found in current data.")
                            Exit Do
                        End If
                        ' Stops when the closing bracket ends the text; otherwise the text after
                        ' that bracket becomes the rest to parse.
                        If n2 = sWhere.Length Then
                            Exit Do
                        Else
                            sWhere = Right(sWhere, sWhere.Length - n2)
                        End If
                    Else
                        Exit Do
                    End If
                Catch
                    Exit Do
                End Try
            Loop

            If Not oErr Is Nothing Then
                Throw oErr
            End If

            If Not bInternal Then
                UpdateSQLWindow()
                UpdateWhrCount()
            End If

            Return True
        Else
            Throw New Exception(sFunc & " method executed prior to DataBind.  The data must be bound in order to process a " & CStr(IIf(bInternal, "SQL", "where")) & " statement.")
        End If
    End Function
    ''' <summary>
    ''' Converts one condition such as "[Age] &gt;= 10 AND [Age] &lt;= 20" back into stored rule
    ''' text written with display names. A " AND " means between and an " OR " means not between;
    ''' otherwise the operator is the token or tokens before the value. It returns Nothing when the
    ''' field, or a compared field, is not known.
    ''' </summary>
    Private Function WhereToRule(ByVal sWhr As String) As String
        Dim bIsFld2 As Boolean
        Dim n As Integer
        Dim n2 As Integer
        Dim sTmp As String
        Dim sBeg As String = "Filter where "

        n = sWhr.IndexOf(cFldDlm2) + 1

        sTmp = Left(sWhr, n)

        Dim sTmp2 As String = sTmp.Replace(cFldDlm1, "")
        sTmp2 = sTmp2.Replace(cFldDlm2, "")
        sWhr = Right(sWhr, sWhr.Length - n).Trim

        Dim sSgn As String
        Dim sV1 As String
        Dim sV2 As String

        If Not GetKey(sTmp2) = "" Then

            sTmp = cFldDlm1 & GetKeyVal(GetKey(sTmp2), KeyValType.FIELD_DISP_NAME) & cFldDlm2
            Dim sTyp As String = CStr(GetKeyVal(GetKey(sTmp2), KeyValType.FIELD_TYPE))

            ' For ">= 10 AND [Age] <= 20", the first two spaces bracket "10". After the cut, the
            ' search resumes two characters past the closing delimiter to skip the operator, so
            ' "20" is what follows the next space.
            If InStr(sWhr, " AND ", CompareMethod.Text) > 1 Then
                sSgn = "is in between"
                n = sWhr.IndexOf(" ") + 1
                n2 = sWhr.IndexOf(" ", n) + 1
                sV1 = Mid(sWhr, n + 1, n2 - n - 1)
                sWhr = Right(sWhr, sWhr.Length - n2)

                n = sWhr.IndexOf(cFldDlm2) + 1
                ' Starting the search at n + 2 steps over the space and the first operator
                ' character, so both one- and two-character operators are passed.
                n = sWhr.IndexOf(" ", n + 2) + 1
                sV2 = Right(sWhr, sWhr.Length - n)

                sWhr = sV1 & " .AND. " & sV2

            ElseIf InStr(sWhr, " OR ", CompareMethod.Text) > 1 Then
                sSgn = "is not in between"
                n = sWhr.IndexOf(" ") + 1
                n2 = sWhr.IndexOf(" ", n) + 1
                sV1 = Mid(sWhr, n + 1, n2 - n - 1)
                sWhr = Right(sWhr, sWhr.Length - n2)

                n = sWhr.IndexOf(cFldDlm2) + 1
                n = sWhr.IndexOf(" ", n + 2) + 1
                sV2 = Right(sWhr, sWhr.Length - n)

                sWhr = sV1 & " .AND. " & sV2

            ElseIf Left(sWhr, 8) = "NOT LIKE" Then
                ' "NOT LIKE" is the only two-word operator, so the second space ends it.
                n = sWhr.IndexOf(" ")
                n = sWhr.IndexOf(" ", n + 1)
                sSgn = SgnOprToStrOpr(Left(sWhr, n))
                sWhr = Trim(Right(sWhr, sWhr.Length - n))

                If Left(sWhr, 1) = cFldDlm1 Then
                    bIsFld2 = True
                End If
            Else
                n = sWhr.IndexOf(" ")
                sSgn = SgnOprToStrOpr(Left(sWhr, n))
                sWhr = Trim(Right(sWhr, sWhr.Length - n))

                If Left(sWhr, 1) = cFldDlm1 Then
                    bIsFld2 = True
                End If
            End If

            ' A compared field arrives by its real name and is stored by its display name,
            ' matching what the rule list shows.
            If bIsFld2 Then
                Dim sChkVal1 As String = sWhr.Replace(cFldDlm1, "")
                sChkVal1 = sChkVal1.Replace(cFldDlm2, "")
                If GetKey(sChkVal1) = "" Then
                    Return ""
                End If
                sChkVal1 = GetKeyVal(GetKey(sChkVal1), KeyValType.FIELD_DISP_NAME)
                sWhr = cFldDlm1 & sChkVal1 & cFldDlm2
            End If

            ' Rebuilds the same text cmdWhr2_Click would store, for example "Filter where [Age] is
            ' greater than, the value(s): 30", so SplitRule can read it later.
            WhereToRule = sBeg & sTmp & " " & sSgn & ", " & CStr(IIf(bIsFld2, "another field: ", "the value(s): ")) & sWhr

            Return WhereToRule

        End If

    End Function
    ''' <summary>
    ''' Accepts anything CDate can parse under the current culture; any failure returns False.
    ''' </summary>
    Private Function CheckDate(ByVal sV As String) As Boolean
        Dim dTmp As DateTime

        Try
            dTmp = CDate(sV)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the rows a view currently shows, in view order, into a new table that has the source
    ''' schema, and wraps it in a new DataSet. The view's filter and sort are applied this way,
    ''' while the source table is left as it was.
    ''' </summary>
    Private Function DataViewToDataSet(ByVal dvToConvert As DataView) As DataSet
        Dim drRow As DataRow
        Dim nInt1 As Integer
        Dim nInt2 As Integer
        Dim dtTable As New DataTable
        Dim dsDataSet As New DataSet

        '// Get the structure of the original source that is 
        '// identical to the structure of your DataView.

        dtTable = dvToConvert.Table.Copy()
        ' Table.Copy also copies the source rows, so they are cleared to keep only the schema
        ' before the view's rows are added.
        dtTable.Rows.Clear()
        For nInt1 = 0 To dvToConvert.Count - 1
            '// Get a new row from the source table.
            drRow = dtTable.NewRow()
            For nInt2 = 0 To dvToConvert.Table.Columns.Count - 1
                drRow(nInt2) = dvToConvert.Item(nInt1)(nInt2)
            Next
            dtTable.Rows.Add(drRow)
            drRow = Nothing
        Next
        '// Add the table to the DataSet object for later use.

        dsDataSet.Tables.Add(dtTable)

        Return dsDataSet

    End Function
    ''' <summary>
    ''' Moves the selected item between lists, keeping its value. The token is appended to the text,
    ''' or stripped from its end when bRemoveToken is set. With no selection it registers an alert
    ''' instead.
    ''' </summary>
    Private Sub ListMove(ByRef lstFrom As ListBox, ByRef lstTo As ListBox)
        ListMove(lstFrom, lstTo, "", False)
    End Sub
    Private Sub ListMove(ByRef lstFrom As ListBox, ByRef lstTo As ListBox, ByVal sToken As String)
        ListMove(lstFrom, lstTo, sToken, False)
    End Sub
    Private Sub ListMove(ByRef lstFrom As ListBox, ByRef lstTo As ListBox, ByVal sToken As String, ByVal bRemoveToken As Boolean)
        Dim nSel As Integer

        nSel = lstFrom.SelectedIndex

        If Not nSel < 0 Then
            If bRemoveToken Then
                If Right(lstFrom.SelectedItem.Text, sToken.Length) = sToken Then
                    lstTo.Items.Add(New ListItem(Left(lstFrom.SelectedItem.Text, lstFrom.SelectedItem.Text.Length - sToken.Length), lstFrom.SelectedItem.Value))
                Else
                    lstTo.Items.Add(New ListItem(lstFrom.SelectedItem.Text, lstFrom.SelectedItem.Value))
                End If
            Else
                lstTo.Items.Add(New ListItem(lstFrom.SelectedItem.Text & sToken, lstFrom.SelectedItem.Value))
            End If
            lstFrom.Items.RemoveAt(nSel)
            ' Keeps a selection in the source list: the same index, or the one before it if the
            ' removed item was last. For example, removing index 2 of 3 selects index 1; an empty
            ' list gets -1.
            lstFrom.SelectedIndex = CInt(IIf(lstFrom.Items.Count = 0, -1, IIf(nSel > lstFrom.Items.Count - 1, nSel - 1, nSel)))
        Else
            Me.WriteJava(Me.Page, "alert('No item is selected...');", "UserError")
            Exit Sub
        End If
    End Sub
    Private Sub ListMoveAll(ByRef lstFrom As ListBox, ByRef lstTo As ListBox)
        ListMoveAll(lstFrom, lstTo, "", False)
    End Sub
    Private Sub ListMoveAll(ByRef lstFrom As ListBox, ByRef lstTo As ListBox, ByVal sToken As String)
        ListMoveAll(lstFrom, lstTo, sToken, False)
    End Sub
    ''' <summary>
    ''' Moves items one at a time from the top until the source list is empty. Any error ends the
    ''' loop quietly, leaving the items not yet moved where they are.
    ''' </summary>
    Private Sub ListMoveAll(ByRef lstFrom As ListBox, ByRef lstTo As ListBox, ByVal sToken As String, ByVal bRemoveToken As Boolean)
        Do
            Try
                If lstFrom.Items.Count > 0 Then
                    lstFrom.SelectedIndex = 0
                Else
                    Exit Do
                End If

                If bRemoveToken Then
                    If Right(lstFrom.SelectedItem.Text, sToken.Length) = sToken Then
                        lstTo.Items.Add(New ListItem(Left(lstFrom.SelectedItem.Text, lstFrom.SelectedItem.Text.Length - sToken.Length), lstFrom.SelectedItem.Value))
                    Else
                        lstTo.Items.Add(New ListItem(lstFrom.SelectedItem.Text, lstFrom.SelectedItem.Value))
                    End If
                Else
                    lstTo.Items.Add(New ListItem(lstFrom.SelectedItem.Text & sToken, lstFrom.SelectedItem.Value))
                End If
                lstFrom.Items.RemoveAt(0)
            Catch
                Exit Do
            End Try
        Loop
    End Sub
    ''' <summary>
    ''' Moves the selected item one place up or down by inserting a copy and removing the original.
    ''' Nothing happens at the first item when moving up or at the last when moving down.
    ''' </summary>
    Private Sub ListPos(ByRef lstTarget As ListBox, ByVal bUp As Boolean)
        Dim nTmp As Integer

        If lstTarget.SelectedIndex = -1 Then
            Me.WriteJava(Me.Page, "alert('No item is selected...');", "UserError")
            Exit Sub
        Else
            If (lstTarget.SelectedIndex > 0 And bUp) Or (lstTarget.SelectedIndex < lstTarget.Items.Count - 1 And Not bUp) Then
                nTmp = lstTarget.SelectedIndex
                ' For [A, B, C] with B selected, moving down inserts the copy at 3 and removes
                ' index 1, giving [A, C, B]. Moving up inserts at 0 and removes index 2, giving
                ' [B, A, C].
                lstTarget.Items.Insert(CInt(IIf(bUp, nTmp - 1, nTmp + 2)), New ListItem(lstTarget.SelectedItem.Text, lstTarget.SelectedItem.Value))
                lstTarget.Items.RemoveAt(CInt(IIf(bUp, nTmp + 1, nTmp)))
                lstTarget.SelectedIndex = CInt(IIf(bUp, nTmp - 1, nTmp + 1))
            End If
        End If
    End Sub
    Private Sub ListPosAll(ByRef lstTarget As ListBox, ByVal bUp As Boolean)
        Dim nTmp As Integer

        If lstTarget.SelectedIndex = -1 Then
            Me.WriteJava(Me.Page, "alert('No item is selected...');", "UserError")
            Exit Sub
        Else
            If (lstTarget.SelectedIndex > 0 And bUp) Or (lstTarget.SelectedIndex < lstTarget.Items.Count - 1 And Not bUp) Then
                nTmp = lstTarget.SelectedIndex
                ' The copy goes to the top (index 0) or is appended at the end. The original has
                ' moved one place further down when inserted at the top, hence nTmp + 1.
                lstTarget.Items.Insert(CInt(IIf(bUp, 0, lstTarget.Items.Count)), New ListItem(lstTarget.SelectedItem.Text, lstTarget.SelectedItem.Value))
                lstTarget.Items.RemoveAt(CInt(IIf(bUp, nTmp + 1, nTmp)))
                lstTarget.SelectedIndex = CInt(IIf(bUp, 0, lstTarget.Items.Count - 1))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sorts ascending by text unless told otherwise; by-value sorting is used for field lists,
    ''' where it yields ordinal order.
    ''' </summary>
    Private Sub SortListBox(ByRef oLst As ListControl)
        SortListBox(oLst, False, False)
    End Sub
    Private Sub SortListBox(ByRef oLst As ListControl, ByVal bDesc As Boolean)
        SortListBox(oLst, bDesc, False)
    End Sub
    Private Sub SortListBox(ByRef oLst As ListControl, ByVal bDesc As Boolean, ByVal bByVal As Boolean)
        If bByVal Then
            SortListBoxByVal(oLst, bDesc)
        Else
            SortListBoxByText(oLst, bDesc)
        End If

    End Sub
    ''' <summary>
    ''' Sorts the texts with the default culture-aware comparison, then pairs each text with a value
    ''' found by text. If two items share a text, both receive the value of the first.
    ''' </summary>
    Private Sub SortListBoxByText(ByRef oLst As ListControl, Optional ByVal bDesc As Boolean = False)
        Dim n As Integer
        Dim aTxt As New ArrayList
        Dim aVal As New ArrayList
        Dim nStep As Integer

        nStep = CInt(IIf(bDesc, -1, 1))

        For n = 0 To oLst.Items.Count - 1
            aTxt.Add(oLst.Items(n).Text)
        Next

        aTxt.Sort()

        For n = 0 To aTxt.Count - 1
            aVal.Add(oLst.Items.FindByText(CType(aTxt(n), String)).Value)
        Next

        oLst.Items.Clear()

        ' Descending order is produced by walking the ascending arrays backwards.
        If nStep > 0 Then
            For n = 0 To aTxt.Count - 1 Step nStep
                oLst.Items.Add(New ListItem(CStr(aTxt.Item(n)), CStr(aVal.Item(n))))
            Next
        Else
            For n = aTxt.Count - 1 To 0 Step nStep
                oLst.Items.Add(New ListItem(CStr(aTxt.Item(n)), CStr(aVal.Item(n))))
            Next
        End If

        aTxt.Clear()
        aVal.Clear()

        aTxt = Nothing
        aVal = Nothing

    End Sub
    ''' <summary>
    ''' Sorts by value and finds each text by value, so for field lists, whose values start with the
    ''' ordinal, this gives field order. Items with the same value would both receive the first
    ''' one's text.
    ''' </summary>
    Private Sub SortListBoxByVal(ByRef oLst As ListControl, Optional ByVal bDesc As Boolean = False)
        Dim n As Integer
        Dim aTxt As New ArrayList
        Dim aVal As New ArrayList
        Dim nStep As Integer

        nStep = CInt(IIf(bDesc, -1, 1))

        For n = 0 To oLst.Items.Count - 1
            aVal.Add(oLst.Items(n).Value)
        Next

        aVal.Sort()

        For n = 0 To aVal.Count - 1
            aTxt.Add(oLst.Items.FindByValue(CType(aVal(n), String)).Text)
        Next

        oLst.Items.Clear()

        If nStep > 0 Then
            For n = 0 To aVal.Count - 1 Step nStep
                oLst.Items.Add(New ListItem(CStr(aTxt.Item(n)), CStr(aVal.Item(n))))
            Next
        Else
            For n = aVal.Count - 1 To 0 Step nStep
                oLst.Items.Add(New ListItem(CStr(aTxt.Item(n)), CStr(aVal.Item(n))))
            Next
        End If

        aTxt.Clear()
        aVal.Clear()

        aTxt = Nothing
        aVal = Nothing

    End Sub
    ''' <summary>
    ''' Registers a script that runs when the returned page loads, which is how the alerts reach the
    ''' user after a postback. A second script with the same block name in the same request is
    ''' ignored, so only the first "UserError" alert appears.
    ''' </summary>
    Private Sub WriteJava(ByRef pgSender As Page, ByVal sJava As String, Optional ByVal sBlockName As String = "CommonJava")
        Dim sTmp As String
        If Len(sJava) > 0 Then
            sTmp += "<script language='javascript'>"
            sTmp += sJava
            sTmp += "</script>"
            pgSender.RegisterStartupScript(sBlockName, sTmp)
        End If
    End Sub
    ''' <summary>
    ''' Registers the script near the top of the form rather than at its end, so it is defined
    ''' before the page's controls render.
    ''' </summary>
    Private Sub WriteJavaFunction(ByRef pgSender As Page, ByVal sJava As String, Optional ByVal sBlockName As String = "CommonJava")
        Dim sTmp As String
        If Len(sJava) > 0 Then
            sTmp += "<script language='javascript'>"
            sTmp += sJava
            sTmp += "</script>"
            pgSender.RegisterClientScriptBlock(sBlockName, sTmp)
        End If
    End Sub
#End Region

End Class
