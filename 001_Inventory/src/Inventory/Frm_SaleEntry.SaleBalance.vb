' Posts a saved sale to the ledger and item tables of Frm_SaleEntry. FillSalBal reads balances
' through the shared connection cn and writes each new balance through CmdCommit on ConCommit, so
' ConCommit must already be open when it runs. It adds the net amount to the ledger named as the
' sales head, then, depending on the sale type, to the party ledger or the cash book ledger.
' fillitmcurrstock recomputes one grid row's item stock from that row's columns and stores it.
' Both methods reuse the form-level sql, cmd and dr fields, so each call overwrites them.
Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sales-head ledger's SaleBal grows by the net amount: for example, 1500 stored and a net
    ''' of 250 give 1750. If no ledger matches the name, SalCd stays 0 and the update targets CdLed
    ''' '0'.
    ''' </summary>
    Private Sub FillSalBal()
        Dim SalCd As Integer, PartyCd As Integer, sbal As Double, LedSalBal As Double

        ' For Adding Amount into the Sales Account
        sql = "Set Transaction Isolation Level Read Uncommitted " & _
                "SELECT MstLedger.CdLed,SaleBal " & _
                "FROM MstLedger Where MstLedger.LedNme=@LedNme"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@LedNme", GridtxtSalHead.TextBox1.Text)
        ' cn is shared across the form, so it is closed before reopening, because opening a
        ' connection that is already open throws.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            SalCd = dr.GetInt64(0)
            LedSalBal = NullNum(dr.Item(1))
        End If
        cn.Close()
        ' The text of txtnetamt converts implicitly to Double, and non-numeric text throws an
        ' InvalidCastException.
        LedSalBal += txtnetamt.Text
        sql = "Update MstLedger set SaleBal='" + LedSalBal.ToString() + "' where CdLed='" + SalCd.ToString() + "'"
        CmdCommit.CommandText = sql
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()

        ' If Credit Sale Then
        If cmbtype.Text = "CREDIT" Then
            ' For Adding Amount into the Ledger

            sql = "Set Transaction Isolation Level Read Uncommitted " & _
                "SELECT TOP 1 TrnSale.CdLed, MstLedger.Purbal " & _
                "FROM TrnSale INNER JOIN MstLedger " & _
                "ON TrnSale.PartyNm = MstLedger.LedNme " & _
                "WHERE (TrnSale.PartyNm = @PartyNm) and tablename='Ledger'"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@PartyNm", GridtxtPartyNm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                PartyCd = dr.GetInt32(0)
                ' A NULL Purbal leaves sbal at 0, so the party balance starts from the net amount.
                If Not dr.IsDBNull(1) Then
                    sbal = dr.GetDouble(1)
                End If
            End If
            cn.Close()

        Else ' Else if cash sales Then
            If cmbtype.Text = "CASH" Then
                ' For Adding Amount into the Cash Book

                sql = "Set Transaction Isolation Level Read Uncommitted " & _
                    "SELECT TOP 1 MstLedger.CdLed, MstLedger.PurBal " & _
                    "FROM TrnSale INNER JOIN MstLedger " & _
                    "ON TrnSale.CshBk = MstLedger.LedNme " & _
                    "WHERE (TrnSale.CshBk = @CshBk)"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CshBk", cbcashbook.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    PartyCd = dr.GetInt64(0)
                    If Not dr.IsDBNull(1) Then
                        sbal = dr.GetDouble(1)
                    End If
                End If
                cn.Close()

            End If
        End If
        ' Both sale types add the amount to the chosen ledger's PurBal, not its SaleBal.
        sbal += txtnetamt.Text
        sql = "Update MstLedger set PurBal='" + sbal.ToString() + "' where CdLed='" + PartyCd.ToString() + "'"
        CmdCommit.CommandText = sql
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
    End Sub

    Private Sub fillitmcurrstock(ByVal i As Integer)
        Dim itmcd As Integer, newcurstock As Double, rs As Integer
        Dim oldstock As Double

        sql = "select cditem from mstitm where ItemNme=@ItemNme"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(i, 4))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            itmcd = dr.GetValue(0)
        End If
        cn.Close()

        ' A blank column 40 counts as zero old stock.
        If MSF.TextMatrix(i, 40) = "" Then
            oldstock = 0
        Else
            oldstock = CDbl(MSF.TextMatrix(i, 40))
        End If

        ' Rows with a blank column 22 leave CurrStock unchanged.
        If MSF.TextMatrix(i, 22) <> "" Then
            ' For example, column 41 = 100, column 40 = 5 and column 22 = 8 give 100 + 5 - 8 =
            ' 97.
            newcurstock = CDbl(MSF.TextMatrix(i, 41)) + oldstock - CDbl(MSF.TextMatrix(i, 22))

            sql = "update mstitm set CurrStock='" + newcurstock.ToString + _
                "' where cditem='" + itmcd.ToString + "'"
            cmd = New SqlClient.SqlCommand(sql, cn)
            ' cn was closed after the lookup, so it can be opened here without closing it first.
            cn.Open()
            rs = cmd.ExecuteNonQuery()
            cn.Close()
        End If

    End Sub
End Class
End Namespace
