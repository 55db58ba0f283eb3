' Saves an edited purchase order by flagging the old order row as edited and inserting a new
' header and new line rows, all inside one transaction on ConCommit, while lookups run on the
' separate cn connection outside that transaction. For Indent orders, the indents checked in
' chklistindentno become a WHERE filter stored in hfqry1. The pending quantities of the matching
' TrnIndentL rows are then rewritten from the MSF3 grid, and the MSF3 rows are copied to TrnPOL1.
' Direct orders save only lines that carry a department id. The msf grid supplies one TrnPOL row
' per line, and an exception before the commit rolls everything back, while an error after it only
' shows a message. The remaining handlers switch between the order and search panels, close the
' form and repaint panels.
#Region " Imports "

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#End Region

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Controls "

#End Region

    ''' <summary>
    ''' Reads everything from the form's controls and grids, so the party, date, order type and grid
    ''' lines must be filled before it is called. The outcome is reported through message boxes
    ''' rather than a return value, and on success the form is reset through clear().
    ''' </summary>
    Sub updateproc()
        Dim q As String
        Dim j As Integer
        Dim z As Integer = 0
        ' x is the total number of items, not the number checked; both loops below visit every
        ' item and test its check state.
        Dim x As Integer = chklistindentno.Items.Count.ToString
        Dim indentoldno As String = ""
        Dim t As Integer = 0
        Dim k As Integer
        j = 0
        q = ""

        Dim PoRemQty As Double = 0
        Dim ctr As Integer
        Dim itemcd As Integer
        Dim PRPOQty As Double
        Dim PRInQty As Double
        Dim rt As Double
        Dim amnt As Double
        Dim r As Integer
        Dim r1 As Integer
        Dim ii As Integer

        ' The connection is opened and the transaction begun before the Try, so a failure here is
        ' not handled by the Catch blocks below.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction()
        Try
            CmdCommit.Transaction = Trans

            Dim ptno As String
            ' hfqry1 is a shared field. Clearing it makes each call build the indent filter anew,
            ' and because it is then empty, the clause always starts with WHERE; both branches
            ' build the same text.
            hfqry1 = ""
            If hfqry1 = "" Then
                ptno = " " & " WHERE dbo.TrnIndent.CdIndNo in("
            Else
                ptno = " " & " WHERE dbo.TrnIndent.CdIndNo in("
            End If

            For z = 0 To x - 1
                If chklistindentno.GetItemChecked(z) = True Then

                    ' Each item is split on single spaces. Token 0 is taken as the indent series
                    ' and token 2 as the indent number, so "A 1 IND5" adds 'IND5' here. An item
                    ' with fewer than three tokens throws, and the outer Catch rolls back.
                    Dim myarr() As String = chklistindentno.Items(z).ToString.Split(New Char() {" "c})

                    Dim newst As String = myarr(2)
                    inseri = myarr(0)
                    indentoldno = newst
                    If hfqry1 = "" Then
                        ' The value is trimmed and each single quote is doubled, because it is
                        ' placed inside a quoted SQL literal rather than passed as a parameter.
                        ptno = ptno & "'" & Trim(indentoldno).Replace("'", "''") & "',"
                    Else

                        ptno = ptno & "'" & Trim(indentoldno).Replace("'", "''") & "',"
                    End If
                End If
            Next
            If chklistindentno.CheckedItems.Count > 0 Then

                ' Left drops the comma after the last value before the list is closed. The Count
                ' guard keeps it from cutting off the opening "(" when nothing is checked.
                ptno = Microsoft.VisualBasic.Left(ptno, Len(ptno) - 1)
                ptno = ptno & " )"
                hfqry1 = hfqry1 & ptno
            End If


            ' After the first list, hfqry1 is non-empty exactly when some indent is checked, so
            ' the series list is joined with "and". With nothing checked, the "where" text is
            ' built but never appended, and hfqry1 stays empty.
            If hfqry1 = "" Then
                ptno = " where dbo.TrnIndent.Series in("
            Else
                ptno = "" & "  and  dbo.TrnIndent.Series in("
            End If


            For z = 0 To x - 1
                If chklistindentno.GetItemChecked(z) = True Then

                    Dim myarr() As String = chklistindentno.Items(z).ToString.Split(New Char() {" "c})

                    Dim newst As String = myarr(2)
                    indentoldno = newst
                    inseri = myarr(0)
                    If hfqry1 = "" Then
                        ptno = ptno & "'" & Trim(inseri).Replace("'", "''") & "',"
                    Else

                        ptno = ptno & "'" & Trim(inseri).Replace("'", "''") & "',"
                    End If

                End If
            Next
            ' With "A 1 IND5" and "B 2 IND7" checked, hfqry1 ends as "  WHERE
            ' dbo.TrnIndent.CdIndNo in('IND5','IND7' )  and  dbo.TrnIndent.Series in('A','B' )".
            ' Each list is tested on its own, so any checked number pairs with any checked series.
            If chklistindentno.CheckedItems.Count > 0 Then

                ptno = Microsoft.VisualBasic.Left(ptno, Len(ptno) - 1)
                ptno = ptno & " )"
                hfqry1 = hfqry1 & ptno 'remove last comma add )
            End If

            Dim crvendor As String = ""
            ' The party code is looked up by ledger name outside the transaction. If no ledger
            ' matches, crvendor stays "" and is saved as the party code.
            cmd = New SqlCommand("select CdLed from MstLedger where LedNme=@LedNme", cn)
            cmd.Parameters.AddWithValue("@LedNme", gridpartynm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                    crvendor = dr.GetInt64(0)
                Else
                    crvendor = ""
                End If
            End If
            cn.Close()

            Dim entrydate As String = VB6.Format(mktextboxdt.Text, "dd/mmm/yyyy")
            ' pocode1 keeps the entry number shown before codegenerate runs. The UPDATE below
            ' targets this saved value, while the inserts use txtpocode.Text as it stands
            ' afterwards.
            Dim pocode1 As String = txtpocode.Text
            codegenerate()
            ' If the entry number now in txtpocode already exists in TrnPurchaseOrder,
            ' codegenerate runs once more; its second result is not checked again.
            cmd = New SqlCommand("select EntNo from TrnPurchaseOrder where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtpocode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If

            'update Trnsaction Part
            CmdCommit.Parameters.Clear()
            ' The edit is saved as a new order rather than in place: the old row is only flagged
            ' 'E' with the user, host and server time, and a new header with IsEditDel 'C' is
            ' inserted below. When cmbpotype is neither "Indent" nor "Direct", only this flag is
            ' written and committed.
            CmdCommit.CommandText = "UPDATE TrnPurchaseOrder set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost WHERE EntNo=@EntNo"
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@EntNo", pocode1)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()

            'Insert Trnsaction Part
            If cmbpotype.Text = "Indent" Then
                CmdCommit.Parameters.Clear()
                ' Both order types fill the header the same way. data is fixed to 'PO' and
                ' ApproveStatus to 'P', IsOldEnt carries entnocd, and TotAmt and PreTotAmt both
                ' take the displayed total.
                CmdCommit.CommandText = "insert into TrnPurchaseOrder" _
                                & "(EntNo,Series,CdPoNo,PoTyp,PoDate,RefNo,CdPartyNm" _
                                & ",CdUser,Host,IsEditDel,IsOldEnt,data,Branchno,T1" _
                                & ",T2,T3,T4,T5,T6,T7,T8,T9,T10,TotAmt,ApproveStatus,PreTotAmt)" _
                                & " values(@EntNo,@Series,@CdPoNo,@PoTyp" _
                               & ",@PoDate,@RefNo,@CdPartyNm," _
                               & "@CdUser,@Host,'C',@IsOldEnt," _
                               & "'PO',@Branchno,@T1,@T2,@T3" _
                               & ",@T4,@T5,@T6,@T7,@T8,@T9,@T10" _
                               & ",@TotAmt,'P',@PreTotAmt)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdPoNo", txtpono.Text)
                CmdCommit.Parameters.AddWithValue("@PoTyp", cmbpotype.Text)
                CmdCommit.Parameters.AddWithValue("@PoDate", entrydate)
                CmdCommit.Parameters.AddWithValue("@RefNo", txtrefno.Text)
                CmdCommit.Parameters.AddWithValue("@CdPartyNm", crvendor)
                CmdCommit.Parameters.AddWithValue("@CdUser", System.Convert.ToString(UserCode))
                CmdCommit.Parameters.AddWithValue("@Host", host1)
                CmdCommit.Parameters.AddWithValue("@IsOldEnt", entnocd.ToString())
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString())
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
                CmdCommit.Parameters.AddWithValue("@TotAmt", Me.txtdispamt.Text)
                CmdCommit.Parameters.AddWithValue("@PreTotAmt", txtdispamt.Text.ToString)

                CmdCommit.Connection = ConCommit
                ' i holds the row count of each ExecuteNonQuery, and the value left by the last
                ' one decides later whether the success message appears.
                i = CmdCommit.ExecuteNonQuery()

                ' Rows 1 to Rows-2 are the data rows; row 0 is the header and the last row is left
                ' out. Val turns a blank or non-numeric item code in column 24 into 0.
                For r = 1 To msf.Rows - 2 Step 1

                    PoRemQty = 0
                    rt = 0
                    cdind = ""
                    indentSeries = ""
                    itemcd = Val(msf.get_TextMatrix(r, 24))
                    ' Every MSF3 indent row for this item is processed. cdind, indentSeries and PoRemQty
                    ' keep the values of the last matching row, and those are written to TrnPOL.
                    ' If no row matches, PoRemQty is 0, and cdind and indentSeries are empty.
                    For ctr = 1 To MSF3.Rows - 2 Step 1
                        ' CType to Double throws on blank or non-numeric item code text in column
                        ' 2, and the outer Catch then rolls back.
                        If itemcd = CType(MSF3.get_TextMatrix(ctr, 2), Double) Then

                            ' CDbl keeps fractional quantities, e.g. 2.5, and throws on
                            ' non-numeric text.
                            PRPOQty = CDbl(MSF3.get_TextMatrix(ctr, 3).ToString)
                            PRInQty = CDbl(MSF3.get_TextMatrix(ctr, 4).ToString)
                            cdind = MSF3.get_TextMatrix(ctr, 1).ToString
                            indentSeries = MSF3.get_TextMatrix(ctr, 6).ToString
                            PoRemQty = 0
                            ' The remaining quantity is column 4 minus column 3; for example, 25
                            ' and 10 give 15.
                            PoRemQty = PRInQty - PRPOQty

                            Dim itno As String
                            ' This lookup runs on cn, outside the transaction. READ UNCOMMITTED
                            ' lets it read TrnIndentL rows already updated by the open transaction
                            ' on ConCommit without waiting on that transaction's locks. The values
                            ' are inlined into the SQL with their quotes doubled.
                            cmd = New SqlCommand("SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED SELECT dbo.TrnIndentL.AutoNo" _
                                 & " FROM dbo.TrnIndentL INNER JOIN dbo.TrnIndent ON dbo.TrnIndentL.EntNo = dbo.TrnIndent.EntNo where cdindno='" & cdind.ToString.Replace("'", "''") & "' and series='" & indentSeries.ToString.Replace("'", "''") & "' and dbo.TrnIndentL.CdItem = '" & itemcd.ToString & "'", cn)
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader
                            ' The reader stays open on cn while each UPDATE runs on ConCommit;
                            ' because they use separate connections, the two do not conflict. A
                            ' null AutoNo becomes 0.
                            Do While dr.Read
                                If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                                    itno = dr.GetInt32(0)
                                Else
                                    itno = 0
                                End If


                                CmdCommit.Parameters.Clear()
                                ' hfqry1 supplies the WHERE clause built from the checked indents.
                                ' When none were checked it is empty, and the item and AutoNo
                                ' conditions extend the ON clause instead, so the update is still
                                ' limited to that one line. PendPOQty and AppqtyPo both receive
                                ' the remaining quantity.
                                CmdCommit.CommandText = "UPDATE TrnIndentL SET PendPOQty = @PendPOQty,AppqtyPo=@AppqtyPo FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo" _
                               & hfqry1 & "" _
                               & " and dbo.TrnIndentL.CdItem = @CdItem AND dbo.TrnIndentL.autono = @autono"
                                CmdCommit.Parameters.AddWithValue("@PendPOQty", PoRemQty.ToString)
                                CmdCommit.Parameters.AddWithValue("@AppqtyPo", PoRemQty.ToString)
                                CmdCommit.Parameters.AddWithValue("@CdItem", itemcd.ToString)
                                CmdCommit.Parameters.AddWithValue("@autono", itno.ToString)
                                CmdCommit.Connection = ConCommit
                                CmdCommit.ExecuteNonQuery()

                            Loop
                            cn.Close()
                        End If
                    Next
                    ' One TrnPOL row is written per grid line. indentno, indseries and RemainPO
                    ' come from the last matching MSF3 row, as noted above.
                    q = "insert into TrnPOL(EntNo,CdItem,POQty,Rate,Disc,Amt,Descript,AppQty" _
                                   & ",RemainPO,indentno,indseries,PendMIN1,unit,Unitqty,DiffPOqty,PrePOQty,PrePOAmt,DisPer) "
                    q = q & " values(@EntNo,@CdItem,@POQty" _
                        & ",@Rate"

                    q = q & " ,@Disc,@Amt" _
                               & ",@Descript" _
                               & ",@AppQty" _
                               & ",@RemainPO"
                    q = q & " ,@indentno,@indseries,@PendMIN1" _
                              & ",@unit,@Unitqty" _
                              & ",@DiffPOqty" _
                              & ",@PrePOQty,@PrePOAmt,@DisPer)"
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = q
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text.ToString)
                    CmdCommit.Parameters.AddWithValue("@CdItem", msf.get_TextMatrix(r, 24).ToString)
                    CmdCommit.Parameters.AddWithValue("@POQty", msf.get_TextMatrix(r, 14).ToString)
                    CmdCommit.Parameters.AddWithValue("@Rate", msf.get_TextMatrix(r, 16).ToString)
                    CmdCommit.Parameters.AddWithValue("@Disc", msf.get_TextMatrix(r, 18).ToString)
                    CmdCommit.Parameters.AddWithValue("@Amt", msf.get_TextMatrix(r, 20).ToString)
                    CmdCommit.Parameters.AddWithValue("@Descript", msf.get_TextMatrix(r, 5).ToString)
                    CmdCommit.Parameters.AddWithValue("@AppQty", amnt.ToString)
                    CmdCommit.Parameters.AddWithValue("@RemainPO", PoRemQty.ToString)
                    CmdCommit.Parameters.AddWithValue("@indentno", cdind.ToString)
                    CmdCommit.Parameters.AddWithValue("@indseries", indentSeries.ToString)
                    ' PendMIN1 and PrePOQty both start at the ordered quantity in column 14, and
                    ' PrePOAmt at the amount in column 20; column 17 feeds DisPer and column 18
                    ' feeds Disc.
                    CmdCommit.Parameters.AddWithValue("@PendMIN1", msf.get_TextMatrix(r, 14).ToString)
                    CmdCommit.Parameters.AddWithValue("@unit", msf.get_TextMatrix(r, 6).ToString)
                    CmdCommit.Parameters.AddWithValue("@Unitqty", msf.get_TextMatrix(r, 7).ToString)
                    CmdCommit.Parameters.AddWithValue("@DiffPOqty", msf.get_TextMatrix(r, 21).ToString)
                    CmdCommit.Parameters.AddWithValue("@PrePOQty", msf.get_TextMatrix(r, 14).ToString)
                    CmdCommit.Parameters.AddWithValue("@PrePOAmt", msf.get_TextMatrix(r, 20).ToString)
                    CmdCommit.Parameters.AddWithValue("@DisPer", msf.get_TextMatrix(r, 17).ToString)
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()     ' Insert Query Execute

                Next

                'Insert Trnsaction Part(s) for msflexgrid3
                For k = 1 To MSF3.Rows - 2 Step 1
                    ' Every MSF3 data row is copied to TrnPOL1 with this order's entry number, PO
                    ' number and series. Columns 1 to 7 and 9 map to the fields, and column 8 is
                    ' not saved.
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = "insert into TrnPOL1(EntNo,POINDENT,POSERIES,indentno,itemcode" _
                           & ",poqty,appqty,indentdt,series,IndentEntno,DepId)" _
                           & " values(@EntNo,@POINDENT,@POSERIES" _
                           & ",@indentno,@itemcode,@poqty" _
                           & ",@appqty,@indentdt,@series" _
                           & ",@IndentEntno,@DepId)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@POINDENT", txtpono.Text)
                    CmdCommit.Parameters.AddWithValue("@POSERIES", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@indentno", MSF3.get_TextMatrix(k, 1))
                    CmdCommit.Parameters.AddWithValue("@itemcode", MSF3.get_TextMatrix(k, 2))
                    CmdCommit.Parameters.AddWithValue("@poqty", MSF3.get_TextMatrix(k, 3))
                    CmdCommit.Parameters.AddWithValue("@appqty", MSF3.get_TextMatrix(k, 4))
                    CmdCommit.Parameters.AddWithValue("@indentdt", MSF3.get_TextMatrix(k, 5))
                    CmdCommit.Parameters.AddWithValue("@series", MSF3.get_TextMatrix(k, 6))
                    CmdCommit.Parameters.AddWithValue("@IndentEntno", MSF3.get_TextMatrix(k, 7))
                    CmdCommit.Parameters.AddWithValue("@DepId", MSF3.get_TextMatrix(k, 9))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()     ' Insert Query Execute
                Next
                ' The check reads through CmdCommit inside the transaction, so it sees the
                ' uncommitted TrnPOL1 rows. No row is found when MSF3 has no data rows.
                sql = "select entno from trnpol1 where entno=@entno"
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = sql
                CmdCommit.Parameters.AddWithValue("@entno", txtpocode.Text)
                CmdCommit.Connection = ConCommit
                dr = CmdCommit.ExecuteReader
                If dr.Read Then
                    ' Closing the reader frees ConCommit for the commands that follow and for the
                    ' commit.
                    dr.Close()
                Else
                    ' This path returns without a commit or rollback. Closing ConCommit discards
                    ' the pending transaction, including the 'E' flag and the new header and
                    ' lines, and the Finally block still runs on Exit Sub.
                    MsgBox("data not updated...")
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                    Exit Sub
                End If

            ElseIf cmbpotype.Text = "Direct" Then


                ' dpid stays "" when no department matches the typed name, and becomes 0 when the
                ' stored id is null.
                Dim dpid As String = ""
                cmd = New SqlCommand("select MstID from mstgen where mstname='DEPARTMENT' and name =@name", cn)
                cmd.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        dpid = dr.GetInt32(0)
                    Else
                        dpid = 0
                    End If
                End If
                cn.Close()

                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = "insert into TrnPurchaseOrder" _
                                & "(EntNo,Series,CdPoNo,PoTyp,PoDate,RefNo,CdPartyNm" _
                                & ",CdUser,Host,IsEditDel,IsOldEnt,data,Branchno,T1" _
                                & ",T2,T3,T4,T5,T6,T7,T8,T9,T10,TotAmt,ApproveStatus,PreTotAmt)" _
                                & " values(@EntNo,@Series,@CdPoNo,@PoTyp" _
                                & ",@PoDate,@RefNo,@CdPartyNm," _
                                & "@CdUser,@Host,'C',@IsOldEnt," _
                                & "'PO',@Branchno,@T1,@T2,@T3" _
                                & ",@T4,@T5,@T6,@T7,@T8,@T9,@T10" _
                                & ",@TotAmt,'P',@PreTotAmt)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdPoNo", txtpono.Text)
                CmdCommit.Parameters.AddWithValue("@PoTyp", cmbpotype.Text)
                CmdCommit.Parameters.AddWithValue("@PoDate", entrydate)
                CmdCommit.Parameters.AddWithValue("@RefNo", txtrefno.Text)
                CmdCommit.Parameters.AddWithValue("@CdPartyNm", crvendor)
                CmdCommit.Parameters.AddWithValue("@CdUser", System.Convert.ToString(UserCode))
                CmdCommit.Parameters.AddWithValue("@Host", host1)
                CmdCommit.Parameters.AddWithValue("@IsOldEnt", entnocd.ToString())
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString())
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
                CmdCommit.Parameters.AddWithValue("@TotAmt", Me.txtdispamt.Text)
                CmdCommit.Parameters.AddWithValue("@PreTotAmt", txtdispamt.Text.ToString)

                CmdCommit.Connection = ConCommit
                i = CmdCommit.ExecuteNonQuery()

                ' Direct lines carry the department id instead of indent numbers and remaining
                ' quantities. No indent rows are updated and nothing is written to TrnPOL1.
                For r1 = 1 To msf.Rows - 2 Step 1

                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandText = "insert into TrnPOL(EntNo,CdItem,POQty,Rate,Disc,Amt,Descript" _
                                          & ",DepId,PendMIN1,unit,Unitqty,PrePOQty,PrePOAmt,disper) values(@EntNo,@CdItem,@POQty" _
                                          & ",@Rate,@Disc,@Amt" _
                                          & ",@Descript,@DepId,@PendMIN1" _
                                          & ",@unit,@Unitqty,@PrePOQty,@PrePOAmt,@disper)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", msf.get_TextMatrix(r1, 24))
                    CmdCommit.Parameters.AddWithValue("@POQty", msf.get_TextMatrix(r1, 14))
                    CmdCommit.Parameters.AddWithValue("@Rate", msf.get_TextMatrix(r1, 16))
                    CmdCommit.Parameters.AddWithValue("@Disc", msf.get_TextMatrix(r1, 18))
                    CmdCommit.Parameters.AddWithValue("@Amt", msf.get_TextMatrix(r1, 20))
                    CmdCommit.Parameters.AddWithValue("@Descript", msf.get_TextMatrix(r1, 5))
                    CmdCommit.Parameters.AddWithValue("@DepId", dpid)
                    CmdCommit.Parameters.AddWithValue("@PendMIN1", msf.get_TextMatrix(r1, 14))
                    CmdCommit.Parameters.AddWithValue("@unit", msf.get_TextMatrix(r1, 6))
                    CmdCommit.Parameters.AddWithValue("@Unitqty", msf.get_TextMatrix(r1, 7))
                    CmdCommit.Parameters.AddWithValue("@PrePOQty", msf.get_TextMatrix(r1, 14))
                    CmdCommit.Parameters.AddWithValue("@PrePOAmt", msf.get_TextMatrix(r1, 20))
                    CmdCommit.Parameters.AddWithValue("@disper", msf.get_TextMatrix(r1, 17))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()     ' Insert Query Execute

                Next

            End If

            ' Gen_SMS_String runs before the commit, so an exception from it rolls back the whole
            ' save.
            Gen_SMS_String()

            ' From here on the data is kept; errors in the inner Try only show a message.
            Trans.Commit()

            Try

                'Remaining 
                If cmbpotype.Text = "Indent" Then
                    For ii = 1 To MSF3.Rows - 2 Step 1
                        ' Rows where column 3 minus column 4 is zero are skipped, and at the first
                        ' other row the success handling runs and the method exits. If every row
                        ' gives zero, control falls through to the same handling below, so the
                        ' screen result matches either way. A non-numeric cell throws into the
                        ' inner Catch after the data is already committed.
                        If (CType(MSF3.get_TextMatrix(ii, 3), Double) - CType(MSF3.get_TextMatrix(ii, 4), Double)) = 0 Then

                        Else
                            If i > 0 Then
                                MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                                If chksaveprint.Checked = True Then
                                    printpriview()

                                End If
                                clear()
                            End If

                            Exit Sub
                        End If
                    Next
                End If

                ' The message, the optional print preview and clear() happen only when the last
                ' ExecuteNonQuery reported at least one row.
                If i > 0 Then
                    MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    If chksaveprint.Checked = True Then
                        printpriview()
                    End If
                    clear()
                End If

            Catch ex As Exception
                MsgBox("Error in Generating Document " & Chr(13) & ex.ToString)
            End Try

        Catch ex As Exception
            Try
                ' Trans.Connection is Nothing once the transaction has been committed or rolled
                ' back, so a rollback is attempted only while the transaction is still pending.
                If Not Trans.Connection Is Nothing Then Trans.Rollback()
            Catch ex1 As SqlException
                If Not Trans.Connection Is Nothing Then MsgBox("An exception of type " & ex1.GetType.ToString() & " " & "was encountered while attempting to roll back the transaction.")
            End Try
            MsgBox("Data Not Updated " & Chr(13) & "An exception of type " & ex.GetType.ToString() & " was encountered while inserting the data.")

        Finally

            ' Finally runs on every exit, including the Exit Sub paths. It closes ConCommit each
            ' time, so the next call reopens it at the top.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()

        End Try

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The search panel is placed over the main panel and the date range is set. Save and delete
    ''' follow the user's Edit and Del rights, and the search runs at once.
    ''' </summary>
    Private Sub btnsearch1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        lbltitle.Text = "PURCHASE ORDER SEARCH FORM"
        panelsearch.Top = maipanel.Top
        panelsearch.Left = maipanel.Left
        panelsearch.Show()
        SetFromToDate()
        btnsave1.Enabled = IIf(URights.Edit = False, False, True)
        btndelete1.Enabled = IIf(URights.Del = False, False, True)
        searching()
    End Sub

    Private Sub Frm_PurchaseOrder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' Each panel's Paint handler passes that panel to GropboxRePaint, while the form's own Paint
    ''' uses FormRePaint.
    ''' </summary>
    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        Call GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Call GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

    Private Sub panelsearch_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        Call GropboxRePaint(panelsearch)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        Call GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        searching()
    End Sub

    ''' <summary>
    ''' Returns from the search view to the order view by showing maipanel and hiding panelsearch.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        maipanel.Visible = True
        lbltitle.Text = "PURCHASE ORDER FORM"
        panelsearch.Visible = False
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)

    End Sub


    End Class
End Namespace
