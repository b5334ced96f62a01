' Builds a stock-on-hand report: ten checked lists are filled from lookup tables when the form
' loads, and the items ticked in them become IN filters on a stock query. CmdShow_Click runs two
' queries with the same filters. One returns the branch names and the other returns quantities per
' season, design, grade, code and branch. MakeCrossTab then pivots the quantities into one row per
' code, with a column for each branch plus Total. The pivot is bound to fgSearch, which gets a
' season tree and subtotal rows using the styles set at load.
Imports System.Data.SqlClient
Namespace POS
Public Class FrmSearchStock
    ''' <summary>
    ''' Holds one lookup table per criterion, named by the What key given to LoadBaseData.
    ''' GenWhereID reads IDs from it by the ticked item's position, so each table's row order must
    ''' match its list's item order.
    ''' </summary>
    Dim ds As DataSet = New DataSet("DB")
    Dim frm_conn As SqlConnection
    ''' <summary>
    ''' Fills ChkLst with the Txt column of the lookup named by What and keeps the rows in ds, so
    ''' the Val of each item can be found later by its index. Each What may be loaded only once,
    ''' because giving a second table the same name in ds throws.
    ''' </summary>
    Sub LoadBaseData(ByVal What As String, ByVal ChkLst As CheckedListBox)
        Dim Sql As String = ""
        Dim dt As DataTable = New DataTable(What)
        ' Every case returns the same two columns, Val (the ID) and Txt (the shown text), so
        ' GenWhereID and the list filling below can treat all ten lookups alike.
        Select Case What
            Case "Brand"
                Sql = "Select GoodBrandID AS Val,GoodBrandName AS Txt"
                Sql &= " From EMGoodBrand"
                Sql &= " Order By GoodBrandName"
            Case "Season"
                Sql = "Select GoodClassID AS Val,GoodClassCode AS Txt"
                Sql &= " From EMGoodClass"
                Sql &= " Order By GoodClassCode"
            Case "Group"
                Sql = "Select GoodGroupID AS Val,GoodGroupName AS Txt"
                Sql &= " From EMGoodGroup"
                Sql &= " Order By GoodGroupName"
            Case "Category"
                Sql = "Select GoodCateID AS Val,GoodCateName AS Txt"
                Sql &= " From EMGoodCate"
                Sql &= " Order By GoodCateName"
            Case "Type"
                Sql = "Select GoodTypeID AS Val,GoodTypeName AS Txt"
                Sql &= " From EMGoodType"
                Sql &= " Order By GoodTypeName"
            Case "Fabric"
                Sql = "Select GoodPattnID AS Val,GoodPattnName AS Txt"
                Sql &= " From EMGoodPattn"
                Sql &= " Order By GoodPattnName"
            Case "Color"
                ' The shown text joins code and name, so code "01" with name "Red" lists as
                ' "01-Red". Sorting is by code, not by that joined text.
                Sql = "Select GoodColorID AS Val,GoodColorCode+'-'+GoodColorName AS Txt"
                Sql &= " From EMGoodColor"
                Sql &= " Order By GoodColorCode"
            Case "Size"
                Sql = "Select GoodSizeID AS Val,GoodSizeName AS Txt"
                Sql &= " From EMGoodSize"
                Sql &= " Order By GoodSizeName"
            Case "Grade"
                Sql = "Select GoodGradeID AS Val,GoodGradeCode AS Txt"
                Sql &= " From EMGoodGrade"
                Sql &= " Order By GoodGradeCode"
            Case "Branch"
                Sql = "Select InveID AS Val,InveNameEng AS Txt"
                Sql &= " From EMInve"
                ' Only branches flagged 'A' in Inactive are offered, so other branches can never
                ' be ticked as a filter.
                Sql &= " Where Inactive='A'"
                Sql &= " Order By InveNameEng"
        End Select
        ' The table created above is replaced by the query result, and its name is set after it is
        ' added to ds.
        dt = GetDataTable(Sql, Conn)
        For Each dr As DataRow In dt.Rows
            ' Items are added in row order, which keeps list index N pointing at row N of the
            ' stored table.
            ChkLst.Items.Add(dr("Txt"))
        Next
        ds.Tables.Add(dt)
        ' The table just added is the last one, so renaming the last table names it after What.
        ds.Tables(ds.Tables.Count - 1).TableName = What
    End Sub
    Private Sub FrmSearchStock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ใส่รายการของแต่ละชนิดของ Checked
        Call LoadBaseData("Brand", ChkLstBrand)
        ' Each call adds one named table to ds, and CmdShow_Click later looks these names up
        ' through GenWhereID.
        Call LoadBaseData("Season", ChkLstSeason)
        Call LoadBaseData("Group", ChkLstGroup)
        Call LoadBaseData("Category", ChkLstCate)
        Call LoadBaseData("Type", ChkLstType)
        Call LoadBaseData("Fabric", ChkLstFabric)
        Call LoadBaseData("Color", ChkLstColor)
        Call LoadBaseData("Size", ChkLstSize)
        Call LoadBaseData("Grade", ChkLstGrade)
        Call LoadBaseData("Branch", ChkLstBrch)
        ' Leaves only the header row until a search binds data.
        fgSearch.Rows.Count = 1
        ' GrandTotal, Subtotal0 and Subtotal1 are the styles the grid uses for the subtotal rows
        ' added in CmdShow_Click at levels -1, 0 and 1.
        Dim st As C1.Win.C1FlexGrid.CellStyle = fgSearch.Styles(C1.Win.C1FlexGrid.CellStyleEnum.GrandTotal)
        st.BackColor = Color.Black
        st.ForeColor = Color.White
        st.Font = New Font(fgSearch.Font.Name, fgSearch.Font.Size, FontStyle.Bold)
        ' "n0" shows whole numbers with thousands separators, so 1234 displays as 1,234.
        st.Format = "n0"
        st = fgSearch.Styles(C1.Win.C1FlexGrid.CellStyleEnum.Subtotal0)
        st.BackColor = Color.DarkRed
        st.ForeColor = Color.White
        st.Font = New Font(fgSearch.Font.Name, fgSearch.Font.Size, FontStyle.Bold)
        st.Format = "n0"
        st = fgSearch.Styles(C1.Win.C1FlexGrid.CellStyleEnum.Subtotal1)
        st.BackColor = Color.ForestGreen
        st.ForeColor = Color.White
        st.Font = New Font(fgSearch.Font.Name, fgSearch.Font.Size, FontStyle.Bold)
        st.Format = "n0"
        st = fgSearch.Styles(C1.Win.C1FlexGrid.CellStyleEnum.Fixed)
        st.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        st.Font = New Font(fgSearch.Font.Name, fgSearch.Font.Size, FontStyle.Bold)
        ' Custom style that CmdShow_Click assigns to the pivot's Total column.
        st = fgSearch.Styles.Add("Total")
        st.Font = New Font(fgSearch.Font.Name, fgSearch.Font.Size, FontStyle.Bold)
        st.Format = "n0"
    End Sub

    ''' <summary>
    ''' Ticking the "all" box ticks every item, and unticking it clears every item. The nine
    ''' handlers below follow the same pattern for their own lists.
    ''' </summary>
    Private Sub ChkAllBrand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllBrand.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstBrand.Items.Count - 1
            ChkLstBrand.SetItemChecked(I, ChkAllBrand.Checked)
        Next
    End Sub

    Private Sub ChkAllSeason_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllSeason.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstSeason.Items.Count - 1
            ChkLstSeason.SetItemChecked(I, ChkAllSeason.Checked)
        Next
    End Sub

    Private Sub ChkAllGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllGroup.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstGroup.Items.Count - 1
            ChkLstGroup.SetItemChecked(I, ChkAllGroup.Checked)
        Next
    End Sub

    Private Sub ChkAllCate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllCate.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstCate.Items.Count - 1
            ChkLstCate.SetItemChecked(I, ChkAllCate.Checked)
        Next
    End Sub

    Private Sub ChkAllType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllType.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstType.Items.Count - 1
            ChkLstType.SetItemChecked(I, ChkAllType.Checked)
        Next
    End Sub

    Private Sub ChkAllFabric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllFabric.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstFabric.Items.Count - 1
            ChkLstFabric.SetItemChecked(I, ChkAllFabric.Checked)
        Next
    End Sub

    Private Sub ChkAllColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllColor.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstColor.Items.Count - 1
            ChkLstColor.SetItemChecked(I, ChkAllColor.Checked)
        Next
    End Sub

    Private Sub ChkAllSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllSize.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstSize.Items.Count - 1
            ChkLstSize.SetItemChecked(I, ChkAllSize.Checked)
        Next
    End Sub

    Private Sub ChkAllGrade_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllGrade.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstGrade.Items.Count - 1
            ChkLstGrade.SetItemChecked(I, ChkAllGrade.Checked)
        Next
    End Sub

    Private Sub ChkAllBrch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllBrch.CheckedChanged
        Dim I As Integer
        For I = 0 To ChkLstBrch.Items.Count - 1
            ChkLstBrch.SetItemChecked(I, ChkAllBrch.Checked)
        Next
    End Sub

    Private Sub FrmSearchStock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Stretches the panel to the form height minus the button's top and a 70-pixel margin: a
        ' 600-pixel form with CmdShow.Top at 40 gives 490.
        Panel2.Height = Me.Height - CmdShow.Top - 70
    End Sub
    ''' <summary>
    ''' Returns the Val IDs of the ticked items as a comma list for an SQL IN clause. It returns an
    ''' empty string when nothing is ticked, which callers treat as no filter on that criterion.
    ''' </summary>
    Function GenWhereID(ByVal What As String, ByVal ChkLst As CheckedListBox) As String
        Dim WhID As String = ""
        Dim Cnt As Integer = 1
        ' CheckedIndices are in ascending order. Ticked items 0 and 2 with Val 5 and 9 give "5,9".
        For Each Idx As Integer In ChkLst.CheckedIndices
            WhID &= ds.Tables(What).Rows(Idx)("Val")
            ' Cnt counts the IDs written so far, so a comma goes after every ID except the last.
            If Cnt < ChkLst.CheckedIndices.Count Then
                WhID &= ","
            End If
            Cnt += 1
        Next

        Return WhID
    End Function

    ''' <summary>
    ''' Pivots dt_Data, one row per key_Col value, into a table whose columns are the remaining data
    ''' columns followed by one Single column per name in dt_ColName. fld_ColName picks the target
    ''' column and fld_Val supplies the cell value. dt_ColName must contain "Total" and every
    ''' fld_ColName value found in the data, otherwise the column lookup fails. The data must be
    ''' sorted so that rows with the same key are adjacent.
    ''' </summary>
    Function MakeCrossTab(ByVal dt_ColName As DataTable, ByVal dt_Data As DataTable, ByVal fld_ColName As String, ByVal fld_Val As String, ByVal key_Col As String) As DataTable
        Dim newdt As New DataTable
        Dim colname As New DataTable
        Dim rowname As New DataTable
        Dim nr As DataRow
        Dim I As Integer = 0
        Dim cI As Integer
        Dim oldv As String = ""
        Dim TotalQty As Long = 0
        'นำชื่อคอลัมน์ของsource tableมาสร้าง
        colname.Columns.Add("Name", GetType(String))
        ' Every column except the pivot name and value columns is carried over and copied from the
        ' first row of each key.
        For Each c As DataColumn In dt_Data.Columns
            If c.ColumnName <> fld_ColName And c.ColumnName <> fld_Val Then
                newdt.Columns.Add(c.ColumnName, c.DataType)
                colname.Rows.Add(c.ColumnName)
                I += 1
            End If
        Next
        rowname.Columns.Add("Name", GetType(String))
        For Each r2 As DataRow In dt_ColName.Rows
            ' Adds one numeric column per name, such as each branch and finally Total.
            newdt.Columns.Add(CStr(r2(0)), GetType(Single))
            rowname.Rows.Add(r2(0))
        Next
        'loop ดึงค่า
        For Each r2 As DataRow In dt_Data.Rows
            ' A change of key starts a new output row. If the same key appears again after another
            ' key, it produces a second row.
            If oldv <> r2(key_Col) Then
                'ถ้า Id เปลี่ยนไป
                If dt_Data.Rows.IndexOf(r2) > 0 Then
                    ' Commits the finished row of the previous key. The first data row has no
                    ' previous row to commit.
                    newdt.Rows.Add(nr)
                End If
                ' A new row begins with Total at 0 so that the running sum below can add to it.
                nr = newdt.NewRow
                nr("Total") = 0
                oldv = r2(key_Col)
                For cI = 0 To colname.Rows.Count - 1
                    nr(colname.Rows(cI)("Name")) = r2(colname.Rows(cI)("Name"))
                Next
            End If
            ' Data rows A/BR1/5, A/BR2/3 and B/BR1/2 give row A with BR1=5, BR2=3, Total=8 and row
            ' B with BR1=2, Total=2. Its BR2 stays empty.
            nr(r2(fld_ColName)) = r2(fld_Val)
            TotalQty += r2(fld_Val)
            nr("Total") += r2(fld_Val)
            'ในรายการสุดท้ายให้ Add แถวสุดท้ายเพิ่มไปอีกแถวด้วย
            If dt_Data.Rows.IndexOf(r2) = dt_Data.Rows.Count - 1 Then
                ' The last data row has no following key change, so its row is committed here.
                ' Empty data gives a table with columns but no rows.
                newdt.Rows.Add(nr)
            End If
        Next
        Return newdt
    End Function
    ''' <summary>
    ''' Builds the filters from the ticked lists, loads the branch list and the quantity data with
    ''' the same filters, pivots them and rebuilds the grid with a tree and subtotals.
    ''' </summary>
    Private Sub CmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShow.Click
        Dim Sql As String
        Dim SqlWhere As String = ""
        Dim WhID As String
        Dim NotZero As String
        ' This local DataSet hides the form-level one, so each click starts empty and the names
        ' "BrchCol" and "Data" never clash with earlier searches.
        Dim ds As DataSet = New DataSet
        'เงื่อนไขของ แบรนด์
        WhID = GenWhereID("Brand", ChkLstBrand)
        ' Each criterion adds " AND ... IN(...)" only when something is ticked. Criteria combine
        ' with AND, and items within one list act as OR.
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodBrand.GoodBrandID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ ซีซั่น
        WhID = GenWhereID("Season", ChkLstSeason)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodClass.GoodClassID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ กลุ่มสินค้า
        WhID = GenWhereID("Group", ChkLstGroup)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodGroup.GoodGroupID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ หมวดสินค้า
        WhID = GenWhereID("Category", ChkLstCate)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodCate.GoodCateID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ แบบสินค้า
        WhID = GenWhereID("Type", ChkLstType)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodType.GoodTypeID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ โครงสร้างผ้า
        WhID = GenWhereID("Fabric", ChkLstFabric)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodPattn.GoodPattnID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ สี
        WhID = GenWhereID("Color", ChkLstColor)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodColor.GoodColorID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ ไซส์
        WhID = GenWhereID("Size", ChkLstSize)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodSize.GoodSizeID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ เกรด
        WhID = GenWhereID("Grade", ChkLstGrade)
        If WhID <> "" Then
            SqlWhere &= " AND EMGoodGrade.GoodGradeID IN(" & WhID & ")"
        End If
        'เงื่อนไขของ สาขา
        WhID = GenWhereID("Branch", ChkLstBrch)
        If WhID <> "" Then
            SqlWhere &= " AND EMInve.InveID IN(" & WhID & ")"
        End If
        'การไม่เลือกเงื่อนไขใดๆเลย จะทำให้การดึงข้อมูลช้า และอาจจะเกิด Error ได้
        If SqlWhere = "" Then
            ' DefaultButton2 makes No the default answer, so pressing Enter cancels a search with
            ' no filters.
            If MsgBox("การไม่เลือกเงื่อนไขใดๆเลย จะทำให้การดึงข้อมูลช้า และอาจจะเกิด Error ได้" & vbNewLine & "ต้องการดำเนินการต่อหรือไม่", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' "0=0" is always true, so the clause is valid whether or not any AND conditions follow.
        SqlWhere = " WHERE 0=0" & SqlWhere
        If ChkNotZero.Checked = True Then
            ' Drops groups whose summed remaining quantity is zero. It is applied to both queries
            ' so that the branch columns match the data rows.
            NotZero = " HAVING Sum(ICStockDetail.RemaQty) <>0"
        Else
            NotZero = ""
        End If
        Dim sqlHaving As String = ""
        '----------- Get สาขา -------------
        Sql = "Select Distinct InveNameEng From ICStockDetail"
        Sql &= " INNER JOIN EMInve ON ICStockDetail.InveID=EMInve.InveID"
        Sql &= " INNER JOIN EMGood ON ICStockDetail.GoodID = EMGood.GoodID INNER JOIN"
        Sql &= " EMGoodBrand ON EMGood.GoodBrandID = EMGoodBrand.GoodBrandID INNER JOIN"
        Sql &= " EMGoodCate ON EMGood.GoodCateID = EMGoodCate.GoodCateID INNER JOIN"
        Sql &= " EMGoodClass ON EMGood.GoodClassID = EMGoodClass.GoodClassID INNER JOIN"
        Sql &= " EMGoodGrade ON EMGood.GoodGradeID = EMGoodGrade.GoodGradeID INNER JOIN"
        Sql &= " EMGoodGroup ON EMGood.GoodGroupID = EMGoodGroup.GoodGroupID INNER JOIN"
        Sql &= " EMGoodType ON EMGood.GoodTypeID = EMGoodType.GoodTypeID INNER JOIN"
        Sql &= " EMGoodPattn ON EMGood.GoodPattnID = EMGoodPattn.GoodPattnID INNER JOIN"
        Sql &= " EMGoodSize ON EMGood.GoodSizeID = EMGoodSize.GoodSizeID INNER JOIN"
        Sql &= " EMGoodColor ON EMGood.GoodColorID = EMGoodColor.GoodColorID INNER JOIN"
        Sql &= " EMGoodDesign ON EMGood.GoodDesignID=EMGoodDesign.GoodDesignID"
        Sql &= SqlWhere
        ' Uses the same grouping and HAVING as the data query, so a branch is listed only if at
        ' least one of its groups survives the filter.
        Sql &= " GROUP BY EMGoodClass.GoodClassCode,EMGoodDesign.GoodDesignCode, EMGoodGrade.GoodGradeCode,EMGood.GoodCode, EMInve.InveNameEng"
        Sql &= NotZero
        Sql &= " ORDER BY InveNameEng"
        ds.Tables.Add(GetDataTable(Sql, Conn))
        ds.Tables(ds.Tables.Count - 1).TableName = "BrchCol"
        ' Appends "Total" as the last column name, which MakeCrossTab needs for its running sum.
        ds.Tables("BrchCol").Rows.Add("Total")
        ' Season, Design, Grade and Code become the pivot's leading columns, while InveNameEng and
        ' Qty are spread into the branch columns.
        Sql = "SELECT EMGoodClass.GoodClassCode AS Season,EMGoodDesign.GoodDesignCode AS Design,EMGoodGrade.GoodGradeCode AS Grade, EMGood.GoodCode AS Code,  EMInve.InveNameEng, SUM(ICStockDetail.RemaQty) AS Qty"
        Sql &= " FROM ICStockDetail INNER JOIN"
        Sql &= " EMGood ON ICStockDetail.GoodID = EMGood.GoodID INNER JOIN"
        Sql &= " EMInve ON ICStockDetail.InveID = EMInve.InveID INNER JOIN"
        Sql &= " EMGoodBrand ON EMGood.GoodBrandID = EMGoodBrand.GoodBrandID INNER JOIN"
        Sql &= " EMGoodCate ON EMGood.GoodCateID = EMGoodCate.GoodCateID INNER JOIN"
        Sql &= " EMGoodClass ON EMGood.GoodClassID = EMGoodClass.GoodClassID INNER JOIN"
        Sql &= " EMGoodGrade ON EMGood.GoodGradeID = EMGoodGrade.GoodGradeID INNER JOIN"
        Sql &= " EMGoodGroup ON EMGood.GoodGroupID = EMGoodGroup.GoodGroupID INNER JOIN"
        Sql &= " EMGoodType ON EMGood.GoodTypeID = EMGoodType.GoodTypeID INNER JOIN"
        Sql &= " EMGoodPattn ON EMGood.GoodPattnID = EMGoodPattn.GoodPattnID INNER JOIN"
        Sql &= " EMGoodSize ON EMGood.GoodSizeID = EMGoodSize.GoodSizeID INNER JOIN"
        Sql &= " EMGoodColor ON EMGood.GoodColorID = EMGoodColor.GoodColorID INNER JOIN"
        Sql &= " EMGoodDesign ON EMGood.GoodDesignID=EMGoodDesign.GoodDesignID"
        Sql &= SqlWhere
        Sql &= " GROUP BY EMGoodClass.GoodClassCode,EMGoodDesign.GoodDesignCode, EMGoodGrade.GoodGradeCode,EMGood.GoodCode, EMInve.InveNameEng"
        Sql &= NotZero
        ' This order keeps each code's branch rows together for MakeCrossTab, provided a code sits
        ' under one season, design and grade. It also keeps seasons and designs together for the
        ' subtotals.
        Sql &= " Order BY EMGoodClass.GoodClassCode,EMGoodDesign.GoodDesignCode, EMGoodGrade.GoodGradeCode,EMGood.GoodCode, EMInve.InveNameEng"
        ds.Tables.Add(GetDataTable(Sql, Conn))
        ds.Tables(ds.Tables.Count - 1).TableName = "Data"
        '------------------------ทำ Group------------------------------
        fgSearch.DataSource = Nothing
        ' Unbinds the grid, clears its contents and removes old subtotal rows before the new pivot
        ' is bound.
        fgSearch.Rows.Count = 1
        fgSearch.Clear()
        fgSearch.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Clear)
        fgSearch.Cols.Fixed = 0
        ' Code is the pivot key, so each output row is one code with its quantity per branch.
        fgSearch.DataSource = MakeCrossTab(ds.Tables("BrchCol"), ds.Tables("Data"), "InveNameEng", "Qty", "Code")
        ' Column 0 is Season, the first leading column of the pivot, so the tree lines are drawn
        ' there.
        fgSearch.Tree.Column = 0
        fgSearch.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Complete
        fgSearch.Tree.LineColor = Color.Black
        fgSearch.Tree.Indent = 30
        fgSearch.Cols("Total").Style = fgSearch.Styles("Total")
        fgSearch.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData
        For Each r As DataRow In ds.Tables("BrchCol").Rows
            ' For each branch column and Total, adds a grand total (level -1), a total per Season
            ' (level 0) and a total per Design (level 1). "{0}" in the caption takes the group's
            ' value.
            fgSearch.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, "", CStr(r(0)), "Grand Total")
            fgSearch.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, 0, "Season", CStr(r(0)), "Total {0}")
            fgSearch.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, 1, "Design", CStr(r(0)), "Total {0}")
        Next
        fgSearch.AutoSizeCols()
        ' Width 0 hides the Design column, but its subtotal rows still show.
        fgSearch.Cols("Design").Width = 0
        MsgBox("Success")
    End Sub
    ''' <summary>
    ''' Walks the data rows from row 1 down and inserts a node row at Level wherever the value in
    ''' ColName changes, writing that value into the first scrollable column. Values A, A, B get one
    ''' node above the first A and one above B.
    ''' </summary>
    Public Sub GroupBy(ByVal ColName As String, ByVal Level As Integer, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim prevValue As Object = DBNull.Value
        Dim i As Integer = 1
        Dim currValue As Object
        ' Rows.Count is read again on every pass, so inserted nodes are included in the walk.
        Do While i <= fg.Rows.Count - 1
            If Not fg.Rows(i).IsNode Then
                currValue = fg(i, ColName)
                ' prevValue starts as DBNull, so the first row always gets a node unless its own
                ' value is DBNull.
                If Not Object.Equals(currValue, prevValue) Then
                    ' The data row moves down to i+1. The next pass then reaches it, finds the
                    ' same value and inserts no second node.
                    fg.Rows.InsertNode(i, Level)
                    fg(i, fg.Cols.Fixed) = currValue
                    prevValue = currValue
                End If
            End If
            i += 1
        Loop
        ' Shows the final row count next to the index where the walk stopped.
        MsgBox(fg.Rows.Count & "/" & i)
    End Sub
    Private Sub CmdSearchByDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearchByDesign.Click
        ' Input that is empty or only spaces is rejected with a message, and focus returns to the
        ' box.
        If Trim(TxtSearchByDesign.Text) = "" Then
            MsgBox("ยังไม่ได้ใส่เลข Design", MsgBoxStyle.Critical)
            TxtSearchByDesign.Focus()
            Exit Sub
        End If
        Dim Sql As String
        Sql = "SELECT EMGoodGrade.GoodGradeCode,EMGoodClass.GoodClassCode, EMGood.GoodCode,  EMInve.InveNameEng, SUM(ICStockDetail.RemaQty) AS Qty"
        Sql &= " FROM ICStockDetail INNER JOIN"
        Sql &= " EMGood ON ICStockDetail.GoodID = EMGood.GoodID INNER JOIN"
        Sql &= " EMInve ON ICStockDetail.InveID = EMInve.InveID INNER JOIN"
        Sql &= " EMGoodBrand ON EMGood.GoodBrandID = EMGoodBrand.GoodBrandID INNER JOIN"
        Sql &= " EMGoodCate ON EMGood.GoodCateID = EMGoodCate.GoodCateID INNER JOIN"
        Sql &= " EMGoodClass ON EMGood.GoodClassID = EMGoodClass.GoodClassID INNER JOIN"
        Sql &= " EMGoodGrade ON EMGood.GoodGradeID = EMGoodGrade.GoodGradeID INNER JOIN"
        Sql &= " EMGoodGroup ON EMGood.GoodGroupID = EMGoodGroup.GoodGroupID INNER JOIN"
        Sql &= " EMGoodType ON EMGood.GoodTypeID = EMGoodType.GoodTypeID INNER JOIN"
        Sql &= " EMGoodPattn ON EMGood.GoodPattnID = EMGoodPattn.GoodPattnID INNER JOIN"
        Sql &= " EMGoodSize ON EMGood.GoodSizeID = EMGoodSize.GoodSizeID INNER JOIN"
        Sql &= " EMGoodColor ON EMGood.GoodColorID = EMGoodColor.GoodColorID INNER JOIN"
        Sql &= " EMGoodDesign ON EMGood.GoodDesignID=EMGoodDesign.GoodDesignID"
        Sql &= " WHERE"
        Sql &= " GROUP BY EMGood.GoodCode, EMInve.InveNameEng, EMGoodClass.GoodClassCode, EMGoodGrade.GoodGradeCode"
        Sql &= "sqlhaving"
        Sql &= " ORDER BY EMGoodGrade.GoodGradeCode,EMGoodClass.GoodClassCode,EMGood.GoodCode, EMInve.InveNameEng"
    End Sub

    Private Sub TxtSearchByDesign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearchByDesign.KeyPress
        ' Chr(13) is the Enter key, which runs the design search with the same sender and event
        ' data. All other keys are left to the text box.
        If e.KeyChar <> Chr(13) Then

        Else
            Call CmdSearchByDesign_Click(sender, e)
        End If
    End Sub
End Class
End Namespace
