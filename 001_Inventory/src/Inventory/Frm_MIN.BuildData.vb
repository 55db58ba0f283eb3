' Loads one saved MIN entry, chosen by its entry number, back into the form for editing. The
' header row of TrnMIN fills the text boxes and lookups, and its tax columns fill the MSFTax grid.
' For Purchase Order and Gate Pass entries, the supplier's source documents are rebuilt in
' CheckedListBox1. The TrnMINL lines then fill the MSF grid one row per line, and when g is 0 the
' totals are recomputed from those rows. Every query reuses the shared connection cn, closing and
' reopening it first, and reads through dr, or through dr5 after fillreder. Later steps depend on
' cmbtype, mtbmindate and the supplier text set by the header step, so that step must run first.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Image
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' entno1 is matched against EntNo in TrnMIN and TrnMINL. Each query builds its text by
    ''' concatenating this value.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        lbldesc.Visible = True
        Panel3.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"
        ' The label is set just above, so this check passes. Series, number, type, date, supplier
        ' and the source list are disabled, which keeps the key of the entry fixed while it is
        ' edited.
        If lblmode.Text = "EDIT MODE" Then
            gridtxtseries.Enabled = False
            txtminno.Enabled = False
            cmbtype.Enabled = False
            mtbmindate.Enabled = False
            Gridtxtsupplier.TextBox1.Enabled = False
            CheckedListBox1.Enabled = False
        End If

        ' The inner joins return the header only when its supplier, its receiver employee and a
        ' COMMODITY entry in MstGen all exist. Otherwise the Else branch shows a message. The
        ' column ordinals 0 to 24 of this list are used by position below.
        sql = "SELECT TrnMIN.EntNo, TrnMIN.Series, TrnMIN.CdMINNo, TrnMIN.MINType, TrnMIN.MINDt, MstLedger.LedNmE, " & _
              "TrnMIN.Address, TrnMIN.TransNm, TrnMIN.VehicleNo, TrnMIN.LRNo, TrnMIN.BillNo, TrnMIN.BillDt, " & _
              "TrnMIN.ChlnNo, TrnMIN.ChlnDt, TrnMIN.GetEntNo, TrnMIN.GetEntDt, TrnMIN.Remks, MstEmp.empnm, " & _
              "TrnMIN.Amt, TrnMIN.TotAmt, MstGen.Name, TrnMIN.IToI, TrnMIN.AssVal, TrnMIN.RndOff,TrnMIN.Expenses " & _
      " FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed " & _
          " INNER JOIN MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid  " & _
          " INNER JOIN MstGen ON TrnMIN.CdComd = MstGen.MstID " & _
      " where TrnMIN.EntNo = '" & entno1.ToString & "' AND MstGen.MstName = 'COMMODITY' "
        ' Closing before opening lets the shared connection be reopened whatever state the
        ' previous step left it in. Close on an already closed SqlConnection does nothing.
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' Each field uses the same guard. Convert.ToString turns DBNull into an empty string,
            ' so the space test passes and IsDBNull is what skips nulls. A skipped field keeps
            ' whatever text the control already had.
            If Convert.ToString((dr.GetValue(0))) <> " " And Not dr.IsDBNull(0) Then txtcode.Text = dr.GetInt64(0)

            If Convert.ToString((dr.GetValue(1))) <> " " And Not dr.IsDBNull(1) Then
                ' The series is also kept in ser and the MIN number in bno. gridvis is called only
                ' after the text box holds the loaded value.
                gridtxtseries.TextBox1.Text = dr.GetString(1)
                ser = dr.GetString(1)


                gridtxtseries.gridvis()
            End If


            If Convert.ToString((dr.GetValue(2))) <> " " And Not dr.IsDBNull(2) Then
                txtminno.Text = dr.GetInt64(2)
                bno = dr.GetInt64(2)

            End If
            Dim mc As String
            ' Maps the one-letter MINType code to the combo text. Later branches compare
            ' cmbtype.Text against these exact strings, so any change to a display text must be
            ' made there too. An unknown code leaves cmbtype unchanged.
            If Convert.ToString((dr.GetValue(3))) <> " " And Not dr.IsDBNull(3) Then
                mc = dr.GetString(3)
                If mc = "D" Then
                    cmbtype.Text = "Direct"
                ElseIf mc = "P" Then
                    cmbtype.Text = "Purchase Order"
                ElseIf mc = "G" Then
                    cmbtype.Text = "Gate Pass"
                ElseIf mc = "J" Then
                    cmbtype.Text = "Direct Stock"
                End If
            End If
            ' .Date drops the time part before the value is shown in the masked box.
            If Convert.ToString((dr.GetValue(4))) <> " " And Not dr.IsDBNull(4) Then mtbmindate.Text = dr.GetDateTime(4).Date
            If Convert.ToString((dr.GetValue(5))) <> " " And Not dr.IsDBNull(5) Then
                Gridtxtsupplier.TextBox1.Text = dr.GetString(5)
                Gridtxtsupplier.gridvis()
            End If
            If Convert.ToString((dr.GetValue(6))) <> " " And Not dr.IsDBNull(6) Then txtsupplieradd.Text = dr.GetString(6)
            If Convert.ToString((dr.GetValue(7))) <> " " And Not dr.IsDBNull(7) Then txttransname.Text = dr.GetString(7)
            If Convert.ToString((dr.GetValue(8))) <> " " And Not dr.IsDBNull(8) Then txtvehicleno.Text = dr.GetString(8)
            If Convert.ToString((dr.GetValue(9))) <> " " And Not dr.IsDBNull(9) Then txtlrno.Text = dr.GetString(9)
            If Convert.ToString((dr.GetValue(10))) <> " " And Not dr.IsDBNull(10) Then txtbillno.Text = dr.GetString(10)
            If Convert.ToString((dr.GetValue(11))) <> " " And Not dr.IsDBNull(11) Then mtbbilldate.Text = dr.GetDateTime(11).Date
            If Convert.ToString((dr.GetValue(12))) <> " " And Not dr.IsDBNull(12) Then txtchlnno.Text = dr.GetString(12)
            If Convert.ToString((dr.GetValue(13))) <> " " And Not dr.IsDBNull(13) Then mtbchlndate.Text = dr.GetDateTime(13).Date
            If Convert.ToString((dr.GetValue(14))) <> " " And Not dr.IsDBNull(14) Then txtgateentryno.Text = dr.GetString(14)
            If Convert.ToString((dr.GetValue(15))) <> " " And Not dr.IsDBNull(15) Then mtbgateentrydate.Text = dr.GetDateTime(15).Date
            If Convert.ToString((dr.GetValue(16))) <> " " And Not dr.IsDBNull(16) Then txtremarks.Text = dr.GetString(16)

            If Convert.ToString((dr.GetValue(17))) <> " " And Not dr.IsDBNull(17) Then
                gridtxtrecevby.TextBox1.Text = dr.GetString(17)

                gridtxtrecevby.gridvis()
            End If

            If Convert.ToString((dr.GetValue(18))) <> " " And Not dr.IsDBNull(18) Then txtamount.Text = dr.GetDouble(18)
            If Convert.ToString((dr.GetValue(19))) <> " " And Not dr.IsDBNull(19) Then txtnetamt.Text = dr.GetDouble(19)
            If Convert.ToString((dr.GetValue(20))) <> " " And Not dr.IsDBNull(20) Then cmbcomd.Text = dr.GetString(20)
            ' VB converts the stored string to Boolean. "True", "False" and numeric text such as
            ' "1" or "0" convert; other text throws InvalidCastException.
            If Convert.ToString((dr.GetValue(21))) <> " " And Not dr.IsDBNull(21) Then cbimtoimvat.Checked = dr.GetString(21)
            If Convert.ToString((dr.GetValue(22))) <> " " And Not dr.IsDBNull(22) Then txtassval.Text = dr.GetDouble(22)

            If Convert.ToString((dr.GetValue(23))) <> " " And Not dr.IsDBNull(23) Then txtrndoff.Text = dr.GetDouble(23)

            If Convert.ToString((dr.GetValue(24))) <> " " And Not dr.IsDBNull(24) Then txtExpenses.Text = dr.GetDouble(24)
        Else
            MsgBox("Record Not Fetch !!", , MsgTitle)
        End If
        ' The tax values are stored as 14 pairs. Tp n sits at ordinal 2n-2 and Ta n at ordinal
        ' 2n-1, so tax 3 reads ordinals 4 and 5.
        sql = "SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, " & _
                  "Tp6, Ta6, Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, " & _
                  "Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 " & _
        " FROM TrnMIN " & _
        "where EntNo = '" & entno1.ToString & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        Dim xsel As Integer = 1
        Dim k As Integer = 0
        If dr.Read Then
            Dim x As Double
            ' Walks the data rows of MSFTax from row 1. Column 7 of each row names which pair to
            ' read, its percent goes to column 3 and its amount to column 4, and a null is written
            ' as 0.
            For xsel = 1 To MSFTax.Rows - 1
                ' Column 7 must hold a whole number from 1 to 14. Empty or non-numeric text makes
                ' CInt throw, and a number outside that range points past the 28 selected columns.
                k = CInt(MSFTax.get_TextMatrix(xsel, 7))

                ' A k of 2 reads Tp2 at ordinal 2. Its amount, Ta2, is at ordinal 3.
                If Convert.ToString((dr.GetValue(k * 2 - 2))) <> " " And Not IsDBNull(dr.GetValue(k * 2 - 2)) Then
                    x = dr.GetDouble(k * 2 - 2)
                    MSFTax.set_TextMatrix(xsel, 3, x.ToString)
                Else
                    x = 0
                    MSFTax.set_TextMatrix(xsel, 3, x.ToString)
                End If
                If Convert.ToString((dr.GetValue(k * 2 - 1))) <> " " And Not IsDBNull(dr.GetValue(k * 2 - 1)) Then
                    x = dr.GetDouble(k * 2 - 1)
                    MSFTax.set_TextMatrix(xsel, 4, x.ToString)
                Else
                    x = 0
                    MSFTax.set_TextMatrix(xsel, 4, x.ToString)
                End If
                k = k + 2

                If xsel = MSFTax.Rows Then
                    cn.Close()

                    Exit Sub
                End If
            Next
            cn.Close()
        End If

        ' For a Purchase Order entry, the list is rebuilt from the supplier's confirmed ('C')
        ' orders in this branch dated on or before the MIN date.
        If cmbtype.Text = "Purchase Order" Then

            ' dt holds day, short month name and four-digit year. It is embedded as text in
            ' CONVERT(DateTime, ..., 102) in each query below.
            dt = VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")
            ' This first query finds orders with MINStatus '1'. Each is added checked as "Series
            ' CdPoNo", so series A and number 12 give "A 12".
            sql = "SELECT TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo " & _
                            "FROM TrnPurchaseOrder INNER JOIN MstLedger ON " & _
                            "TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed " & _
                            "WHERE TrnPurchaseOrder.PODate <= CONVERT(DateTime, '" & dt & "', 102) " & _
                            "AND TrnPurchaseOrder.IsEditDel = 'C' AND MstLedger.LedNmE = @supplier " & _
                            "AND TrnPurchaseOrder.MINStatus = '1' And TrnPurchaseOrder.BranchNo='" & branchno.ToString & "' " & _
                            " Order By TrnPurchaseOrder.AutoNo"

            cmd = New SqlClient.SqlCommand(sql, cn)
            ' The supplier name goes in as a parameter, so quotes in it need no escaping here.
            cmd.Parameters.AddWithValue("@supplier", Gridtxtsupplier.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            CheckedListBox1.Items.Clear()
            Dim i As Integer = 0
            While dr.Read
                CheckedListBox1.Items.Add(dr.GetString(0).ToString & " " & dr.GetInt64(1).ToString)
                CheckedListBox1.SetItemChecked(i, True)

                i = i + 1
            End While
            cn.Close()
            ' This second query finds orders of the same supplier whose MINStatus is anything
            ' other than '1'. They are appended after the first group.
            sql = "SELECT  TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo " & _
                            "FROM TrnPurchaseOrder INNER JOIN MstLedger ON " & _
                            "TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed " & _
                            "WHERE TrnPurchaseOrder.PODate <= CONVERT(DateTime, '" & dt & "', 102) " & _
                            "AND TrnPurchaseOrder.IsEditDel = 'C' AND MstLedger.LedNmE = @supplier " & _
                            "AND TrnPurchaseOrder.MINStatus <> '1' and TrnPurchaseOrder.BranchNo='" & branchno.ToString & "'" & _
                            " Order By TrnPurchaseOrder.AutoNo"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@supplier", Gridtxtsupplier.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            Dim z As Integer = 0
            While dr.Read
                CheckedListBox1.Items.Add(dr.GetString(0).ToString & " " & dr.GetInt64(1).ToString)
                CheckedListBox1.SetItemChecked(i, False)
                z = z + 1
            End While
            cn.Close()
            ' Repeats the first query only to count its rows. For n rows it re-checks items 0 to
            ' n-1, which are the same orders added first in the same AutoNo order.
            sql = "SELECT TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo " & _
                  "FROM TrnPurchaseOrder INNER JOIN MstLedger ON " & _
                  "TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed " & _
                  "WHERE TrnPurchaseOrder.PODate <= CONVERT(DateTime, '" & dt & "', 102) " & _
                  "AND TrnPurchaseOrder.IsEditDel = 'C' AND MstLedger.LedNmE = @supplier " & _
                  "AND TrnPurchaseOrder.MINStatus = '1' and TrnPurchaseOrder.BranchNo='" & branchno.ToString & "'" & _
                  " Order By TrnPurchaseOrder.AutoNo"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@supplier", Gridtxtsupplier.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            Dim k1 As Integer = 0
            While dr.Read
                CheckedListBox1.SetItemChecked(k1, True)
                k1 = k1 + 1
            End While
            cn.Close()
        End If
        cn.Close()

        ' For a Gate Pass entry the list holds receipt ('R') gate passes of the supplier that are
        ' confirmed and dated on or before the MIN date. gpIndex tracks the index of each added
        ' item across both queries.
        If cmbtype.Text = "Gate Pass" Then
            Dim gpIndex As Integer
            gpIndex = 0
            dt = VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")
            CheckedListBox1.Visible = True
            CheckedListBox1.Items.Clear()
            ' The isolation prefix runs in the same batch, so rows written by uncommitted
            ' transactions are read too. Doubling quotes keeps a supplier name such as A'B inside
            ' its string literal. Passes with a line of MinStus 1 are added checked, shown as
            ' "Series-GPNo", so series G and number 7 give "G-7".
            sql = "Set Transaction Isolation Level Read Uncommitted SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo))" & _
        " AS GPNo, TrnGPR.ClrStus FROM TrnGPRL INNER JOIN TrnGPR ON TrnGPRL.EntNo = TrnGPR.EntNo " & _
        "INNER JOIN MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed WHERE (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'R') " & _
        "AND (TrnGPR.GPDt <= CONVERT(DATETIME,'" & dt & "', 102)) AND (TrnGPRL.MinStus = 1) " & _
        "AND (MstLedger.LedNmE = '" & Replace(Gridtxtsupplier.TextBox1.Text, "'", "''") & "') GROUP BY TrnGPR.Series, TrnGPR.GPNo, TrnGPR.ClrStus"
            ' fillreder runs the text, and its rows are read from dr5 right after.
            fillreder(sql, "")
            If dr5.HasRows Then
                Do While dr5.Read
                    CheckedListBox1.Items.Add(dr5(0).ToString)
                    CheckedListBox1.SetItemChecked(gpIndex, True)
                    gpIndex = gpIndex + 1
                Loop
            End If

            ' Passes with a line of MinStus 0 are added unchecked. A pass having lines of both
            ' statuses matches both queries and is listed twice.
            sql = "Set Transaction Isolation Level Read Uncommitted SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) " & _
                "AS GPNo " & _
       "FROM TrnGPRL INNER JOIN TrnGPR ON TrnGPRL.EntNo = TrnGPR.EntNo " & _
       "INNER JOIN MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed WHERE (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'R') " & _
        "AND (TrnGPR.GPDt <= CONVERT(DATETIME,'" & dt & "', 102)) AND (TrnGPRL.MinStus = 0) " & _
        "AND (MstLedger.LedNmE = '" & Replace(Gridtxtsupplier.TextBox1.Text, "'", "''") & "') " & _
        "GROUP BY TrnGPR.Series, TrnGPR.GPNo"
            fillreder(sql, "")
            If dr5.HasRows Then
                Do While dr5.Read
                    CheckedListBox1.Items.Add(dr5(0).ToString)
                    CheckedListBox1.SetItemChecked(gpIndex, False)

                    gpIndex = gpIndex + 1
                Loop
            End If

        End If
        ' Shrinking to the header row and growing back to two clears old lines and leaves one
        ' blank data row for the first loaded line.
        MSF.Rows = 1
        MSF.Rows = 2

        ' Direct, Gate Pass and Direct Stock lines need no order data, so their query ends at
        ' ordinal 21, POEntNo.
        If cmbtype.Text = "Direct" Or cmbtype.Text = "Gate Pass" Or cmbtype.Text = "Direct Stock" Then

            If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                CheckedListBox1.Visible = False
            End If

            sql = "SELECT TrnMINL.CdItem, MstItm.ItemNmE,MstGen.Name AS Location, TrnMINL.CdPONo, TrnMINL.POQty, " & _
                "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, " & _
                "TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, TrnMINL.AVatAmt, TrnMINL.Amount, " & _
                "MstGen_1.Name AS PurUnit, TrnMINL.PurQty, MstItm.Unit, TrnMINL.UnitQty, MstItm.ItemNo, " & _
                "TrnMINL.PendingMIN, TrnMINL.POEntNo FROM TrnMINL INNER JOIN MstItm " & _
                "ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstGen ON " & _
                "TrnMINL.CdLocation = MstGen.MstID INNER JOIN MstGen MstGen_1 ON " & _
                "MstItm.PurchaseUnit = MstGen_1.MstID WHERE MstGen_1.MstName = 'UNIT' " & _
                "AND TrnMINL.EntNo = '" & entno1.ToString & "' " & _
                "AND TrnMINL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstGen.MstName = 'LOCATION' ORDER BY TrnMINL.AutoNo"

        Else
            ' Every other type joins TrnPOL on order entry and item, adding PORate at ordinal 22
            ' and NewRate at 23. An inner join means lines without a matching order line are not
            ' returned.
            CheckedListBox1.Visible = True

            sql = "SELECT TrnMINL.CdItem, MstItm.ItemNmE,MstGen.Name AS Location, TrnMINL.CdPONo, TrnMINL.POQty, " & _
                "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, " & _
                "TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, TrnMINL.AVatAmt, TrnMINL.Amount, " & _
                "MstGen_1.Name AS PurUnit, TrnMINL.PurQty, MstItm.Unit, TrnMINL.UnitQty, MstItm.ItemNo, " & _
                "TrnMINL.PendingMIN, TrnMINL.POEntNo, TrnPOL.Rate AS PORate, TrnMINL.NewRate AS NewRate " & _
                " FROM TrnMINL INNER JOIN MstItm " & _
                "ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstGen ON " & _
                "TrnMINL.CdLocation = MstGen.MstID INNER JOIN TrnPOL ON " & _
                "TrnMINL.POEntNo = TrnPOL.EntNo AND TrnMINL.CdItem = TrnPOL.CdItem INNER JOIN MstGen MstGen_1 ON " & _
                "MstItm.PurchaseUnit = MstGen_1.MstID " & _
                "WHERE TrnMINL.EntNo = '" & entno1.ToString & "' " & _
                "AND TrnMINL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND MstGen_1.MstName = 'UNIT' AND MstGen.MstName = 'LOCATION' ORDER BY TrnMINL.AutoNo"
                ' If any line of the entry has IsEditDel 'A', the query is replaced by one taking
                ' both 'C' and 'A' lines. That query joins TrnPOL on order entry and rate instead
                ' of item. The first 'A' found ends the scan.
                Dim FILTER1 As String = ""
                cmd = New SqlClient.SqlCommand("Select iseditdel from trnminl where entno='" & entno1.ToString & "'", cn)

                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                Do While dr.Read

                    If dr(0) = "A" Then

                    sql = "SELECT     TrnMINL.CdItem, MstItm.ItemNmE, MstGen.Name AS Location, TrnMINL.CdPONo, TrnMINL.POQty, " & _
                         "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, " & _
                         "TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, TrnMINL.AVatAmt, TrnMINL.Amount, " & _
                         "MstGen_1.Name AS PurUnit, TrnMINL.PurQty, MstItm.Unit,  " & _
                         "TrnMINL.UnitQty, MstItm.ItemNo, TrnMINL.PendingMIN, " & _
                         "TrnMINL.POEntNo, TrnPOL.Rate AS PORate, TrnMINL.NewRate " & _
                          "FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem " & _
                         "INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID " & _
                         "INNER JOIN TrnPOL ON TrnMINL.POEntNo = TrnPOL.EntNo AND TrnMINL.Rate = TrnPOL.Rate " & _
                         "INNER JOIN  MstGen AS MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID " & _
                         "WHERE TrnMINL.EntNo = '" & entno1.ToString & "' " & _
                         "AND TrnMINl.IsEditDel in('C','A') AND MstItm.Data = 'ITM' AND MstGen_1.MstName = 'UNIT' AND MstGen.MstName = 'LOCATION'" & _
                         "ORDER BY TrnMINL.AutoNo"
                        GoTo 1234
                    End If

                Loop

            End If

1234:


            ' poso keeps the CdPONo text of the current line for the gate pass clearance check
            ' below.
            Dim poso As String = ""
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        Dim j As Integer = 0
        Dim s As String
        ' Each row is written at MSF.Row, and j numbers the lines in column 0 starting at 1. Grid
        ' columns do not follow ordinal order: AVatPer goes to column 38, AVatAmt to 34 and Amount
        ' to 36. Column 36 is what the total below sums.
        While dr.Read()
            s = ""
            j = j + 1
            MSF.set_TextMatrix(MSF.Row, 0, j.ToString)
            If Convert.ToString((dr.GetValue(1))) <> " " And Not dr.IsDBNull(1) Then
                s = dr.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 4, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(2))) <> " " And Not dr.IsDBNull(2) Then
                s = dr.GetString(2)
                MSF.set_TextMatrix(MSF.Row, 14, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(3))) <> " " And Not dr.IsDBNull(3) Then
                s = dr.GetString(3)
                poso = s
                MSF.set_TextMatrix(MSF.Row, 16, s.ToString)
            End If

            If Convert.ToString((dr.GetValue(4))) <> " " And Not dr.IsDBNull(4) Then
                ' VB converts the Double to text with the current culture's number format.
                s = dr.GetDouble(4)
                MSF.set_TextMatrix(MSF.Row, 18, s.ToString)
            End If

            If Convert.ToString((dr.GetValue(5))) <> " " And Not dr.IsDBNull(5) Then
                s = dr.GetDouble(5)
                MSF.set_TextMatrix(MSF.Row, 20, s.ToString)
            End If

            If Convert.ToString((dr.GetValue(6))) <> " " And Not dr.IsDBNull(6) Then
                s = dr.GetDouble(6)
                ' OldPUQty and OldUQty are overwritten on each line, so after the loop they hold
                ' the last line's received and unit quantities.
                OldPUQty = dr.GetDouble(6)
                MSF.set_TextMatrix(MSF.Row, 22, s.ToString)
            End If

            If Convert.ToString((dr.GetValue(7))) <> " " And Not dr.IsDBNull(7) Then
                s = dr.GetDouble(7)
                MSF.set_TextMatrix(MSF.Row, 24, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(8))) <> " " And Not dr.IsDBNull(8) Then
                s = dr.GetDouble(8)
                MSF.set_TextMatrix(MSF.Row, 26, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(9))) <> " " And Not dr.IsDBNull(9) Then
                s = dr.GetDouble(9)
                MSF.set_TextMatrix(MSF.Row, 28, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(10))) <> " " And Not dr.IsDBNull(10) Then
                s = dr.GetDouble(10)
                MSF.set_TextMatrix(MSF.Row, 30, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(11))) <> " " And Not dr.IsDBNull(11) Then
                s = dr.GetDouble(11)
                MSF.set_TextMatrix(MSF.Row, 32, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(12))) <> " " And Not dr.IsDBNull(12) Then
                s = dr.GetDouble(12)
                ' The additional VAT percent lands in column 38, after the amount column.
                MSF.set_TextMatrix(MSF.Row, 38, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(13))) <> " " And Not dr.IsDBNull(13) Then
                s = dr.GetDouble(13)
                MSF.set_TextMatrix(MSF.Row, 34, s.ToString)
            End If
            ' The line amount goes to column 36, which feeds the recomputed total.
            If Convert.ToString((dr.GetValue(14))) <> " " And Not dr.IsDBNull(14) Then
                s = dr.GetDouble(14)
                MSF.set_TextMatrix(MSF.Row, 36, s.ToString)
            End If

            If Convert.ToString((dr.GetValue(15))) <> " " And Not dr.IsDBNull(15) Then
                s = dr.GetString(15)
                MSF.set_TextMatrix(MSF.Row, 6, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(16))) <> " " And Not dr.IsDBNull(16) Then
                s = dr.GetDouble(16)
                MSF.set_TextMatrix(MSF.Row, 8, s.ToString)
            End If

            If Convert.ToString((dr.GetValue(17))) <> " " And Not dr.IsDBNull(17) Then
                s = dr.GetString(17)
                MSF.set_TextMatrix(MSF.Row, 10, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(18))) <> " " And Not dr.IsDBNull(18) Then
                s = dr.GetDouble(18)
                OldUQty = dr.GetDouble(18)
                MSF.set_TextMatrix(MSF.Row, 12, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(19))) <> " " And Not dr.IsDBNull(19) Then
                s = dr.GetString(19)
                MSF.set_TextMatrix(MSF.Row, 2, s.ToString)
            End If
            If Convert.ToString((dr.GetValue(20))) <> " " And Not dr.IsDBNull(20) Then
                s = dr.GetDouble(20)
                MSF.set_TextMatrix(MSF.Row, 46, s.ToString)
            End If

            ' entno takes the line's POEntNo and is used in the gate pass query below. A null
            ' POEntNo leaves the value from the previous line.
            If Convert.ToString((dr.GetValue(21))) <> " " And Not dr.IsDBNull(21) Then
                s = dr.GetInt64(21)
                entno = dr.GetInt64(21)
                MSF.set_TextMatrix(MSF.Row, 50, s.ToString)
            End If
            ' Ordinals 22 and 23 exist only in the order-joined query. Reading them for the direct
            ' types would go past the last column.
            If cmbtype.Text = "Direct" Or cmbtype.Text = "Gate Pass" Or cmbtype.Text = "Direct Stock" Then

            Else

                If Convert.ToString((dr.GetValue(22))) <> " " And Not dr.IsDBNull(22) Then
                    s = dr.GetDouble(22)
                    MSF.set_TextMatrix(MSF.Row, 17, s.ToString)
                End If
            End If

            If cmbtype.Text = "Direct" Or cmbtype.Text = "Gate Pass" Or cmbtype.Text = "Direct Stock" Then

            Else
                If Convert.ToString((dr.GetValue(23))) <> " " And Not dr.IsDBNull(23) Then
                    s = dr.GetDouble(23)
                    MSF.set_TextMatrix(MSF.Row, 51, s.ToString)
                End If
            End If
            ' For gate pass lines, CdPONo holds the "Series-GPNo" text. That text is matched
            ' together with EntNo from entno.
            If cmbtype.Text = "Gate Pass" Then
                sql = "Set Transaction Isolation Level Read Uncommitted " + _
                "SELECT DISTINCT Series + '-' + LTRIM(RTRIM(STR(GPNo))) AS GPNo, ClrStus FROM TrnGPR " & _
                "WHERE (Series + '-' + LTRIM(RTRIM(STR(GPNo))) = '" & Replace(poso, "'", "''") & "') AND (EntNo = " & entno & ")"
                fillreder(sql, "")
                If dr5.HasRows Then
                    dr5.Read()
                    If dr5(1).ToString = "Y" Then
                        ' A cleared ('Y') gate pass makes the entry read-only here. Nothing in
                        ' this method enables these buttons again.
                        btnsave1.Enabled = False
                        btndelete1.Enabled = False
                    End If
                End If

            End If
            ' Adds a row and moves onto it for the next line, so the grid always ends with one
            ' blank row after the last line.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1

        End While

        cn.Close()

        ' When g is 0, the totals loaded from the header are replaced with values recomputed from
        ' column 36. Val reads the blank last row as 0.
        If g = 0 Then
            g = 0
            Dim i As Long
            Dim amount As Double
            amount = 0
            For i = 1 To MSF.Rows - 1
                amount = amount + Val(MSF.get_TextMatrix(i, 36))
            Next
            txtamount.Text = amount
            netamt = CDec(txtamount.Text)
            ' Decimal.Round with no digits rounds to the nearest whole number, with ties going to
            ' the even value. Lines of 100.40 and 50.30 give an amount of 150.7 and a net of 151.
            txtnetamt.Text = Decimal.Round(CDec(txtamount.Text))
            ' The round-off is the amount minus the net, so 150.7 - 151 gives "-0.30".
            txtrndoff.Text = Format(netamt - Convert.ToDecimal(txtnetamt.Text), "0.00")
        End If
        ' The left joins return the row even when the user or host record is missing. Those names
        ' then show as "NONE".
        sql = "SELECT MstAddUser.UserNm, TrnMIN.UserDt, MstHost.HostNm" &
             " FROM TrnMIN LEFT OUTER JOIN" &
             " MstHost ON TrnMIN.Host = MstHost.Id LEFT OUTER JOIN" &
             " MstAddUser ON TrnMIN.CdUser = MstAddUser.CdUser" &
             " WHERE TrnMIN.EntNo = '" & entno1.ToString & "'"


        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' The caption is reset to "MIN" before the audit details are appended.
        If dr.Read Then
            Me.Text = "MIN"
            If Not IsDBNull(dr.GetValue(0)) Then
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If
            If Not IsDBNull(dr.GetValue(2)) Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If
            ' Gives "MIN", ten spaces, the user name, five spaces, UserDt, five spaces and the
            ' host name.
            Me.Text = Me.Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
        End If
        cn.Close()
        ' The tax grid is hidden once loaded. Its values stay in the cells for later use.
        MSFTax.Visible = False


        ' Focus goes to the transporter name, since the identifying fields above it were disabled.
        txttransname.Focus()

    End Sub



End Class
End Namespace
