''' <summary>
''' Demo data source with no fields of its own. Each call to a LoadData overload builds a fresh
''' DataTable from the literals below and hands it over. Callers therefore never share rows between
''' calls and may change or dispose what they get. The dates are reparsed on every call, month
''' first whatever the thread culture, so every call yields the same dates.
''' </summary>
Public Class DD

#Region " Variable Declarations and Initializations "

    ''' <summary>
    ''' Chooses the container that LoadData returns. The enum is nested in DD, so callers write
    ''' DD.DB_RETURN_TYPE. The explicit values matter only to callers that pass integers; LoadData
    ''' itself compares by name.
    ''' </summary>
    Enum DB_RETURN_TYPE
        ''' <summary>
        ''' Value 0. No Case in LoadData names this member, so a call with it falls through to Case
        ''' Else and gets the DataSet. LoadDataSet depends on that fall-through for its cast to
        ''' succeed. A caller that casts the integer 0 to this enum lands in the same place.
        ''' </summary>
        DB_DataSet = 0
        ''' <summary>
        ''' Value 1. Both the parameterless LoadData and LoadDataTable pass this member. The Select
        ''' matches it first, so the table comes back with no wrapper and no DataSet object is
        ''' created on that call.
        ''' </summary>
        DB_DataTable = 1
        ''' <summary>
        ''' Value 2. LoadDataView passes this member. The Select answers it with the table's
        ''' DefaultView rather than the table, so the caller holds a view and reaches the table that
        ''' owns the rows through the view's Table property.
        ''' </summary>
        DB_DataView = 2
    End Enum

