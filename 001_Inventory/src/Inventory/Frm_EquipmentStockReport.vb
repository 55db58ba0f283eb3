' Builds an equipment stock report. On load, the form sets the date range and restores the output
' type and the item-name column width from an INI file. It also shows the user's rights for this
' menu entry as letters. On print, it rebuilds the Rpt_FinishedGoodsItem_Stock work table in a
' fixed order: reset, then opening, then manufactured values, then closing values. It then selects
' the rows with a nonzero closing quantity, writes the column layout to R_Set1 and exports to
' HTML, text or Excel. The header strings t1 to t5 and URights are shared between the load and
' print handlers.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_EquipmentStockReport
    ''' <summary>
    ''' Header strings handed to every export call: t1 holds the company name, t2 the date range, t3
    ''' the print time and t5 the title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' cmd and dr are used only for the parameterised item-code lookup in the print handler, on
    ''' connection cn rather than cn1.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    Private Sub Frm_FinishGoodsStockReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called before ServerDateTime is read for the To date below.
        ServerDate()

        ' The lookup lists only equipment items (Data = 'EQP'), the same filter used when the work
        ' table is filled.
        gridtxtmacnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'EQP' order by ItemNmE"
        gridtxtmacnm.fieldnm = "ItemNmE"
        gridtxtmacnm.TabNm = "MstItm"
        gridtxtmacnm.CheckValue = True

        ' When the current time lies inside the range fromdate to todate, To defaults to the
        ' server date. Otherwise it defaults to the range end.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A missing or empty key falls back to WIN. Any other stored value is shown unchanged,
        ' even one the print handler does not recognise.
        sValue = INIRead(sPath, "ESR_RPT_Type", "ESR RPT Type", "")

        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' The same fallback applies here: an empty stored width becomes 25.
        sValue = INIRead(sPath, "EIS_Itm_SZ", "EIS Itm SZ", "")

        If sValue = "25" Then
            ItmSZ.Text = "25"
        ElseIf sValue = "" Then
            ItmSZ.Text = "25"
        Else
            ItmSZ.Text = sValue
        End If

        ' Fills URights for this user, this menu item's Tag and the branch. Both the rights
        ' letters and the print button depend on it.
        Get_Right(UserCode, MDIParent1.EquipmentStockReportToolStripMenuItem.Tag, branch, 1, URights)

        Dim rightstr As String

        rightstr = ""

        ' The letters are appended in a fixed order. For example, Add and Printing rights alone
        ' give "AP".
        If URights.Add = 1 Then
            rightstr = rightstr & "A"
        End If
        If URights.Edit = 1 Then
            rightstr = rightstr & "E"
        End If
        If URights.Del = 1 Then
            rightstr = rightstr & "D"
        End If
        If URights.Fshow = 1 Then
            rightstr = rightstr & "F"
        End If
        If URights.VEIW = 1 Then
            rightstr = rightstr & "V"
        End If
        If URights.Printing = 1 Then
            rightstr = rightstr & "P"
        End If

        LblRight.Text = rightstr

        ' Without the Printing right the print button starts disabled.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
    End Sub
    Public Sub New()
        'Called first time for every form
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls frmset works on already exist.
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' This INI path is shared by Load and the two TextChanged handlers that save settings.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String

    ''' <summary>
    ''' Unchecking clears the item name. The print handler treats an empty name as "all items", so
    ''' the report then covers every equipment item.
    ''' </summary>
    Private Sub chkmachinename_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmachinename.CheckedChanged
        If chkmachinename.Checked = True Then
            gridtxtmacnm.Enabled = True
            gridtxtmacnm.TextBox1.Focus()
        Else
            gridtxtmacnm.Enabled = False
            gridtxtmacnm.TextBox1.Text = ""
            gridtxtmacnm.gridvis()
        End If
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time, so a button enabled by other code still cannot
        ' print.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub


        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rptstrdate As String
        Dim rptdatefrom As String

        Dim CMId As String

        ' Both dates go only into the header text t2. No query below filters by them.
        rptstrdate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        rptdatefrom = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        ' The company master supplies the header name from its first row. With no company row,
        ' nothing is printed.
        rs.Open(sql, cn1, 1, 1)

        t2 = "DATE : " & rptdatefrom & " TO " & rptstrdate & ""


        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else

            t1 = rs.Fields("CmpNme").Value
            rs.Close()

            sql = "select cditem from MStItm where ItemNmE=@ItemNmE and data='EQP' "
            ' Closing first means Open does not fail when cn was left open elsewhere.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNmE", gridtxtmacnm.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                CMId = dr.GetInt64(0)
            End If
            cn.Close()

            ' The work table is cleared and refilled on every print, one row per equipment item.
            sql = "delete from Rpt_FinishedGoodsItem_Stock"
            cn1.Execute(sql)

            sql = "Insert into Rpt_FinishedGoodsItem_Stock(CDEQP,EQPNM) Select CdItem,ItemNmE from MstItm where Data='EQP'"
            cn1.Execute(sql)

            ' Every column starts at zero so that the additive updates below have a base. No
            ' statement here ever sets SaleQty or SaleAmt, so they stay zero.
            sql = " Update Rpt_FinishedGoodsItem_Stock set OpnQty=0,OpnAmt = 0.00,MenuQty=0,MenuAmt=0.00,SaleQty=0,SaleAmt=0.00,ClosingQty=0,ClosingAmt=0.00"
            cn1.Execute(sql)

            t5 = "Equipment Stock Report"

            ' Opening quantity is the UQTY sum over TrnEQPL rows marked OPN for the item, where
            ' Entno/1000000 * -1 equals branch. The CASE turns an empty sum into 0.
            sql = "Update Rpt_FinishedGoodsItem_Stock set Rpt_FinishedGoodsItem_Stock.OpnQty = Rpt_FinishedGoodsItem_Stock.OpnQty + " & _
                  "(select abc =case when Sum(TrnEQPL.UQTY)IS NOT NULL THEN SUM(TrnEQPL.UQTY) ELSE 0 END " & _
            " FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem WHERE Rpt_FinishedGoodsItem_Stock.cdeqp= MstItm.CdItem " & _
            "And TrnEQPL.Data='OPN'  And TrnEQPL.Entno/1000000 * - 1  = '" & branch.ToString & "' )"
            cn1.Execute(sql)
            '
            sql = "Update Rpt_FinishedGoodsItem_Stock set Rpt_FinishedGoodsItem_Stock.OpnAmt = Rpt_FinishedGoodsItem_Stock.OpnAmt + " & _
                 "(select abc =case when Sum(TrnEQPL.Amount)IS NOT NULL THEN SUM(TrnEQPL.Amount) ELSE 0 END " & _
            " FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.ItemCode = MstItm.CdItem WHERE Rpt_FinishedGoodsItem_Stock.cdeqp= MstItm.CdItem " & _
            "And TrnEQPL.Data='OPN' AND TrnEQPL.ItemCode = MstItm.CdItem  And TrnEQPL.Entno/1000000 * - 1  = '" & branch.ToString & "' )"
            ' Opening amount uses the same filter, summing Amount instead of UQTY.
            cn1.Execute(sql)

            ''''''''Menufacture Values
            sql = "UPDATE Rpt_FinishedGoodsItem_Stock " & _
                     "SET MenuAmt = MenuAmt + " & _
                     "(SELECT abc = CASE WHEN Round(SUM(TrnIssueL.Amt),2) IS NOT NULL THEN Round(SUM(TrnIssueL.Amt),2) ELSE 0 END " & _
                       "FROM TrnIssue INNER JOIN " & _
                                    "TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo INNER JOIN " & _
                                    "TrnEQP ON TrnIssue.MachineId = TrnEQP.Series + '-' + Ltrim(STR(TrnEQP.DocNo)) INNER JOIN " & _
                                    "MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                       "WHERE TrnIssue.IsEditDel = 'C' AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE" & _
                        " GROUP BY MstItm.ItemNo, MstItm.ItemNmE)"
            ' Manufactured amount sums issue-line Amt for issues with IsEditDel = 'C'. Each
            ' issue's MachineId must equal the equipment document's Series, a hyphen and DocNo;
            ' for example, Series EQ and DocNo 12 give "EQ-12". The match is on item name.
            cn1.Execute(sql)

            ' With GROUP BY, an item with no matching rows gets no subquery row at all. MenuAmt
            ' then becomes NULL instead of the CASE's 0, so this resets it.
            sql = "update Rpt_FinishedGoodsItem_Stock set menuamt=0 where menuAmt IS NULL"
            cn1.Execute(sql)

            sql = "UPDATE Rpt_FinishedGoodsItem_Stock " & _
                     "SET MenuQty = MenuQty + " & _
                     "(SELECT     abc = CASE WHEN SUM(TrnEQP.Qty)  IS NOT NULL THEN SUM(TrnEQP.Qty) ELSE 0 END " & _
                       "FROM TrnEQP INNER JOIN " & _
                                    "MstItm ON TrnEQP.EQPNm = MstItm.CdItem " & _
                       "WHERE TrnEQP.Qty > 0 AND Rpt_FinishedGoodsItem_Stock.EQPNM = MstItm.ItemNmE" & _
                        " GROUP BY TrnEQP.EQPNm, MstItm.ItemNmE)"
            ' Manufactured quantity sums positive TrnEQP.Qty per item, matched by name.
            cn1.Execute(sql)

            ' This handles the same NULL case as the MenuAmt reset, for MenuQty.
            sql = "update Rpt_FinishedGoodsItem_Stock set menuqty=0 where menuqty IS NULL"
            cn1.Execute(sql)

            ''''''''closing Qty
            sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET ClosingQty = (OpnQty + MenuQty - SaleQty)"
            ' Example: opening 10, manufactured 5 and sale 0 give a closing quantity of 15.
            cn1.Execute(sql)

            sql = "UPDATE Rpt_FinishedGoodsItem_Stock SET ClosingAmt = (OpnAmt + MenuAmt - SaleAmt)"
            cn1.Execute(sql)

            ' Both branches drop rows with zero closing quantity. The second branch also restricts
            ' to the typed name, with quotes doubled.
            If gridtxtmacnm.TextBox1.Text = "" Then

                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, Rpt_FinishedGoodsItem_Stock.OpnQty," & _
                    " Rpt_FinishedGoodsItem_Stock.OpnAmt,  Rpt_FinishedGoodsItem_Stock.MenuQty, Rpt_FinishedGoodsItem_Stock.MenuAmt," & _
                    " Rpt_FinishedGoodsItem_Stock.SaleQty,  Rpt_FinishedGoodsItem_Stock.SaleAmt, Rpt_FinishedGoodsItem_Stock.ClosingQty," & _
                    " Rpt_FinishedGoodsItem_Stock.ClosingAmt FROM Rpt_FinishedGoodsItem_Stock INNER JOIN MstItm ON Rpt_FinishedGoodsItem_Stock.CdEQP = MstItm.CdItem Where Rpt_FinishedGoodsItem_Stock.ClosingQty <> 0"

            Else
                sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, Rpt_FinishedGoodsItem_Stock.OpnQty," & _
                  " Rpt_FinishedGoodsItem_Stock.OpnAmt,  Rpt_FinishedGoodsItem_Stock.MenuQty, Rpt_FinishedGoodsItem_Stock.MenuAmt," & _
                  " Rpt_FinishedGoodsItem_Stock.SaleQty,  Rpt_FinishedGoodsItem_Stock.SaleAmt, Rpt_FinishedGoodsItem_Stock.ClosingQty," & _
                  " Rpt_FinishedGoodsItem_Stock.ClosingAmt FROM Rpt_FinishedGoodsItem_Stock INNER JOIN MstItm ON Rpt_FinishedGoodsItem_Stock.CdEQP = MstItm.CdItem where EqpNm='" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "' AND Rpt_FinishedGoodsItem_Stock.ClosingQty <> 0"

            End If

            ' When no row qualifies, the handler stops before the layout rows are written.
            rs.Open(sql, cn1, 1, 1)
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            Else


                ' Old FGISR layout rows are deleted first, so repeated prints do not duplicate
                ' columns.
                cn1.Execute("Delete From R_Set1 where reportname='FGISR'")


                ' Columns are read back ordered by AutoNo, so the order of these calls sets the
                ' column order. Only the quantity columns are defined.
                Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                ' An empty width box falls back to the default width of 25.
                Inst_RSet1("ItemNmE", "Item Name", Convert.ToInt64(IIf(ItmSZ.Text = "", "25", ItmSZ.Text)), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FGISR", "N", "")
                Inst_RSet1("OpnQty", "OPN QTY", 8, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "FGISR", "N", "")
                Inst_RSet1("MenuQty", "MENU. QTY", 9, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "FGISR", "N", "")
                Inst_RSet1("SaleQty", "ISSUE QTY", 9, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "FGISR", "N", "")
                Inst_RSet1("ClosingQty", "CLO QTY", 8, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "FGISR", "N", "")


                sql = "select * from R_Set1 where reportName='FGISR' order By AutoNo"
                rs1.Open(sql, cn1, 1, 1)
                If rs1.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs1.Close()
                    rs.Close()
                    Exit Sub
                End If
                ' The layout recordset is handed to ks002Lib before any export runs.
                ks002Lib.Set_Repot_Format(rs1)
            End If
        End If

        ' The HTML path is set on every run, including text and Excel output.
        iERepoFileName = "C:\temp1\2.html"
        ServerDate()
        ' Any combo text other than WIN, DOS or EXCEL produces no output, but both recordsets are
        ' still closed.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")

            ' The browser form is shown only after the HTML file has been written.
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' The text file written just above is passed to dpnt.exe in C:\Temp1 as its argument.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1)
        End If
        rs.Close()
        rs1.Close()

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    

    Private Sub gridtxtmacnm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.KeyPress
        ' Pressing Enter in the lookup moves focus to the print button.
        If Asc(e.KeyChar) = Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every change is saved at once. An empty text is stored as WIN, matching the fallback in
    ''' Load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "ESR_RPT_Type", "ESR RPT Type", "WIN")
        Else
            INIWrite(sPath, "ESR_RPT_Type", "ESR RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Painting of the form and its panels is delegated to shared repaint helpers.
    ''' </summary>
    Private Sub Frm_FinishGoodsStockReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)

    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)

    End Sub

    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        ' Each typed key is replaced by the code onlynumber returns for this box.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub

    ''' <summary>
    ''' An empty box is saved as 25, the same default Load and the print handler use.
    ''' </summary>
    Private Sub ItmSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "EIS_Itm_SZ", "EIS Itm SZ", "25")
        Else
            INIWrite(sPath, "EIS_Itm_SZ", "EIS Itm SZ", ItmSZ.Text)
        End If
    End Sub
    ''' <summary>
    ''' The lookup's TKeyPress event gets the same Enter-to-print behaviour as its KeyPress event.
    ''' </summary>
    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Filled in Load and read again in the print handler to gate printing.
    ''' </summary>
    Dim URights As URR
End Class
End Namespace
