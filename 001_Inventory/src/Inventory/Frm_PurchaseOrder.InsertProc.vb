' This is the code behind a purchase-order form. It keeps the amounts on a grid line consistent
' while a cell is edited, proposes the next order number for a series, and saves a new order.
' insertproc writes the TrnPurchaseOrder header and then the TrnPOL lines built from msf in one
' transaction on ConCommit. For "Indent" orders it also matches msf lines to the indent rows in
' MSF3, updates pending quantities in TrnIndentL and writes TrnPOL1 links. Each method shares form
' fields: cn, cmd and dr for lookups, CmdCommit, ConCommit and Trans for writes, and i for the
' last write's row count. insertproc reads txtpono, which the series Enter handler fills in insert
' mode.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the editor's text into the current msf cell and recomputes that row. Column 14 is the
    ''' quantity, 16 the rate, 17 the discount percent, 18 the discount amount and 20 the net
    ''' amount. The column being edited decides which of these are derived from the others.
    ''' </summary>
    Private Sub txtpomsf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpomsf.TextChanged
        ' Any runtime error, such as a non-numeric cast, jumps to er1 and leaves the row as it is
        ' at that point, without a message.
        On Error GoTo er1
        Dim amt As Double
        Dim disamt As Double
        Dim free As Decimal
        Dim rcvqty As Decimal

        Dim dispamt As Double = 0
        amt = 0
        disamt = 0
        Dim chkamt As Double = 0
        free = 0
        rcvqty = 0


        msf.Text = txtpomsf.Text
        ' Editing the rate: with quantity 10, rate 25 and 5% in column 17, the discount is
        ' 5*10*25/100 = 12.5 and the net is 250 - 12.5 = 237.5.
        If msf.Col = 16 Then
            If lblmode.Text = "INSERT MODE" Then
                ' In insert mode a rate change first clears the percent and discount, so the net
                ' becomes quantity times rate, e.g. 250.
                msf.TextMatrix(msf.Row, 17) = 0
                msf.TextMatrix(msf.Row, 18) = 0
            End If
            rcvqty = Val(msf.TextMatrix(msf.Row, 14))
            free = Val(msf.TextMatrix(msf.Row, 16))
            disamt = (Val(msf.TextMatrix(msf.Row, 17)) * rcvqty * free) / 100
            msf.TextMatrix(msf.Row, 18) = disamt.ToString
            amt = (Val(msf.TextMatrix(msf.Row, 18)))
            ' Format returns a string rounded to two decimals, and it is converted back to Double
            ' on assignment.
            dispamt = Format((rcvqty * free), "0.00")
            chkamt = dispamt - amt

            msf.TextMatrix(msf.Row, 20) = chkamt.ToString
        End If

        ' Editing the percent recomputes columns 18 and 20 before the limit check below, so an
        ' entry over 99 has already been applied when it is rejected.
        If msf.Col = 17 Then
            rcvqty = Val(msf.TextMatrix(msf.Row, 14))
            free = Val(msf.TextMatrix(msf.Row, 16))
            dispamt = Format((rcvqty * free), "0.00")
            disamt = (Val(msf.TextMatrix(msf.Row, 17)) * rcvqty * free) / 100
            msf.TextMatrix(msf.Row, 18) = disamt.ToString
            amt = (Val(msf.TextMatrix(msf.Row, 18)))
            chkamt = dispamt - amt

            msf.TextMatrix(msf.Row, 20) = chkamt.ToString
            ' Any value above 99, for example 99.5 or 100, is rejected.
            If Val(msf.TextMatrix(msf.Row, 17)) > 99 Then
                MsgBox("You Can't Enter More Than 100%", MsgBoxStyle.OkOnly, MsgTitle)
                ' Clearing the editor raises TextChanged again, which writes an empty cell and
                ' recomputes the row with a percent of 0.
                txtpomsf.Text = ""
                Exit Sub
            End If
        End If

        If msf.Col = 20 Then
            Dim db, ch, chk As Double
            Dim cd As Double
            db = 0.0
            ch = 0.0
            chk = 0
            cd = 0
            ' In insert mode a typed net amount is worked back into either the discount or the
            ' rate. Which one depends on whether the row already has a discount.
            If lblmode.Text = "INSERT MODE" Then
                If msf.Col = 20 Then
                    If Not Val(msf.TextMatrix(msf.Row, 18)) = 0 Then
                        rcvqty = Val(msf.TextMatrix(msf.Row, 14))
                        free = Val(msf.TextMatrix(msf.Row, 16))
                        dispamt = Format((rcvqty * free), "0.00")
                        ' A net amount larger than quantity times rate is refused by clearing the
                        ' editor.
                        If Val(txtpomsf.Text) > dispamt Then
                            txtpomsf.Text = ""
                            Exit Sub
                        End If
                        ' A gross of 0 is replaced by 1 to give the base for the discount.
                        db = IIf(dispamt = 0, 1, dispamt)
                        ' Discount = gross - typed net, kept to three decimals. Gross 250 with a
                        ' typed net of 230 gives a discount of 20.
                        ch = db - Val(msf.TextMatrix(msf.Row, 20))
                        ch = Format(ch, "0.000")
                        msf.TextMatrix(msf.Row, 18) = ch.ToString

                    Else
                        ' With no discount, the typed net becomes the total, and the rate is the
                        ' net divided by quantity. For example, 255 over a quantity of 10 gives a
                        ' rate of 25.50.
                        rcvqty = Val(msf.TextMatrix(msf.Row, 14))
                        chk = (Val(msf.TextMatrix(msf.Row, 20)))
                        cd = Format((chk / rcvqty), "0.00")
                        msf.TextMatrix(msf.Row, 16) = cd.ToString
                    End If
                End If
            Else
                ' Outside insert mode the net is always recomputed as quantity times rate minus
                ' discount, whatever was typed. Writing it back to the editor raises TextChanged
                ' once more with the same value.
                rcvqty = Val(msf.TextMatrix(msf.Row, 14))
                free = Val(msf.TextMatrix(msf.Row, 16))
                dispamt = Format((rcvqty * free), "0.00")

                disamt = (Val(msf.TextMatrix(msf.Row, 18)))
                chkamt = (Format((dispamt - disamt), "0.00"))
                msf.TextMatrix(msf.Row, 20) = chkamt.ToString
                txtpomsf.Text = chkamt.ToString
            End If
        End If
        Exit Sub
er1:
    End Sub

    ''' <summary>
    ''' Saves the order currently on the form. The header, the lines and any indent updates are
    ''' committed together, or rolled back in the Catch block.
    ''' </summary>
    Sub insertproc()
        Dim entrydate As String
        Dim crvendor As String
        Dim ServerTime As String

        ' The header, lines and indent updates all go through CmdCommit on ConCommit inside Trans.
        ' The lookups use cn and are not part of the transaction, except the TrnPOL1 check.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        Trans = ConCommit.BeginTransaction()
        Try
            CmdCommit.Transaction = Trans
            ' The check for an existing EntNo runs on cn, outside the transaction.
            cmd = New SqlCommand("select EntNo from TrnPurchaseOrder where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                ' codegenerate runs before anything is written. Every EntNo parameter below reads
                ' txtpocode.Text again after this call.
                codegenerate()
            End If
            cn.Close()
            crvendor = ""
            ' Finds the ledger code for the party name. When there is no match, or the value is
            ' null, crvendor stays "" and the header is written with that.
            cmd = New SqlCommand("select CdLed from MstLedger where LedNme=@LedNme", cn)
            cmd.Parameters.AddWithValue("@LedNme", gridpartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not System.Convert.ToString((dr.GetValue(0))) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    ' GetInt64 requires CdLed to be a bigint column. Any other type throws, and
                    ' the whole save is rolled back.
                    crvendor = dr.GetInt64(0)
                Else
                    crvendor = ""
                End If
            End If
            cn.Close()
            ServerTime = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
            ' VB6.Format gives a day, an abbreviated month name and a four-digit year, and the
            ' text is passed to SQL as a string.
            entrydate = VB6.Format((mktextboxdt.Text), "dd/mmm/yyyy")



            CmdCommit.Parameters.Clear()
            ' The header is written with IsEditDel 'C', data 'PO' and ApproveStatus 'P'. TotAmt
            ' and PreTotAmt both start from the same displayed total.
            CmdCommit.CommandText = "insert into TrnPurchaseOrder(EntNo,Series,CdPoNo,PoTyp,PoDate,RefNo,CdPartyNm,CdUser,Host,IsEditDel,data,Branchno,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,TotAmt,ApproveStatus,PreTotAmt) values(@EntNo,@Series,@CdPoNo,@PoTyp,@PoDate,@RefNo,@CdPartyNm,@CdUser,@Host,'C','PO',@Branchno,@T1,@T2,@T3,@T4,@T5,@T6,@T7,@T8,@T9,@T10,@TotAmt,'P',@PreTotAmt)"
            CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@CdPoNo", txtpono.Text)
            CmdCommit.Parameters.AddWithValue("@PoTyp", cmbpotype.Text)
            CmdCommit.Parameters.AddWithValue("@PoDate", entrydate)
            CmdCommit.Parameters.AddWithValue("@RefNo", txtrefno.Text)
            CmdCommit.Parameters.AddWithValue("@CdPartyNm", crvendor)
            CmdCommit.Parameters.AddWithValue("@CdUser", System.Convert.ToString(UserCode))
            CmdCommit.Parameters.AddWithValue("@Host", host1)
            CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
            CmdCommit.Parameters.AddWithValue("@T1", gridtxtpo1.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T2", gridtxtpo2.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T3", gridtxtpo3.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T4", gridtxtpo4.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T5", gridtxtpo5.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T6", gridtxtpo6.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T7", gridtxtpo7.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T8", gridtxtpo8.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T9", gridtxtpo9.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T10", gridtxtpo10.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@TotAmt", txtdispamt.Text.ToString)
            CmdCommit.Parameters.AddWithValue("@PreTotAmt", txtdispamt.Text.ToString)
            CmdCommit.Connection = ConCommit
            ' i keeps the row count of the latest insert. The later status updates don't change
            ' it, so the success message depends on the last header, TrnPOL or TrnPOL1 insert.
            i = CmdCommit.ExecuteNonQuery
            If cmbpotype.Text = "Indent" Then
                Dim d As Integer
                ' Data rows run from 1 to Rows-2, which skips the header row and the last grid
                ' row. A grid of 5 rows gives rows 1 to 3.
                d = msf.Rows
                d = d - 2
                Dim flag, pp As Integer
                Dim tqty, pqty As Double
                Dim PR As Double
                Dim ik As Integer
                Dim rowsLeft As Integer
                Dim ps As Double = 0.0
                Dim IPQ As Double = 0.0
                flag = 1
                While d > 0
                    ps = 0
                    IPQ = 0
                    cdind = ""
                    indentSeries = ""
                    ' pp is the item code from column 24, and PR is the quantity being ordered
                    ' from column 14.
                    pp = Val(msf.TextMatrix(flag, 24))
                    PR = msf.TextMatrix(flag, 14)
                    rowsLeft = MSF3.Rows
                    rowsLeft = rowsLeft - 2
                    ik = 1
                    pqty = 0.0
                    While rowsLeft > 0
                        ' Every indent line in MSF3 with this item code is visited. cdind, indentSeries,
                        ' ps and IPQ keep the values of the last match, and those go into TrnPOL
                        ' below. With no match, ps and IPQ stay 0, and cdind and indentSeries stay
                        ' empty.
                        If pp = MSF3.TextMatrix(ik, 2) Then
                            pqty = Val(MSF3.TextMatrix(ik, 3))
                            ' pqty and tqty are Doubles, so fractional indent quantities are
                            ' kept as they are when ps and IPQ are worked out.
                            tqty = MSF3.TextMatrix(ik, 4)
                            cdind = MSF3.TextMatrix(ik, 1)
                            indentSeries = MSF3.TextMatrix(ik, 6)
                            ps = 0.0
                            IPQ = 0.0
                            ' ps is the column 4 quantity minus the column 3 quantity, and IPQ is
                            ' the order quantity minus ps. With 100 and 40 in MSF3 and an order of
                            ' 60, ps = 60 and IPQ = 0.
                            ps = tqty - pqty
                            IPQ = PR - ps
                            cn.Close()
                            cn.Open()
                            ' READ UNCOMMITTED lets this read on cn go past TrnIndentL rows that
                            ' Trans, on the other connection, has already updated and still holds.
                            cmd = New SqlCommand("SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED " & _
"SELECT dbo.TrnIndentL.AutoNo " & _
"FROM dbo.TrnIndentL INNER JOIN " & _
"dbo.TrnIndent ON " & _
"dbo.TrnIndentL.EntNo = dbo.TrnIndent.EntNo where cdindno=@cdindno and series=@series and dbo.TrnIndentL.CdItem = @CdItem", cn)
                            cmd.Parameters.AddWithValue("@cdindno", cdind.ToString)
                            cmd.Parameters.AddWithValue("@series", indentSeries.ToString)
                            cmd.Parameters.AddWithValue("@CdItem", pp.ToString)
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader
                            While dr.Read
                                Dim autono As String
                                If Not System.Convert.ToString((dr.GetValue(0))) = " " And Not IsDBNull(dr.GetValue(0)) Then
                                    autono = dr.GetInt32(0)
                                Else
                                    autono = 0
                                End If
                                CmdCommit.Parameters.Clear()
                                ' Every TrnIndentL line found for this indent, series and item has
                                ' both PendPOQty and AppqtyPo set to ps. hfqry1 is spliced into
                                ' the text between the join and the item filter.
                                CmdCommit.CommandText = "UPDATE TrnIndentL SET PendPOQty = @PendPOQty,AppqtyPo=@AppqtyPo FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo" & hfqry1 & " and dbo.TrnIndentL.CdItem = @CdItem AND dbo.TrnIndentL.autono = @autono and dbo.TrnIndent.Branchno = @Branchno"
                                CmdCommit.Parameters.AddWithValue("@PendPOQty", ps.ToString)
                                CmdCommit.Parameters.AddWithValue("@AppqtyPo", ps.ToString)
                                CmdCommit.Parameters.AddWithValue("@CdItem", pp.ToString)
                                CmdCommit.Parameters.AddWithValue("@autono", autono.ToString)
                                CmdCommit.Parameters.AddWithValue("@Branchno", branchno)
                                CmdCommit.Connection = ConCommit
                                CmdCommit.ExecuteNonQuery()
                            End While
                            cn.Close()
                        End If
                        rowsLeft = rowsLeft - 1
                        ik = ik + 1
                    End While
                    CmdCommit.Parameters.Clear()
                    ' One TrnPOL row is written per msf row, whether or not an indent match was
                    ' found. PendMIN1 and PrePOQty both start at the ordered quantity.
                    CmdCommit.CommandText = "insert into TrnPOL(EntNo,CdItem,POQty,Rate,Disc,Amt,Descript,AppQty,RemainPO,indentno,indseries,PendMIN1,unit,Unitqty,DiffPOqty,PrePOQty,PrePOAmt,disper) values(@EntNo,@CdItem,@POQty,@Rate,@Disc,@Amt,@Descript,@AppQty,@RemainPO,@indentno,@indseries,@PendMIN1,@unit,@Unitqty,@DiffPOqty,@PrePOQty,@PrePOAmt,@disper)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", msf.TextMatrix(flag, 24))
                    CmdCommit.Parameters.AddWithValue("@POQty", msf.TextMatrix(flag, 14))
                    CmdCommit.Parameters.AddWithValue("@Rate", msf.TextMatrix(flag, 16))
                    CmdCommit.Parameters.AddWithValue("@Disc", msf.TextMatrix(flag, 18))
                    CmdCommit.Parameters.AddWithValue("@Amt", msf.TextMatrix(flag, 20))
                    CmdCommit.Parameters.AddWithValue("@Descript", msf.TextMatrix(flag, 5))
                    CmdCommit.Parameters.AddWithValue("@AppQty", IPQ.ToString)
                    CmdCommit.Parameters.AddWithValue("@RemainPO", ps.ToString)
                    CmdCommit.Parameters.AddWithValue("@indentno", cdind.ToString)
                    CmdCommit.Parameters.AddWithValue("@indseries", indentSeries)
                    CmdCommit.Parameters.AddWithValue("@PendMIN1", msf.TextMatrix(flag, 14))
                    CmdCommit.Parameters.AddWithValue("@unit", msf.TextMatrix(flag, 6))
                    CmdCommit.Parameters.AddWithValue("@Unitqty", msf.TextMatrix(flag, 7))
                    CmdCommit.Parameters.AddWithValue("@DiffPOqty", msf.TextMatrix(flag, 21))
                    CmdCommit.Parameters.AddWithValue("@PrePOQty", msf.TextMatrix(flag, 14))
                    CmdCommit.Parameters.AddWithValue("@PrePOAmt", msf.TextMatrix(flag, 20))
                    CmdCommit.Parameters.AddWithValue("@disper", msf.TextMatrix(flag, 17))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery
                    cn.Close()
                    d = d - 1
                    flag = flag + 1
                End While

                Dim f As Integer
                f = MSF3.Rows
                f = f - 2
                Dim flag1 As Integer
                flag1 = 1
                While f > 0
                    CmdCommit.Parameters.Clear()
                    ' Each MSF3 indent row becomes a TrnPOL1 link to this order, copied column by
                    ' column from the grid.
                    CmdCommit.CommandText = "insert into TrnPOL1(EntNo,POINDENT,POSERIES,indentno,itemcode,poqty,appqty,indentdt,series,IndentEntno,DepId) values(@EntNo,@POINDENT,@POSERIES,@indentno,@itemcode,@poqty,@appqty,@indentdt,@series,@IndentEntno,@DepId)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@POINDENT", txtpono.Text)
                    CmdCommit.Parameters.AddWithValue("@POSERIES", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@indentno", MSF3.TextMatrix(flag1, 1))
                    CmdCommit.Parameters.AddWithValue("@itemcode", MSF3.TextMatrix(flag1, 2))
                    CmdCommit.Parameters.AddWithValue("@poqty", MSF3.TextMatrix(flag1, 3))
                    CmdCommit.Parameters.AddWithValue("@appqty", MSF3.TextMatrix(flag1, 4))
                    CmdCommit.Parameters.AddWithValue("@indentdt", MSF3.TextMatrix(flag1, 5))
                    CmdCommit.Parameters.AddWithValue("@series", MSF3.TextMatrix(flag1, 6))
                    CmdCommit.Parameters.AddWithValue("@IndentEntno", MSF3.TextMatrix(flag1, 7))
                    CmdCommit.Parameters.AddWithValue("@DepId", MSF3.TextMatrix(flag1, 9))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery
                    f = f - 1
                    flag1 = flag1 + 1
                End While
                sql = "select entno from trnpol1 where entno=@entno"
                ' This read runs on ConCommit inside Trans, so it sees the TrnPOL1 rows inserted
                ' above before they are committed.
                cmd = New SqlCommand(sql, ConCommit, Trans)
                cmd.Parameters.AddWithValue("@entno", txtpocode.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                Dim hasPol1 As Boolean = dr.Read
                dr.Close()
                If hasPol1 Then

                Else
                    ' Exit Sub still passes through Finally, which closes ConCommit with Trans
                    ' uncommitted, so nothing from this save is kept.
                    MsgBox("data not updated...")
                    Exit Sub

                End If

                Dim fl, tt As Integer
                fl = MSF3.Rows
                fl = fl - 2
                Dim approvedQty As Double
                tt = 1
                ' Each MSF3 data row is checked in order. A row whose columns 3 and 4 are equal is
                ' passed over.
                While fl > 0
                    approvedQty = MSF3.TextMatrix(tt, 4)
                    If Len(Trim(MSF3.TextMatrix(tt, 3))) = 0 Then

                    End If
                    If Val(MSF3.TextMatrix(tt, 3)) - Val(MSF3.TextMatrix(tt, 4)) = 0 Then

                    Else
                        Gen_SMS_String()

                        ' At the first row where columns 3 and 4 differ, the transaction is
                        ' committed here and the method returns. The Status and RRecQty updates
                        ' below then run only if every MSF3 row has equal quantities, or if MSF3
                        ' has no data rows.
                        Trans.Commit()
                        If i > 0 Then
                            MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                            If chksaveprint.Checked = True Then
                                printpriview()
                            End If
                            clear()
                        End If


                        Exit Sub

                    End If
                    fl = fl - 1
                    tt = tt + 1
                End While


            ElseIf cmbpotype.Text = "Direct" Then

                Dim Dpcod As String = ""
                ' The department id is looked up by name among the mstgen rows of type
                ' 'DEPARTMENT'. Dpcod stays "" when no row is found, and becomes "0" when the
                ' value is null.
                cmd = New SqlCommand("select MstID from mstgen where mstname='DEPARTMENT' and name =@name", cn)
                cmd.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)

                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not System.Convert.ToString((dr.GetValue(0))) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        Dpcod = dr.GetInt32(0)
                    Else
                        Dpcod = 0
                    End If
                End If
                cn.Close()

                Dim j As Integer
                j = msf.Rows
                j = j - 2
                Dim flag As Integer
                flag = 1
                While j > 0
                    CmdCommit.Parameters.Clear()
                    ' Direct lines carry the department id instead of the indent fields. Otherwise
                    ' they use the same msf columns as indent lines.
                    CmdCommit.CommandText = "insert into TrnPOL(EntNo,CdItem,POQty,Rate,Disc,Amt,Descript,PendMIN1,DepId,unit,Unitqty,PrePOQty,PrePOAmt,disper) values(@EntNo,@CdItem,@POQty,@Rate,@Disc,@Amt,@Descript,@PendMIN1,@DepId,@unit,@Unitqty,@PrePOQty,@PrePOAmt,@disper)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", msf.TextMatrix(flag, 24))
                    CmdCommit.Parameters.AddWithValue("@POQty", msf.TextMatrix(flag, 14))
                    CmdCommit.Parameters.AddWithValue("@Rate", msf.TextMatrix(flag, 16))
                    CmdCommit.Parameters.AddWithValue("@Disc", msf.TextMatrix(flag, 18))
                    CmdCommit.Parameters.AddWithValue("@Amt", msf.TextMatrix(flag, 20))
                    CmdCommit.Parameters.AddWithValue("@Descript", msf.TextMatrix(flag, 5))
                    CmdCommit.Parameters.AddWithValue("@PendMIN1", msf.TextMatrix(flag, 14))
                    CmdCommit.Parameters.AddWithValue("@DepId", Dpcod.ToString)
                    CmdCommit.Parameters.AddWithValue("@unit", msf.TextMatrix(flag, 6))
                    CmdCommit.Parameters.AddWithValue("@Unitqty", msf.TextMatrix(flag, 7))
                    CmdCommit.Parameters.AddWithValue("@PrePOQty", msf.TextMatrix(flag, 14))
                    CmdCommit.Parameters.AddWithValue("@PrePOAmt", msf.TextMatrix(flag, 20))
                    CmdCommit.Parameters.AddWithValue("@disper", msf.TextMatrix(flag, 17))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery
                    j = j - 1
                    flag = flag + 1
                End While
            End If
            ' Both order types reach here unless the indent branch has already returned. The
            ' header is marked 'N' inside the same transaction.
            CmdCommit.Parameters.Clear()
            CmdCommit.CommandText = "Update TrnPurchaseOrder set Status='N' where EntNo=@EntNo"
            CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            Gen_SMS_String()
            CmdCommit.Parameters.Clear()
            ' This update touches every TrnPOL row with a null RRecQty, not just this order's
            ' lines.
            CmdCommit.CommandText = "Update Trnpol set RRecQty=0 Where RRecQty is null"
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()

            Trans.Commit()
            ' Printing and clearing have their own Try, so a print failure after the commit shows
            ' its own message and does not reach the rollback path.
            If i > 0 Then

                MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                Try
                    If chksaveprint.Checked = True Then
                        printpriview()
                    End If
                    clear()
                Catch ex As Exception
                    MsgBox("Error While Making Printing Document" & Chr(13) & ex.ToString)

                End Try
            End If
            ' clear runs after every commit that reaches this point, even when i is 0.
            clear()

        Catch ex As Exception

            Try
                ' Trans.Connection is Nothing once the transaction has been committed or rolled
                ' back, so the rollback is attempted only while it is still open.
                If Not Trans.Connection Is Nothing Then
                    Trans.Rollback()
                End If
            Catch exRollback As SqlException
                If Not Trans.Connection Is Nothing Then
                    Console.WriteLine("An exception of type " & exRollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    MsgBox("An exception of type " & exRollback.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
            Console.WriteLine("An exception of type " & ex.GetType().ToString() & _
               "was encountered while inserting the data.")
            Console.WriteLine("Neither record was written to database.")

        Finally
            ' Finally runs on every exit, including the Exit Sub paths, and closes both
            ' connections.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
            cn.Close()
        End Try
    End Sub

    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress

        ' A space keystroke is answered with a backspace keystroke.
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then
            If saveit = 1 Then
                btnsave1.Focus()
                Exit Sub
            End If
            If lblmode.Text = "INSERT MODE" Then

                ' The next order number is the highest CdPoNo among 'C' orders of this series and
                ' branch, plus one.
                cmd = New SqlCommand("select max(CdPoNo) from TrnPurchaseOrder where series=@series AND TrnPurchaseOrder.ISEDITDEL='C' and branchno=@branchno", cn)
                cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@branchno", branchno)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Not System.Convert.ToString((dr.GetValue(0))) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        txtpono.Text = dr.GetInt64(0)
                        ' The text is converted to a number before adding 1, so a maximum of 41
                        ' gives 42.
                        txtpono.Text = txtpono.Text + 1
                    Else
                        ' MAX returns one null row when nothing matches, so the first order of a
                        ' series gets 1.
                        txtpono.Text = 1
                    End If
                End If
                cn.Close()
                LBMessage.Text = "Enter The PO No."
                txtpono.Focus()
            ElseIf lblmode.Text = "EDIT MODE" Then
                txtpono.Focus()
            End If
        End If

    End Sub

    Private Sub msf2_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles msf2.ClickEvent
        ' A click or keypress on column 12 of msf2 calls SetTextBox1.
        If msf2.Col = 12 Then SetTextBox1()
    End Sub

    Private Sub msf2_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles msf2.KeyPressEvent
        If msf2.Col = 12 Then SetTextBox1()
    End Sub

End Class
End Namespace
