' Applies the bill-to-bill settlement grid of an edited payment or receipt to the database. In
' EDIT MODE, the entry's previous TrnBilToBil rows are first marked 'E'. Then each grid row with
' an invoice in column 2 is matched to a purchase (Payment/Contra tab) or a sale (any other tab),
' and a new TrnBilToBil row is inserted for it. That invoice's paid, pending, interest, discount
' and CusAmt totals are then moved by the difference between the row's old and new amounts. The
' shared connection cn is closed and reopened before each command, and a failed lookup or write
' shows a message and ends the method.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens outside EDIT MODE. c and leds carry the matched entry number and party code
    ''' from the lookup to the insert and to the total update, and they are not reset between rows.
    ''' </summary>
    Sub UpdateBilToBilData()
        Dim c As Integer = 0
        Dim leds As Integer = 0
        Dim rec, ip, ic, fb, tot As Double
        If lblmode.Text = "EDIT MODE" Then
            ' The earlier settlement rows are kept but flagged 'E' with the user, host and server
            ' time. This runs through cn1 before any grid row is checked, so it stays in effect
            ' even if a later row fails.
            sql = "Update TrnBilToBil set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where PayRecEntNo='" & oldcode.ToString & "'"
            cn1.Execute(sql)
            code()
            ' The loop runs from row 1 to Rows - 2, so row 0 and the grid's last row are left out.
            ' Column 2 holds the invoice, and columns 9 to 14 hold the paid, interest, discount
            ' and CusAmt amounts and the two status flags.
            For i = 1 To MSF1.Rows - 2
                If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                    If MSF1.TextMatrix(i, 2) <> "" Then
                        ' Only a purchase with IsEditDel 'C' counts, and its ledger name must
                        ' equal the party textbox and its InvNo the cell. The first matching row
                        ' supplies EntNo and CdLed.
                        sql = "SELECT TrnPur.EntNo, MstLedger.CdLed FROM TrnPur INNER JOIN MstLedger ON TrnPur.CdLed = MstLedger.CdLed WHERE TrnPur.IsEditDel = 'C' AND MstLedger.LedNmE = @LedNmE AND TrnPur.InvNo = @InvNo"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@LedNmE", gridpaypartynm.TextBox1.Text)
                        cmd.Parameters.AddWithValue("@InvNo", MSF1.TextMatrix(i, 2))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            c = dr.GetValue(0)
                            leds = dr.GetValue(1)
                        Else
                            MsgBox("Please Check The PartyName or InvNo", , MsgTitle)
                            gridpaypartynm.TextBox1.Focus()
                            cn.Close()
                            ' Each statement runs on its own, so stopping here leaves in place the
                            ' inserts and total updates already made for earlier rows.
                            Exit Sub
                        End If
                        cn.Close()
                    End If
                Else
                    If MSF1.TextMatrix(i, 2) <> "" Then
                        ' In this grid the cell holds the type and number joined by a dash, so
                        ' "S-105" gives PTyp "S" and InvNo "105". The cell must contain a dash, or
                        ' str2(1) is out of range.
                        Dim str2() As String = MSF1.TextMatrix(i, 2).Split("-")
                        sql = "Select Entno,CdLed from TrnSale Where PartyNm = @PartyNm And InvNo=@InvNo And PTyp = @PTyp"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@PartyNm", gridpaypartynm.TextBox1.Text)
                        cmd.Parameters.AddWithValue("@InvNo", str2(1))
                        cmd.Parameters.AddWithValue("@PTyp", str2(0))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            c = dr.GetValue(0)
                            leds = dr.GetValue(1)
                        Else
                            MsgBox("Please Check The PartyName or InvNo", , MsgTitle)
                            gridpaypartynm.TextBox1.Focus()
                            cn.Close()
                            Exit Sub
                        End If
                        cn.Close()
                    End If
                End If
                ' Rows with a blank column 2 have no invoice to settle and are skipped.
                If MSF1.TextMatrix(i, 2) = "" Then Continue For

                ' A zero entry number or party code ends the whole method instead of skipping the
                ' row.
                If c <> 0 And leds <> 0 Then
                    sql = "Insert Into TrnBilToBil(PayRecEntNo,PurSalEntNo,CdParty,TotAmt,IntAmt,DisAmt,CusAmt,BSta,ISta,CdUser,Host,IsEditDel,CdOldEnt,Branchno)" & _
                    " values(@PayRecEntNo,'" & c.ToString & "','" & leds.ToString & "',@TotAmt,@IntAmt,@DisAmt,@CusAmt,@BSta,@ISta,'" & UserCode.ToString & "','" & host1.ToString & "','" & "C" & "',@CdOldEnt,'" & branchno.ToString & "') "
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@PayRecEntNo", txtcode.Text)
                    cmd.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
                    ' A blank amount cell is sent as "0.00", and any other cell is formatted to
                    ' two decimals.
                    cmd.Parameters.AddWithValue("@TotAmt", IIf(MSF1.TextMatrix(i, 9) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 9), "0.00")))
                    cmd.Parameters.AddWithValue("@IntAmt", IIf(MSF1.TextMatrix(i, 10) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 10), "0.00")))
                    cmd.Parameters.AddWithValue("@DisAmt", IIf(MSF1.TextMatrix(i, 11) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 11), "0.00")))
                    cmd.Parameters.AddWithValue("@CusAmt", IIf(MSF1.TextMatrix(i, 12) = "", "0.00", VB6.Format(MSF1.TextMatrix(i, 12), "0.00")))
                    cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(i, 13).ToUpper)
                    cmd.Parameters.AddWithValue("@ISta", MSF1.TextMatrix(i, 14).ToUpper)
                    cn.Close()
                    cn.Open()
                    Dim j As Integer = cmd.ExecuteNonQuery
                    If j > 0 Then

                    Else
                        MsgBox("Data Is Not Inserted Sucessfully", , MsgTitle)
                        Exit Sub
                    End If
                Else
                    MsgBox("Please Check PurSalEntNo Or Party Code Is Null", , MsgTitle)
                    Exit Sub
                End If

                ' The invoice's current totals are read again before the adjustment, from TrnPur
                ' for payments and from TrnSale otherwise.
                If TabControl1.SelectedTab.Text.Trim = "Payment/Contra" Then
                    sql = "select RecPayemt,PenPayment,IntAmt,DisAmt,CusAmt from TrnPur where EntNo='" & c.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' A NULL column reads as 0.0. A non-null value goes through GetDouble,
                        ' which needs the column stored as float.
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            rec = dr.GetDouble(0)
                        Else
                            rec = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            tot = dr.GetDouble(1)
                        Else
                            tot = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                            ip = dr.GetDouble(2)
                        Else
                            ip = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                            ic = dr.GetDouble(3)
                        Else
                            ic = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                            fb = dr.GetDouble(4)
                        Else
                            fb = 0.0
                        End If
                    End If
                    cn.Close()
                    ' Only the change is applied: the row's old value is taken back out and the
                    ' grid value is put in. For example, RecPayemt 500 and PenPayment 1500 with an
                    ' old payment of 200 and a new one of 300 give RecPayemt 600 and PenPayment
                    ' 1400, so their sum stays 2000. Val reads a blank cell as 0.
                    rec = rec - Val(OldRecPay(i)) + Val(MSF1.TextMatrix(i, 9))
                    tot = tot + Val(OldRecPay(i)) - Val(MSF1.TextMatrix(i, 9))
                    ip = ip - Val(OldIntAmt(i)) + Val(MSF1.TextMatrix(i, 10))
                    ic = ic - Val(OldDisAmt(i)) + Val(MSF1.TextMatrix(i, 11))
                    fb = fb - Val(OldCusAmt(i)) + Val(MSF1.TextMatrix(i, 12))

                    ' The totals are written as two-decimal text, and IntSta and BSta take the
                    ' upper-cased flags from columns 14 and 13.
                    sql = "Update TrnPur set RecPayemt='" & VB6.Format(rec, "0.00") & "',PenPayment='" & VB6.Format(tot, "0.00") & "'," & _
                    "IntAmt='" & VB6.Format(ip, "0.00") & "',DisAmt='" & VB6.Format(ic, "0.00") & "',CusAmt='" & VB6.Format(fb, "0.00") & "',IntSta=@IntSta,BSta=@BSta" & _
                    " where EntNo='" & c.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@IntSta", MSF1.TextMatrix(i, 14).ToUpper)
                    cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(i, 13).ToUpper)
                    cn.Close()
                    cn.Open()
                    Dim j As Integer = cmd.ExecuteNonQuery
                    ' If the update matches no invoice row, the method stops with the insert
                    ' failure message.
                    If j > 0 Then

                    Else
                        MsgBox("Data Is Not Inserted Sucessfully", , MsgTitle)
                        Exit Sub
                    End If
                Else
                    'PARTY LEDGER
                    sql = "select RecPayemt,PenPayment,IntAmt,DisAmt,CusAmt from TrnSale where EntNo='" & c.ToString & "'"
                    cmd = New SqlCommand(sql, cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                            rec = dr.GetDouble(0)
                        Else
                            rec = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                            tot = dr.GetDouble(1)
                        Else
                            tot = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                            ip = dr.GetDouble(2)
                        Else
                            ip = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                            ic = dr.GetDouble(3)
                        Else
                            ic = 0.0
                        End If
                        If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                            fb = dr.GetDouble(4)
                        Else
                            fb = 0.0
                        End If
                    End If
                    cn.Close()
                    ' This is the same old-to-new adjustment as for purchases, applied to the sale
                    ' invoice's totals.
                    rec = rec - Val(OldRecPay(i)) + Val(MSF1.TextMatrix(i, 9))
                    tot = tot + Val(OldRecPay(i)) - Val(MSF1.TextMatrix(i, 9))
                    ip = ip - Val(OldIntAmt(i)) + Val(MSF1.TextMatrix(i, 10))
                    ic = ic - Val(OldDisAmt(i)) + Val(MSF1.TextMatrix(i, 11))
                    fb = fb - Val(OldCusAmt(i)) + Val(MSF1.TextMatrix(i, 12))

                    sql = "Update TrnSale set RecPayemt='" & VB6.Format(rec, "0.00") & "',PenPayment='" & VB6.Format(tot, "0.00") & "'," & _
                            "IntAmt='" & VB6.Format(ip, "0.00") & "',DisAmt='" & VB6.Format(ic, "0.00") & "',CusAmt='" & VB6.Format(fb, "0.00") & "',IntSta=@IntSta,BSta=@BSta" & _
                            " where EntNo ='" & c.ToString & "'"

                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@IntSta", MSF1.TextMatrix(i, 14).ToUpper)
                    cmd.Parameters.AddWithValue("@BSta", MSF1.TextMatrix(i, 13).ToUpper)
                    cn.Close()
                    cn.Open()
                    Dim j As Integer = cmd.ExecuteNonQuery
                    ' As with purchases, a zero row count ends the method, and the later grid rows
                    ' are not processed.
                    If j > 0 Then

                    Else
                        MsgBox("Data Is Not Inserted Sucessfully", , MsgTitle)
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub
End Class
End Namespace
