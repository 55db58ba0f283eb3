' Builds a report of active items that have a minimum quantity above zero, listing each item's
' minimum, stock and the difference. The report can be limited to short or sufficient stock and to
' one category or group, and can be sorted by them. On load the form reads the user's rights and
' the output type saved in an INI file, and every change to the combo box writes that choice back.
' Print checks the chosen names, calls GenerateItemStock, builds the item query and rebuilds this
' report's column rows in R_Set1. It then passes the recordset and layout to ks002Lib for HTML,
' text or Excel output, using the shared connections cn (SqlClient) and cn1 (ADO) and the shared
' sql string.
Imports System.Data.SqlClient
Imports ADODB


Namespace Inventory
Public Class Frm_MinimumItemStockReport
    ''' <summary>
    ''' Filled in Load by Get_Right; the print button reads its Printing flag.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' INI file that keeps the chosen output type between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim hfqry As String
    ''' <summary>
    ''' Header strings passed to the export calls: t1 holds the company name, t3 the print time, t4
    ''' the title and t5 the filter caption.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Private Sub Frm_MinimumItemStockReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' Loads this user's rights for the menu item's Tag and the current branch into URights.
        Call Get_Right(UserCode, MDIParent1.MinimumItemStockReportToolStripMenuItem.Tag, Branch, 1, URights)
        ' Turns the rights into a letter string; for example, Add and Printing alone give "AP".
        Dim Right As String = "" : With URights
            If .Add = 1 Then Right = Right + "A"
            If .Edit = 1 Then Right = Right + "E"
            If .Del = 1 Then Right = Right + "D"
            If .Fshow = 1 Then Right = Right + "F"
            If .VEIW = 1 Then Right = Right + "V"
            If .Printing = 1 Then Right = Right + "P"
            LblRight.Text = Right
        End With

        ' Lookup lists are capped at 100 names; the group list also returns MstID.
        GridtxtItemGroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' Order By Name"
        GridtxtItemGroup.fieldnm = "Name"
        GridtxtItemGroup.TabNm = "MstGen"

        GridtxtItemCategory.DbQuery = "select Top 100 Name from MstGen Where MstName = 'ITEM CATEGORY' order by Name"
        GridtxtItemCategory.fieldnm = "Name"
        GridtxtItemCategory.TabNm = "MstGen"

        ' A missing or empty value falls back to WIN, and any other stored value is shown as is.
        ' Setting the text raises TextChanged, which writes the value back.
        sValue = INIRead(sPath, "MinimumItem_RPT_Type", "MinimumItem RPT Type", "")
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else
            Me.ComboBox1.Text = sValue
        End If
    End Sub
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves on every text change; an empty box is stored as WIN, so the next load shows WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If Me.ComboBox1.Text = "" Then
            INIWrite(sPath, "MinimumItem_RPT_Type", "MinimumItem RPT Type", "WIN")
        Else
            INIWrite(sPath, "MinimumItem_RPT_Type", "MinimumItem RPT Type", Me.ComboBox1.Text)
        End If
    End Sub
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' A user without the print right disables the button for the rest of the session.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled <> True Then Exit Sub
        Dim rsCmp As Recordset = New Recordset
        Dim rs1 As Recordset = New Recordset
        Dim rs As Recordset = New Recordset

        hfqry = ""
        ' Only the first company row is read, for the report heading; an empty MstCmp table stops
        ' the report.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        rsCmp.Open(sql, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rsCmp.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            rsCmp.Close()
            Exit Sub
        Else
            t1 = rsCmp.Fields("CmpNme").Value
            rsCmp.Close()
        End If

        ' The typed category must exactly match an ITEM CATEGORY name, checked with a
        ' parameterized query; otherwise focus returns to the lookup and printing stops.
        If chkItemCategory.Checked = True Then
            sql = "select Name from MstGen where MstName ='ITEM CATEGORY' AND Name= @Name"
            ' Closing and reopening cn before each command gives the new reader an open
            ' connection, whatever state an earlier lookup left it in.
            cn.Close() : cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Name", GridtxtItemCategory.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
            Else
                MsgBox("Select Proper Item Category", MsgBoxStyle.OkOnly, MsgTitle)
                GridtxtItemCategory.Focus()
                Exit Sub
            End If
        End If

        If chkItemGroup.Checked = True Then
            sql = "select Name from MstGen where MstName ='ITEM GROUP' AND Name= @Name"
            cn.Close() : cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Name", GridtxtItemGroup.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
            Else
                MsgBox("Select Proper Item Group", MsgBoxStyle.OkOnly, MsgTitle)
                GridtxtItemGroup.Focus()
                Exit Sub
            End If
        End If

        ' Runs before the item query, which reads UnitStock.
        GenerateItemStock()

        Dim fltrCatGrp As String = ""
        Dim sOrderby As String = ""

        ' Short is UnitStock minus MinQty, so MinQty 10 and stock 4 give -6. Category joins by
        ' name and group by MstID, and the WHERE tests on both MstName columns drop items with no
        ' matching category or group. Only rows with ChkActInact = 0 and MinQty > 0 are kept.
        sql = " SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.MinQty, MstItm.UnitStock, MstItm.UnitStock - MstItm.MinQty AS Short, ItemGroup.Name AS GroupName, " _
            & " ItemCategory.Name AS CategoryName,'' as GT " _
            & "  FROM MstItm LEFT OUTER JOIN " _
            & " MstGen ItemCategory ON MstItm.ItCate = ItemCategory.Name LEFT OUTER JOIN " _
            & " MstGen ItemGroup ON MstItm.ItGrCd = ItemGroup.MstID " _
            & " WHERE (ItemGroup.MstName = 'ITEM GROUP') AND (ItemCategory.MstName = 'ITEM CATEGORY') And ChkActInact=0 and MstItm.MinQty>0"

        ' Each radio button replaces fltrCatGrp, and the name filters are appended after it. Stock
        ' keeps items at or above their minimum, Short keeps items below it, and with neither
        ' selected both kinds are listed.
        If rbtStock.Checked = True Then fltrCatGrp = " And MstItm.UnitStock>=MstItm.MinQty"
        If rbtShort.Checked = True Then fltrCatGrp = " And MstItm.UnitStock<MstItm.MinQty"

        ' Names go into the SQL as literals with single quotes doubled, so O'Neil becomes
        ' 'O''Neil'.
        If chkItemCategory.Checked = True And chkItemGroup.Checked = True Then
            fltrCatGrp = fltrCatGrp & " And ItemCategory.Name ='" & Replace(GridtxtItemCategory.TextBox1.Text, "'", "''") & "'"
            fltrCatGrp = fltrCatGrp & " And ItemGroup.Name ='" & Replace(GridtxtItemGroup.TextBox1.Text, "'", "''") & "'"
        ElseIf chkItemCategory.Checked = True Then
            fltrCatGrp = fltrCatGrp & " And ItemCategory.Name ='" & Replace(GridtxtItemCategory.TextBox1.Text, "'", "''") & "'"
        ElseIf chkItemGroup.Checked = True Then
            fltrCatGrp = fltrCatGrp & " And ItemGroup.Name ='" & Replace(GridtxtItemGroup.TextBox1.Text, "'", "''") & "'"
        End If

        ' Sorting uses its own checkboxes, separate from the filter ones, and item name is always
        ' the last key. With both checked the order is
        ' "ItemCategory.Name,ItemGroup.Name,MstItm.ItemNme".
        If ChkItCategory.Checked = True And chkItGroup.Checked = True Then
            sOrderby = "ItemCategory.Name,ItemGroup.Name"
        ElseIf ChkItCategory.Checked = True Then
            sOrderby = "ItemCategory.Name"
        ElseIf chkItGroup.Checked = True Then
            sOrderby = "ItemGroup.Name"
        End If

        If sOrderby = "" Then
            sOrderby = "MstItm.ItemNme"
        Else
            sOrderby = sOrderby & ",MstItm.ItemNme"
        End If

        sql = sql & fltrCatGrp & " Order By " & sOrderby
        rs.Open(sql, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' With no matching items the report stops before the layout rows are touched.
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            rs.Close()
            Exit Sub
        End If

        ' Because the rows are deleted first, the following check finds none and the layout is
        ' rebuilt each time, so it always follows the current sort choice.
        cn1.Execute("Delete From R_Set1 where ReportName='MinimumItemRpt'")

        sql = "select * from R_Set1 where ReportName='MinimumItemRpt'"
        cn.Close() : cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
        Else
            ' Five columns at positions 1 to 5. Text columns are marked "T" and "L", and numeric
            ' ones "N", "R" with format "0.00".
            Inst_RSet1("ItemNo", "Item No.", 15, 1, "T", "L", 1, "", "", "", "", "", " ", "", "", "MinimumItemRpt", "N", "")
            Inst_RSet1("ItemNmE", "Item Name", 40, 2, "T", "L", 1, "", "", "", "", "", "", "", "", "MinimumItemRpt", "N", "")
            Inst_RSet1("MinQty", "Minimum Qty", 13, 3, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MinimumItemRpt", "N", "")
            Inst_RSet1("UnitStock", "Stock Qty", 13, 4, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MinimumItemRpt", "N", "")
            ' The Short column carries CategoryName and/or GroupName in the same order as the sort
            ' checkboxes.
            If ChkItCategory.Checked = True And chkItGroup.Checked = True Then
                Inst_RSet1("Short", "Short Qty", 13, 5, "N", "R", 1, "0.00", "", "CategoryName", "GroupName", "", "", "", "", "MinimumItemRpt", "N", "")
            ElseIf ChkItCategory.Checked = True Then
                Inst_RSet1("Short", "Short Qty", 13, 5, "N", "R", 1, "0.00", "", "CategoryName", "", "", "", "", "", "MinimumItemRpt", "N", "")
            ElseIf chkItGroup.Checked = True Then
                Inst_RSet1("Short", "Short Qty", 13, 5, "N", "R", 1, "0.00", "", "GroupName", "", "", "", "", "", "MinimumItemRpt", "N", "")
            Else
                Inst_RSet1("Short", "Short Qty", 13, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MinimumItemRpt", "N", "")
            End If
        End If

        ' The layout is read back in AutoNo order and given to Set_Repot_Format before any export.
        sql = "select * from R_Set1 where ReportName='MinimumItemRpt' Order By AutoNo"
        rs1.Open(sql, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            rs1.Close() : rs.Close()
            Exit Sub
        End If

        ks002Lib.Set_Repot_Format(rs1)
        ' Points at the same HTML file that HTML_Export writes below.
        iERepoFileName = "C:\temp1\2.html"
        t4 = "Minimum Item Stock Report"
        ServerDate()
        ' With both filters set to "Tools" and "Hand", t5 becomes "Category : - Tools Group : -
        ' Hand ".
        t5 = "" : If chkItemCategory.Checked = True Then t5 = "Category : - " & GridtxtItemCategory.TextBox1.Text & " "
        If chkItemGroup.Checked = True Then t5 = t5 & "Group : - " & GridtxtItemGroup.TextBox1.Text & " "

        ' WIN writes HTML and opens FrmBrowser, DOS writes a text file and runs dpnt.exe on it,
        ' and EXCEL calls Excel_Export. Any other combo text produces no output, but the
        ' recordsets are still closed.
        If Me.ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & Date.Now.ToString & ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf Me.ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & Date.Now.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Shell("C:\Temp1\dpnt.exe C:\Temp1\2.txt,,,0", AppWinStyle.NormalFocus)
        ElseIf Me.ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & Date.Now.ToString & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, , , , 1)
        End If

        rs.Close()
        rs1.Close()

    End Sub

    ''' <summary>
    ''' Each panel and the form repaint their look through the shared paint helpers.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Frm_MinimumItemStockReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' Runs after Load: clears both filters, disables their lookups and selects the Short mode as
    ''' the default.
    ''' </summary>
    Private Sub Frm_MinimumItemStockReport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        chkItemCategory.Checked = False
        chkItemGroup.Checked = False
        GridtxtItemCategory.Enabled = False
        GridtxtItemGroup.Enabled = False
        rbtShort.Checked = True
    End Sub

    ''' <summary>
    ''' A lookup can only be used while its filter checkbox is checked.
    ''' </summary>
    Private Sub chkItemCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItemCategory.CheckedChanged
        If chkItemCategory.Checked = True Then
            GridtxtItemCategory.Enabled = True
        Else
            GridtxtItemCategory.Enabled = False
        End If
    End Sub

    Private Sub chkItemGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItemGroup.CheckedChanged
        If chkItemGroup.Checked = True Then
            GridtxtItemGroup.Enabled = True
        Else
            GridtxtItemGroup.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enter checks the group name with the same query Print uses. A valid name moves focus to the
    ''' print button, and an invalid one keeps focus on the lookup.
    ''' </summary>
    Private Sub GridtxtItemGroup_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtItemGroup.TKeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            sql = "select Name from MstGen where MstName ='ITEM GROUP' AND Name= @Name"
            cn.Close() : cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Name", GridtxtItemGroup.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
            Else
                MsgBox("Select Proper Item Group", MsgBoxStyle.OkOnly, MsgTitle)
                GridtxtItemGroup.Focus()
                Exit Sub
            End If
            btnprint1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same check as the group handler, for the item category.
    ''' </summary>
    Private Sub GridtxtItemCategory_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtItemCategory.TKeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            sql = "select Name from MstGen where MstName ='ITEM CATEGORY' AND Name= @Name"
            cn.Close() : cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Name", GridtxtItemCategory.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
            Else
                MsgBox("Select Proper Item Category", MsgBoxStyle.OkOnly, MsgTitle)
                GridtxtItemCategory.Focus()
                Exit Sub
            End If
            btnprint1.Focus()
        End If
    End Sub
End Class
End Namespace
