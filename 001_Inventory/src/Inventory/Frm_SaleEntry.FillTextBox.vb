' Loads a saved sale entry back into the form's two grids and total boxes. The item grid MSF is
' filled from TrnSaleL joined to MstItm, one grid row per stored line in autono order. The select
' list and the column layout depend on cbSaletype. The amount, rounded net and round-off boxes are
' then computed from the grid itself, not taken from the database. A second query reads fourteen
' percent/amount pairs from TrnSale into the tax grid MSF1. The shared connection cn is opened and
' closed around each query, so it must be closed on entry.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills both grids for one entry, but no is used only for the TrnSale tax lookup. Rows are
    ''' written starting at whatever MSF.Row holds on entry, so the caller must position the grid,
    ''' and clear it if needed, beforehand.
    ''' </summary>
    Sub filltextbox(ByVal no As Integer)
        Dim rn As Long
        Dim i As Integer
        Dim SrNo As String = Convert.ToString(no)
        Dim taxRow As Integer
        Dim serialNo As Integer
        Dim n As Double
        Dim tt As Double
        Dim a, s, itnam As String
        Dim irate As Double
        Dim exp As String
        Dim avat As Double
        Dim aqty As Integer
        Dim sum As Double
        Dim t1, t2 As Double

        ' Only the exact texts "REGULAR" and "PESTISIDE" select their own layouts; any other sale
        ' type, including an empty one, takes the final branch.
        If cbSaletype.Text = "REGULAR" Then
            ' Reader ordinals follow this select list: 0 CdItem, 1 ItemNme, 2 the master Unit
            ' (selected but never read), 3 ItmDesc, 4 ItQty, 5 Rate, 6-7 Disper/DisAmt, 8-9
            ' SkimPer/SkimAmt, 10-11 VatPer/VatAmt, 12 ItAmt, 13 the line Unit, 14 Frpieces, 15-16
            ' AVatPer/AVatAmt. Changing the list shifts every ordinal used below.
            sql = " SELECT MstItm.CdItem,MstItm.ItemNme , MstItm.Unit,TrnSalel.ItmDesc,TrnSalel.ItQty,TrnSalel.Rate,TrnSalel.Disper,TrnSalel.DisAmt,TrnSalel.SkimPer,TrnSalel.SkimAmt,TrnSalel.VatPer,TrnSalel.VatAmt,TrnSalel.ItAmt,TrnSalel.Unit,TrnSalel.Frpieces,TrnSalel.AVatPer,TrnSalel.AVatAmt FROM TrnSaleL INNER JOIN  MstItm ON TrnSaleL.CdItem = MstItm.CdItem  Where TrnSalel.entno = @entno Order by TrnSalel.autono "
            cmd1 = New SqlCommand(sql, cn)
            ' The line items are selected by the entry code typed in txtcode, not by the no
            ' argument.
            cmd1.Parameters.AddWithValue("@entno", txtcode.Text)
            ' SqlConnection.Open throws InvalidOperationException if cn is already open, so every
            ' earlier use of cn must have closed it.
            cn.Open()
            Try
            dr1 = cmd1.ExecuteReader()
            serialNo = 0
            ' Each record fills the current row and then appends a new empty row, so after the
            ' loop MSF.Row points at a blank row below the last item. With no records, nothing is
            ' written or added.
            Do While dr1.Read = True
                serialNo = serialNo + 1
                ' Serial numbers restart at 1 on every call and are written only in this branch;
                ' the other two branches leave column 1 untouched.
                MSF.set_TextMatrix(MSF.Row, 1, serialNo.ToString)

                ' VB's And evaluates both sides. For a NULL field Convert.ToString returns an
                ' empty string, so the IsDBNull test is what skips it; a field holding exactly one
                ' space is skipped too. A skipped field leaves whatever text the cell already
                ' held.
                If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                    ' GetInt64 and GetDouble need the stored column type to match exactly: bigint
                    ' for the code, float for the amounts. Otherwise the reader throws
                    ' InvalidCastException.
                    s = CType(dr1.GetInt64(0), String)
                    MSF.set_TextMatrix(MSF.Row, 0, s.ToString)
                End If

                ' The item name goes to column 4, and the description (ordinal 3) goes to column
                ' 6.
                If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                    s = dr1.GetString(1)

                    MSF.set_TextMatrix(MSF.Row, 4, s.ToString)

                End If

                If Convert.ToString(dr1.GetValue(3)) <> " " And dr1.IsDBNull(3) = False Then
                    s = dr1.GetString(3)
                    MSF.set_TextMatrix(MSF.Row, 6, s.ToString)
                End If
                ' Numeric fields are written with Double.ToString, so the cell text follows the
                ' current culture's number format.
                If Convert.ToString(dr1.GetValue(4)) <> " " And dr1.IsDBNull(4) = False Then
                    irate = dr1.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 22, irate.ToString)
                End If

                If Convert.ToString(dr1.GetValue(5)) <> " " And dr1.IsDBNull(5) = False Then
                    irate = dr1.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 24, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(6)) <> " " And dr1.IsDBNull(6) = False Then
                    irate = dr1.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 26, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(7)) <> " " And dr1.IsDBNull(7) = False Then
                    irate = dr1.GetDouble(7)
                    MSF.set_TextMatrix(MSF.Row, 28, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(8)) <> " " And dr1.IsDBNull(8) = False Then
                    irate = dr1.GetDouble(8)
                    MSF.set_TextMatrix(MSF.Row, 30, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(9)) <> " " And dr1.IsDBNull(9) = False Then
                    irate = dr1.GetDouble(9)
                    MSF.set_TextMatrix(MSF.Row, 32, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(10)) <> " " And dr1.IsDBNull(10) = False Then
                    irate = dr1.GetDouble(10)
                    ' In this branch and the PESTISIDE branch the VAT percent goes to column
                    ' Maxline, while the last branch writes it to column 34.
                    MSF.set_TextMatrix(MSF.Row, Maxline, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(11)) <> " " And dr1.IsDBNull(11) = False Then
                    irate = dr1.GetDouble(11)
                    MSF.set_TextMatrix(MSF.Row, 36, irate.ToString)
                End If

                If Convert.ToString(dr1.GetValue(12)) <> " " And dr1.IsDBNull(12) = False Then
                    irate = dr1.GetDouble(12)
                    MSF.set_TextMatrix(MSF.Row, 38, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(13)) <> " " And dr1.IsDBNull(13) = False Then
                    s = dr1.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 8, s.ToString)
                End If


                If Convert.ToString(dr1.GetValue(14)) <> " " And dr1.IsDBNull(14) = False Then
                    ' Frpieces is read as a Double and converted to text for column 20.
                    s = CType(dr1.GetDouble(14), String)
                    MSF.set_TextMatrix(MSF.Row, 20, s.ToString)
                End If
                If Convert.ToString(dr1.GetValue(15)) <> " " And dr1.IsDBNull(15) = False Then
                    irate = dr1.GetDouble(15)
                    MSF.set_TextMatrix(MSF.Row, 39, irate.ToString)
                End If
                If Convert.ToString(dr1.GetValue(16)) <> " " And dr1.IsDBNull(16) = False Then
                    irate = dr1.GetDouble(16)
                    MSF.set_TextMatrix(MSF.Row, 37, irate.ToString)
                End If



                ' Column 22 (quantity) is copied into column 40 through a Double. The implicit
                ' String-to-Double conversion throws InvalidCastException if column 22 is still
                ' empty, as when the quantity was NULL and the cell had no earlier text.
                sum = MSF.get_TextMatrix(MSF.Row, 22)
                MSF.set_TextMatrix(MSF.Row, 40, sum.ToString)
                ' Growing Rows before moving Row keeps the new Row index inside the grid.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            Loop
            ' Totals are recomputed only when the shared field g is 0; otherwise txtamt, txtnetamt
            ' and txtrndoff keep their previous values.
            If g = 0 Then
                g = 0
                tt = 0
                ' The sum covers every grid row from 1, including rows above the start row and the
                ' trailing blank row. Val returns 0 for empty or non-numeric text, so blank rows
                ' add nothing.
                For rn = 1 To MSF.Rows - 1
                    tt = tt + (Val(MSF.get_TextMatrix(rn, 38)))
                Next
                ' Example: ItAmt values 120.40 and 79.85 give tt = 200.25, so txtamt shows 200.25.
                txtamt.Text = tt
                netamt = txtamt.Text
                ' Decimal.Round with no digit count uses banker's rounding: 200.25 becomes 200,
                ' 200.5 becomes 200 and 201.5 becomes 202.
                txtnetamt.Text = Decimal.Round(txtamt.Text)

                ' The round-off is the amount minus the rounded net, e.g. 200.25 - 200 gives
                ' "0.25"; a negative value means the net was rounded up. Only this branch formats
                ' it with two decimals.
                txtrndoff.Text = Format(netamt - Convert.ToDecimal(txtnetamt.Text), "0.00")
            End If
            Finally
                ' The Finally closes cn even when a cast fails in the read loop, so the tax
                ' query's Open below does not find it already open.
                cn.Close()
            End Try
        ElseIf cbSaletype.Text = "PESTISIDE" Then
            ' Same layout as the regular query, with MfgComp, BatchNo and ExpDt inserted at
            ' ordinals 14-16. This moves Frpieces, AVatPer and AVatAmt to ordinals 17-19.
            sql = " SELECT MstItm.CdItem,MstItm.ItemNme , MstItm.Unit,TrnSalel.ItmDesc,TrnSalel.ItQty,TrnSalel.Rate,TrnSalel.Disper,TrnSalel.DisAmt,TrnSalel.SkimPer,TrnSalel.SkimAmt,TrnSalel.VatPer,TrnSalel.VatAmt,TrnSalel.ItAmt,TrnSalel.Unit,TrnSalel.MfgComp,TrnSalel.BatchNo,TrnSalel.ExpDt,TrnSalel.Frpieces,TrnSalel.AVatPer,TrnSalel.AVatAmt FROM TrnSaleL INNER JOIN  MstItm ON TrnSaleL.CdItem = MstItm.CdItem  Where TrnSalel.entno = @entno Order by TrnSalel.autono "
            cmd1 = New SqlCommand(sql, cn)
            cmd1.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr1 = cmd1.ExecuteReader()
            Do While dr1.Read = True
                ' Unlike the regular branch, no serial number is written to column 1 here.
                If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                    itnam = CType(dr1.GetInt64(0), String)
                    MSF.set_TextMatrix(MSF.Row, 0, itnam.ToString)
                End If

                If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                    itnam = dr1.GetString(1)

                    MSF.set_TextMatrix(MSF.Row, 4, itnam.ToString)

                End If

                If Convert.ToString(dr1.GetValue(3)) <> " " And dr1.IsDBNull(3) = False Then
                    itnam = dr1.GetString(3)

                    MSF.set_TextMatrix(MSF.Row, 6, itnam.ToString)

                End If
                If Convert.ToString(dr1.GetValue(4)) <> " " And dr1.IsDBNull(4) = False Then
                    avat = dr1.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 22, avat.ToString)
                End If

                If Convert.ToString(dr1.GetValue(5)) <> " " And dr1.IsDBNull(5) = False Then
                    avat = dr1.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 24, avat.ToString)
                End If
                If Convert.ToString(dr1.GetValue(6)) <> " " And dr1.IsDBNull(6) = False Then
                    avat = dr1.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 26, avat.ToString)
                End If
                If Convert.ToString(dr1.GetValue(7)) <> " " And dr1.IsDBNull(7) = False Then
                    avat = dr1.GetDouble(7)
                    MSF.set_TextMatrix(MSF.Row, 28, avat.ToString)
                End If
                If Convert.ToString(dr1.GetValue(8)) <> " " And dr1.IsDBNull(8) = False Then
                    avat = dr1.GetDouble(8)
                    MSF.set_TextMatrix(MSF.Row, 30, avat.ToString)
                End If
                If Convert.ToString(dr1.GetValue(9)) <> " " And dr1.IsDBNull(9) = False Then
                    avat = dr1.GetDouble(9)
                    MSF.set_TextMatrix(MSF.Row, 32, avat.ToString)
                End If
                If Convert.ToString(dr1.GetValue(10)) <> " " And dr1.IsDBNull(10) = False Then
                    avat = dr1.GetDouble(10)
                    MSF.set_TextMatrix(MSF.Row, Maxline, avat.ToString)
                End If


                If Convert.ToString(dr1.GetValue(11)) <> " " And dr1.IsDBNull(11) = False Then
                    avat = dr1.GetDouble(11)
                    MSF.set_TextMatrix(MSF.Row, 36, avat.ToString)
                End If

                If Convert.ToString(dr1.GetValue(12)) <> " " And dr1.IsDBNull(12) = False Then
                    avat = dr1.GetDouble(12)
                    MSF.set_TextMatrix(MSF.Row, 38, avat.ToString)
                End If

                If Convert.ToString(dr1.GetValue(13)) <> " " And dr1.IsDBNull(13) = False Then
                    itnam = dr1.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 8, itnam.ToString)
                End If
                ' MfgComp is shown in column 14.
                If Convert.ToString(dr1.GetValue(14)) <> " " And dr1.IsDBNull(14) = False Then
                    itnam = dr1.GetString(14)
                    MSF.set_TextMatrix(MSF.Row, 14, itnam.ToString)
                End If
                ' BatchNo is read with GetInt32, so the stored column must be an int; it is shown
                ' in column 16.
                If Convert.ToString(dr1.GetValue(15)) <> " " And dr1.IsDBNull(15) = False Then
                    aqty = dr1.GetInt32(15)
                    MSF.set_TextMatrix(MSF.Row, 16, aqty.ToString)
                End If
                ' ExpDt is read with GetString, so it must be stored as text; column 18 receives
                ' it as stored.
                If Convert.ToString(dr1.GetValue(16)) <> " " And dr1.IsDBNull(16) = False Then
                    If dr1.GetString(16) = "" Then
                        exp = ""
                    Else
                        exp = dr1.GetString(16)
                    End If
                    MSF.set_TextMatrix(MSF.Row, 18, exp.ToString)
                End If
                If Convert.ToString(dr1.GetValue(17)) <> " " And dr1.IsDBNull(17) = False Then
                    ' The Double value of Frpieces is converted implicitly to the String itnam
                    ' before it goes to column 20.
                    itnam = dr1.GetDouble(17)
                    MSF.set_TextMatrix(MSF.Row, 20, itnam.ToString)
                End If
                If Convert.ToString(dr1.GetValue(18)) <> " " And dr1.IsDBNull(18) = False Then
                    avat = dr1.GetDouble(18)
                    MSF.set_TextMatrix(MSF.Row, 39, avat.ToString)
                End If

                If Convert.ToString(dr1.GetValue(19)) <> " " And dr1.IsDBNull(19) = False Then
                    avat = dr1.GetDouble(19)
                    MSF.set_TextMatrix(MSF.Row, 37, avat.ToString)
                End If

                ' As in the regular branch, column 22 is copied to column 40 through a Double, so
                ' the cell must hold a number.
                t1 = MSF.get_TextMatrix(MSF.Row, 22)
                MSF.set_TextMatrix(MSF.Row, 40, t1.ToString)
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            Loop
            ' Same column-38 total as the regular branch, but the round-off below is assigned
            ' without Format.
            If g = 0 Then
                g = 0
                tt = 0
                For rn = 1 To MSF.Rows - 1
                    tt = tt + (Val(MSF.get_TextMatrix(rn, 38)))
                Next
                txtamt.Text = tt
                netamt = txtamt.Text
                txtnetamt.Text = Decimal.Round(txtamt.Text)
                txtrndoff.Text = netamt - Convert.ToDecimal(txtnetamt.Text)
            End If
            cn.Close()
        Else
            ' This branch handles any other sale type. It uses the same query as the regular
            ' branch, but writes no serial number and puts the VAT percent in column 34.
            sql = " SELECT MstItm.CdItem,MstItm.ItemNme , MstItm.Unit,TrnSalel.ItmDesc,TrnSalel.ItQty,TrnSalel.Rate,TrnSalel.Disper,TrnSalel.DisAmt,TrnSalel.SkimPer,TrnSalel.SkimAmt,TrnSalel.VatPer,TrnSalel.VatAmt,TrnSalel.ItAmt,TrnSalel.Unit,TrnSalel.Frpieces,TrnSalel.AVatPer,TrnSalel.AVatAmt FROM TrnSaleL INNER JOIN  MstItm ON TrnSaleL.CdItem = MstItm.CdItem  Where TrnSalel.entno = @entno Order by TrnSalel.autono "
            cmd1 = New SqlCommand(sql, cn)
            cmd1.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr1 = cmd1.ExecuteReader()
            Do While dr1.Read = True

                If Convert.ToString(dr1.GetValue(0)) <> " " And dr1.IsDBNull(0) = False Then
                    a = CType(dr1.GetInt64(0), String)
                    MSF.set_TextMatrix(MSF.Row, 0, a.ToString)
                End If
                If Convert.ToString(dr1.GetValue(1)) <> " " And dr1.IsDBNull(1) = False Then
                    a = dr1.GetString(1)

                    MSF.set_TextMatrix(MSF.Row, 4, a.ToString)

                End If

                If Convert.ToString(dr1.GetValue(3)) <> " " And dr1.IsDBNull(3) = False Then
                    a = dr1.GetString(3)

                    MSF.set_TextMatrix(MSF.Row, 6, a.ToString)

                End If
                If Convert.ToString(dr1.GetValue(4)) <> " " And dr1.IsDBNull(4) = False Then
                    t2 = dr1.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 22, t2.ToString)
                End If

                If Convert.ToString(dr1.GetValue(5)) <> " " And dr1.IsDBNull(5) = False Then
                    t2 = dr1.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 24, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(6)) <> " " And dr1.IsDBNull(6) = False Then
                    t2 = dr1.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 26, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(7)) <> " " And dr1.IsDBNull(7) = False Then
                    t2 = dr1.GetDouble(7)
                    MSF.set_TextMatrix(MSF.Row, 28, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(8)) <> " " And dr1.IsDBNull(8) = False Then
                    t2 = dr1.GetDouble(8)
                    MSF.set_TextMatrix(MSF.Row, 30, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(9)) <> " " And dr1.IsDBNull(9) = False Then
                    t2 = dr1.GetDouble(9)
                    MSF.set_TextMatrix(MSF.Row, 32, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(10)) <> " " And dr1.IsDBNull(10) = False Then
                    t2 = dr1.GetDouble(10)
                    MSF.set_TextMatrix(MSF.Row, 34, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(11)) <> " " And dr1.IsDBNull(11) = False Then
                    t2 = dr1.GetDouble(11)
                    MSF.set_TextMatrix(MSF.Row, 36, t2.ToString)
                End If

                If Convert.ToString(dr1.GetValue(12)) <> " " And dr1.IsDBNull(12) = False Then
                    t2 = dr1.GetDouble(12)
                    MSF.set_TextMatrix(MSF.Row, 38, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(13)) <> " " And dr1.IsDBNull(13) = False Then
                    a = dr1.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 8, a.ToString)
                End If


                If Convert.ToString(dr1.GetValue(14)) <> " " And dr1.IsDBNull(14) = False Then
                    a = CType(dr1.GetDouble(14), String)
                    MSF.set_TextMatrix(MSF.Row, 20, a.ToString)
                End If
                If Convert.ToString(dr1.GetValue(15)) <> " " And dr1.IsDBNull(15) = False Then

                    t2 = dr1.GetDouble(15)
                    MSF.set_TextMatrix(MSF.Row, 39, t2.ToString)
                End If
                If Convert.ToString(dr1.GetValue(16)) <> " " And dr1.IsDBNull(16) = False Then

                    t2 = dr1.GetDouble(16)
                    MSF.set_TextMatrix(MSF.Row, 37, t2.ToString)
                End If

                ' Quantity from column 22 is again copied into column 40 and must be numeric text.
                sum = MSF.get_TextMatrix(MSF.Row, 22)
                MSF.set_TextMatrix(MSF.Row, 40, sum.ToString)

                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            Loop
            ' Same sum of column 38 as the other branches, accumulated in t1 here.
            If g = 0 Then
                g = 0
                t1 = 0
                For rn = 1 To MSF.Rows - 1
                    t1 = t1 + (Val(MSF.get_TextMatrix(rn, 38)))
                Next
                txtamt.Text = t1
                netamt = txtamt.Text
                txtnetamt.Text = Decimal.Round(txtamt.Text)
                ' Assigned without Format, so the box shows the difference as the conversion
                ' renders it, for example 0.5 rather than 0.50.
                txtrndoff.Text = netamt - Convert.ToDecimal(txtnetamt.Text)
            End If
            cn.Close()

        End If


        ' The fourteen tpN/taN pairs come back as ordinals 0 to 27, with pair k at ordinals 2k-2
        ' and 2k-1.
        cmd = New SqlCommand("select tp1,ta1,tp2,ta2,tp3,ta3,tp4,ta4,tp5,ta5,tp6,ta6,tp7,ta7,tp8,ta8,tp9,ta9,tp10,ta10,tp11,ta11,tp12,ta12,tp13,ta13,tp14,ta14 from TrnSale where EntNo = @EntNo", cn)
        ' This lookup uses the no argument, whereas the line items above were selected by
        ' txtcode.Text.
        cmd.Parameters.AddWithValue("@EntNo", SrNo)
        cn.Open()
        dr = cmd.ExecuteReader()
        taxRow = 1
        i = 0


        ' With no matching TrnSale row, the tax grid is left unchanged and cn is closed in the
        ' Else.
        If dr.Read = True Then
            ' Grid row taxRow takes pair taxRow: for example, row 3 reads indices 4 and 5 (tp3, ta3).
            ' The percent goes into column 3 and the amount into column 4.
            For taxRow = 1 To MSF1.Rows - 1

                ' Each grid row reads ordinal i for the percent. MSF1 must have at most 15 rows (a
                ' header plus 14), because a 16th row would request ordinal 28 and GetValue would
                ' throw IndexOutOfRangeException. NULL fields leave the cell's old text.
                If Convert.ToString(dr.GetValue(i)) <> " " And IsDBNull(dr.GetValue(i)) = False Then
                    n = dr.GetDouble(i)
                    MSF1.set_TextMatrix(taxRow, 3, n.ToString)
                Else
                    n = 0
                End If
                ' The amount of the pair sits at i + 1 and, being read with GetDouble, must be a
                ' float column like the percent.
                If (Convert.ToString(dr.GetValue(i + 1)) <> " " And IsDBNull(dr.GetValue(i + 1)) = False) Then
                    n = dr.GetDouble(i + 1)
                    MSF1.set_TextMatrix(taxRow, 4, n.ToString)
                Else
                    n = 0
                End If
                ' i advances by two per grid row, so it stays at 2*(taxRow-1) for the next pass.
                i = i + 2
                If (taxRow = MSF1.Rows) Then
                    cn.Close()
                    Exit Sub
                End If

            Next
            ' Closes cn once the loop ends, so the next call's Open finds it closed.
            cn.Close()


        Else
            cn.Close()
        End If


        ' Focus moves to the sale header grid's text box after both grids are filled.
        GridtxtSalHead.TextBox1.Focus()
    End Sub



End Class
End Namespace
