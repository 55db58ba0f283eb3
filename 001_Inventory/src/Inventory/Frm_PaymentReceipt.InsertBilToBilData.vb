' Records how a payment or receipt voucher settles individual bills, and adds the settled amounts
' to each bill's purchase or sale record. For each grid row that has an invoice reference and a
' nonzero amount in column 9, it finds the bill's entry number and party code. It then inserts a
' TrnBilToBil row linked to the voucher code in txtcode, and reads, adds to and writes back the
' bill's RecPayemt, PenPayment, IntAmt, DisAmt and CusAmt totals. The selected tab decides the
' table: TrnPur on the "Payment/Contra" tab, TrnSale otherwise. The shared cn, cmd, dr and sql
' fields are reused for every statement, and no transaction is used. The first failed lookup,
' insert or update ends the method and leaves earlier rows already written.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region
    Public Sub InsertBilToBilData()
        ' Both codes start at 0 and change only on a successful lookup, so a zero here means no
        ' bill has been resolved yet and the row is refused further down.
        Dim PsCode As Integer = 0
        Dim CdPartyCd As Integer = 0
        Dim EntNoAry(), EntNoAry1() As String
        Dim isUpd, isUpd1, i, j, rec As Integer
        Dim TEXT, IntAmt, DisAmt, CusAmt, RecAmt, PenAmt As Double
        ' Row 0 and the grid's final row are never visited; only rows 1 through Rows-2 are
        ' settled.
        For i = 1 To MSF1.Rows - 2
            ' The tab is re-read on every row, so one pass resolves every row against the same
            ' table, purchases or sales.
            If (TabControl1.SelectedTab.Text.Trim = "Payment/Contra") Then
                If MSF1.TextMatrix(i, 2) <> "" Then


                    ' The purchase bill is matched by the party's ledger name and the invoice
                    ' number typed in column 2, and only rows with IsEditDel 'C' qualify.
                    sql = "SELECT TrnPur.EntNo, MstLedger.CdLed FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed WHERE TrnPur.IsEditDel = 'C' AND MstLedger.LedNmE = @LedNmE AND TrnPur.InvNo = @InvNo"

                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@InvNo", MSF1.TextMatrix(i, 2))
                    ' Closing first lets Open succeed even when an earlier statement left the
                    ' connection open, and it also ends any reader still attached to it.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    ' Only the first matching row is used. If none matches, the method warns, puts
                    ' focus on the party box and stops before writing anything for this row.
                    If dr.Read = True Then
                        PsCode = dr.GetValue(0)
                        CdPartyCd = dr.GetValue(1)
                    Else
                        MsgBox("Please Check The PartyName or InvNo", MsgBoxStyle.OkOnly, MsgTitle)
                        gridpaypartynm.TextBox1.Focus()
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                End If
            Else
                If MSF1.TextMatrix(i, 2) <> "" Then
                    ' Column 2 must hold a type and an invoice number joined by a hyphen. For
                    ' example, "A-15" gives PTyp "A" and InvNo "15". Text without a hyphen leaves
                    ' no second element to read.
                    EntNoAry = MSF1.TextMatrix(i, 2).Split("-"c)
                    sql = "Select Entno,CdLed from TrnSale Where PartyNm = @PartyNm And InvNo=@InvNo And PTyp = @PTyp"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@PartyNm", gridpaypartynm.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@InvNo", EntNoAry(1))
                    cmd.Parameters.AddWithValue("@PTyp", EntNoAry(0))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = True Then
                        PsCode = dr.GetValue(0)
                        CdPartyCd = dr.GetValue(1)
                    Else
                        MsgBox("Please Check The PartyName or SaleCode", MsgBoxStyle.OkOnly, MsgTitle)
                        gridpaypartynm.TextBox1.Focus()
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                End If
            End If
            ' Rows with a blank column 2 have no invoice to settle and are skipped.
            If MSF1.TextMatrix(i, 2) = "" Then Continue For
            ' Guards against a resolved entry number or ledger code that is itself zero, which
            ' would link the settlement to nothing.
            If PsCode = 0 Or CdPartyCd = 0 Then
                MsgBox("Please Check PurSalEntNo Or Party   Code Is Null", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If
            ' Val reads only leading numeric text, so a blank or non-numeric amount gives 0. That
            ' row is skipped with no insert and no change to the bill's totals.
            If Val(MSF1.TextMatrix(i, 9)) <> 0 Then

                ' Each inserted row ties this voucher (txtcode) to one bill (PsCode) and party,
                ' and it carries the row's paid, interest, discount and CusAmt amounts.
                sql = "Insert Into TrnBilToBil(PayRecEntNo,PurSalEntNo,CdParty,TotAmt,IntAmt,DisAmt,CusAmt,BSta,ISta,CdUser,Host,IsEditDel,Branchno) " + _
                                                         "values(@PayRecEntNo,@PurSalEntNo,@CdParty,@TotAmt,@IntAmt,@DisAmt,@CusAmt,@BSta,@ISta,@CdUser,@Host,@IsEditDel,@Branchno) "
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@PayRecEntNo", Me.txtcode.Text)
                cmd.Parameters.AddWithValue("@PurSalEntNo", PsCode.ToString())
                cmd.Parameters.AddWithValue("@CdParty", CdPartyCd.ToString())
                ' IIf evaluates both branches. A blank cell becomes "0.00", and "12.5" is sent as
                ' the string "12.50".
                cmd.Parameters.AddWithValue("@TotAmt", IIf(MSF1.TextMatrix(i, 9) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 9), "0.00")))
                cmd.Parameters.AddWithValue("@IntAmt", IIf(MSF1.TextMatrix(i, 10) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 10), "0.00")))
                cmd.Parameters.AddWithValue("@DisAmt", IIf(MSF1.TextMatrix(i, 11) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 11), "0.00")))
                cmd.Parameters.AddWithValue("@CusAmt", IIf(MSF1.TextMatrix(i, 12) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 12), "0.00")))
                ' The upper-cased column 13 and 14 values stored here are also written to the bill
                ' record's BSta and IntSta further down.
                cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(i, 13).ToUpper)
                cmd.Parameters.AddWithValue("@ISta", MSF1.TextMatrix(i, 14).ToUpper)
                cmd.Parameters.AddWithValue("@CdUser", UserCode.ToString)
                cmd.Parameters.AddWithValue("@Host", host1.ToString)
                cmd.Parameters.AddWithValue("@IsEditDel", "C")
                cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                cn.Close()
                cn.Open()
                isUpd = cmd.ExecuteNonQuery()
                If (isUpd > 0) Then

                Else
                    MsgBox("Data Is Not Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            Else
                Continue For
            End If

            If (TabControl1.SelectedTab.Text.Trim = "Payment/Contra") Then

                ' Reads the bill's current running totals so that this row's amounts are added to
                ' them rather than replacing them.
                sql = "select RecPayemt,PenPayment,IntAmt,DisAmt,CusAmt from TrnPur where EntNo='" + PsCode.ToString() + "'"
                cmd = New SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    ' A field that is DBNull or a single space counts as 0. Convert.ToString turns
                    ' DBNull into an empty string, so the comparison is harmless even though And
                    ' evaluates both tests.
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        RecAmt = dr.GetDouble(0)
                    Else
                        RecAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                        PenAmt = dr.GetDouble(1)
                    Else
                        PenAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                        IntAmt = dr.GetDouble(2)
                    Else
                        IntAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                        DisAmt = dr.GetDouble(3)
                    Else
                        DisAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                        CusAmt = dr.GetDouble(4)
                    Else
                        CusAmt = 0
                    End If
                End If
                cn.Close()


                ' Pending is measured from the bill amount in column 7 when the stored pending is
                ' 0, and otherwise from the stored pending. For example, with bill 1000 and paid
                ' 400, pending becomes 600. A later payment of 250 leaves 350, and RecPayemt grows
                ' 400 to 650.
                RecAmt = RecAmt + Val(MSF1.TextMatrix(i, 9))
                If PenAmt = 0 Then
                    PenAmt = Val(MSF1.TextMatrix(i, 7)) - Val(MSF1.TextMatrix(i, 9))
                Else
                    PenAmt = PenAmt - Val(MSF1.TextMatrix(i, 9))
                End If
                IntAmt = IntAmt + Val(MSF1.TextMatrix(i, 10))
                DisAmt = DisAmt + Val(MSF1.TextMatrix(i, 11))
                CusAmt = CusAmt + Val(MSF1.TextMatrix(i, 12))

                ' The five totals are written as two-decimal text inside the statement, while the
                ' two statuses go in as parameters.
                sql = "Update TrnPur set RecPayemt='" + VB6.Format(RecAmt, "0.00") + "',PenPayment='" + VB6.Format(PenAmt, "0.00") + "',IntAmt='" + VB6.Format(IntAmt, "0.00") + "',DisAmt='" + VB6.Format(DisAmt, "0.00") + "',CusAmt='" + VB6.Format(CusAmt, "0.00") + "',IntSta=@IntSta,BSta=@BSta where EntNo='" + PsCode.ToString() + "'"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@IntSta", MSF1.TextMatrix(i, 14).ToUpper)
                cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(i, 13).ToUpper)
                cn.Close()
                cn.Open()
                isUpd1 = cmd.ExecuteNonQuery
                cn.Close()

                ' An update that touches no row (no bill with that EntNo) stops the loop. This
                ' row's TrnBilToBil insert has already been saved.
                If (isUpd1 > 0) Then

                Else
                    MsgBox("Data Is Not Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            Else
                ' The sale branch repeats the purchase steps against TrnSale, using the EntNo
                ' found from PartyNm, InvNo and PTyp.
                sql = "select RecPayemt,PenPayment,IntAmt,DisAmt,CusAmt from TrnSale where EntNo='" + PsCode.ToString() + "'"
                cmd = New SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        RecAmt = dr.GetDouble(0)
                    Else
                        RecAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                        PenAmt = dr.GetDouble(1)
                    Else
                        PenAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                        IntAmt = dr.GetDouble(2)
                    Else
                        IntAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                        DisAmt = dr.GetDouble(3)
                    Else
                        DisAmt = 0
                    End If
                    If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                        CusAmt = dr.GetDouble(4)
                    Else
                        CusAmt = 0
                    End If

                End If
                cn.Close()


                ' The same accumulation applies. For example, a stored pending of 0 on a 500 sale
                ' with 200 received gives pending 300 and adds 200 to RecPayemt.
                RecAmt = RecAmt + Val(MSF1.TextMatrix(i, 9))

                If PenAmt = 0 Then

                    PenAmt = Val(MSF1.TextMatrix(i, 7)) - Val(MSF1.TextMatrix(i, 9))

                Else
                    PenAmt = PenAmt - Val(MSF1.TextMatrix(i, 9))

                End If

                IntAmt = IntAmt + Val(MSF1.TextMatrix(i, 10))
                DisAmt = DisAmt + Val(MSF1.TextMatrix(i, 11))
                CusAmt = CusAmt + Val(MSF1.TextMatrix(i, 12))

                sql = "Update TrnSale set RecPayemt='" + VB6.Format(RecAmt, "0.00") + "',PenPayment='" + VB6.Format(PenAmt, "0.00") + "',IntAmt='" + VB6.Format(IntAmt, "0.00") + "',DisAmt='" + VB6.Format(DisAmt, "0.00") + "',CusAmt='" + VB6.Format(CusAmt, "0.00") + "',IntSta=@IntSta,BSta=@BSta where EntNo='" + PsCode.ToString() + "'"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@IntSta", MSF1.TextMatrix(i, 14).ToUpper)
                cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(i, 13).ToUpper)
                cn.Close()
                cn.Open()
                ' The connection stays open after this update; the next statement's
                ' Close-then-Open handles that.
                rec = cmd.ExecuteNonQuery
                If (rec > 0) Then

                Else
                    MsgBox("Data Is Not Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
            End If

        Next

    End Sub
End Class
End Namespace