#End Region

    ''' <summary>
    ''' Parameterless form. It returns the DataTable typed as Object, so the caller must cast it;
    ''' LoadDataTable returns the same kind of table already typed.
    ''' </summary>
    Public Function LoadData() As Object
        ' Assigning to the function name sets the value the function returns when it ends. The
        ' overload it calls builds a whole new table each time, so two calls give two independent
        ' tables with equal contents and no shared rows.
        LoadData = LoadData(DB_RETURN_TYPE.DB_DataTable)
    End Function

    ''' <summary>
    ''' Builds the whole sample table and returns it as a DataTable, DataView or DataSet, according
    ''' to oRtnType. The result is typed Object so that one method can return all three; the typed
    ''' wrappers at the end of the class cast it for the caller. The parsing work and the row
    ''' content are the same for every return type.
    ''' </summary>
    Public Function LoadData(ByVal oRtnType As DB_RETURN_TYPE) As Object
        ' One variable serves every row block in turn and never holds more than one row at a time.
        ' The table keeps its own reference to each row once it is added, so pointing this
        ' variable at the next new row loses nothing.
        Dim oRow As DataRow
        ' Created without a table name, so nothing in the result can be looked up by name. When
        ' the DataSet branch adds it, the DataSet assigns a default name, so callers should reach
        ' it by index.
        Dim oDataTable As New DataTable
        ' Created only in the Case Else branch of the Select at the end; for the other return
        ' types it stays Nothing.
        Dim oDataSet As DataSet

        ' The order of these six Columns.Add calls fixes the ordinals 0 to 5 that every row block
        ' below writes by number: 0 FName, 1 LName, 2 dtPurchase, 3 PurchaseAmt, 4 Sex, 5
        ' dtFirstPurchase. Inserting, removing or reordering a column here shifts every value
        ' below into a different column. Where the types then no longer match, the assignment
        ' fails or stores the wrong data. The columns keep the DataColumn defaults, so they accept
        ' DBNull and repeated values, and the table has no primary key.
        oDataTable.Columns.Add(New DataColumn("FName", GetType(String)))
        ' LName is ordinal 1. Several last names occur on more than one row under different first
        ' names, so LName alone does not pick out one customer. Code that groups or looks up
        ' customers has to use FName and LName together.
        oDataTable.Columns.Add(New DataColumn("LName", GetType(String)))
        ' dtPurchase and dtFirstPurchase are typed DateTime and filled only through TransDate, so
        ' every value in them has a midnight time part.
        oDataTable.Columns.Add(New DataColumn("dtPurchase", GetType(DateTime)))
        ' Amounts are stored as binary Double, not Decimal. A literal such as 448.58 is kept as
        ' the nearest Double, so sums and equality tests over this column can show small rounding
        ' differences. In the shown rows, amounts run from 37.5 to 1540.4, and none is zero or
        ' negative.
        oDataTable.Columns.Add(New DataColumn("PurchaseAmt", GetType(Double)))
        ' Free text with no constraint. The shown rows use only "Male" and "Female", so filters or
        ' groupings on this column must match those exact strings, including case.
        oDataTable.Columns.Add(New DataColumn("Sex", GetType(String)))
        ' The table sets no rule between this column and dtPurchase. Each date is parsed on its
        ' own, so code that works out the gap between them should not assume its sign.
        oDataTable.Columns.Add(New DataColumn("dtFirstPurchase", GetType(DateTime)))

        ' Every block below follows this pattern. NewRow creates a detached row with this table's
        ' schema. The row becomes part of the result only when Rows.Add runs on it. Any column a
        ' block leaves unset stays DBNull.
        oRow = oDataTable.NewRow
        ' Values are set by ordinal, not by column name, so every block relies on the column order
        ' fixed above.
        oRow(0) = "ARANE"
        ' Ordinal 1 receives the last name. The DataRow setter checks each value against its
        ' column's type. A String going into a String column needs no conversion, so this kind of
        ' assignment cannot fail.
        oRow(1) = "ASHBERG"
        ' "08/17/2004" gives 17 August 2004 under any culture, since TransDate reads month first.
        oRow(2) = TransDate("08/17/2004")
        ' A Double literal, matching the column type, so the assignment involves no conversion.
        oRow(3) = 400.0
        ' Ordinal 4 receives the Sex text exactly as written: capital first letter, lower-case
        ' rest. That is the spelling a RowFilter on this column has to use to match.
        oRow(4) = "Male"
        ' For this first row the first purchase lies 50 days before the purchase. 28 June to 28
        ' July 2004 is 30 days, and 28 July to 17 August is 20 more. Subtracting the two DateTime
        ' values gives a TimeSpan whose Days is exactly 50, because both values sit at midnight.
        oRow(5) = TransDate("06/28/2004")
        ' Appends at the end, so rows appear in the table and its default view in the order the
        ' blocks run. Rows.Add leaves each row in the Added state, and AcceptChanges is never
        ' called. The caller therefore receives a table whose rows all report RowState Added and
        ' for which HasChanges is True. A DataAdapter update would treat every row as an insert.
        oDataTable.Rows.Add(oRow)
        ' Clears only the local reference before the next block. The row stays in the table's Rows
        ' collection.
        oRow = Nothing

        ' NewRow must be called on this same table for every block. Rows.Add throws if it is
        ' handed a row that already belongs to this table, or one created by another table.
        ' Reusing the previous block's row object instead of calling NewRow would therefore fail
        ' at the Add.
        oRow = oDataTable.NewRow
        oRow(0) = "ARETH"
        oRow(1) = "ASHBROOK"
        oRow(2) = TransDate("08/17/2004")
        ' 448.58 becomes the Double nearest to it. Two rows holding this same literal compare
        ' equal, since equal literals give the same Double. A value computed elsewhere, such as
        ' 448.5 plus 0.08, need not match it exactly.
        oRow(3) = 448.58
        oRow(4) = "Male"
        ' Read month first, this is 17 September 1995, just under nine years before this row's
        ' purchase on 17 August 2004. Across the table, gaps between the two date columns
        ' therefore range from a few days to decades.
        oRow(5) = TransDate("09/17/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        ' Appended as the third row, at index 2. Row indexes follow the order in which the blocks
        ' run, not any sort on names or dates. Code that reads rows by position therefore depends
        ' on the block order in this method.
        oRow = oDataTable.NewRow
        oRow(0) = "ARIN"
        oRow(1) = "ASHBY"
        ' 16 August 2004, one day before the two rows above. A view sorted ascending on dtPurchase
        ' puts this row ahead of them, while the unsorted default view keeps source order.
        oRow(2) = TransDate("08/16/2004")
        oRow(3) = 147.05
        oRow(4) = "Male"
        oRow(5) = TransDate("09/10/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARISSA"
        oRow(1) = "ASHCOMBE"
        oRow(2) = TransDate("08/17/2004")
        ' 1500.0 is a whole number, and Double stores whole numbers of this size exactly. Totals
        ' built only from whole-number amounts therefore carry no rounding error; rounding enters
        ' once fractional amounts such as 147.05 take part.
        oRow(3) = 1500.0
        oRow(4) = "Male"
        ' The invariant parse reads 08/01/2000 as 1 August 2000. A day-first culture would have
        ' given 8 January. Where both leading fields are 12 or less, the stored date depends on
        ' TransDate parsing with a fixed culture.
        oRow(5) = TransDate("08/01/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARON"
        oRow(1) = "ASHDALE"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 1143.2
        ' In source order, this is the first row whose Sex value is Female; the four rows above it
        ' are all Male. An unsorted view filtered on Female therefore starts with this row.
        oRow(4) = "Female"
        oRow(5) = TransDate("08/12/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARORA"
        oRow(1) = "ASHFIELD"
        ' Both leading fields are 12 or less; read month first, this is 11 August 2004.
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 342.45
        oRow(4) = "Female"
        ' Month first, this is 3 September 1996, almost eight years before this row's purchase on
        ' 11 August 2004.
        oRow(5) = TransDate("09/03/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARWIN"
        oRow(1) = "ASHFORD"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 651.56
        oRow(4) = "Male"
        ' The first purchase here came 22 days before the purchase: 12 days from 19 July to 31
        ' July, then 10 more into August.
        oRow(5) = TransDate("07/19/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARYN"
        oRow(1) = "ASHGATE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 428.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/14/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARIA"
        oRow(1) = "ASHHURST"
        oRow(2) = TransDate("08/10/2004")
        ' 290.4 recurs on several later rows with other names. Identical literals turn into the
        ' same Double, so grouping or filtering on PurchaseAmt puts all those rows together
        ' exactly, despite the binary storage.
        oRow(3) = 290.4
        oRow(4) = "Male"
        ' 27 cannot be a month, so 11/27/2001 has only one reading, 27 November 2001. It still
        ' goes through the invariant parse like every other literal.
        oRow(5) = TransDate("11/27/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARUS"
        oRow(1) = "ASHLEY"
        oRow(2) = TransDate("08/16/2004")
        oRow(3) = 292.0
        oRow(4) = "Female"
        oRow(5) = TransDate("05/04/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARETTE"
        oRow(1) = "ASHMERE"
        oRow(2) = TransDate("08/16/2004")
        oRow(3) = 238.4
        oRow(4) = "Female"
        oRow(5) = TransDate("08/06/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARRIC"
        oRow(1) = "ASHMORE"
        oRow(2) = TransDate("08/12/2004")
        oRow(3) = 447.2
        oRow(4) = "Male"
        ' Month first, this is 9 January 1978; a day-first reading would give 1 September. Either
        ' way, this first purchase falls more than 26 years before the purchase on 12 August 2004.
        oRow(5) = TransDate("01/09/1978")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARWYN"
        oRow(1) = "ASHSTEAD"
        ' This purchase date lies in July 2004, while every block above uses August 2004. A
        ' RowFilter that keeps only August purchases drops this row.
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 410.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "AROTH"
        oRow(1) = "ASHTON"
        oRow(2) = TransDate("08/17/2004")
        oRow(3) = 546.35
        oRow(4) = "Female"
        ' Only five days separate this first purchase from the purchase, 12 to 17 August 2004. The
        ' TimeSpan between the columns is exactly five days, with no time part.
        oRow(5) = TransDate("08/12/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELANE"
        ' This last name comes back further down with several different first names. Lookups or
        ' joins keyed on LName alone would gather all of those rows into one group.
        oRow(1) = "ASHWICK"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 267.2
        oRow(4) = "Female"
        oRow(5) = TransDate("02/11/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELETH"
        oRow(1) = "BRAMBERG"
        ' The invariant parse gives 5 August 2004; a day-first culture would have read 8 May.
        ' Because TransDate fixes the culture, this row stays in August on every machine, whatever
        ' its regional settings.
        oRow(2) = TransDate("08/05/2004")
        oRow(3) = 500.0
        oRow(4) = "Male"
        ' 26 July 2004, ten days before the purchase: five days to the end of July and five more
        ' into August.
        oRow(5) = TransDate("07/26/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIN"
        oRow(1) = "BRAMBROOK"
        oRow(2) = TransDate("08/17/2004")
        oRow(3) = 262.0
        oRow(4) = "Female"
        oRow(5) = TransDate("01/27/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELISSA"
        oRow(1) = "BRAMBY"
        oRow(2) = TransDate("08/06/2004")
        ' The same literal 935.83 returns on a later row under other names. Both rows store the
        ' identical Double, so an equality test on PurchaseAmt matches both of them.
        oRow(3) = 935.83
        oRow(4) = "Female"
        oRow(5) = TransDate("08/07/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' This first name appeared above with a different last name. FName is not unique either,
        ' so neither name column works as a key on its own.
        oRow(0) = "BELANE"
        oRow(1) = "BRAMCOMBE"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 1161.5
        oRow(4) = "Female"
        oRow(5) = TransDate("08/04/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELON"
        oRow(1) = "BRAMDALE"
        oRow(2) = TransDate("08/12/2004")
        ' 999.33 sits just below 1000. A filter such as PurchaseAmt >= 1000 leaves this row out,
        ' while a threshold at 999 takes it in.
        oRow(3) = 999.33
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELORA"
        oRow(1) = "BRAMFIELD"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 589.85
        oRow(4) = "Female"
        ' 30 cannot be a month, so this is 30 August 1977, about 27 years before this row's
        ' purchase on 13 August 2004.
        oRow(5) = TransDate("08/30/1977")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELWIN"
        oRow(1) = "BRAMFORD"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 123.6
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELYN"
        oRow(1) = "BRAMGATE"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 936.37
        oRow(4) = "Female"
        oRow(5) = TransDate("08/08/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "BRAMHURST"
        oRow(2) = TransDate("08/10/2004")
        ' 936.35 differs from the previous block's 936.37 by two hundredths. Subtracting the two
        ' stored Doubles gives a value near 0.02 that need not equal 0.02 exactly, so comparisons
        ' on such differences need a tolerance.
        oRow(3) = 936.35
        oRow(4) = "Female"
        oRow(5) = TransDate("05/02/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELUS"
        oRow(1) = "BRAMLEY"
        oRow(2) = TransDate("08/16/2004")
        oRow(3) = 1010.15
        oRow(4) = "Female"
        oRow(5) = TransDate("08/15/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELETTE"
        oRow(1) = "BRAMMERE"
        ' 2 August 2004 under the month-first parse. A day-first reading would have been 8
        ' February, which would move this purchase almost six months earlier.
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 282.0
        oRow(4) = "Female"
        ' 12 February 2004, 172 days before the purchase on 2 August. 2004 is a leap year, so
        ' February gives 17 days after the 12th. March to July add 31, 30, 31, 30 and 31, and
        ' August adds 2.
        oRow(5) = TransDate("02/12/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELRIC"
        oRow(1) = "BRAMMORE"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 340.63
        oRow(4) = "Female"
        ' Month first, this is 2 November 1992; a day-first reading would give 11 February.
        oRow(5) = TransDate("11/02/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELWYN"
        oRow(1) = "BRAMSTEAD"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 1233.86
        oRow(4) = "Female"
        oRow(5) = TransDate("08/01/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELOTH"
        oRow(1) = "BRAMTON"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 609.85
        oRow(4) = "Female"
        ' 1 July 2004, 43 days before the purchase: 30 days to the end of July and 13 into August.
        oRow(5) = TransDate("07/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALANE"
        oRow(1) = "BRAMWICK"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 1062.8
        oRow(4) = "Female"
        oRow(5) = TransDate("08/20/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALETH"
        oRow(1) = "COLDBERG"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 896.8
        oRow(4) = "Female"
        oRow(5) = TransDate("08/14/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALIN"
        oRow(1) = "COLDBROOK"
        oRow(2) = TransDate("08/16/2004")
        ' 50.0 is among the smallest amounts; rows at 40.0 and the one at 37.5 fall below it. A
        ' whole number like this is stored without rounding.
        oRow(3) = 50.0
        oRow(4) = "Female"
        ' Month first, this is 7 October 2003. That is ten months to 7 August 2004 plus nine more
        ' days, before this row's purchase on 16 August.
        oRow(5) = TransDate("10/07/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALISSA"
        oRow(1) = "ASHWICK"
        oRow(2) = TransDate("08/16/2004")
        oRow(3) = 298.97
        oRow(4) = "Female"
        oRow(5) = TransDate("09/28/1988")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALON"
        oRow(1) = "COLDBY"
        oRow(2) = TransDate("08/16/2004")
        oRow(3) = 447.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/18/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALORA"
        oRow(1) = "COLDCOMBE"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 541.67
        oRow(4) = "Female"
        ' Four days before the purchase, 9 to 13 August 2004, so the TimeSpan between the columns
        ' is exactly four days.
        oRow(5) = TransDate("08/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALWIN"
        oRow(1) = "COLDDALE"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 963.55
        oRow(4) = "Female"
        oRow(5) = TransDate("08/05/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALYN"
        oRow(1) = "COLDFIELD"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 1482.45
        oRow(4) = "Female"
        oRow(5) = TransDate("08/17/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALIA"
        oRow(1) = "COLDFORD"
        ' 1 August 2004 under the month-first parse; a day-first culture would have read 8
        ' January.
        oRow(2) = TransDate("08/01/2004")
        oRow(3) = 424.0
        oRow(4) = "Female"
        ' 30 rules out a day-first reading, so this is 30 April 1984. More than twenty years
        ' separate it from this row's purchase.
        oRow(5) = TransDate("04/30/1984")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALUS"
        oRow(1) = "COLDGATE"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 260.8
        oRow(4) = "Female"
        oRow(5) = TransDate("03/06/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALETTE"
        oRow(1) = "COLDHURST"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 445.05
        oRow(4) = "Male"
        oRow(5) = TransDate("02/09/1989")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALRIC"
        oRow(1) = "COLDLEY"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 882.06
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALWYN"
        oRow(1) = "COLDMERE"
        ' A May purchase among rows from July and August. Rows keep insertion order, so a view
        ' shows such dates out of sequence unless its Sort is set, for example to "dtPurchase".
        oRow(2) = TransDate("05/25/2004")
        oRow(3) = 1218.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/15/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALOTH"
        oRow(1) = "COLDMORE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 486.75
        oRow(4) = "Female"
        oRow(5) = TransDate("08/28/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORANE"
        oRow(1) = "COLDSTEAD"
        oRow(2) = TransDate("08/14/2004")
        oRow(3) = 998.0
        oRow(4) = "Male"
        ' Nine days before the purchase, 5 to 14 August 2004.
        oRow(5) = TransDate("08/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORETH"
        ' This last name appeared on an earlier row with another first name. The two rows share
        ' LName and nothing else, so they stay separate only when grouping uses both name columns.
        oRow(1) = "ASHMERE"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 268.5
        oRow(4) = "Female"
        oRow(5) = TransDate("10/14/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORIN"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 252.0
        oRow(4) = "Female"
        oRow(5) = TransDate("04/02/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORISSA"
        oRow(1) = "COLDWICK"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 580.5
        oRow(4) = "Male"
        ' 11/11/1974 reads the same in either field order, so it parses to 11 November 1974
        ' whichever order is used.
        oRow(5) = TransDate("11/11/1974")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALISSA"
        oRow(1) = "DEEPBERG"
        ' Month first, this is 1 April 2004. Read day first it would be 4 January, nearly three
        ' months earlier.
        oRow(2) = TransDate("04/01/2004")
        oRow(3) = 375.6
        oRow(4) = "Female"
        ' 7 January 2002 under the month-first parse; a day-first reading would give 1 July 2002.
        ' A later row uses the same literal and so gets the same value.
        oRow(5) = TransDate("01/07/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELRIC"
        oRow(1) = "DEEPBROOK"
        oRow(2) = TransDate("08/15/2004")
        oRow(3) = 878.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/18/1981")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORON"
        oRow(1) = "DEEPBY"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 712.0
        oRow(4) = "Female"
        oRow(5) = TransDate("10/08/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORORA"
        oRow(1) = "DEEPCOMBE"
        oRow(2) = TransDate("08/13/2004")
        oRow(3) = 604.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/19/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORWIN"
        oRow(1) = "DEEPDALE"
        oRow(2) = TransDate("08/12/2004")
        oRow(3) = 614.0
        oRow(4) = "Male"
        oRow(5) = TransDate("12/08/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORYN"
        oRow(1) = "DEEPFIELD"
        oRow(2) = TransDate("08/10/2004")
        ' 584.0 recurs on many rows, and several of them also share this row's first-purchase
        ' literal 01/10/2003 under other names. Nothing in the table ties such rows together; only
        ' the name columns tell them apart.
        oRow(3) = 584.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/10/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORIA"
        oRow(1) = "COLDMERE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 470.8
        oRow(4) = "Male"
        oRow(5) = TransDate("05/13/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALIN"
        oRow(1) = "DEEPFORD"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 963.9
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORUS"
        oRow(1) = "DEEPGATE"
        oRow(2) = TransDate("08/12/2004")
        oRow(3) = 192.5
        oRow(4) = "Female"
        ' Month first, this is 1 December 2003; day first it would be 12 January 2004. The choice
        ' moves the gap to this purchase on 12 August 2004 from about eight months to seven.
        oRow(5) = TransDate("12/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORETTE"
        oRow(1) = "DEEPHURST"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 958.4
        oRow(4) = "Female"
        oRow(5) = TransDate("08/05/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORRIC"
        oRow(1) = "BRAMBROOK"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 227.08
        oRow(4) = "Female"
        oRow(5) = TransDate("08/06/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORWYN"
        oRow(1) = "DEEPLEY"
        oRow(2) = TransDate("08/12/2004")
        oRow(3) = 232.28
        oRow(4) = "Male"
        ' 16 February 2004, 178 days before the purchase on 12 August. That is 13 days left in
        ' leap-year February, then 31, 30, 31, 30 and 31 for March to July, then 12 in August.
        oRow(5) = TransDate("02/16/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARUS"
        oRow(1) = "DEEPMERE"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 773.72
        oRow(4) = "Female"
        oRow(5) = TransDate("08/06/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DOROTH"
        oRow(1) = "DEEPMORE"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 856.42
        oRow(4) = "Female"
        oRow(5) = TransDate("08/05/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELANE"
        oRow(1) = "DEEPSTEAD"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 256.4
        oRow(4) = "Female"
        oRow(5) = TransDate("02/05/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELETH"
        oRow(1) = "DEEPTON"
        oRow(2) = TransDate("08/11/2004")
        ' 1349.45 and a later 1349.47 are distinct Doubles, so grouping by amount keeps them
        ' apart. Their sum lands near 2698.92 but need not equal that literal exactly.
        oRow(3) = 1349.45
        oRow(4) = "Female"
        ' The earliest first-purchase date in the shown rows: 13 August 1970.
        oRow(5) = TransDate("08/13/1970")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELIN"
        oRow(1) = "DEEPWICK"
        oRow(2) = TransDate("08/08/2004")
        oRow(3) = 380.65
        oRow(4) = "Female"
        oRow(5) = TransDate("10/12/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELISSA"
        oRow(1) = "EASTBERG"
        oRow(2) = TransDate("08/12/2004")
        oRow(3) = 216.13
        oRow(4) = "Female"
        ' 7 January 2002, the same literal as an earlier row's first-purchase date. Both rows hold
        ' the same DateTime value and compare equal on this column.
        oRow(5) = TransDate("01/07/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELON"
        oRow(1) = "EASTBROOK"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 292.25
        oRow(4) = "Female"
        oRow(5) = TransDate("08/05/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' This first name was used earlier with a different last name, and here it pairs with yet
        ' another. Counting rows per first name therefore mixes different customers.
        oRow(0) = "DORUS"
        oRow(1) = "EASTBY"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 929.06
        oRow(4) = "Female"
        oRow(5) = TransDate("08/01/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "COLDTON"
        ' 18 cannot be a month, so this literal has one reading only: 18 March 2004.
        oRow(2) = TransDate("03/18/2004")
        oRow(3) = 248.4
        oRow(4) = "Female"
        oRow(5) = TransDate("12/03/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELORA"
        oRow(1) = "EASTCOMBE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 898.99
        oRow(4) = "Male"
        oRow(5) = TransDate("09/07/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELWIN"
        oRow(1) = "EASTDALE"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 990.23
        oRow(4) = "Female"
        ' 14 March 1977, a first purchase more than 27 years before this row's purchase on 9
        ' August 2004.
        oRow(5) = TransDate("03/14/1977")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELYN"
        oRow(1) = "EASTFIELD"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 908.6
        oRow(4) = "Female"
        oRow(5) = TransDate("09/12/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELIA"
        oRow(1) = "EASTFORD"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 290.04
        oRow(4) = "Male"
        oRow(5) = TransDate("01/30/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELUS"
        oRow(1) = "EASTGATE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 317.6
        oRow(4) = "Female"
        ' 31 May 1995. The day 31 rules out a day-first reading, so the literal has only the one
        ' meaning.
        oRow(5) = TransDate("05/31/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELETTE"
        oRow(1) = "EASTHURST"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 297.6
        oRow(4) = "Male"
        oRow(5) = TransDate("07/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELRIC"
        oRow(1) = "EASTLEY"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 500.0
        oRow(4) = "Male"
        ' Month first, this is 10 November 2003. Day first it would be 11 October, one month
        ' earlier.
        oRow(5) = TransDate("11/10/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELWYN"
        oRow(1) = "EASTMERE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 386.8
        oRow(4) = "Female"
        oRow(5) = TransDate("08/09/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELOTH"
        oRow(1) = "EASTMORE"
        ' The latest purchase date in the shown rows: 2 September 2004, under any culture.
        oRow(2) = TransDate("09/02/2004")
        oRow(3) = 517.84
        oRow(4) = "Male"
        oRow(5) = TransDate("06/16/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENANE"
        oRow(1) = "EASTSTEAD"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 1344.0
        oRow(4) = "Male"
        ' 1 August 1972 under the month-first parse; a day-first reading would give 8 January
        ' 1972.
        oRow(5) = TransDate("08/01/1972")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "EASTTON"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 638.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/10/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENIN"
        oRow(1) = "EASTWICK"
        oRow(2) = TransDate("08/09/2004")
        ' 546.35 is the same literal as an earlier row's amount, so the two stored values are
        ' identical and an equality filter returns both rows.
        oRow(3) = 546.35
        oRow(4) = "Female"
        oRow(5) = TransDate("01/11/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENISSA"
        oRow(1) = "FAIRBERG"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 552.55
        oRow(4) = "Female"
        oRow(5) = TransDate("09/23/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENON"
        oRow(1) = "FAIRBROOK"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 1090.06
        oRow(4) = "Female"
        oRow(5) = TransDate("09/06/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENORA"
        oRow(1) = "FAIRBY"
        oRow(2) = TransDate("07/26/2004")
        oRow(3) = 697.2
        oRow(4) = "Female"
        ' Month first, this is 1 December 1975. Day first it would be 12 January 1976, which would
        ' move this first purchase into another calendar year and change any grouping by year.
        oRow(5) = TransDate("12/01/1975")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWIN"
        oRow(1) = "FAIRCOMBE"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 243.6
        oRow(4) = "Male"
        oRow(5) = TransDate("08/27/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENYN"
        oRow(1) = "FAIRDALE"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 880.96
        oRow(4) = "Male"
        oRow(5) = TransDate("02/17/1986")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENIA"
        oRow(1) = "FAIRFIELD"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 447.2
        oRow(4) = "Female"
        ' 16 June 2004, 54 days before the purchase: 14 days left in June, all 31 of July and 9 in
        ' August.
        oRow(5) = TransDate("06/16/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENUS"
        oRow(1) = "FAIRFORD"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 444.8
        oRow(4) = "Male"
        oRow(5) = TransDate("02/05/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETTE"
        oRow(1) = "FAIRGATE"
        oRow(2) = TransDate("08/11/2004")
        oRow(3) = 290.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENRIC"
        oRow(1) = "FAIRHURST"
        oRow(2) = TransDate("08/09/2004")
        ' The same amount literal as an earlier row under another name. Both rows store the same
        ' Double, so totals grouped by amount combine them.
        oRow(3) = 935.83
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALON"
        oRow(1) = "FAIRLEY"
        oRow(2) = TransDate("08/04/2004")
        ' 1415.87 is among the larger amounts. Like other amounts with cents, it is stored as the
        ' nearest Double rather than exactly.
        oRow(3) = 1415.87
        oRow(4) = "Male"
        oRow(5) = TransDate("08/19/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "FAIRMERE"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 290.1
        oRow(4) = "Female"
        oRow(5) = TransDate("09/05/1989")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "FAIRMORE"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 1132.09
        oRow(4) = "Male"
        ' 01/01/1991 gives 1 January 1991 in either field order.
        oRow(5) = TransDate("01/01/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARANE"
        oRow(1) = "COLDGATE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 396.0
        oRow(4) = "Male"
        ' Month first, this is 9 June 1987. A later block with the same names repeats this
        ' literal, so the two rows hold the same first-purchase value and differ only in
        ' dtPurchase.
        oRow(5) = TransDate("06/09/1987")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARETH"
        oRow(1) = "FAIRSTEAD"
        oRow(2) = TransDate("08/04/2004")
        ' 40.0 is one of the smallest amounts, and Double stores it exactly. The same value occurs
        ' on a few other rows.
        oRow(3) = 40.0
        oRow(4) = "Female"
        oRow(5) = TransDate("02/18/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARIN"
        oRow(1) = "FAIRTON"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 306.8
        oRow(4) = "Female"
        oRow(5) = TransDate("04/16/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARISSA"
        oRow(1) = "FAIRWICK"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 462.87
        oRow(4) = "Male"
        oRow(5) = TransDate("11/22/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARON"
        oRow(1) = "DEEPFIELD"
        oRow(2) = TransDate("08/06/2004")
        ' 584.0 again, under a last name already used with another first name. This row's first
        ' purchase is 19 January 2004, not the 01/10/2003 shared by other 584.0 rows.
        oRow(3) = 584.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/19/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARORA"
        oRow(1) = "GRAYBERG"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 530.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/26/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARWIN"
        oRow(1) = "ASHFIELD"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 326.4
        oRow(4) = "Male"
        oRow(5) = TransDate("08/31/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARYN"
        oRow(1) = "GRAYBROOK"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 775.63
        oRow(4) = "Male"
        oRow(5) = TransDate("07/01/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARIA"
        oRow(1) = "GRAYBY"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 1157.19
        oRow(4) = "Male"
        oRow(5) = TransDate("07/01/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARUS"
        oRow(1) = "GRAYCOMBE"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 886.8
        oRow(4) = "Male"
        oRow(5) = TransDate("03/29/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARETTE"
        oRow(1) = "GRAYDALE"
        oRow(2) = TransDate("08/10/2004")
        oRow(3) = 240.0
        oRow(4) = "Male"
        ' Seven days before the purchase, 3 to 10 August 2004.
        oRow(5) = TransDate("08/03/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARRIC"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/01/1978")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARYN"
        oRow(1) = "GRAYFORD"
        ' 7 August 2004. Its first purchase on 7 June is 61 days earlier: 30 days to 7 July and 31
        ' more to 7 August.
        oRow(2) = TransDate("08/07/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/07/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DOROTH"
        oRow(1) = "GRAYGATE"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 278.8
        oRow(4) = "Female"
        oRow(5) = TransDate("11/08/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARWYN"
        oRow(1) = "GRAYHURST"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 270.4
        oRow(4) = "Female"
        ' Month first, this is 4 March 2004; a day-first reading would give 3 April.
        oRow(5) = TransDate("03/04/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GAROTH"
        oRow(1) = "GRAYLEY"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 502.14
        oRow(4) = "Female"
        oRow(5) = TransDate("08/02/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALANE"
        oRow(1) = "GRAYMERE"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 304.4
        oRow(4) = "Female"
        ' 9 January 1998 under the month-first parse; a day-first reading would give 1 September
        ' 1998.
        oRow(5) = TransDate("01/09/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALETH"
        oRow(1) = "GRAYMORE"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 535.6
        oRow(4) = "Male"
        oRow(5) = TransDate("01/17/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALIN"
        oRow(1) = "GRAYSTEAD"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 237.6
        oRow(4) = "Male"
        oRow(5) = TransDate("09/19/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALANE"
        oRow(1) = "GRAYTON"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 213.6
        oRow(4) = "Female"
        oRow(5) = TransDate("10/13/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALISSA"
        oRow(1) = "GRAYWICK"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 406.48
        oRow(4) = "Male"
        oRow(5) = TransDate("01/02/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENRIC"
        oRow(1) = "HIGHBERG"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 402.8
        oRow(4) = "Female"
        oRow(5) = TransDate("06/08/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALON"
        oRow(1) = "HIGHBROOK"
        oRow(2) = TransDate("08/05/2004")
        oRow(3) = 630.91
        oRow(4) = "Female"
        ' Here the first-purchase date, 9 August 2004, is four days after the purchase date of 5
        ' August. dtPurchase minus dtFirstPurchase therefore comes out as minus four days.
        oRow(5) = TransDate("08/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "HIGHBY"
        oRow(2) = TransDate("07/30/2004")
        ' An amount of 154.5 with a first purchase on 1 April 2004 recurs on later rows. Those
        ' rows share this first name but carry another last name.
        oRow(3) = 154.5
        oRow(4) = "Female"
        oRow(5) = TransDate("04/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' Same first name as the row above, with another last name. Nothing in this method merges
        ' rows that share a first name, so both stay separate records.
        oRow(0) = "FENWYN"
        oRow(1) = "HIGHCOMBE"
        oRow(2) = TransDate("08/09/2004")
        oRow(3) = 531.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/15/1987")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALORA"
        oRow(1) = "HIGHDALE"
        oRow(2) = TransDate("08/05/2004")
        oRow(3) = 857.2
        oRow(4) = "Male"
        oRow(5) = TransDate("09/04/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALWIN"
        oRow(1) = "HIGHFIELD"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 530.6
        oRow(4) = "Female"
        oRow(5) = TransDate("12/13/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALYN"
        oRow(1) = "HIGHFORD"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 849.74
        oRow(4) = "Female"
        oRow(5) = TransDate("08/08/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALIA"
        oRow(1) = "HIGHGATE"
        oRow(2) = TransDate("08/06/2004")
        oRow(3) = 474.8
        oRow(4) = "Male"
        oRow(5) = TransDate("06/11/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALUS"
        oRow(1) = "HIGHLEY"
        ' 24 cannot be a month, so this purchase date can only be 24 February 2004.
        oRow(2) = TransDate("02/24/2004")
        oRow(3) = 299.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/06/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALETTE"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 336.0
        oRow(4) = "Male"
        ' Month first, this is 5 January 2004. A day-first reading would give 1 May, which would
        ' cut the gap to this purchase on 6 July from six months to about two.
        oRow(5) = TransDate("01/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "HIGHMERE"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 294.0
        oRow(4) = "Female"
        oRow(5) = TransDate("01/01/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALRIC"
        oRow(1) = "HIGHMORE"
        oRow(2) = TransDate("08/05/2004")
        oRow(3) = 638.95
        oRow(4) = "Female"
        oRow(5) = TransDate("08/07/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALWYN"
        oRow(1) = "HIGHSTEAD"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/23/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "HIGHTON"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 337.2
        oRow(4) = "Male"
        oRow(5) = TransDate("09/20/1989")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALOTH"
        oRow(1) = "ASHWICK"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 345.52
        oRow(4) = "Male"
        oRow(5) = TransDate("12/01/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "HIGHWICK"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 340.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/20/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVANE"
        oRow(1) = "IRONBERG"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 640.0
        oRow(4) = "Male"
        ' 24 days before the purchase: 16 left in June and 8 into July.
        oRow(5) = TransDate("06/14/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVETH"
        oRow(1) = "IRONBROOK"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 592.04
        oRow(4) = "Female"
        oRow(5) = TransDate("08/04/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "IRONBY"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 392.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/07/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVIN"
        oRow(1) = "IRONCOMBE"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 538.0
        oRow(4) = "Male"
        oRow(5) = TransDate("07/22/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVISSA"
        oRow(1) = "IRONDALE"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 560.0
        oRow(4) = "Male"
        ' 11 days before the purchase, 9 to 20 July 2004.
        oRow(5) = TransDate("07/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVON"
        oRow(1) = "IRONFIELD"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 347.6
        oRow(4) = "Female"
        oRow(5) = TransDate("09/13/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVORA"
        oRow(1) = "IRONFORD"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 856.93
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1980")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARWIN"
        oRow(1) = "IRONGATE"
        oRow(2) = TransDate("08/05/2004")
        oRow(3) = 240.0
        oRow(4) = "Male"
        ' 44 days before the purchase: 8 left in June, 31 in July and 5 in August.
        oRow(5) = TransDate("06/22/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVWIN"
        oRow(1) = "IRONHURST"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 290.0
        oRow(4) = "Female"
        ' 21 June 2004, 44 days before this row's purchase on 4 August. That is the same gap as
        ' the row above, with both dates one day earlier.
        oRow(5) = TransDate("06/21/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "DEEPBROOK"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 584.0
        oRow(4) = "Male"
        ' The same first-purchase literal as an earlier row that also has an amount of 584.0. The
        ' two rows agree on both columns under different names.
        oRow(5) = TransDate("01/10/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVYN"
        oRow(1) = "IRONLEY"
        oRow(2) = TransDate("08/05/2004")
        oRow(3) = 267.44
        oRow(4) = "Male"
        oRow(5) = TransDate("01/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVANE"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/01/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVIA"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("06/04/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/12/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("07/28/2004")
        oRow(3) = 336.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/24/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVUS"
        oRow(1) = "IRONMERE"
        oRow(2) = TransDate("08/03/2004")
        oRow(3) = 936.37
        oRow(4) = "Male"
        oRow(5) = TransDate("02/25/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVETTE"
        oRow(1) = "IRONMORE"
        ' 3 October 2003 is one of the few purchase dates outside 2004. A filter restricted to
        ' 2004 purchases drops this row.
        oRow(2) = TransDate("10/03/2003")
        oRow(3) = 314.4
        oRow(4) = "Male"
        oRow(5) = TransDate("02/16/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVRIC"
        oRow(1) = "IRONSTEAD"
        oRow(2) = TransDate("08/04/2004")
        oRow(3) = 220.0
        oRow(4) = "Male"
        ' Month first, this is 1 June 2004; a day-first reading would give 6 January.
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVWYN"
        oRow(1) = "IRONTON"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 491.83
        oRow(4) = "Male"
        oRow(5) = TransDate("07/27/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARRIC"
        oRow(1) = "HIGHCOMBE"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 523.58
        oRow(4) = "Male"
        oRow(5) = TransDate("10/10/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVOTH"
        oRow(1) = "IRONWICK"
        oRow(2) = TransDate("07/26/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/12/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "COLDGATE"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/13/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVANE"
        oRow(1) = "GRAYFORD"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/15/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVOTH"
        oRow(1) = "KENBERG"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 561.6
        oRow(4) = "Male"
        ' 28 February 2000. 2000 is a leap year, so adding one day to this value gives 29
        ' February, not 1 March.
        oRow(5) = TransDate("02/28/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVETH"
        oRow(1) = "KENBROOK"
        oRow(2) = TransDate("07/23/2004")
        oRow(3) = 694.8
        oRow(4) = "Male"
        ' Month first, this is 8 September 1971; a day-first reading would give 9 August.
        oRow(5) = TransDate("09/08/1971")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVIN"
        oRow(1) = "HIGHSTEAD"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/15/1987")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVISSA"
        oRow(1) = "KENBY"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 280.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/25/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVON"
        oRow(1) = "KENCOMBE"
        oRow(2) = TransDate("07/28/2004")
        oRow(3) = 220.0
        oRow(4) = "Male"
        ' This literal recurs on several nearby rows. Each parse gives the same DateTime, 1 June
        ' 2004 at midnight, so those rows compare equal on dtFirstPurchase.
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVORA"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 252.0
        oRow(4) = "Female"
        oRow(5) = TransDate("12/08/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARRIC"
        oRow(1) = "ASHFIELD"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 370.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/06/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVWIN"
        oRow(1) = "KENDALE"
        oRow(2) = TransDate("07/31/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVYN"
        oRow(1) = "KENFIELD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/14/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVIA"
        oRow(1) = "KENFORD"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 294.41
        oRow(4) = "Male"
        oRow(5) = TransDate("02/14/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVUS"
        oRow(1) = "KENGATE"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 422.4
        oRow(4) = "Female"
        ' The day 30 leaves only the month-first reading, 30 July 2000.
        oRow(5) = TransDate("07/30/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVETTE"
        oRow(1) = "KENHURST"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 658.27
        oRow(4) = "Female"
        oRow(5) = TransDate("03/04/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVRIC"
        oRow(1) = "ASHTON"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 248.28
        oRow(4) = "Male"
        ' Month first, this is 12 May 2004. Read day first it would be 5 December 2004, after this
        ' purchase on 29 July, which would flip the sign of the gap.
        oRow(5) = TransDate("05/12/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVWYN"
        oRow(1) = "KENLEY"
        oRow(2) = TransDate("05/27/2004")
        oRow(3) = 327.13
        oRow(4) = "Female"
        ' 13 cannot be a month, so this is 13 August 1998 under any reading.
        oRow(5) = TransDate("08/13/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' This first name is the same as the first row's, here paired with another last name.
        oRow(0) = "ARANE"
        oRow(1) = "KENMERE"
        oRow(2) = TransDate("07/28/2004")
        oRow(3) = 507.2
        oRow(4) = "Male"
        oRow(5) = TransDate("03/21/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVOTH"
        oRow(1) = "KENMORE"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 317.02
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELANE"
        oRow(1) = "KENSTEAD"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 229.16
        oRow(4) = "Female"
        oRow(5) = TransDate("05/04/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "KENTON"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 123.4
        oRow(4) = "Female"
        ' 29 June 2004, exactly 30 days before this row's purchase on 29 July.
        oRow(5) = TransDate("06/29/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        ' Same values as the row above except the purchase date. Both are kept, since nothing in
        ' the table enforces uniqueness.
        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "KENTON"
        ' 2 August 2004 is 34 days after the shared first purchase on 29 June, against 30 on the
        ' row above. That gap is the only derived value in which the two rows differ.
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 123.4
        oRow(4) = "Female"
        oRow(5) = TransDate("06/29/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELETH"
        oRow(1) = "COLDBROOK"
        oRow(2) = TransDate("07/26/2004")
        ' 40.0 again. Several rows share this amount under different names.
        oRow(3) = 40.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELIN"
        oRow(1) = "KENWICK"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 100.0
        oRow(4) = "Female"
        oRow(5) = TransDate("02/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELISSA"
        oRow(1) = "LONGBERG"
        oRow(2) = TransDate("08/02/2004")
        oRow(3) = 257.52
        oRow(4) = "Female"
        oRow(5) = TransDate("03/07/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELON"
        oRow(1) = "LONGBROOK"
        oRow(2) = TransDate("03/04/2004")
        oRow(3) = 294.68
        oRow(4) = "Female"
        ' 24 August 1991, about twelve and a half years before this row's purchase on 4 March
        ' 2004.
        oRow(5) = TransDate("08/24/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELORA"
        oRow(1) = "HIGHBROOK"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 552.34
        oRow(4) = "Female"
        oRow(5) = TransDate("03/04/1986")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALWIN"
        oRow(1) = "LONGBY"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 290.4
        oRow(4) = "Female"
        oRow(5) = TransDate("03/10/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELWIN"
        oRow(1) = "LONGCOMBE"
        ' The earliest purchase date in the shown rows: 12 July 2000, under any culture.
        oRow(2) = TransDate("07/12/2000")
        oRow(3) = 292.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELYN"
        oRow(1) = "LONGDALE"
        oRow(2) = TransDate("07/28/2004")
        oRow(3) = 355.3
        oRow(4) = "Female"
        oRow(5) = TransDate("08/01/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELIA"
        oRow(1) = "IRONBY"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("11/05/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELUS"
        oRow(1) = "LONGFIELD"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 584.0
        oRow(4) = "Female"
        oRow(5) = TransDate("02/23/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELETTE"
        ' Same last name and amount as the block above, with a different first name and dates.
        ' Grouping on LName and PurchaseAmt alone would merge the two rows.
        oRow(1) = "LONGFIELD"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 584.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/27/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELETH"
        oRow(1) = "LONGFORD"
        oRow(2) = TransDate("07/30/2004")
        oRow(3) = 554.4
        oRow(4) = "Male"
        ' Four days before the purchase, 26 to 30 July 2004.
        oRow(5) = TransDate("07/26/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARIA"
        oRow(1) = "COLDCOMBE"
        oRow(2) = TransDate("07/30/2004")
        ' 569.6 is also used on a later row with other names. Equal literals give equal Doubles,
        ' so the two rows match on this column.
        oRow(3) = 569.6
        oRow(4) = "Male"
        oRow(5) = TransDate("03/23/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "LONGGATE"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 232.4
        oRow(4) = "Female"
        oRow(5) = TransDate("01/27/1978")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELRIC"
        oRow(1) = "LONGHURST"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 327.2
        oRow(4) = "Male"
        oRow(5) = TransDate("11/20/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELWYN"
        oRow(1) = "COLDDALE"
        ' 30 April 2004. A later block repeats this row except for dtPurchase, so a total for this
        ' name pair comes to twice 999.23, that is 1998.46, apart from Double rounding.
        oRow(2) = TransDate("04/30/2004")
        oRow(3) = 999.23
        oRow(4) = "Male"
        oRow(5) = TransDate("02/03/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARWIN"
        oRow(1) = "LONGLEY"
        oRow(2) = TransDate("07/28/2004")
        oRow(3) = 252.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/01/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELOTH"
        oRow(1) = "LONGMERE"
        oRow(2) = TransDate("07/24/2004")
        oRow(3) = 497.54
        oRow(4) = "Male"
        oRow(5) = TransDate("04/11/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORANE"
        oRow(1) = "LONGMORE"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 332.4
        oRow(4) = "Male"
        oRow(5) = TransDate("08/13/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "LONGSTEAD"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 872.8
        oRow(4) = "Female"
        oRow(5) = TransDate("08/03/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORETH"
        oRow(1) = "LONGDALE"
        oRow(2) = TransDate("07/29/2004")
        oRow(3) = 360.0
        oRow(4) = "Male"
        ' 2 July 2004, 27 days before this row's purchase on 29 July. A day-first reading would
        ' have given 7 February.
        oRow(5) = TransDate("07/02/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORIN"
        oRow(1) = "LONGTON"
        oRow(2) = TransDate("07/23/2004")
        oRow(3) = 476.0
        oRow(4) = "Male"
        oRow(5) = TransDate("12/29/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALIA"
        oRow(1) = "LONGWICK"
        oRow(2) = TransDate("07/09/2004")
        oRow(3) = 534.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/18/1989")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORISSA"
        oRow(1) = "MOSSBERG"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 103.0
        oRow(4) = "Male"
        ' 18 June 2004, 33 days before the purchase: 12 left in June and 21 in July.
        oRow(5) = TransDate("06/18/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORON"
        oRow(1) = "LONGDALE"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 608.8
        oRow(4) = "Female"
        oRow(5) = TransDate("08/19/1980")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORORA"
        oRow(1) = "IRONBY"
        oRow(2) = TransDate("07/22/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/03/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORWIN"
        ' Same last name as the row above. The two differ in first name and in both dates but
        ' share the amount 400.0.
        oRow(1) = "IRONBY"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/11/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORYN"
        oRow(1) = "BRAMCOMBE"
        oRow(2) = TransDate("07/23/2004")
        oRow(3) = 500.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/25/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELIA"
        oRow(1) = "EASTTON"
        oRow(2) = TransDate("07/26/2004")
        oRow(3) = 584.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/22/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORIA"
        oRow(1) = "MOSSBROOK"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/07/1986")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORUS"
        oRow(1) = "MOSSBY"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 544.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/12/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORETTE"
        oRow(1) = "ASHTON"
        oRow(2) = TransDate("07/13/2004")
        oRow(3) = 339.2
        oRow(4) = "Female"
        oRow(5) = TransDate("01/18/1988")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORRIC"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/24/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        ' This name pair appeared earlier with a first purchase on 1 March 2004, against 24
        ' January 1994 here. The rows disagree on dtFirstPurchase, so a single first date per
        ' customer needs a rule, such as taking the minimum.
        oRow(5) = TransDate("01/24/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORANE"
        oRow(1) = "MOSSCOMBE"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 160.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORWYN"
        oRow(1) = "GRAYFORD"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/15/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LOROTH"
        oRow(1) = "IRONWICK"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/19/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVIN"
        oRow(1) = "MOSSDALE"
        oRow(2) = TransDate("07/22/2004")
        oRow(3) = 600.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/08/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRANE"
        oRow(1) = "MOSSFIELD"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 495.86
        oRow(4) = "Male"
        oRow(5) = TransDate("08/01/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARON"
        oRow(1) = "MOSSFORD"
        oRow(2) = TransDate("07/26/2004")
        oRow(3) = 766.3
        oRow(4) = "Female"
        oRow(5) = TransDate("08/10/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVIN"
        oRow(1) = "MOSSGATE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 623.25
        oRow(4) = "Male"
        oRow(5) = TransDate("06/18/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARISSA"
        oRow(1) = "HIGHSTEAD"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 320.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/15/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRETH"
        oRow(1) = "ASHBERG"
        oRow(2) = TransDate("07/26/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/08/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRIN"
        oRow(1) = "MOSSHURST"
        oRow(2) = TransDate("07/24/2004")
        oRow(3) = 488.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/26/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRISSA"
        oRow(1) = "MOSSLEY"
        oRow(2) = TransDate("07/27/2004")
        oRow(3) = 258.0
        oRow(4) = "Female"
        ' Month first, this is 13 October 2004, 78 days after this row's purchase on 27 July: 4
        ' days to the end of July, 31 in August, 30 in September and 13 in October. So here the
        ' first-purchase date lies after the purchase.
        oRow(5) = TransDate("10/13/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELISSA"
        oRow(1) = "MOSSMERE"
        oRow(2) = TransDate("07/22/2004")
        oRow(3) = 249.44
        oRow(4) = "Female"
        oRow(5) = TransDate("10/15/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "MOSSMORE"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 708.03
        oRow(4) = "Female"
        ' Month first, this is 12 September 1974; a day-first reading would give 9 December.
        oRow(5) = TransDate("09/12/1974")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "MOSSTEAD"
        oRow(2) = TransDate("06/15/2004")
        oRow(3) = 272.18
        oRow(4) = "Female"
        oRow(5) = TransDate("09/28/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVETH"
        oRow(1) = "MOSSTON"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 280.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/31/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRON"
        oRow(1) = "MOSSWICK"
        oRow(2) = TransDate("07/23/2004")
        oRow(3) = 1028.18
        oRow(4) = "Male"
        oRow(5) = TransDate("08/03/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRORA"
        oRow(1) = "HIGHLEY"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 250.0
        oRow(4) = "Female"
        oRow(5) = TransDate("03/01/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVOTH"
        oRow(1) = "NORTHBERG"
        oRow(2) = TransDate("07/18/2004")
        ' 705.17 appears again on two later rows under other names, and the stored Doubles are
        ' identical.
        oRow(3) = 705.17
        oRow(4) = "Male"
        oRow(5) = TransDate("06/24/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALIA"
        oRow(1) = "LONGCOMBE"
        oRow(2) = TransDate("07/12/2004")
        ' 857.52 recurs on three later rows with this same last name and other first names. Those
        ' rows share LName and amount, but not first name or dates.
        oRow(3) = 857.52
        oRow(4) = "Male"
        oRow(5) = TransDate("02/13/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRWIN"
        oRow(1) = "NORTHBROOK"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 290.4
        oRow(4) = "Male"
        oRow(5) = TransDate("10/28/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRYN"
        oRow(1) = "NORTHBY"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 609.9
        oRow(4) = "Female"
        oRow(5) = TransDate("08/27/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRIA"
        oRow(1) = "NORTHCOMBE"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        ' 40 days before the purchase: 19 left in June and 21 into July.
        oRow(5) = TransDate("06/11/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRUS"
        oRow(1) = "NORTHDALE"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 461.6
        oRow(4) = "Male"
        oRow(5) = TransDate("10/14/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRETTE"
        oRow(1) = "NORTHFIELD"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 224.38
        oRow(4) = "Female"
        oRow(5) = TransDate("02/16/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRRIC"
        oRow(1) = "NORTHFORD"
        oRow(2) = TransDate("07/22/2004")
        oRow(3) = 289.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/27/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DORUS"
        oRow(1) = "ASHWICK"
        oRow(2) = TransDate("07/22/2004")
        oRow(3) = 346.0
        oRow(4) = "Female"
        oRow(5) = TransDate("05/01/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' This name pair appears again near the end with the same amount and first-purchase date.
        ' The two rows differ only in dtPurchase.
        oRow(0) = "FENWYN"
        oRow(1) = "NORTHGATE"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 154.5
        oRow(4) = "Female"
        oRow(5) = TransDate("04/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRWYN"
        oRow(1) = "ASHFORD"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 702.62
        oRow(4) = "Female"
        oRow(5) = TransDate("01/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIROTH"
        oRow(1) = "NORTHHURST"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 304.4
        oRow(4) = "Female"
        oRow(5) = TransDate("06/02/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORANE"
        oRow(1) = "FAIRWICK"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 430.4
        oRow(4) = "Female"
        oRow(5) = TransDate("05/31/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORETH"
        oRow(1) = "LONGDALE"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 447.2
        oRow(4) = "Male"
        oRow(5) = TransDate("04/19/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "GRAYWICK"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 480.0
        oRow(4) = "Male"
        ' 18 days before the purchase: 12 left in June and 6 into July.
        oRow(5) = TransDate("06/18/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORIN"
        oRow(1) = "NORTHLEY"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 441.6
        oRow(4) = "Male"
        oRow(5) = TransDate("08/09/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORISSA"
        oRow(1) = "NORTHMERE"
        oRow(2) = TransDate("07/17/2004")
        ' 72.0 is a whole-number amount, so it is stored exactly.
        oRow(3) = 72.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/27/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELETH"
        oRow(1) = "IRONHURST"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 255.55
        oRow(4) = "Male"
        oRow(5) = TransDate("08/21/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORON"
        oRow(1) = "NORTHMORE"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 837.79
        oRow(4) = "Female"
        oRow(5) = TransDate("07/01/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        ' Has the same first name, last name, amount and first-purchase date as an earlier GARANE
        ' COLDGATE row; only the purchase date differs. The table has no key, so both stand as
        ' separate records, and per-customer totals must group on the name columns.
        oRow = oDataTable.NewRow
        oRow(0) = "GARANE"
        oRow(1) = "COLDGATE"
        ' 1 June 2001 lies more than three years before the purchase date on the earlier row with
        ' these names. A view sorted on dtPurchase puts the two rows far apart.
        oRow(2) = TransDate("06/01/2001")
        oRow(3) = 396.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/09/1987")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVOTH"
        oRow(1) = "ASHBERG"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 326.4
        oRow(4) = "Male"
        oRow(5) = TransDate("01/03/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORORA"
        oRow(1) = "COLDFORD"
        oRow(2) = TransDate("07/17/2004")
        oRow(3) = 427.44
        oRow(4) = "Male"
        oRow(5) = TransDate("04/17/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORWIN"
        oRow(1) = "ASHGATE"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 371.05
        oRow(4) = "Female"
        oRow(5) = TransDate("01/10/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORYN"
        oRow(1) = "NORTHSTEAD"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 458.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORIA"
        oRow(1) = "NORTHTON"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 500.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/08/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORUS"
        oRow(1) = "NORTHWICK"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 250.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/25/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARRIC"
        oRow(1) = "OAKBERG"
        oRow(2) = TransDate("07/17/2004")
        oRow(3) = 550.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/16/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORETTE"
        oRow(1) = "MOSSLEY"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 378.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORRIC"
        oRow(1) = "OAKBROOK"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 840.0
        oRow(4) = "Male"
        oRow(5) = TransDate("12/08/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORWYN"
        oRow(1) = "OAKBY"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 580.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/12/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRETH"
        oRow(1) = "OAKCOMBE"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 552.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/10/1988")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NOROTH"
        oRow(1) = "FAIRFORD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 528.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/22/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORWIN"
        oRow(1) = "OAKDALE"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/04/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSANE"
        oRow(1) = "FAIRGATE"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 360.0
        oRow(4) = "Male"
        ' 22 cannot be a month, so this is 22 March 2004 under any reading.
        oRow(5) = TransDate("03/22/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSETH"
        oRow(1) = "OAKFIELD"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 518.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/13/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSIN"
        oRow(1) = "ASHWICK"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 382.4
        oRow(4) = "Male"
        oRow(5) = TransDate("11/06/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSISSA"
        oRow(1) = "OAKFORD"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 360.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSON"
        oRow(1) = "OAKGATE"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 356.4
        oRow(4) = "Male"
        oRow(5) = TransDate("01/15/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSORA"
        oRow(1) = "OAKHURST"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 495.6
        oRow(4) = "Male"
        oRow(5) = TransDate("04/24/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSWIN"
        oRow(1) = "OAKLEY"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 395.6
        oRow(4) = "Male"
        oRow(5) = TransDate("04/15/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSYN"
        oRow(1) = "OAKMERE"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 308.4
        oRow(4) = "Male"
        oRow(5) = TransDate("02/13/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSIA"
        oRow(1) = "BRAMBERG"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 427.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/13/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVANE"
        oRow(1) = "OAKMORE"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 145.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/21/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSUS"
        oRow(1) = "OAKSTEAD"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 393.85
        oRow(4) = "Female"
        oRow(5) = TransDate("08/06/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        ' The smallest amount in the shown rows.
        oRow = oDataTable.NewRow
        oRow(0) = "OSETTE"
        oRow(1) = "OAKTON"
        oRow(2) = TransDate("07/21/2004")
        oRow(3) = 37.5
        oRow(4) = "Male"
        ' Month first, this is 11 August 2003; a day-first reading would give 8 November. Either
        ' way it falls before this row's purchase.
        oRow(5) = TransDate("08/11/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELUS"
        oRow(1) = "FAIRTON"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 306.66
        oRow(4) = "Female"
        oRow(5) = TransDate("07/21/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELIA"
        oRow(1) = "OAKWICK"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 561.6
        oRow(4) = "Male"
        oRow(5) = TransDate("11/05/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSRIC"
        oRow(1) = "IRONMERE"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 976.82
        oRow(4) = "Female"
        oRow(5) = TransDate("01/27/1981")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALWIN"
        oRow(1) = "DEEPLEY"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 231.01
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARIA"
        oRow(1) = "PINEBERG"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 952.0
        oRow(4) = "Male"
        oRow(5) = TransDate("07/14/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSWYN"
        oRow(1) = "PINEBROOK"
        oRow(2) = TransDate("07/17/2004")
        oRow(3) = 302.8
        oRow(4) = "Male"
        ' 17 days before the purchase, 30 June to 17 July.
        oRow(5) = TransDate("06/30/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALIA"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("07/20/2004")
        oRow(3) = 264.0
        oRow(4) = "Male"
        ' 26 days before the purchase: 6 left in June and 20 into July.
        oRow(5) = TransDate("06/24/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSOTH"
        oRow(1) = "COLDMERE"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 312.4
        oRow(4) = "Male"
        oRow(5) = TransDate("06/28/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERANE"
        oRow(1) = "PINEBROOK"
        oRow(2) = TransDate("07/13/2004")
        oRow(3) = 320.8
        oRow(4) = "Female"
        oRow(5) = TransDate("11/17/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERETH"
        oRow(1) = "PINEBY"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 290.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/29/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERIN"
        oRow(1) = "FAIRBROOK"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 322.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/29/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERISSA"
        oRow(1) = "PINECOMBE"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 290.8
        oRow(4) = "Male"
        oRow(5) = TransDate("09/05/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERON"
        oRow(1) = "PINEDALE"
        oRow(2) = TransDate("07/13/2004")
        oRow(3) = 260.0
        oRow(4) = "Male"
        ' 42 days before the purchase: 29 days from 1 to 30 June, then 13 into July.
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERORA"
        oRow(1) = "PINEFIELD"
        oRow(2) = TransDate("07/16/2004")
        oRow(3) = 282.4
        oRow(4) = "Female"
        oRow(5) = TransDate("06/19/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERWIN"
        oRow(1) = "PINECOMBE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 331.2
        oRow(4) = "Female"
        oRow(5) = TransDate("08/30/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENIN"
        oRow(1) = "PINEFORD"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 482.1
        oRow(4) = "Female"
        oRow(5) = TransDate("10/18/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORWYN"
        oRow(1) = "GRAYMORE"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 447.2
        oRow(4) = "Male"
        oRow(5) = TransDate("12/12/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERYN"
        oRow(1) = "PINEGATE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 474.8
        oRow(4) = "Male"
        oRow(5) = TransDate("08/20/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERIA"
        oRow(1) = "BRAMWICK"
        oRow(2) = TransDate("06/16/2004")
        ' 1246.32 is among the larger amounts and, having cents, is stored as the nearest Double.
        oRow(3) = 1246.32
        oRow(4) = "Male"
        oRow(5) = TransDate("01/25/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERUS"
        oRow(1) = "PINEHURST"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 438.75
        oRow(4) = "Male"
        ' 38 days before the purchase: 23 days left in June after the 7th, then 15 into July.
        oRow(5) = TransDate("06/07/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERETTE"
        oRow(1) = "PINELEY"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 536.8
        oRow(4) = "Male"
        oRow(5) = TransDate("05/10/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALOTH"
        oRow(1) = "PINEMERE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/05/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERRIC"
        oRow(1) = "PINEMORE"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 590.0
        oRow(4) = "Male"
        oRow(5) = TransDate("12/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERWYN"
        oRow(1) = "PINESTEAD"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 618.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELETTE"
        oRow(1) = "DEEPBERG"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 345.6
        oRow(4) = "Male"
        oRow(5) = TransDate("05/11/1989")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORETH"
        oRow(1) = "LONGFORD"
        oRow(2) = TransDate("07/09/2004")
        ' Same amount as an earlier row that has this last name and another first name. The two
        ' rows differ in their dates.
        oRow(3) = 554.4
        oRow(4) = "Male"
        oRow(5) = TransDate("05/10/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERIA"
        oRow(1) = "PINETON"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 564.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/22/1984")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALWYN"
        oRow(1) = "PINEWICK"
        oRow(2) = TransDate("07/19/2004")
        oRow(3) = 429.95
        oRow(4) = "Male"
        oRow(5) = TransDate("04/22/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' This first name occurs on many rows with different last names. Any per-name report must
        ' pair it with LName to tell those rows apart.
        oRow(0) = "BELIA"
        oRow(1) = "IRONGATE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 288.0
        oRow(4) = "Female"
        oRow(5) = TransDate("01/08/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORUS"
        oRow(1) = "REDBERG"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 206.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/03/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PEROTH"
        oRow(1) = "REDBROOK"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 383.6
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORIA"
        oRow(1) = "REDBY"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 411.6
        oRow(4) = "Male"
        oRow(5) = TransDate("03/06/1979")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENANE"
        oRow(1) = "REDCOMBE"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 611.6
        oRow(4) = "Male"
        ' 29 July 1991, nearly thirteen years before this row's purchase on 30 June 2004.
        oRow(5) = TransDate("07/29/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENORA"
        oRow(1) = "IRONMORE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 355.2
        oRow(4) = "Female"
        oRow(5) = TransDate("08/22/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENETH"
        oRow(1) = "GRAYBY"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 585.6
        oRow(4) = "Male"
        oRow(5) = TransDate("02/24/1978")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVOTH"
        oRow(1) = "EASTMERE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 423.6
        oRow(4) = "Male"
        oRow(5) = TransDate("10/06/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERORA"
        oRow(1) = "ASHBROOK"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 590.3
        oRow(4) = "Female"
        oRow(5) = TransDate("04/01/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENIN"
        oRow(1) = "NORTHFORD"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 254.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/25/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENISSA"
        oRow(1) = "NORTHCOMBE"
        oRow(2) = TransDate("05/21/2004")
        oRow(3) = 274.0
        oRow(4) = "Female"
        ' 14 August 2003, 281 days before the purchase on 21 May 2004. That is 17 days left in
        ' August, 30, 31, 30, 31 and 31 for September to January, 29 for leap-year February, 31
        ' and 30 for March and April, then 21.
        oRow(5) = TransDate("08/14/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELUS"
        oRow(1) = "LONGMERE"
        oRow(2) = TransDate("07/15/2004")
        oRow(3) = 400.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENON"
        oRow(1) = "REDDALE"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 400.87
        oRow(4) = "Female"
        oRow(5) = TransDate("07/10/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        ' This name pair occurs again a few blocks below with the same amount and a different
        ' first-purchase date.
        oRow(0) = "HALOTH"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("07/10/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/02/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENORA"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/16/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVANE"
        oRow(1) = "GRAYFORD"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        ' Same name pair as an earlier row, whose first purchase is 15 September 2003, against 16
        ' October 2003 here.
        oRow(5) = TransDate("10/16/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALANE"
        oRow(1) = "LONGBROOK"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 292.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/14/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENWIN"
        oRow(1) = "REDFIELD"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 982.1
        oRow(4) = "Female"
        oRow(5) = TransDate("08/09/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRISSA"
        oRow(1) = "REDFORD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 375.44
        oRow(4) = "Female"
        oRow(5) = TransDate("01/24/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENYN"
        oRow(1) = "REDGATE"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 234.57
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARIA"
        oRow(1) = "REDHURST"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 356.18
        oRow(4) = "Male"
        oRow(5) = TransDate("10/02/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSON"
        oRow(1) = "REDLEY"
        oRow(2) = TransDate("07/14/2004")
        oRow(3) = 360.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/16/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENIA"
        oRow(1) = "FAIRGATE"
        oRow(2) = TransDate("07/13/2004")
        oRow(3) = 289.66
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENUS"
        oRow(1) = "REDMERE"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 490.96
        oRow(4) = "Female"
        oRow(5) = TransDate("08/21/1980")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENETTE"
        oRow(1) = "LONGCOMBE"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 857.52
        oRow(4) = "Male"
        oRow(5) = TransDate("08/29/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENRIC"
        oRow(1) = "FAIRBROOK"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 274.0
        oRow(4) = "Female"
        oRow(5) = TransDate("10/21/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARISSA"
        oRow(1) = "LONGCOMBE"
        oRow(2) = TransDate("07/04/2004")
        oRow(3) = 857.52
        oRow(4) = "Male"
        oRow(5) = TransDate("01/16/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENWYN"
        oRow(1) = "LONGDALE"
        oRow(2) = TransDate("06/02/2004")
        oRow(3) = 357.61
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENOTH"
        oRow(1) = "FAIRBROOK"
        oRow(2) = TransDate("07/13/2004")
        oRow(3) = 346.4
        oRow(4) = "Female"
        oRow(5) = TransDate("01/06/1982")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALON"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("07/08/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "HIGHSTEAD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 400.0
        oRow(4) = "Female"
        ' One day before the purchase: 6 and 7 July 2004.
        oRow(5) = TransDate("07/06/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALOTH"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("07/03/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        ' The earlier row with these names has a first purchase on 2 March 1995. This date is
        ' about five and a half years later, so the two rows disagree on this column.
        oRow(5) = TransDate("09/05/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALANE"
        oRow(1) = "REDHURST"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 358.6
        oRow(4) = "Female"
        oRow(5) = TransDate("03/16/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        ' The largest amount in the shown rows.
        oRow = oDataTable.NewRow
        oRow(0) = "RAVANE"
        oRow(1) = "REDMORE"
        oRow(2) = TransDate("07/13/2004")
        oRow(3) = 1540.4
        oRow(4) = "Male"
        oRow(5) = TransDate("08/19/1982")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERWYN"
        oRow(1) = "REDSTEAD"
        oRow(2) = TransDate("07/09/2004")
        oRow(3) = 700.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/25/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVETH"
        oRow(1) = "FAIRBROOK"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 470.8
        oRow(4) = "Male"
        oRow(5) = TransDate("07/25/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVIN"
        oRow(1) = "NORTHLEY"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 524.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/20/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELWYN"
        oRow(1) = "COLDDALE"
        ' 4 July 2004. The other row with these names and amount has 30 April, so the two differ
        ' only in dtPurchase.
        oRow(2) = TransDate("07/04/2004")
        oRow(3) = 999.23
        oRow(4) = "Male"
        oRow(5) = TransDate("02/03/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVISSA"
        oRow(1) = "REDLEY"
        oRow(2) = TransDate("07/09/2004")
        oRow(3) = 280.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVETH"
        oRow(1) = "HIGHTON"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 334.8
        oRow(4) = "Male"
        oRow(5) = TransDate("10/01/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORANE"
        oRow(1) = "REDTON"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 462.5
        oRow(4) = "Male"
        oRow(5) = TransDate("05/04/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALOTH"
        oRow(1) = "REDWICK"
        oRow(2) = TransDate("07/04/2004")
        oRow(3) = 884.27
        oRow(4) = "Male"
        oRow(5) = TransDate("01/18/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVON"
        oRow(1) = "LONGCOMBE"
        oRow(2) = TransDate("07/02/2004")
        oRow(3) = 705.17
        oRow(4) = "Female"
        oRow(5) = TransDate("07/08/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVORA"
        oRow(1) = "STONEBERG"
        ' Month first, this is 1 November 2002; a day-first reading would give 11 January 2002.
        oRow(2) = TransDate("11/01/2002")
        oRow(3) = 758.71
        oRow(4) = "Female"
        oRow(5) = TransDate("08/11/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVWIN"
        oRow(1) = "OAKMERE"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 348.0
        oRow(4) = "Female"
        oRow(5) = TransDate("03/01/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENANE"
        oRow(1) = "OAKCOMBE"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 441.6
        oRow(4) = "Male"
        oRow(5) = TransDate("10/09/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVYN"
        oRow(1) = "STONEBROOK"
        oRow(2) = TransDate("07/12/2004")
        oRow(3) = 834.83
        oRow(4) = "Female"
        oRow(5) = TransDate("09/26/1985")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVIA"
        oRow(1) = "STONEBY"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 284.0
        oRow(4) = "Female"
        oRow(5) = TransDate("12/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELIA"
        oRow(1) = "STONECOMBE"
        oRow(2) = TransDate("07/10/2004")
        oRow(3) = 569.6
        oRow(4) = "Male"
        oRow(5) = TransDate("03/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVUS"
        oRow(1) = "STONEDALE"
        oRow(2) = TransDate("05/28/2004")
        oRow(3) = 169.04
        oRow(4) = "Female"
        oRow(5) = TransDate("01/15/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVETTE"
        oRow(1) = "STONEFIELD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 390.41
        oRow(4) = "Male"
        oRow(5) = TransDate("05/31/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVRIC"
        oRow(1) = "DEEPWICK"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 448.4
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARYN"
        oRow(1) = "STONEFORD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 524.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/04/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVWYN"
        oRow(1) = "STONEFORD"
        oRow(2) = TransDate("07/09/2004")
        ' Same last name and amount as the row above. The first names and dates differ.
        oRow(3) = 524.0
        oRow(4) = "Male"
        oRow(5) = TransDate("11/13/1978")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVOTH"
        oRow(1) = "STONEGATE"
        oRow(2) = TransDate("07/09/2004")
        oRow(3) = 462.5
        oRow(4) = "Male"
        ' 17 days before the purchase, 22 June to 9 July.
        oRow(5) = TransDate("06/22/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALOTH"
        oRow(1) = "STONEGATE"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 462.5
        oRow(4) = "Male"
        oRow(5) = TransDate("04/26/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELANE"
        oRow(1) = "EASTBERG"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 336.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/19/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELETH"
        oRow(1) = "STONEGATE"
        oRow(2) = TransDate("07/08/2004")
        oRow(3) = 296.8
        oRow(4) = "Male"
        oRow(5) = TransDate("10/28/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELIN"
        oRow(1) = "ASHTON"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 160.0
        oRow(4) = "Female"
        ' 36 days before the purchase: 5 left in May, 30 in June and 1 in July.
        oRow(5) = TransDate("05/26/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "STONEHURST"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 386.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/14/1981")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELISSA"
        oRow(1) = "STONELEY"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 483.1
        oRow(4) = "Female"
        oRow(5) = TransDate("09/14/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELON"
        oRow(1) = "MOSSFIELD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 421.2
        oRow(4) = "Female"
        oRow(5) = TransDate("08/15/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELORA"
        oRow(1) = "STONEMERE"
        oRow(2) = TransDate("07/02/2004")
        oRow(3) = 906.17
        oRow(4) = "Female"
        oRow(5) = TransDate("03/09/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELWIN"
        oRow(1) = "STONEMORE"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 464.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/13/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERETH"
        oRow(1) = "STONESTEAD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 391.4
        oRow(4) = "Male"
        oRow(5) = TransDate("09/16/1991")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETTE"
        oRow(1) = "NORTHGATE"
        oRow(2) = TransDate("06/17/2004")
        oRow(3) = 174.61
        oRow(4) = "Female"
        oRow(5) = TransDate("10/28/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENOTH"
        oRow(1) = "STONETON"
        oRow(2) = TransDate("07/04/2004")
        ' 99.23 is a fractional amount just below 100, so a filter at PurchaseAmt >= 100 excludes
        ' it.
        oRow(3) = 99.23
        oRow(4) = "Male"
        oRow(5) = TransDate("03/27/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORUS"
        oRow(1) = "LONGCOMBE"
        oRow(2) = TransDate("07/04/2004")
        oRow(3) = 857.52
        oRow(4) = "Male"
        oRow(5) = TransDate("12/01/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELYN"
        oRow(1) = "ASHSTEAD"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 282.46
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELIA"
        oRow(1) = "GRAYHURST"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 270.3
        oRow(4) = "Male"
        oRow(5) = TransDate("02/17/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERIN"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/18/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORIN"
        oRow(1) = "COLDGATE"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/21/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "IRONBY"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/24/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELUS"
        oRow(1) = "STONEWICK"
        oRow(2) = TransDate("07/02/2004")
        oRow(3) = 290.0
        oRow(4) = "Female"
        oRow(5) = TransDate("01/20/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELETTE"
        oRow(1) = "PINEGATE"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 480.4
        oRow(4) = "Male"
        oRow(5) = TransDate("03/08/1984")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELRIC"
        oRow(1) = "FAIRDALE"
        oRow(2) = TransDate("07/03/2004")
        oRow(3) = 880.96
        oRow(4) = "Male"
        oRow(5) = TransDate("05/27/1987")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELWYN"
        oRow(1) = "EASTBERG"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 292.4
        oRow(4) = "Male"
        oRow(5) = TransDate("04/24/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENANE"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("06/18/2004")
        oRow(3) = 302.0
        oRow(4) = "Male"
        oRow(5) = TransDate("07/19/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELOTH"
        oRow(1) = "THORNBERG"
        ' 29 March 2004; 29 cannot be a month, so this literal has only one reading.
        oRow(2) = TransDate("03/29/2004")
        oRow(3) = 307.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/16/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALIA"
        oRow(1) = "DEEPFIELD"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 691.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/11/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARUS"
        oRow(1) = "THORNBROOK"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 220.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/03/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVANE"
        oRow(1) = "COLDTON"
        oRow(2) = TransDate("07/06/2004")
        oRow(3) = 420.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/26/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVETH"
        oRow(1) = "THORNBY"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 284.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/02/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENRIC"
        oRow(1) = "ASHFORD"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 268.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/01/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORIA"
        oRow(1) = "THORNCOMBE"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 583.89
        oRow(4) = "Male"
        oRow(5) = TransDate("09/01/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVIN"
        oRow(1) = "NORTHWICK"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 100.43
        oRow(4) = "Female"
        oRow(5) = TransDate("11/04/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVISSA"
        oRow(1) = "THORNDALE"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 240.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/29/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVON"
        oRow(1) = "GRAYCOMBE"
        oRow(2) = TransDate("06/29/2004")
        ' Same amount and purchase date as the block two above, under different names. The stored
        ' values are identical.
        oRow(3) = 100.43
        oRow(4) = "Female"
        oRow(5) = TransDate("02/27/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVORA"
        oRow(1) = "GRAYGATE"
        oRow(2) = TransDate("06/08/2004")
        oRow(3) = 315.35
        oRow(4) = "Female"
        oRow(5) = TransDate("03/04/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELYN"
        oRow(1) = "THORNFIELD"
        oRow(2) = TransDate("07/07/2004")
        oRow(3) = 402.0
        oRow(4) = "Female"
        oRow(5) = TransDate("06/25/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVWIN"
        oRow(1) = "OAKHURST"
        oRow(2) = TransDate("07/05/2004")
        oRow(3) = 568.4
        oRow(4) = "Male"
        oRow(5) = TransDate("05/05/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "THORNFORD"
        oRow(2) = TransDate("07/02/2004")
        oRow(3) = 494.4
        oRow(4) = "Male"
        oRow(5) = TransDate("06/18/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVYN"
        oRow(1) = "THORNGATE"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/25/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVIA"
        oRow(1) = "HIGHHURST"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        ' Two days before the purchase, 28 to 30 June 2004.
        oRow(5) = TransDate("06/28/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARIA"
        oRow(1) = "GRAYFORD"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/21/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORRIC"
        oRow(1) = "THORNHURST"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 702.0
        oRow(4) = "Male"
        oRow(5) = TransDate("07/17/1984")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARYN"
        oRow(1) = "OAKMORE"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 40.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/21/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVUS"
        oRow(1) = "THORNLEY"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 508.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/09/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELRIC"
        oRow(1) = "DEEPWICK"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 452.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/31/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVETTE"
        oRow(1) = "THORNMERE"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 430.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/13/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVRIC"
        oRow(1) = "THORNMORE"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 512.0
        oRow(4) = "Male"
        oRow(5) = TransDate("11/28/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALIA"
        oRow(1) = "THORNSTEAD"
        oRow(2) = TransDate("03/10/2004")
        oRow(3) = 278.35
        oRow(4) = "Female"
        oRow(5) = TransDate("08/24/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVWYN"
        oRow(1) = "HIGHTON"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 337.2
        oRow(4) = "Female"
        oRow(5) = TransDate("07/31/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "THORNTON"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 1275.85
        oRow(4) = "Female"
        oRow(5) = TransDate("08/20/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELIA"
        oRow(1) = "THORNWICK"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 269.2
        oRow(4) = "Male"
        oRow(5) = TransDate("01/21/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVANE"
        oRow(1) = "FROSTBERG"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 584.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/27/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENIN"
        oRow(1) = "MOSSBY"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 544.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/23/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "TAVOTH"
        oRow(1) = "FROSTBROOK"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 530.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/26/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULANE"
        oRow(1) = "FROSTBY"
        oRow(2) = TransDate("06/03/2004")
        oRow(3) = 584.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/25/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULETH"
        oRow(1) = "THORNCOMBE"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 645.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/01/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALISSA"
        oRow(1) = "REDBY"
        oRow(2) = TransDate("06/05/2004")
        oRow(3) = 442.77
        oRow(4) = "Female"
        oRow(5) = TransDate("09/15/1997")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORORA"
        oRow(1) = "FROSTCOMBE"
        oRow(2) = TransDate("06/21/2004")
        ' Exactly 1000.0, which Double holds without error. A filter PurchaseAmt >= 1000 includes
        ' this row, while one using > 1000 excludes it.
        oRow(3) = 1000.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/04/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ARISSA"
        oRow(1) = "REDCOMBE"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 550.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/27/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELWYN"
        oRow(1) = "NORTHTON"
        oRow(2) = TransDate("06/02/2004")
        oRow(3) = 524.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/05/1978")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULIN"
        oRow(1) = "THORNFORD"
        oRow(2) = TransDate("07/01/2004")
        oRow(3) = 480.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULISSA"
        oRow(1) = "LONGCOMBE"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 705.17
        oRow(4) = "Male"
        oRow(5) = TransDate("05/30/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "MIRYN"
        oRow(1) = "MOSSHURST"
        oRow(2) = TransDate("05/25/2004")
        oRow(3) = 219.52
        oRow(4) = "Female"
        oRow(5) = TransDate("08/25/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETH"
        oRow(1) = "GRAYHURST"
        oRow(2) = TransDate("06/18/2004")
        oRow(3) = 328.4
        oRow(4) = "Male"
        oRow(5) = TransDate("01/04/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULON"
        oRow(1) = "LONGMORE"
        oRow(2) = TransDate("06/20/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/11/1988")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULORA"
        oRow(1) = "FROSTDALE"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 493.39
        oRow(4) = "Female"
        oRow(5) = TransDate("01/28/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVETH"
        oRow(1) = "FROSTFIELD"
        oRow(2) = TransDate("05/28/2004")
        oRow(3) = 1123.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/22/1979")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORWYN"
        oRow(1) = "FROSTFORD"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 440.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/16/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULWIN"
        oRow(1) = "FROSTGATE"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 249.2
        oRow(4) = "Female"
        oRow(5) = TransDate("01/30/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULYN"
        oRow(1) = "FROSTHURST"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 413.6
        oRow(4) = "Female"
        oRow(5) = TransDate("04/22/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULIA"
        oRow(1) = "FROSTLEY"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 370.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/13/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "IVIA"
        oRow(1) = "FROSTMERE"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 658.8
        oRow(4) = "Male"
        oRow(5) = TransDate("05/13/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "QUENIN"
        oRow(1) = "FROSTMORE"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/14/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORIN"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("08/12/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELETH"
        oRow(1) = "FROSTSTEAD"
        oRow(2) = TransDate("06/30/2004")
        oRow(3) = 520.63
        oRow(4) = "Female"
        oRow(5) = TransDate("08/19/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "NORTHGATE"
        ' 29 June 2004. The other row with these names has 20 July, and the two rows agree on
        ' every other column.
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 154.5
        oRow(4) = "Female"
        oRow(5) = TransDate("04/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULUS"
        oRow(1) = "FROSTON"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 214.0
        oRow(4) = "Male"
        oRow(5) = TransDate("05/26/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULETTE"
        oRow(1) = "GRAYGATE"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 284.0
        oRow(4) = "Female"
        oRow(5) = TransDate("04/14/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULRIC"
        oRow(1) = "FROSTWICK"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 791.31
        oRow(4) = "Male"
        oRow(5) = TransDate("11/03/1980")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "ASHLEY"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 297.6
        oRow(4) = "Female"
        ' Month first, this is 17 November 2004, 148 days after this row's purchase on 22 June: 8
        ' left in June, then 31, 31, 30 and 31, then 17. Read day first, 11/17 has no valid month,
        ' so only the month-first parse can succeed.
        oRow(5) = TransDate("11/17/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULWYN"
        oRow(1) = "WOODBERG"
        oRow(2) = TransDate("06/29/2004")
        oRow(3) = 240.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/04/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULOTH"
        oRow(1) = "WOODBROOK"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 298.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/22/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "SELRIC"
        oRow(1) = "KENGATE"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 322.0
        oRow(4) = "Male"
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "EASTHURST"
        oRow(2) = TransDate("05/21/2004")
        oRow(3) = 264.95
        oRow(4) = "Female"
        oRow(5) = TransDate("08/03/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALANE"
        oRow(1) = "EASTBERG"
        oRow(2) = TransDate("06/28/2004")
        oRow(3) = 273.6
        oRow(4) = "Female"
        oRow(5) = TransDate("10/15/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERWYN"
        oRow(1) = "WOODBY"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 392.4
        oRow(4) = "Male"
        oRow(5) = TransDate("03/16/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENORA"
        oRow(1) = "KENFIELD"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 342.15
        oRow(4) = "Female"
        oRow(5) = TransDate("08/19/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELON"
        oRow(1) = "WOODCOMBE"
        oRow(2) = TransDate("02/16/2004")
        oRow(3) = 446.4
        oRow(4) = "Female"
        oRow(5) = TransDate("08/12/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALETH"
        oRow(1) = "COLDMERE"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 470.8
        oRow(4) = "Male"
        oRow(5) = TransDate("09/08/2001")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "CALON"
        oRow(1) = "WOODDALE"
        oRow(2) = TransDate("06/14/2004")
        oRow(3) = 456.4
        oRow(4) = "Male"
        oRow(5) = TransDate("11/01/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALIN"
        oRow(1) = "WOODFIELD"
        oRow(2) = TransDate("06/17/2004")
        oRow(3) = 273.6
        oRow(4) = "Female"
        oRow(5) = TransDate("08/31/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARYN"
        oRow(1) = "PINEDALE"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 284.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/11/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALISSA"
        oRow(1) = "WOODFORD"
        ' Read month first, this is 16 December 2003 under any culture.
        oRow(2) = TransDate("12/16/2003")
        oRow(3) = 1361.85
        oRow(4) = "Female"
        oRow(5) = TransDate("07/01/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALON"
        oRow(1) = "STONEBY"
        oRow(2) = TransDate("06/17/2004")
        oRow(3) = 216.13
        oRow(4) = "Female"
        oRow(5) = TransDate("07/28/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALORA"
        oRow(1) = "WOODGATE"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 674.66
        oRow(4) = "Male"
        oRow(5) = TransDate("07/16/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALWIN"
        oRow(1) = "LONGDALE"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 290.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/05/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALYN"
        oRow(1) = "WOODHURST"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 280.0
        oRow(4) = "Female"
        oRow(5) = TransDate("02/11/1999")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALIA"
        oRow(1) = "KENWICK"
        oRow(2) = TransDate("06/25/2004")
        oRow(3) = 497.5
        oRow(4) = "Male"
        oRow(5) = TransDate("10/27/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALUS"
        oRow(1) = "WOODLEY"
        oRow(2) = TransDate("05/03/2004")
        oRow(3) = 564.4
        oRow(4) = "Male"
        ' 22 March 2004, 42 days before the purchase on 3 May: 9 left in March, 30 in April and 3
        ' in May.
        oRow(5) = TransDate("03/22/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LORWIN"
        oRow(1) = "IRONWICK"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/16/1977")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALETTE"
        oRow(1) = "FROSTMORE"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 400.0
        oRow(4) = "Female"
        oRow(5) = TransDate("06/15/1983")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALRIC"
        oRow(1) = "WOODMERE"
        oRow(2) = TransDate("02/10/2004")
        oRow(3) = 468.0
        oRow(4) = "Male"
        ' 23 October 2003, 110 days before the purchase on 10 February 2004: 8 left in October,
        ' then 30, 31 and 31, then 10.
        oRow(5) = TransDate("10/23/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "DOROTH"
        oRow(1) = "WOODMORE"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 101.19
        oRow(4) = "Female"
        oRow(5) = TransDate("08/15/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALWYN"
        oRow(1) = "WOODSTEAD"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 244.99
        oRow(4) = "Female"
        oRow(5) = TransDate("02/12/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVANE"
        oRow(1) = "THORNBY"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 321.99
        oRow(4) = "Male"
        oRow(5) = TransDate("02/05/1993")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARRIC"
        oRow(1) = "FROSTWICK"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 790.15
        oRow(4) = "Male"
        oRow(5) = TransDate("03/06/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "VALOTH"
        oRow(1) = "GRAYCOMBE"
        oRow(2) = TransDate("06/17/2004")
        oRow(3) = 986.88
        oRow(4) = "Female"
        oRow(5) = TransDate("12/01/1986")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "HALUS"
        oRow(1) = "EASTFORD"
        oRow(2) = TransDate("03/17/2004")
        oRow(3) = 364.8
        oRow(4) = "Female"
        oRow(5) = TransDate("08/07/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENANE"
        oRow(1) = "FROSTMORE"
        oRow(2) = TransDate("06/14/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("01/02/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENETH"
        oRow(1) = "ASHHURST"
        oRow(2) = TransDate("06/15/2004")
        oRow(3) = 290.4
        oRow(4) = "Male"
        oRow(5) = TransDate("03/17/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENIN"
        oRow(1) = "OAKBY"
        oRow(2) = TransDate("06/14/2004")
        oRow(3) = 413.25
        oRow(4) = "Female"
        oRow(5) = TransDate("03/30/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENISSA"
        oRow(1) = "WOODTON"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 561.92
        oRow(4) = "Female"
        oRow(5) = TransDate("04/29/1986")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENON"
        oRow(1) = "GRAYWICK"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 366.0
        oRow(4) = "Female"
        oRow(5) = TransDate("09/19/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELIA"
        oRow(1) = "WOODWICK"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 160.0
        oRow(4) = "Female"
        oRow(5) = TransDate("11/13/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENISSA"
        oRow(1) = "SILVERBERG"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 1349.47
        oRow(4) = "Female"
        oRow(5) = TransDate("01/03/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "PERISSA"
        oRow(1) = "COLDMERE"
        oRow(2) = TransDate("06/18/2004")
        oRow(3) = 311.6
        oRow(4) = "Male"
        oRow(5) = TransDate("09/05/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENORA"
        oRow(1) = "SILVERBROOK"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 610.0
        oRow(4) = "Male"
        oRow(5) = TransDate("11/06/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "LOROTH"
        oRow(1) = "GRAYBY"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 648.8
        oRow(4) = "Male"
        oRow(5) = TransDate("01/16/1977")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENWIN"
        oRow(1) = "SILVERBY"
        oRow(2) = TransDate("06/09/2004")
        oRow(3) = 340.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/22/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENYN"
        oRow(1) = "LONGGATE"
        oRow(2) = TransDate("06/09/2004")
        oRow(3) = 275.0
        oRow(4) = "Male"
        ' Same literal as dtPurchase, so both columns hold the same midnight value and the gap
        ' between them is zero.
        oRow(5) = TransDate("06/09/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ULORA"
        oRow(1) = "PINESTEAD"
        oRow(2) = TransDate("06/16/2004")
        oRow(3) = 460.5
        oRow(4) = "Female"
        oRow(5) = TransDate("02/01/1988")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENIA"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("06/24/2004")
        oRow(3) = 326.8
        oRow(4) = "Male"
        ' 17 days before the purchase, 7 to 24 June 2004.
        oRow(5) = TransDate("06/07/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENUS"
        oRow(1) = "GRAYFORD"
        oRow(2) = TransDate("06/02/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/26/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENETTE"
        oRow(1) = "FROSTBROOK"
        oRow(2) = TransDate("05/03/2004")
        oRow(3) = 530.0
        oRow(4) = "Male"
        oRow(5) = TransDate("09/06/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NORETH"
        oRow(1) = "GRAYFORD"
        oRow(2) = TransDate("06/18/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("02/02/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "ELIA"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("06/05/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/10/1987")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "JEVIN"
        oRow(1) = "SILVERCOMBE"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 546.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/12/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "NOROTH"
        oRow(1) = "GRAYFIELD"
        oRow(2) = TransDate("06/18/2004")
        oRow(3) = 400.0
        oRow(4) = "Male"
        oRow(5) = TransDate("10/14/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENRIC"
        oRow(1) = "PINEBY"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 329.6
        oRow(4) = "Female"
        oRow(5) = TransDate("09/21/1992")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENWYN"
        oRow(1) = "STONEWICK"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 274.0
        oRow(4) = "Female"
        oRow(5) = TransDate("03/27/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENWYN"
        oRow(1) = "HIGHSTEAD"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 349.6
        oRow(4) = "Female"
        oRow(5) = TransDate("04/10/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENRIC"
        oRow(1) = "GRAYLEY"
        oRow(2) = TransDate("06/10/2004")
        oRow(3) = 531.25
        oRow(4) = "Female"
        oRow(5) = TransDate("07/26/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "KELRIC"
        oRow(1) = "ASHTON"
        oRow(2) = TransDate("06/23/2004")
        oRow(3) = 264.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/24/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "WENOTH"
        oRow(1) = "SILVERDALE"
        oRow(2) = TransDate("06/17/2004")
        oRow(3) = 328.0
        oRow(4) = "Female"
        oRow(5) = TransDate("08/06/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORANE"
        oRow(1) = "BRAMBROOK"
        oRow(2) = TransDate("06/07/2004")
        oRow(3) = 290.0
        oRow(4) = "Female"
        oRow(5) = TransDate("10/31/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "OSETTE"
        oRow(1) = "DEEPSTEAD"
        oRow(2) = TransDate("06/26/2004")
        oRow(3) = 580.0
        oRow(4) = "Male"
        oRow(5) = TransDate("03/18/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORETH"
        oRow(1) = "SILVERFIELD"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 480.0
        oRow(4) = "Male"
        ' 53 days before the purchase: 31 in May and 22 in June.
        oRow(5) = TransDate("04/30/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENETTE"
        oRow(1) = "REDHURST"
        oRow(2) = TransDate("06/21/2004")
        oRow(3) = 383.21
        oRow(4) = "Female"
        oRow(5) = TransDate("11/01/1994")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORIN"
        oRow(1) = "REDFORD"
        oRow(2) = TransDate("06/14/2004")
        oRow(3) = 304.0
        oRow(4) = "Male"
        oRow(5) = TransDate("04/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORISSA"
        oRow(1) = "MOSSTON"
        oRow(2) = TransDate("06/16/2004")
        oRow(3) = 276.0
        oRow(4) = "Male"
        ' 15 days before the purchase, 1 to 16 June 2004.
        oRow(5) = TransDate("06/01/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "GARWIN"
        oRow(1) = "OAKBERG"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 536.0
        oRow(4) = "Male"
        oRow(5) = TransDate("07/02/1990")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "BELISSA"
        oRow(1) = "GRAYTON"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 317.87
        oRow(4) = "Female"
        oRow(5) = TransDate("04/04/2003")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "FENIN"
        oRow(1) = "ASHFORD"
        oRow(2) = TransDate("06/15/2004")
        oRow(3) = 268.5
        oRow(4) = "Female"
        oRow(5) = TransDate("11/11/1996")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORON"
        oRow(1) = "OAKMERE"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 411.6
        oRow(4) = "Female"
        oRow(5) = TransDate("09/01/1995")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "RAVETTE"
        oRow(1) = "SILVERFORD"
        oRow(2) = TransDate("06/11/2004")
        oRow(3) = 484.3
        oRow(4) = "Male"
        oRow(5) = TransDate("02/16/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORORA"
        oRow(1) = "GRAYHURST"
        oRow(2) = TransDate("06/22/2004")
        oRow(3) = 321.6
        oRow(4) = "Female"
        oRow(5) = TransDate("09/28/1998")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORWIN"
        oRow(1) = "SILVERGATE"
        oRow(2) = TransDate("06/09/2004")
        oRow(3) = 137.0
        oRow(4) = "Female"
        oRow(5) = TransDate("02/07/2002")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORYN"
        oRow(1) = "SILVERFIELD"
        ' Month first, this is 2 July 2003; a day-first reading would give 7 February 2003.
        oRow(2) = TransDate("07/02/2003")
        oRow(3) = 397.95
        oRow(4) = "Male"
        oRow(5) = TransDate("02/21/2000")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORIA"
        oRow(1) = "OAKFIELD"
        oRow(2) = TransDate("06/08/2004")
        oRow(3) = 507.52
        oRow(4) = "Female"
        oRow(5) = TransDate("08/19/1981")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORUS"
        oRow(1) = "SILVERHURST"
        oRow(2) = TransDate("06/03/2004")
        oRow(3) = 168.0
        oRow(4) = "Female"
        oRow(5) = TransDate("03/29/2004")
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        oRow = oDataTable.NewRow
        oRow(0) = "YORETTE"
        oRow(1) = "HIGHTON"
        oRow(2) = TransDate("06/11/2004")
        oRow(3) = 440.9
        oRow(4) = "Female"
        oRow(5) = TransDate("03/04/1991")
        ' Last row. After this Add the table is complete, and the Select below only chooses the
        ' container it goes out in.
        oDataTable.Rows.Add(oRow)
        oRow = Nothing

        ' Every branch wraps the same filled table; only the container differs. Only DB_DataTable
        ' and DB_DataView are matched by name. DB_DataSet, and any other integer cast to the enum,
        ' falls to Case Else and gets a DataSet.
        Select Case oRtnType
            ' With DB_DataTable the method returns from this branch, so oDataSet stays Nothing and
            ' no DataSet is created on this path.
            Case DB_RETURN_TYPE.DB_DataTable
                ' The table goes out as-is and the caller owns it from here.
                Return oDataTable
            ' The caller gets only the view. The table stays reachable through the view's Table
            ' property, and it lives as long as the view is referenced.
            Case DB_RETURN_TYPE.DB_DataView
                ' DefaultView has no Sort or RowFilter set here, so it shows every row in
                ' insertion order. It stays bound to the table, which the caller can still reach
                ' through its Table property. Edits made through the view change that table.
                Return oDataTable.DefaultView
            ' Reached for DB_DataSet, value 0, because no earlier Case names that member.
            Case Else
                ' Created only on this path, around the table built above.
                oDataSet = New DataSet
                ' Once added here, the table belongs to this DataSet. A DataTable can belong to
                ' only one DataSet, so a caller who needs it in another DataSet must remove it
                ' first or work from a copy.
                oDataSet.Tables.Add(oDataTable)
                ' Returned as Object like the other branches; LoadDataSet casts it back to
                ' DataSet.
                Return oDataSet
        End Select
    End Function
    ''' <summary>
    ''' Typed wrapper whose cast depends on DB_DataSet reaching the Case Else branch. If the Select
    ''' is changed so this value returns something else, this cast throws InvalidCastException.
    ''' </summary>
    Public Function LoadDataSet() As DataSet
        ' CType here checks the runtime type of the Object. With the current Select, DB_DataSet
        ' reaches Case Else, so the object is a DataSet and the cast succeeds.
        LoadDataSet = CType(LoadData(DB_RETURN_TYPE.DB_DataSet), DataSet)
    End Function

    ''' <summary>
    ''' Typed wrapper. It returns the same kind of result as the parameterless LoadData, already
    ''' cast to DataTable.
    ''' </summary>
    Public Function LoadDataTable() As DataTable
        ' Each call rebuilds every row and reparses every date. A caller that needs the data more
        ' than once can keep the returned table instead of calling again.
        LoadDataTable = CType(LoadData(DB_RETURN_TYPE.DB_DataTable), DataTable)
    End Function

    ''' <summary>
    ''' Typed wrapper for the view branch. The view returned is the DefaultView of a new table built
    ''' on this call.
    ''' </summary>
    Public Function LoadDataView() As DataView
        ' The cast succeeds because DefaultView is a DataView. The returned view is the caller's
        ' only handle on the new table, reachable through its Table property.
        LoadDataView = CType(LoadData(DB_RETURN_TYPE.DB_DataView), DataView)
    End Function

    ''' <summary>
    ''' Turns a date literal into a Date and never throws. It first parses month first, with the
    ''' invariant culture. If that fails, it parses the same text with its first two fields swapped.
    ''' If that also fails, it returns today's date. Every date in the table passes through here.
    ''' </summary>
    Private Function TransDate(ByVal sDate As String) As Date
        ' Holds the day-first rearrangement. It is built only when the first parse has failed.
        Dim sTemp As String
        ' This Try covers only the direct parse. Any exception it raises, of whatever type, goes
        ' to the swapped retry and never out to the caller.
        Try
            ' The invariant culture reads month first under any thread culture: "08/17/2004"
            ' becomes 17 August 2004 and "08/05/2004" 5 August 2004.
            TransDate = Date.Parse(sDate, System.Globalization.CultureInfo.InvariantCulture)
        Catch
            ' Guards the second parse so that a failure there also ends in a date rather than an
            ' exception.
            Try
                ' The swap assumes the fixed layout that every literal in LoadData uses: two-digit
                ' month, slash, two-digit day, slash, four-digit year. Characters 4 and 5 become
                ' the day, the first two the month and the last four the year, so "08/17/2004"
                ' becomes "17/08/2004". Left, Right and Mid do not throw on a shorter string, so a
                ' literal in another layout gives a garbled sTemp here rather than an error.
                sTemp = Mid(sDate, 4, 2) & "/" & Left(sDate, 2) & "/" & Right(sDate, 4)
                ' Only text that is no month-first date gets here, and the rebuilt text is parsed
                ' with the thread culture. An impossible date such as "02/30/2004" fails the first
                ' parse, becomes "30/02/2004", fails again and ends in the fallback.
                TransDate = CType(sTemp, Date)
            Catch
                ' Last resort for text that neither field order can parse. The result is the
                ' current local date with no time part. A row that reaches this gets a date that
                ' changes from day to day, and nothing marks it as a fallback. A bad literal
                ' therefore shows up only as an unexpected date, never as an exception.
                TransDate = Today
            End Try
        End Try
    End Function

End Class
