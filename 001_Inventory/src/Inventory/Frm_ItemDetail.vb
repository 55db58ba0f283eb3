' Produces an item master listing. On load, the form restores the saved output mode and works out
' the user's rights. On print, it reads the company name, filters MstItm by item number and/or
' item name, and rebuilds the IDRpt column layout in R_Set1. Data moves from the form controls
' into the header strings t1 to t5 and the filter fragment hfqry, then into one ADO recordset of
' items and a second recordset of layout rows. Set_Repot_Format is called on the layout recordset
' before the export call that receives the item recordset. The output mode persists across
' sessions in an INI file, which ComboBox1 reads on load and rewrites on every change.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
''' <summary>
''' Item detail report screen. Show builds an item filter, rebuilds the IDRpt column layout in
''' R_Set1 and then writes the result through ks002Lib as HTML, text or Excel, depending on ComboBox1.
''' </summary>
Public Class Frm_ItemDetail
    ''' <summary>
    ''' Report heading strings passed to each ks002Lib export. t1 holds the company name, t2 the
    ''' date range caption, t3 the print timestamp and t5 the report title; they are filled fresh on
    ''' every print.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' SqlClient command and reader used only to probe R_Set1 over cn, while the report queries
    ''' themselves go through the ADO connection cn1.
    ''' </summary>
    Dim cmd As SqlCommand

    Dim dr As SqlDataReader
    ''' <summary>
    ''' Extra WHERE conditions appended to the item query; it is reset to empty at the start of
    ''' every print so a previous filter never carries over.
    ''' </summary>
    Dim hfqry As String = ""

    ''' <summary>
    ''' INI file that keeps the chosen output mode (WIN, DOS or EXCEL) between sessions; Load reads
    ''' it and ComboBox1_TextChanged writes it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim f As Integer = 0
    ''' <summary>
    ''' Rights for this menu entry, filled in Load by Get_Right and read again by the print handler
    ''' before it does any work.
    ''' </summary>
    Dim URights As URR

    ''' <summary>
    ''' Prepares the screen: opens the database, fetches the server time, points the two lookup
    ''' controls at MstItm columns, sets the date range, restores the output mode and applies the
    ''' user's rights.
    ''' </summary>
    Private Sub Frm_ItemDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Xsql As String
        Call condb()
        CenterForm(Me)

        Call ServerDate()

        GridtxtItemNo.DbQuery = "Select ItemNo FROM MstItm order by ItemNo"
        GridtxtItemNo.fieldnm = "ItemNo"
        GridtxtItemNo.TabNm = "MstItm"
        Gridtxtitemname.DbQuery = "Select ItemNmE FROM MstItm order by ItemNmE"
        Gridtxtitemname.fieldnm = "ItemNmE"
        Gridtxtitemname.TabNm = "MstItm"

        GridtxtItemNo.TextBox1.Focus()

        ' When the current time falls inside the fromdate..todate range, the end date becomes the
        ' server's current date; otherwise the full range is shown unchanged.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Text = CStr(todate)
        End If
        '-----------
        sValue = INIRead(sPath, "ID_RPT_Type", "ID RPT Type", "")
        ' An empty INI value falls back to WIN. Setting ComboBox1.Text here raises TextChanged,
        ' which writes the value straight back to the INI file, so a missing entry is saved as
        ' WIN.
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else
            Me.ComboBox1.Text = sValue
        End If

        ' The rights are looked up by the menu item's Tag for the current user and branch.
        Call Get_Right(UserCode, MDIParent1.ITEMDETAILREPORTToolStripMenuItem.Tag, branch, 1, URights) 'check rights
        Xsql = ""
        ' Builds a letter code of granted rights for display; for example, Add = 1 and Printing =
        ' 1 with the rest 0 gives "AP".
        If URights.Add = 1 Then Xsql = Xsql & "A"
        If URights.Edit = 1 Then Xsql = Xsql & "E"
        If URights.Del = 1 Then Xsql = Xsql & "D"
        If URights.Fshow = 1 Then Xsql = Xsql & "F"
        If URights.VEIW = 1 Then Xsql = Xsql & "V"
        If URights.Printing = 1 Then Xsql = Xsql & "P"
        LblRight.Text = Xsql
        ' Without the printing right, the print button starts disabled, and the print handler
        ' repeats the same test.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then Exit Sub

    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' frmset runs after InitializeComponent so that the controls it works on already exist.
        frmset(Me)
    End Sub
    ''' <summary>
    ''' The form and panel Paint handlers hand drawing to shared repaint helpers, so the look is set
    ''' outside this form.
    ''' </summary>
    Private Sub Frm_ItemDetail_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Saves every change of output mode immediately, with an empty selection stored as WIN, so the
    ''' next Load restores the last choice.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        'Storing a value
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "ID_RPT_Type", "ID RPT Type", "WIN")
        Else
            INIWrite(sPath, "ID_RPT_Type", "ID RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Panel4 is usable only while chkdate is ticked.
    ''' </summary>
    Private Sub chkdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate.CheckedChanged

        If chkdate.Checked = True Then
            Panel4.Enabled = True
        Else
            Panel4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds and outputs the report. The steps run in order: check rights, read the company
    ''' header, query the items, rebuild the layout rows, load the layout, then export in the chosen
    ''' mode. Each "Record Not Found" exit closes the recordsets opened so far.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are tested again here, so the handler stops before any query even if the button
        ' was somehow enabled.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim Xdate1, Xdate2 As String

        If btnprint1.Enabled = False Then Exit Sub

        rs = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        hfqry = ""
        ' Xdate1 holds the end date and Xdate2 the start date. The dates only feed the t2 heading;
        ' the item query below does not filter on them.
        Xdate1 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Xdate2 = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        '************************************************************* Company Name
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        ' Only the first MstCmp row is read, and its CmpNme becomes the top heading line. With no
        ' company row, the report stops before the item query.
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        If Not rs.EOF Then t1 = rs.Fields("CmpNme").Value
        '2
        t2 = "DATE : " & Xdate2 & " TO " & Xdate1 & ""

        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        rs.Close()
        '3
        t5 = "ITEM DETAIL REPORT"

        '***************************
        If GridtxtItemNo.TextBox1.Text <> "" Then
            ' Apostrophes are doubled before being placed inside the quoted literal; for example,
            ' an item number O'Ring is sent as 'O''Ring'.
            hfqry = " AND MstItm.ItemNo ='" & Replace(GridtxtItemNo.TextBox1.Text, "'", "''") & "' "
        Else
            hfqry = ""
        End If
        '******************
        If Gridtxtitemname.TextBox1.Text <> "" Then
            ' Item number and item name filters combine with AND, so filling both returns only
            ' items that match both.
            If hfqry = "" Then
                hfqry = " AND MstItm.ItemNmE ='" & Replace(Gridtxtitemname.TextBox1.Text, "'", "''") & "' "
            Else
                hfqry = hfqry & " AND MstItm.ItemNmE ='" & Replace(Gridtxtitemname.TextBox1.Text, "'", "''") & "' "
            End If
        Else
        End If
        ' Inner joins drop any item whose tax code or any of its six MstGen lookups (product
        ' group, location, department, item group, sub group and purchase unit) has no row with
        ' the matching MstName. Rows are ordered by item name. The only difference between the two
        ' branches is the appended hfqry.
        If hfqry <> "" Then
            sql = "SELECT MstItm.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.AlternativeItem, MstItm.Unit, MstItm.Pcs, MstItm.ItWeight, MstItm.ItSize, MstItm.ItCate, " _
            & " MstItm.ItBarCd, MstTax.TaxNme, MstGen.Name AS ProductGroup, MstGen_1.Name AS Location, MstGen_2.Name AS Department, MstItm.MinQty, " _
            & " MstItm.MaxQty, MstItm.Reorderlvl, MstItm.DrawingNo, MstItm.ItDiscPer, MstItm.ItDiscAmt, MstItm.ChkMaintStock, MstItm.ChkActInact, " _
            & " MstItm.ChkStopSale, MstItm.ChkAllDept, MstItm.ChkInspec, MstItm.ChkDailyRpt, MstItm.ChkWeeklyRpt, MstItm.ChkMonthlyRpt, MstItm.ItemDesc, " _
            & " MstItm.PODesc, MstItm.Remk, MstItm.SaleDesc, MstItm.Spec1, MstItm.Spec2, MstItm.Spec3, MstItm.Spec4, MstItm.Spec5, MstItm.Rate, MstItm.OpQty, " _
            & " MstItm.OpAmt, MstItm.InwQty, MstItm.InwAmt, MstItm.IssQty, MstItm.IssAmt, MstItm.UnitStock, MstItm.PurUnitStock, MstItm.POQtyPlusMinus, " _
            & " MstItm.POQty, MstItm.InwardQtyPlusMinus, MstItm.InwardQty, MstGen_3.Name AS ItemGroup, MstGen_4.Name AS BrandName, " _
            & " MstGen_5.Name AS PurUnit" _
            & " FROM MstItm INNER JOIN MstTax ON MstItm.ItTxCd = MstTax.CdTax INNER JOIN MstGen ON MstItm.ItPGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 ON" _
            & " MstItm.LocNm = MstGen_1.MstID INNER JOIN MstGen MstGen_2 ON MstItm.DeptCd = MstGen_2.MstID INNER JOIN MstGen MstGen_3 ON MstItm.ItGrCd =" _
            & " MstGen_3.MstID INNER JOIN MstGen MstGen_4 ON MstItm.ItSGrCd = MstGen_4.MstID INNER JOIN MstGen MstGen_5 ON MstItm.PurchaseUnit =" _
            & " MstGen_5.MstID WHERE MstGen.MstName = 'PRODUCT GROUP' AND MstGen_1.MstName = 'LOCATION' AND MstGen_2.MstName = 'DEPARTMENT' AND " _
            & " MstGen_3.MstName = 'ITEM GROUP' AND MstGen_4.MstName = 'COMPANY NAME' AND MstGen_5.MstName = 'UNIT'" & hfqry & " Order by MstItm.ItemNmE"
        Else
            sql = "SELECT MstItm.CdItem, MstItm.ItemNo, MstItm.ItemNmE, MstItm.AlternativeItem, MstItm.Unit, MstItm.Pcs, MstItm.ItWeight, MstItm.ItSize, MstItm.ItCate, " _
            & " MstItm.ItBarCd, MstTax.TaxNme, MstGen.Name AS ProductGroup, MstGen_1.Name AS Location, MstGen_2.Name AS Department, MstItm.MinQty, " _
            & " MstItm.MaxQty, MstItm.Reorderlvl, MstItm.DrawingNo, MstItm.ItDiscPer, MstItm.ItDiscAmt, MstItm.ChkMaintStock, MstItm.ChkActInact, " _
            & " MstItm.ChkStopSale, MstItm.ChkAllDept, MstItm.ChkInspec, MstItm.ChkDailyRpt, MstItm.ChkWeeklyRpt, MstItm.ChkMonthlyRpt, MstItm.ItemDesc, " _
            & " MstItm.PODesc, MstItm.Remk, MstItm.SaleDesc, MstItm.Spec1, MstItm.Spec2, MstItm.Spec3, MstItm.Spec4, MstItm.Spec5, MstItm.Rate, MstItm.OpQty, " _
            & " MstItm.OpAmt, MstItm.InwQty, MstItm.InwAmt, MstItm.IssQty, MstItm.IssAmt, MstItm.UnitStock, MstItm.PurUnitStock, MstItm.POQtyPlusMinus, " _
            & " MstItm.POQty, MstItm.InwardQtyPlusMinus, MstItm.InwardQty, MstGen_3.Name AS ItemGroup, MstGen_4.Name AS BrandName, " _
            & " MstGen_5.Name AS PurUnit" _
            & " FROM MstItm INNER JOIN MstTax ON MstItm.ItTxCd = MstTax.CdTax INNER JOIN MstGen ON MstItm.ItPGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 ON" _
            & " MstItm.LocNm = MstGen_1.MstID INNER JOIN MstGen MstGen_2 ON MstItm.DeptCd = MstGen_2.MstID INNER JOIN MstGen MstGen_3 ON MstItm.ItGrCd =" _
            & " MstGen_3.MstID INNER JOIN MstGen MstGen_4 ON MstItm.ItSGrCd = MstGen_4.MstID INNER JOIN MstGen MstGen_5 ON MstItm.PurchaseUnit =" _
            & " MstGen_5.MstID WHERE MstGen.MstName = 'PRODUCT GROUP' AND MstGen_1.MstName = 'LOCATION' AND MstGen_2.MstName = 'DEPARTMENT' AND " _
            & " MstGen_3.MstName = 'ITEM GROUP' AND MstGen_4.MstName = 'COMPANY NAME' AND MstGen_5.MstName = 'UNIT' Order by MstItm.ItemNmE"
        End If

        ' An empty item result stops the report with a message before R_Set1 is touched.
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else

        End If
        '---------------------------------------------
        If rbmeissrpt.Checked = True Then 'ME Issue Report
            '-----------------------------------------
            '*****************************************
            cn1.Execute("Delete From R_Set1 where ReportName='IDRpt'")
            ' The IDRpt layout rows are deleted just above through cn1, and this probe runs
            ' through cn. Whenever no IDRpt row remains, the Inst_RSet1 calls below recreate the
            ' whole layout, so it is rebuilt from this list on each print.
            sql = "select * from R_Set1 where ReportName='IDRpt'"
            ' cn is closed and reopened so that the reader below starts on a freshly opened
            ' connection.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            If dr.Read() Then
                dr.Close()
            Else
                dr.Close()
                'fldName  ,fldCaption ,fldWidth  ,fldsno,HideHD , ALIGN1  ,slno    ,c1	,c2	,c3,c4	,c5	,FR_TO	,flstyp
                Call Inst_RSet1("CdItem", "Item Code", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                ' Each call adds one report column in the order it should appear. Text columns
                ' pass "T", "L" and an empty mask; numeric columns pass "N", "R" and a mask such
                ' as "0.00". To add a column, its field name must also be in the item SELECT list.
                Call Inst_RSet1("ItemNo", "Item No", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItemNmE", "Item Name", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("AlternativeItem", "Alternative Item", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Unit", "Unit", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                ' Pcs is the only column given three decimals ("0.000"); the other numeric columns
                ' use two.
                Call Inst_RSet1("Pcs", "Pcs", 8, 1, "N", "R", 1, "0.000", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItWeight", "ItWeight", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItSize", "Item Size", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItCate", "Item Category", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItBarCd", "Item BarCode", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItemGroup", "Group", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                ' BrandName comes from the MstGen rows with MstName 'COMPANY NAME', joined through
                ' ItSGrCd, and is captioned "Sub Group".
                Call Inst_RSet1("BrandName", "Sub Group", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("TaxNme", "Tax", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ProductGroup", "Product Group", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Location", "Location", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Department", "Department", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("MinQty", "MIN Qty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("MaxQty", "MAX Qty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Reorderlvl", "Reorder level", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("DrawingNo", "Drawing No", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItDiscPer", "Disc. Per", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ItDiscAmt", "Disc. Amt", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                ' The flag columns are given width 1, against 8 to 30 for the other columns.
                Call Inst_RSet1("ChkMaintStock", "Maint. Stock", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkActInact", "Active/Inactive", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkStopSale", "Stop Sale", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkAllDept", "All Dept", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkInspec", "Inspec", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkDailyRpt", "Daily Rpt", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkWeeklyRpt", "Weekly Rpt", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("ChkMonthlyRpt", "Monthly Rpt", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")

                Call Inst_RSet1("ItemDesc", "Item Desc.", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("PODesc", "PO Desc.", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Remk", "Remarks", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("SaleDesc", "Sale Desc.", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Spec1", "Spec1", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Spec2", "Spec2", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Spec3", "Spec3", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Spec4", "Spec4", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Spec5", "Spec5", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("PurUnit", "Purchase Unit", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("Rate", "Rate", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("OpQty", "Opening Qty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("OpAmt", "Opening Amt", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("InwQty", "Inward Qty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("InwAmt", "Inward Amt", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("IssQty", "Issue Qty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("IssAmt", "Issue Amt", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("UnitStock", "Unit Stock", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("PurUnitStock", "Purchase Unit Stock", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("POQtyPlusMinus", "POQtyPlusMinus", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("POQty", "POQty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("InwardQtyPlusMinus", "InwardQtyPlusMinus", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")
                Call Inst_RSet1("InwardQty", "InwardQty", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "IDRpt", "N", "")

                '*****************************************
            End If
            '---------------------------------------------
            '--------------------------------------------------------

        End If


        '**************************************************************************************************************
        If rbmeissrpt.Checked = True Then
            ' The layout is read back in AutoNo order, which is expected to follow the insertion
            ' order above. sql is replaced only when rbmeissrpt is checked; otherwise rs1 opens on
            ' the item query text still held in sql.
            sql = "select * from R_Set1 where ReportName='IDRpt' order By AutoNo"
        End If
        '********************************************************************
        rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        ' With no layout rows, both recordsets are closed and nothing is exported.
        If rs1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Exit Sub
        End If
        '---------------
        '**************************************************************
        ks002Lib.Set_Repot_Format(rs1)  'DATE FROMAT CHANGE EKA ME FUNCTION
        iERepoFileName = "C:\temp1\2.html"

        '-----------------------------------------------------------------
        Call ServerDate()
        ' ServerDate is called again just above, so the timestamp in t3 reflects print time, not
        ' form load time. Any mode text other than the three handled leaves the report unwritten
        ' and only closes the recordsets.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")

            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            ' DOS mode writes a plain text file and passes it to an external program as a single
            ' comma-separated argument.
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ' Excel mode passes the same headings with an "L" argument, as the HTML path does, and
            ' confirms with a message box once the call returns.
            ks002Lib.Excel_Export(rs, , t1, t2, t3, t4, t5, "L")
            MsgBox("OK", MsgBoxStyle.Information, MsgTitle)
        End If
        '-------------------------------------------------------------------------------------------------
        rs.Close()
        ' Both recordsets are closed only after the export calls return.
        rs1.Close()
    End Sub

    ''' <summary>
    ''' Closes the form without saving anything; the output mode has already been written on change.
    ''' </summary>
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub GridtxtItemNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtItemNo.KeyPress
        ' Enter (character code 13) in either lookup control moves focus to the print button, so
        ' the report can be run from the keyboard.
        If Asc(e.KeyChar) = 13 Then btnprint1.Focus()
    End Sub

    Private Sub Gridtxtitemname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtitemname.KeyPress
        If Asc(e.KeyChar) = 13 Then btnprint1.Focus()
    End Sub

    ''' <summary>
    ''' The same Enter handling for the TKeyPress event of the item number control.
    ''' </summary>
    Private Sub GridtxtItemNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtItemNo.TKeyPress
        If Asc(e.KeyChar) = 13 Then btnprint1.Focus()
    End Sub
End Class
End Namespace
