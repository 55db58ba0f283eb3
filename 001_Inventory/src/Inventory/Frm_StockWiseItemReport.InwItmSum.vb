' Builds an item-wise summary of approved MIN lines for one branch and date range, then exports it
' as HTML, text or Excel. The company name from MstCmp becomes the title, and the radio buttons
' pick one of two grouped queries. Optional name, group and category filters are added before
' GROUP BY. The result is opened in Rsttitle. Column layout rows for report 'SWIR' are then
' rebuilt in R_Set1, read back and passed to Set_Repot_Format, which must happen before any export
' call. sql, t1 to t5, cn1 and branchno are class-level state shared with the export calls.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_StockWiseItemReport
    Inherits System.Windows.Forms.Form

#Region "STOCK-WISE ITEM REPORT"
    Private Sub Inw_Itm_Sum()
        Dim frmdate As String
        Dim todate As String
        Dim res As New ADODB.Recordset
        Dim Rsttitle As New ADODB.Recordset    ' COMPANY INFORMATION - TITLE PART 
        Dim Rs1 As New ADODB.Recordset
        Dim charge As String
        charge = ""

        ' Both dates become day/short-month-name/year text. They are compared as quoted string
        ' literals against TrnMIN.MINDt, and both bounds are inclusive.
        todate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        frmdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        Rsttitle.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " + frmdate + " TO " + todate + ""
        If Rsttitle.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            Rsttitle.Close()
        Else
            t1 = Rsttitle("CmpNme").Value
            Rsttitle.Close()
            ' The rate expression is spliced into the purchase-unit query. With discount, a line
            ' with NewRate 10 and Chips_Disc 2 rates as 12, and a null discount counts as 0,
            ' giving 10.
            If ChkChipsDisc.Checked = True Then
                charge = "(TrnMINL.NewRate + isnull(TrnMINL.Chips_Disc,0))"
            Else
                charge = "(TrnMINL.NewRate)"
            End If
            If rbPurUnitWise.Checked = True Then
                t5 = "Item Min Report (Pur Unit Wise Item Summary) "
                sql = "SELECT  MstItm.ItemNo, " & _
                    "MstItm.ItemNmE AS ItemName, " & _
                    "MstItm.ItCate as Categery, " & _
                    "MstGen.Name AS Unit, SUM(TrnMINL.Approvedqty) + SUM(TrnMINL.IssRQty) AS Qty, " & _
                    "AVG" & charge & " AS Rate, " & _
                    "AVG(TrnMINL.Chips_Disc) AS Chips_Disc, " & _
                    "(SUM(TrnMINL.Approvedqty)+SUM(TrnMINL.IssRQty)) * AVG" & charge & " AS Amt " & _
                    "FROM TrnMINL " & _
                    "INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo " & _
                    "INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem " & _
                    "INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " & _
                    "WHERE TrnMINL.Approvedqty > 0 AND TrnMIN.MINDt >= '" & frmdate & "' " & _
                    "AND TrnMIN.MINDt <= '" & todate & "' AND TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' " & _
                    "And TrnMIN.BranchNo='" & branchno & "' " & _
                    "AND (MstGen.MstName = 'UNIT') "

            ElseIf rbunitwise.Checked = True Then
                t5 = "Item Min Report (Unit Wise Item Summary) "
                ' The filter AppUnitqty > 0 keeps the division in Rate from hitting zero. Rate
                ' therefore sums NewUrate over the group's lines, so rates 10 and 20 give 30. Amt
                ' sums AppUnitqty * NewUrate and leaves out IssRQty.
                sql = "SELECT MstItm.ItemNo, " & _
                    "MstItm.ItemNmE AS ItemName, " & _
                    "MstItm.ItCate as Categery, " & _
                    "MstItm.Unit, SUM(TrnMINL.AppUnitqty) + SUM(TrnMINL.IssRQty) AS Qty, " & _
                    "SUM(TrnMINL.AppUnitqty * TrnMINL.NewUrate / TrnMINL.AppUnitqty) AS Rate, " & _
                    "SUM(TrnMINL.AppUnitqty * TrnMINL.NewUrate) AS Amt " & _
                    "FROM TrnMINL " & _
                    "INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo " & _
                    "INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem " & _
                    "WHERE TrnMINL.AppUnitqty > 0 " & _
                    "AND TrnMIN.MINDt >= '" & frmdate & "' AND TrnMIN.MINDt <= '" & todate & "' " & _
                    "AND TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' " & _
                    "And TrnMIN.BranchNo='" & branchno & "' "

            End If
            ' Filters are appended while sql still ends in WHERE conditions. Doubling single
            ' quotes keeps a name like O'Neil inside its literal.
            If gridtxtitemnm.TextBox1.Text <> "" Then
                sql = sql & " and MstItm.ItemNmE = '" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "' "
            End If
            If GridtxtitemGroup.TextBox1.Text <> "" Then
                sql = sql & " and MstGen.Name = '" & Replace(GridtxtitemGroup.TextBox1.Text, "'", "''") & "' "
            End If
            If GridtxtitemCate.TextBox1.Text <> "" Then
                sql = sql & " and MstItm.ItCate = '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "' "
            End If

            ' Each GROUP BY lists exactly the non-aggregated columns of its own SELECT.
            If rbPurUnitWise.Checked = True Then
                sql = sql + " GROUP BY MstItm.ItemNmE , MstItm.ItemNo, MstGen.Name,MstItm.ItCate"
            Else
                sql = sql + " GROUP BY MstItm.ItemNmE, MstItm.ItemNo, MstItm.Unit,MstItm.ItCate"
            End If
            ' Rsttitle is reused for the report data because the title read closed it.
            Rsttitle.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rsttitle.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rsttitle.Close()
                Exit Sub
            End If
            ' Clearing the old 'SWIR' layout first stops repeated runs from piling up duplicate
            ' column rows.
            cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
            ' Rows are read back ordered by AutoNo, so the insert order here is the printed column
            ' order.
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            ' The checkbox changes only the ninth argument, passing "Categery" instead of an empty
            ' string.
            If chkitemcate.Checked = True Then
                Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "Categery", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Else
                Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            End If
            Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Qty", "QTY", 10, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("Rate", "AVG Rate", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N", "")
            ' The DISCOUNT column is added only when discounts were folded into the rate.
            If ChkChipsDisc.Checked = True Then
                Inst_RSet1("Chips_disc", "DISCOUNT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            Inst_RSet1("Amt", "AM0UNT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
            Rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Rs1.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                Rs1.Close()
                Rsttitle.Close()
            Else
                ' The layout must be applied before HTML_Export, Text_Rpt or Excel_Export use it.
                ks002Lib.Set_Repot_Format(Rs1)
                iERepoFileName = "C:\temp1\2.html"
                ' ServerDate refreshes ServerDateTime, which is then stamped into t3 as the print
                ' time.
                ServerDate()
                If ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ' WIN writes the HTML file named in iERepoFileName, shows it in FrmBrowser,
                    ' then also writes the text file.
                    ks002Lib.HTML_Export(Rsttitle, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(Rsttitle, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                ElseIf ComboBox1.Text = "DOS" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(Rsttitle, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    ' DOS writes only the text file and hands its path to an external program.
                    Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Excel_Export(Rsttitle, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1)
                End If
                ' If ComboBox1 matches none of the three modes, nothing is exported, but both
                ' recordsets are still closed.
                Rsttitle.Close()
                Rs1.Close()
            End If
        End If
    End Sub
#End Region
End Class
End Namespace
