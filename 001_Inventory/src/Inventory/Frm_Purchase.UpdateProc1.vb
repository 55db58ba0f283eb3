' Saves an edited purchase bill inside one SqlTransaction on ConCommit. The existing TrnPur row
' for CdNo is marked 'E', a new TrnPur row marked 'C' is inserted, and the party's PurBal is
' shifted by the change in net amount. The TrnPurL lines are then deleted and written again from
' the MSF grid, and the bill's TrnLedger entries of type Pur, Pcr and Pdr are removed before
' Insert_TrnLed writes them afresh. Code lookups run on the separate connection cn, opened and
' closed around each reader, while the writes shown here go through CmdCommit so they commit or
' roll back together.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on CdNo naming the bill being replaced and on finalamt and codeled being fields
    ''' shared with the rest of the form. Both Exit Sub and an exception still pass through the
    ''' Finally block, which closes both connections.
    ''' </summary>
    Public Sub updateproc1()
        Dim Nam2 As String = ""
        Dim Sp2 As Integer
        Dim Sp3 As Integer
        Dim Dt As String = ""
        Dim Gst As String = ""
        Dim Tp As Double
        Dim CdArea As Integer
        Dim CdCm As Integer
        Dim CdCus As Integer
        Dim CdComp As Integer
        Dim Inttran As Integer
        Dim cdunit As Integer
        Dim CdColm As Integer
        Dim Btyp As String = ""
        Dim Styp As String = ""
        Dim dateStamp As String = ""
        Dim cashbook As String = "NULL"
        Dim i As Integer
        Dim K As Integer
        Dim item As Integer
        Dim Tamt() As Double
        Dim Tdis() As Double
        Dim h1 As String
        ' BeginTransaction needs an open connection, so ConCommit is opened only if it is still
        ' closed.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        ' Every CmdCommit statement below must carry Trans, or the whole bill could not be rolled
        ' back as one unit.
        Trans = ConCommit.BeginTransaction()
        CmdCommit.Transaction = Trans
        Try


            Nam2 = VB6.Format(Convert.ToString(Date.Now()).Substring(0, 18), "dd-mmm-yyyy hh:mm:ss")
            dateStamp = VB6.Format(Convert.ToString(Date.Now()).Substring(0, 18), "dd-mmm-yyyy")
            ' The bill date is reformatted to day/month-name/year text and bound later as @InvDT.
            Dt = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")

            ' '1' or '0' goes into the ItoI column of the inserted row.
            If cbimtoimvat.Checked = True Then
                Gst = "1"
            Else
                Gst = "0"
            End If
            ' Each single-letter code is stored as PTyp; any other bill type text leaves Btyp
            ' empty.
            If cmbbilltype.Text = "TAX" Then
                Btyp = "T"
            ElseIf cmbbilltype.Text = "RETAIL" Then
                Btyp = "R"
            ElseIf cmbbilltype.Text = "CST" Then
                Btyp = "C"
            ElseIf cmbbilltype.Text = "LABOUR" Then
                Btyp = "L"
            End If
            If cmbtype.Text = "CREDIT" Then
                Styp = "R"
            ElseIf cmbtype.Text = "CASH" Then
                Styp = "C"
            End If
            ' The cash book is bound as the text "NULL", not a database null, unless the type is
            ' CASH.
            If cmbtype.Text = "CREDIT" Then
                cashbook = "NULL"
            ElseIf cmbtype.Text = "CASH" Then
                cashbook = cbcashbook.Text
            End If
            ' CdCus stays 0 when no party is entered or no ledger matches, and is passed to
            ' Insert_TrnLed.
            If GridtxtPartyNm.TextBox1.Text = "" Then
            Else
                cmd = New SqlCommand("select cdled from mstledger where lednme=@lednme", cn)
                cmd.Parameters.AddWithValue("@lednme", GridtxtPartyNm.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' The ledger code is read as a 64-bit value into an Integer, so a code above
                    ' Integer range throws and the catch rolls back.
                    CdCus = dr.GetInt64(0)
                End If
                cn.Close()
            End If
            ' The string "1" or "0" converts implicitly to the Integer 1 or 0, which is written to
            ' IntTrans.
            If chkinttran.Checked = True Then
                Inttran = "1"
            Else
                Inttran = "0"
            End If
            ' A blank or unmatched commodity leaves CdCm at 0, which is stored as CdComi.
            If cmbcomd.Text = "" Then

                CdCm = 0

            Else
                cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    CdCm = dr.GetInt32(0)
                End If
                cn.Close()
            End If
            If chkinttran.Checked = True Then
                Sp2 = "1"
            Else
                Sp2 = "0"
            End If
            ' CdArea is the purchase-head ledger code. It is stored as PurHead and passed as the
            ' first argument to Insert_TrnLed.
            sql = "SELECT MstLedger.CdLed FROM MstLedger Where MstLedger.LedNme=@LedNme"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", GridtxtPurHead.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                CdArea = dr.GetInt64(0)
            End If
            cn.Close()


            ' The register-column code goes into RegCol, and stays 0 when nothing matches.
            sql = "select MstId from mstgen where MStName = 'REGCOLOUM' and name = @name"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@name", GridtxtRegCol.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                CdColm = dr.GetInt32(0)
            End If
            cn.Close()
            ' codeled is reset to 0 before the lookup so an unmatched party name cannot keep a
            ' code left from an earlier call.
            sql = "select CdLed from MstLedger where ledNme=@ledNme "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ledNme", GridtxtPartyNm.TextBox1.Text)
            cn.Close()
            codeled = 0
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                codeled = dr.GetInt64(0)
            End If
            cn.Close()
            ' Tp stays 0 when the party has no ledger row.
            sql = "select PurBal from MstLedger where CdLed='" & codeled.ToString & "' "
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Convert.ToString turns DBNull into an empty string, so the IsDBNull test is what
                ' treats a null balance as 0, as is a single space.
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    Tp = dr.GetDouble(0)
                Else
                    Tp = 0
                End If
            End If
            cn.Close()
            ' oldled is compared as text with codeled to decide whether the old amount comes off
            ' this party here.
            Dim oldled As String = StoredParty()
            ' The balance is adjusted by difference. finalamt is subtracted here and the new net
            ' amount is added back before the update. For example, PurBal 10000, finalamt 2500 and
            ' net 3000 store 10500. When the party changed, finalamt comes off the old party below.
            If oldled = "" Or oldled = codeled.ToString Then
                Tp = Tp - finalamt
            End If
            ' A JV account is demanded only when a passing amount is given and it differs from the
            ' net amount; both CdCredit and CdDebit then take that one ledger code.
            If Not Val(txtPassingAmt.Text) = 0 Then
                If Not Val(txtnetamt.Text) = Val(txtPassingAmt.Text) Then
                    sql = "SELECT MstLedger.CdLed FROM MstLedger where MstLedger.LedNme=@LedNme"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", gridtxtJVAc.TextBox1.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        CdCredit = dr.GetInt64(0)
                        CdDebit = dr.GetInt64(0)
                    Else
                        ' Nothing has been written through Trans yet, so leaving here changes no
                        ' data.
                        cn.Close()
                        MsgBox("Please Enter Valid JV Account !!", , MsgTitle)
                        gridtxtJVAc.Focus()
                        Exit Sub
                    End If
                    cn.Close()
                End If
            End If
            ' Slots 0 to 13 are cleared and are the only ones copied into Tp1/Ta1 through
            ' Tp14/Ta14.
            ReDim Tamt(20)
            ReDim Tdis(20)
            i = 0
            item = 1
            For item = 1 To 14
                Tamt(i) = 0
                Tdis(i) = 0
                i = i + 1
            Next
            ' Column 7 of each MSF1 row is a 1-based slot. A row with 3, 500 and 60 in columns 7,
            ' 3 and 4 sets Tamt(2)=500 and Tdis(2)=60, which are stored as Tp3 and Ta3. A later
            ' row with the same slot overwrites it, and a slot outside 1 to 21 throws and rolls
            ' back.
            For item = 1 To MSF1.Rows - 1
                i = MSF1.get_TextMatrix(item, 7)
                Tamt(i - 1) = MSF1.get_TextMatrix(item, 3)
                Tdis(i - 1) = MSF1.get_TextMatrix(item, 4)
            Next
            CmdCommit.Parameters.Clear()
            With CmdCommit
                ' The old TrnPur row is kept and only flagged 'E', with the user, host and server
                ' time of the edit.
                .CommandText = "update TrnPur set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where Entno='" & CdNo & "'"
            End With
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString())
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString())
            CmdCommit.Connection = ConCommit
            K = CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()
            ''''''''''''''''''''''''''''''''''''''''''''''''''Trn Purchase Update Start ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Call codegenerate()
            ' The new row takes EntNo from txtcode, PurTyp 'PURCHASE' and IsEditDel 'C'. Ta15
            ' holds the net amount, while IntAmt, DisAmt and CusAmt are fixed at 0.
            sql = "insert into TrnPur(EntNo,InvNo,InvDT,CbPurTyp,ChnNo,ItoI,IntTrans,OrderNo,Trans,LrNo,CdComi,PTyp,CCtyp,PurHead,CdLed,PartyNm,Add1,Book,CshBk,Oth1,Oth2,RegCol,NtWt,Assval,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7,Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,RndOff,CdUser,Hostid,Remk,PurTyp,IntAmt,DisAmt,CusAmt,PassingAmt,IsEditDel) Values(@EntNo,@InvNo,@InvDT,@CbPurTyp,@ChnNo,'" & Gst & "','" & Convert.ToString(Inttran) & "',@OrderNo,@Trans,@LrNo,'" & Convert.ToString(CdCm) & "','" & Btyp & "','" & Styp & "','" & CdArea.ToString & "','" & codeled & "',@PartyNm,@Add1,@Book,@CshBk,@Oth1,@Oth2,'" & CdColm.ToString & "',@NtWt,@Assval,'" & Tamt(0).ToString & "','" & Tdis(0).ToString & "','" & Tamt(1).ToString & "','" & Tdis(1).ToString & "','" & Tamt(2).ToString & "','" & Tdis(2).ToString & "','" & Tamt(3).ToString & "','" & Tdis(3).ToString & "','" & Tamt(4).ToString & "','" & Tdis(4).ToString & "','" & Tamt(5).ToString & "','" & Tdis(5).ToString & "','" & Tamt(6).ToString & "','" & Tdis(6).ToString & "','" & Tamt(7).ToString & "','" & Tdis(7).ToString & "','" & Tamt(8).ToString & "','" & Tdis(8).ToString & "','" & Tamt(9).ToString & "','" & Tdis(9).ToString & "','" & Tamt(10).ToString & "','" & Tdis(10).ToString & "','" & Tamt(11).ToString & "','" & Tdis(11).ToString & "','" & Tamt(12).ToString & "','" & Tdis(12).ToString & "','" & Tamt(13).ToString & "','" & Tdis(13).ToString & "',@Ta15,@RndOff,@CdUser,@Hostid,@Remk,'PURCHASE',0,0,0,@PassingAmt,'C')"
            CmdCommit.CommandText = sql
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@InvNo", txtbillno.Text)
            CmdCommit.Parameters.AddWithValue("@InvDT", Dt)
            ' The binary If gives an empty string when purchasetype is Nothing, because
            ' AddWithValue with Nothing leaves the parameter unsent.
            CmdCommit.Parameters.AddWithValue("@CbPurTyp", If(purchasetype, ""))
            CmdCommit.Parameters.AddWithValue("@ChnNo", txtchallanno.Text)
            CmdCommit.Parameters.AddWithValue("@OrderNo", txtorderno.Text)
            CmdCommit.Parameters.AddWithValue("@Trans", txttrans.Text)
            CmdCommit.Parameters.AddWithValue("@LrNo", txtlrno.Text)
            CmdCommit.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@Add1", txtadd1.Text)
            CmdCommit.Parameters.AddWithValue("@Book", txtbook.Text)
            CmdCommit.Parameters.AddWithValue("@CshBk", cashbook)
            CmdCommit.Parameters.AddWithValue("@Oth1", txtother1.Text)
            CmdCommit.Parameters.AddWithValue("@Oth2", txtother2.Text)
            CmdCommit.Parameters.AddWithValue("@NtWt", txtamt.Text)
            CmdCommit.Parameters.AddWithValue("@Assval", txtassval.Text)
            CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamt.Text)
            CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@Hostid", host1)
            CmdCommit.Parameters.AddWithValue("@Remk", txtrmk.Text)
            CmdCommit.Parameters.AddWithValue("@PassingAmt", txtPassingAmt.Text)
            CmdCommit.Connection = ConCommit
            ' Sp3 receives the number of rows inserted.
            Sp3 = CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()
            ''''''''''''''''''''''''''''''''''''''''''''''''''Trn Purchase Update End''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Tp = Tp + txtnetamt.Text
            ' Tp now equals the old balance less finalamt (when the party did not change) plus the
            ' new net amount, and is written back for codeled.
            sql = "Update MstLedger set Purbal='" & Tp.ToString() & "' where CdLed='" & codeled.ToString & "'"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            TakeOffOldParty(oldled)

            ' All item lines for CdNo are removed so the grid can be written back in full, with
            ' rows that were removed on screen left out.
            sql = "Delete from TrnPurL where EntNo='" & CdNo & "'"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ' Row 0 is the header. Rows with a blank item name in column 4 are skipped entirely.
            For i = 1 To MSF.Rows - 1
                ' A blank or unmatched unit stores 0, and so does a blank or unmatched company.
                cdunit = 0
                CdComp = 0
                If MSF.get_TextMatrix(i, 8) = "" Then
                    cdunit = 0
                Else

                    ' The Read Uncommitted prefix lets the lookup on cn read without waiting on
                    ' locks held by other transactions, including Trans.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select mstid from mstgen where MStName = 'UNIT' and name = @name", cn)
                    cmd.Parameters.AddWithValue("@name", MSF.get_TextMatrix(i, 8))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        cdunit = dr.GetInt32(0)
                    End If
                    cn.Close()
                End If
                If MSF.get_TextMatrix(i, 14) = "" Then
                    CdComp = 0
                Else

                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select mstid from mstgen where MStName = 'COMPANY NAME' and name = @name", cn)
                    cmd.Parameters.AddWithValue("@name", MSF.get_TextMatrix(i, 14))
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' GetValue is converted implicitly to Integer, and a missing match leaves
                        ' CdComp at 0.
                        CdComp = dr.GetValue(0)
                    End If
                    cn.Close()
                End If

                If Not MSF.get_TextMatrix(i, 4) = "" Then

                    ' An unknown item name leaves h1 empty, and that empty text is bound as
                    ' @CdItem.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNme=@ItemNme", cn)
                    cmd.Parameters.AddWithValue("@ItemNme", MSF.get_TextMatrix(i, 4))
                    cn.Open()
                    dr = cmd.ExecuteReader
                    h1 = ""
                    If dr.Read Then
                        h1 = dr.GetValue(0).ToString
                    End If
                    ''''''''''''''''''''''''''''''''''''''''''''''''''Trn PurchaseL Update Start ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    With CmdCommit
                        ' Grid values come from the even columns 16 to 38, except AVatPer from
                        ' column 39 and AVatAmt from column 37. Oth1 to Oth3 are fixed at 0.
                        .CommandText = "insert into TrnPurl(EntNo,CdItem,ItmDesc,Unit,MfgComp,BatchNo,ExpDt,FrPieces,ItQty,Rate,DisPer,DisAmt,SkimPer,SkimAmt,VatPer,VatAmt,AVatPer,AVatAmt,ItAmt,Oth1,Oth2,Oth3) Values(@EntNo,@CdItem,@ItmDesc,'" & cdunit.ToString & "','" & CdComp.ToString & "',@BatchNo,@ExpDt,@FrPieces,@ItQty,@Rate,@DisPer,@DisAmt,@SkimPer,@SkimAmt,@VatPer,@VatAmt,@AVatPer,@AVatAmt,@ItAmt,0,0,0)"
                    End With
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", h1)
                    CmdCommit.Parameters.AddWithValue("@ItmDesc", MSF.get_TextMatrix(i, 6))
                    CmdCommit.Parameters.AddWithValue("@BatchNo", MSF.get_TextMatrix(i, 16))
                    CmdCommit.Parameters.AddWithValue("@ExpDt", MSF.get_TextMatrix(i, 18))
                    CmdCommit.Parameters.AddWithValue("@FrPieces", MSF.get_TextMatrix(i, 20))
                    CmdCommit.Parameters.AddWithValue("@ItQty", MSF.get_TextMatrix(i, 22))
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.get_TextMatrix(i, 24))
                    CmdCommit.Parameters.AddWithValue("@DisPer", MSF.get_TextMatrix(i, 26))
                    CmdCommit.Parameters.AddWithValue("@DisAmt", MSF.get_TextMatrix(i, 28))
                    CmdCommit.Parameters.AddWithValue("@SkimPer", MSF.get_TextMatrix(i, 30))
                    CmdCommit.Parameters.AddWithValue("@SkimAmt", MSF.get_TextMatrix(i, 32))
                    CmdCommit.Parameters.AddWithValue("@VatPer", MSF.get_TextMatrix(i, 34))
                    CmdCommit.Parameters.AddWithValue("@VatAmt", MSF.get_TextMatrix(i, 36))
                    CmdCommit.Parameters.AddWithValue("@AVatPer", MSF.get_TextMatrix(i, 39))
                    CmdCommit.Parameters.AddWithValue("@AVatAmt", MSF.get_TextMatrix(i, 37))
                    CmdCommit.Parameters.AddWithValue("@ItAmt", MSF.get_TextMatrix(i, 38))
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                    ' Clearing after each row keeps the next row's AddWithValue calls from adding
                    ' duplicate parameter names.
                    CmdCommit.Parameters.Clear()
                    ''''''''''''''''''''''''''''''''''''''''''''''''''Trn PurchaseL Update  End''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    cn.Close()
                End If
            Next
            ' Only this bill's PUR entries of type Pur, Pcr or Pdr are removed, so other entry
            ' types for the same EntNo survive.
            sql = "If exists (Select Entno From TrnLedger Where DATA='PUR' AND Entno= '" & CdNo & "' and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')) Delete From TrnLedger Where DATA='PUR' AND Entno= '" & CdNo & "' and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')"
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            ' This runs after the delete and before Commit, so the new ledger entries replace the
            ' old ones within the same transaction.
            Call Insert_TrnLed(CdArea, CdCus)
            ' Commit happens only after every step above has succeeded; the form is reset
            ' afterwards.
            Trans.Commit()
            MsgBox("Record Is Successfully Updated !!", , MsgTitle)
            ' Setting Rows to 1 and then 2 leaves the header and one empty entry row.
            MSF.Rows = 1
            MSF.Rows = 2
            Call cleartextbox()
            ' A fresh code is generated for the next bill once the fields are cleared.
            Call codegenerate()
            ' The lookup controls are collapsed back to the height of their text boxes.
            GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
            GridtxtPurHead.Height = GridtxtPurHead.TextBox1.Height
            GridtxtRegCol.Height = GridtxtRegCol.TextBox1.Height
            cn.Close()
        Catch ex As Exception
            Try
                ' After a Commit or Rollback, a SqlTransaction's Connection is Nothing, so
                ' rollback is attempted only while the transaction is still open.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch excep As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " + excep.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' Only the exception's type name is shown, not its message.
            MsgBox("Data Not Updated " + vbCr + "An exception of type " + ex.GetType().ToString() + " was encountered while Updating the data.")

        Finally
            ' This runs on success, on failure and after the early Exit Sub alike.
            CmdCommit.Dispose()
            ConCommit.Close()
            cn.Close()
            ' Disposing an uncommitted transaction rolls it back, which covers the Exit Sub path.
            Trans.Dispose()
        End Try
    End Sub


End Class
End Namespace
