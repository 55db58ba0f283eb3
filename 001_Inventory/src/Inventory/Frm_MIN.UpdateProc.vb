' Replaces a saved MIN entry inside one transaction on ConCommit: the old header and lines are
' marked edited ('E'), and a new header and new lines are written under a fresh entry number.
' Lookups and pre-checks run on the separate connection cn, outside that transaction: whether an
' intimation is already done, whether the MIN number is a duplicate, and whether the new code is
' in use. Grid MSF supplies the item lines, MSFTax the tax slots, and form controls the header
' fields. Each written line also goes through Stockcalculate, and when it carries a PO reference
' it updates the matching TrnPOL line. Any exit before the final commit leaves nothing written.
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6


Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads oldcode as the EntNo being replaced and txtcode as the EntNo the new rows receive; f,
    ''' k, j, sql, cmd, dr and cn are not declared here and are shared across the steps of this
    ''' method.
    ''' </summary>
    Private Sub updateproc()

        Dim a, TDate As String
        Dim amin As String = ""
        Dim b As String = ""
        Dim d, e As String
        Dim m, n, u, i, s, asup, aamc, CdItem, CdUnit, CdLocation, Location As Int32
        Dim aPInv() As String
        Dim RTaxtot(), Ratetax() As Double
        Dim Exists As Int32

        ' The transaction starts before any check, so every Exit Sub below passes through Finally,
        ' which closes ConCommit and disposes Trans without a commit; SqlClient rolls back
        ' uncommitted work when that happens.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans
        Try
            '**********************************************************
            sql = "SELECT MINEntno FROM TrnIntimation where MinEntNo=@MinEntNo and TrnIntiMation.IseditDel='C'"
            ' A current ('C') intimation against this entry number blocks the update before
            ' anything is written.
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@MinEntNo", txtcode.Text)
            ' Closing first lets Open succeed even when an earlier step left cn open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                MsgBox("You Can't Update because Intimation Done Of Given MIN NO", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                Exit Sub
            End If


            '***************************************************

            cn.Close()
            ' f becomes 1 only when the duplicate scan below finds the same MIN number and series,
            ' and it selects between the write branch and the rejection branch.
            f = 0
            ' '***************************************************
            a = Support.Format(mtbbilldate.Text, "dd/MMM/yyyy")

            TDate = Support.Format(mtbmindate.Text, "dd/MMM/yyyy")

            d = Support.Format(mtbchlndate.Text, "dd/MMM/yyyy")

            e = Support.Format(mtbgateentrydate.Text, "dd/MMM/yyyy")

            '*************************************************************
            If mtbbilldate.Text.Trim = "/  /" Then
                ' A masked date box with nothing typed trims to "/  /" and its value is cleared
                ' here; the header insert applies the same test to write NULL.
                a = ""
            Else
                a = Support.Format(mtbbilldate.Text, "dd/MMM/yyyy")
            End If

            If mtbmindate.Text.Trim = "/  /" Then
                TDate = ""
            Else
                TDate = Support.Format(mtbmindate.Text, "dd/MMM/yyyy")
            End If

            If mtbchlndate.Text.Trim = "/  /" Then
                d = ""
            Else
                d = Support.Format(mtbchlndate.Text, "dd/MMM/yyyy")

            End If

            If mtbgateentrydate.Text.Trim = "/  /" Then
                e = ""
            Else
                e = Support.Format(mtbgateentrydate.Text, "dd/MMM/yyyy")
            End If


            ' b is stored in the IToI column as '1' or '0'.
            If cbimtoimvat.Checked = True Then
                b = "1"
            Else
                b = "0"
            End If
            ' amin becomes MINType; any other type text leaves it empty, so an empty MINType is
            ' written.
            If cmbtype.Text = "Purchase Order" Then
                amin = "P"
            ElseIf cmbtype.Text = "Gate Pass" Then
                amin = "G"
            ElseIf cmbtype.Text = "Direct" Then
                amin = "D"
            ElseIf cmbtype.Text = "Direct Stock" Then
                amin = "J"
            End If

            ' Without a supplier name asup keeps its initial 0 and the header gets CdSupplier '0'.
            ' If the name matches no ledger row, dr.Read returns False, GetInt64 throws, and the
            ' Catch block reports the data as not updated.
            If Gridtxtsupplier.TextBox1.Text = "" Then
            Else
                cmd = New SqlClient.SqlCommand("select cdled from mstledger where lednme=@LedNme", cn)
                cmd.Parameters.AddWithValue("@LedNme", Gridtxtsupplier.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                asup = dr.GetInt64(0)
                cn.Close()
            End If


            ' Same pattern for the receiver: an empty name leaves n at 0, and an unknown name
            ' throws into the Catch block.
            If gridtxtrecevby.TextBox1.Text = "" Then
            Else
                cmd = New SqlClient.SqlCommand("select empid from mstemp where empnm=@EmpNm", cn)
                cmd.Parameters.AddWithValue("@EmpNm", gridtxtrecevby.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                n = dr.GetInt64(0)
                cn.Close()

            End If

            ' With the ORDER BY and a single Read, the commodity id is the lowest mstid among
            ' COMMODITY rows with this name.
            If cmbcomd.Text = "" Then
                aamc = 0
            Else
                cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @Name Order by Mstid ", cn)
                cmd.Parameters.AddWithValue("@Name", cmbcomd.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                dr.Read()
                aamc = dr.GetInt32(0)
                cn.Close()
            End If

            '********************************************************




            For j = 1 To MSF.Rows - 1

                ' The line insert binds column 24 to Rate and column 36 to Amount, so any row with
                ' a positive rate must carry a positive amount. The first failing row is selected
                ' for editing and the method exits with nothing written. Unlike the write loop
                ' below, this check also covers the last grid row.
                If Val(MSF.get_TextMatrix(j, 24)) > 0 Then
                    If Val(MSF.get_TextMatrix(j, 36)) <= 0 Then
                        MsgBox("you can't Update the Record Because, Amount Must Grater Then Zero", MsgBoxStyle.Information, MsgTitle)
                        MSF.Row = j
                        MSF.Col = 36
                        SetTextBox()
                        Exit Sub
                    End If
                End If

            Next j

            '******************************************************************** code for checking min no exist or not
            '********************************************************
            '*****checking record alerdy exist or not
            sql = "SELECT TrnMIN.CdMINNo,TrnMIN.Series FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed where MstLedger.LedNmE=@LedNmE and TrnMIN.IsEditDel='C' And TrnMIN.BranchNo='" & branchno.ToString & "' And TrnMIN.EntNo<>@OldCode"
            ' Looks for another current MIN of the same supplier name and branch, excluding the
            ' entry being replaced, that already uses this MIN number and series. Example: with
            ' MIN no 15 and series A saved under another entry for this supplier, f becomes 1 and
            ' the update is refused. txtminno must be numeric, or CDbl throws into the Catch
            ' block.
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNmE", Gridtxtsupplier.TextBox1.Text)
            cmd.Parameters.AddWithValue("@OldCode", oldcode.ToString)
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                If dr.GetInt64(0) = CDbl(txtminno.Text.Trim) And dr.GetString(1) = gridtxtseries.TextBox1.Text Then
                    f = 1
                    Exit While
                End If
            End While
            cn.Close()

            If f = 0 Then
                ''********************************************************************
                ReDim RTaxtot(20), Ratetax(20)
                ' Both arrays have 21 slots (0 to 20); this loop resets slots 0 to 13, which are
                ' written as Tp1..Tp14 and Ta1..Ta14.
                s = 0
                For i = 1 To 14
                    RTaxtot(s) = 0.0
                    Ratetax(s) = 0.0
                    s = s + 1
                Next

                ' Column 7 of each MSFTax row is a 1-based slot number; column 3 goes to the Tp
                ' value of that slot and column 4 to its Ta value. Example: slot 3 with 5 and 120
                ' fills RTaxtot(2)=5 and Ratetax(2)=120, written as Tp3 '5' and Ta3 '120'. A slot
                ' of 0 or above 21 throws into the Catch block, slots 15 to 21 are stored but not
                ' written, and two rows with the same slot keep the later one.
                For i = 1 To MSFTax.Rows - 1
                    s = CInt(MSFTax.get_TextMatrix(i, 7))
                    RTaxtot(s - 1) = CDbl(MSFTax.get_TextMatrix(i, 3))
                    Ratetax(s - 1) = CDbl(MSFTax.get_TextMatrix(i, 4))
                Next


                '**************************************************************
                CmdCommit.Parameters.Clear()
                ' The old header is kept with IsEditDel 'E' and the user, time and host of the
                ' edit. k counts the rows affected; zero means oldcode matched nothing, and the
                ' exit leaves this change uncommitted.
                CmdCommit.CommandText = "Update TrnMIN set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=@OldCode"
                CmdCommit.Parameters.AddWithValue("@OldCode", oldcode.ToString)

                CmdCommit.Connection = ConCommit
                k = CmdCommit.ExecuteNonQuery()

                If k > 0 Then
                Else
                    MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If

                ' The check below runs under Read Uncommitted on cn, so it also sees rows from
                ' open transactions, including anything ConCommit has not committed. If the EntNo
                ' in txtcode is found, codegenerate is called a second time.
                codegenerate()

                cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnMIN where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    cn.Close()
                    codegenerate()
                End If
                cn.Close()

                CmdCommit.Parameters.Clear()
                ' The new header has IsEditDel 'C', Data 'MIN', and CdOldEnt set to oldcode, which
                ' links it to the retired entry. Empty dates go in as the literal NULL, and the
                ' date parameters below are added under the same test, so the SQL text and the
                ' parameter list name the same parameters. Ta15 and TotAmt both take the net
                ' amount.
                CmdCommit.CommandText = "insert into TrnMIN(EntNo,Series,CdMINNo,MINType,CdComd,MINDt,IToI,CdSupplier,Address," + _
                        "TransNm,VehicleNo,LRNo,BillNo,BillDt,ChlnNo,ChlnDt,GetEntNo,GetEntDt,Tp1,Ta1,Tp2,Ta2,Tp3,Ta3,Tp4,Ta4,Tp5,Ta5,Tp6,Ta6,Tp7,Ta7," + _
                        "Tp8,Ta8,Tp9,Ta9,Tp10,Ta10,Tp11,Ta11,Tp12,Ta12,Tp13,Ta13,Tp14,Ta14,Ta15,Remks,CdReceivedBy,Amt,TotAmt,CdUser,Host,IsEditDel,CdOldEnt,Data,AssVal,RndOff,Branchno,Expenses) " + _
                        "values(@EntNo,@Series,@CdMINNo,'" + amin.ToString + "','" + aamc.ToString + "'," + _
                        IIf(mtbmindate.Text.Trim.Equals("/  /"), "NULL", "@MINDt") + ",'" + b.ToString + "','" + asup.ToString + "',@Address" + _
                        ",@TransNm,@VehicleNo,@LRNo,@BillNo," + _
                        IIf(mtbbilldate.Text.Trim.Equals("/  /"), "NULL", "@BillDt") + ",@ChlnNo," + _
                        IIf(mtbchlndate.Text.Trim.Equals("/  /"), "NULL", "@ChlnDt") + _
                        ",@GetEntNo," + IIf(mtbgateentrydate.Text.Trim.Equals("/  /"), "NULL", "@GetEntDt") + ",'" + RTaxtot(0).ToString + "','" + Ratetax(0).ToString + "','" + RTaxtot(1).ToString + "','" + Ratetax(1).ToString + _
                        "','" + RTaxtot(2).ToString + "','" + Ratetax(2).ToString + "','" + RTaxtot(3).ToString + "','" + Ratetax(3).ToString + "','" + RTaxtot(4).ToString + "','" + Ratetax(4).ToString + "','" + RTaxtot(5).ToString + "','" + Ratetax(5).ToString + "','" + RTaxtot(6).ToString + "','" + Ratetax(6).ToString + "','" + RTaxtot(7).ToString + "','" + Ratetax(7).ToString + "','" + RTaxtot(8).ToString + "','" + Ratetax(8).ToString + "','" + RTaxtot(9).ToString + "','" + Ratetax(9).ToString + "','" + RTaxtot(10).ToString + "','" + Ratetax(10).ToString + "','" + RTaxtot(11).ToString + "','" + Ratetax(11).ToString + "','" + RTaxtot(12).ToString + "','" + Ratetax(12).ToString + _
                        "','" + RTaxtot(13).ToString + "','" + Ratetax(13).ToString + "',@Ta15,@Remks,'" + n.ToString + _
                        "',@Amt,@TotAmt,'" + UserCode.ToString + "','" + host1.ToString + "','" + "C" + "',@CdOldEnt,'" + "MIN" + "',@AssVal,@RndOff,'" + branchno.ToString + "',@Expenses)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdMINNo", txtminno.Text)
                If Not mtbmindate.Text.Trim.Equals("/  /") Then CmdCommit.Parameters.AddWithValue("@MINDt", Support.Format(mtbmindate.Text, "dd/mmm/yyyy"))
                If Not mtbbilldate.Text.Trim.Equals("/  /") Then CmdCommit.Parameters.AddWithValue("@BillDt", Support.Format(mtbbilldate.Text, "dd/mmm/yyyy"))
                If Not mtbchlndate.Text.Trim.Equals("/  /") Then CmdCommit.Parameters.AddWithValue("@ChlnDt", Support.Format(mtbchlndate.Text, "dd/mmm/yyyy"))
                If Not mtbgateentrydate.Text.Trim.Equals("/  /") Then CmdCommit.Parameters.AddWithValue("@GetEntDt", Support.Format(mtbgateentrydate.Text, "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@Ta15", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@Amt", txtamount.Text)
                CmdCommit.Parameters.AddWithValue("@TotAmt", txtnetamt.Text)
                CmdCommit.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString)
                CmdCommit.Parameters.AddWithValue("@AssVal", txtassval.Text)
                CmdCommit.Parameters.AddWithValue("@RndOff", txtrndoff.Text)
                CmdCommit.Parameters.AddWithValue("@Expenses", txtExpenses.Text)
                CmdCommit.Parameters.AddWithValue("@Address", txtsupplieradd.Text)
                CmdCommit.Parameters.AddWithValue("@TransNm", txttransname.Text)
                CmdCommit.Parameters.AddWithValue("@VehicleNo", txtvehicleno.Text)
                CmdCommit.Parameters.AddWithValue("@LRNo", txtlrno.Text)
                CmdCommit.Parameters.AddWithValue("@BillNo", txtbillno.Text.Trim)
                CmdCommit.Parameters.AddWithValue("@ChlnNo", txtchlnno.Text)
                CmdCommit.Parameters.AddWithValue("@GetEntNo", txtgateentryno.Text)
                CmdCommit.Parameters.AddWithValue("@Remks", txtremarks.Text)

                CmdCommit.Connection = ConCommit
                ' The next statement overwrites m with its own count before m is tested.
                m = CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()


                ' All lines of the old entry are retired the same way. If the entry had no lines,
                ' m is zero and the method exits, leaving the retired header uncommitted.
                CmdCommit.CommandText = "Update TrnMINL set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where EntNo=@OldCode"
                CmdCommit.Parameters.AddWithValue("@OldCode", oldcode.ToString)

                CmdCommit.Connection = ConCommit
                m = CmdCommit.ExecuteNonQuery()

                If m > 0 Then
                Else
                    MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If

                ' Writes grid rows 1 to Rows-2, so the last grid row is never saved.
                For i = 1 To MSF.Rows - 2

                    ' Each lookup closes and reopens cn and takes the first matching mstid. An
                    ' empty cell gives 0, and a name with no match throws into the Catch block,
                    ' which rolls back everything written so far. The id from column 10 is written
                    ' to CdUnit, the one from column 6 to CdPurUnit, and the one from column 14 to
                    ' CdLocation.
                    If MSF.get_TextMatrix(i, 10) = "" Then
                        CdLocation = 0
                    Else
                        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @Name", cn)
                        cmd.Parameters.AddWithValue("@Name", MSF.get_TextMatrix(i, 10))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        CdLocation = dr.GetInt32(0)
                        cn.Close()
                    End If

                    If MSF.get_TextMatrix(i, 6) = "" Then
                        CdUnit = 0
                    Else
                        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'UNIT' and name = @Name", cn)
                        cmd.Parameters.AddWithValue("@Name", MSF.get_TextMatrix(i, 6))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        CdUnit = dr.GetInt32(0)
                        cn.Close()
                    End If

                    If MSF.get_TextMatrix(i, 14) = "" Then
                        Location = 0
                    Else
                        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'LOCATION' and name = @Name", cn)
                        cmd.Parameters.AddWithValue("@Name", MSF.get_TextMatrix(i, 14))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        Location = dr.GetInt32(0)
                        cn.Close()
                    End If
                    ' A row with no item name writes no line and no stock change. Its PO update
                    ' below still runs when column 16 is set, but with CdItem 0 it matches no
                    ' PO line.
                    CdItem = 0
                    If Not MSF.get_TextMatrix(i, 4) = "" Then
                        cmd = New SqlClient.SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.get_TextMatrix(i, 4))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        dr.Read()
                        CdItem = dr.GetInt64(0)
                        CmdCommit.Parameters.Clear()
                        ' Column 22 fills both UnitQty and RecdQty, formatted to two decimals
                        ' after Val, so '12.5' becomes '12.50' and non-numeric text becomes
                        ' '0.00'. The item reader on cn stays open while this runs, which works
                        ' because CmdCommit uses ConCommit.
                        CmdCommit.CommandText = "insert into TrnMINL(EntNo,CdItem,CdPurUnit,PurQty,CdUnit,UnitQty,CdLocation,CdPONo,POQty,ChlnQty,RecdQty,Rate,DisPer,DisAmt,VatPer,VatAmt,AVatPer,AVatAmt,Amount,IsEditDel,PendingMIN,Data,POEntNo,NewRate) " & _
                        "values(@EntNo,'" & Convert.ToString(dr.GetInt64(0)) & "','" & CdUnit.ToString + "',@Col8" & _
                        ",'" & CdLocation.ToString + "','" & Format(Val(MSF.get_TextMatrix(i, 22)), "0.00") & "','" & Location.ToString + "',@Col16" & _
                        ",@Col18,@Col20" & _
                        ",'" & Format(Val(MSF.get_TextMatrix(i, 22)), "0.00") & "'" & _
                        ",@Col24" & _
                        ",@Col26,@Col28" & _
                        ",@Col30,@Col32,@Col38,@Col34" & _
                        ",@Col36,'C',@Col46" & _
                        ",'" & "MIN" & "',@Col50,@Col51)"
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@Col8", MSF.get_TextMatrix(i, 8))
                        CmdCommit.Parameters.AddWithValue("@Col16", MSF.get_TextMatrix(i, 16))
                        CmdCommit.Parameters.AddWithValue("@Col18", MSF.get_TextMatrix(i, 18))
                        CmdCommit.Parameters.AddWithValue("@Col20", MSF.get_TextMatrix(i, 20))
                        CmdCommit.Parameters.AddWithValue("@Col24", MSF.get_TextMatrix(i, 24))
                        CmdCommit.Parameters.AddWithValue("@Col26", MSF.get_TextMatrix(i, 26))
                        CmdCommit.Parameters.AddWithValue("@Col28", MSF.get_TextMatrix(i, 28))
                        CmdCommit.Parameters.AddWithValue("@Col30", MSF.get_TextMatrix(i, 30))
                        CmdCommit.Parameters.AddWithValue("@Col32", MSF.get_TextMatrix(i, 32))
                        CmdCommit.Parameters.AddWithValue("@Col38", MSF.get_TextMatrix(i, 38))
                        CmdCommit.Parameters.AddWithValue("@Col34", MSF.get_TextMatrix(i, 34))
                        CmdCommit.Parameters.AddWithValue("@Col36", MSF.get_TextMatrix(i, 36))
                        CmdCommit.Parameters.AddWithValue("@Col46", MSF.get_TextMatrix(i, 46))
                        CmdCommit.Parameters.AddWithValue("@Col50", MSF.get_TextMatrix(i, 50))
                        CmdCommit.Parameters.AddWithValue("@Col51", MSF.get_TextMatrix(i, 51))

                        CmdCommit.Connection = ConCommit

                        m = CmdCommit.ExecuteNonQuery()

                        ' The WHERE filters on entry number and data='MIN', so each Direct Stock
                        ' row rewrites data, ApprovedQty and AppUnitQty only on the line just
                        ' inserted, with its own column 22 quantity.
                        If cmbtype.Text = "Direct Stock" Then

                            CmdCommit.Parameters.Clear()
                            CmdCommit.CommandText = " Update TrnMINL set data='JV', ApprovedQty='" & Format(Val(MSF.get_TextMatrix(i, 22)), "0.00") & "',AppUnitQty='" & _
                            Format(Val(MSF.get_TextMatrix(i, 22)), "0.00") & "' where entno=@EntNo and data='MIN'"
                            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
                            CmdCommit.Connection = ConCommit
                            m = CmdCommit.ExecuteNonQuery()
                        End If



                        ' Stockcalculate receives the row's column 2 text and columns 12 and 22 as
                        ' numbers. Unlike the Val calls above, CDbl throws on an empty or
                        ' non-numeric cell here, which sends the whole update to the Catch block.
                        Stockcalculate("INW", "E", MSF.get_TextMatrix(i, 2), CDbl(MSF.get_TextMatrix(i, 12)), CDbl(MSF.get_TextMatrix(i, 22)), OldUQty, OldPUQty)
                    End If

                    ' A PO reference in column 16 updates the PO line found by the PO entry in
                    ' column 50 and this row's item: PendMIN1 takes column 46 and Status becomes
                    ' 'Y'.
                    If Not MSF.get_TextMatrix(i, 16) = "" Then
                        aPInv = MSF.get_TextMatrix(i, 16).Split(" "c)

                        ' min po entno

                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = "Update TrnPOL set TrnPOL.PendMIN1 = @PendMIN1, TrnPOL.Status='Y'" + _
                        " where TrnPOL.EntNo = @POEntNo AND TrnPOL.CdItem = '" & CdItem.ToString & "'"
                        CmdCommit.Parameters.AddWithValue("@PendMIN1", MSF.get_TextMatrix(i, 46))
                        CmdCommit.Parameters.AddWithValue("@POEntNo", MSF.get_TextMatrix(i, 50))

                        CmdCommit.Connection = ConCommit
                        Exists = CmdCommit.ExecuteNonQuery()

                        'po rrecqty
                        Dim RecQty As Double = Val(MSF.get_TextMatrix(i, 17)) - Val(MSF.get_TextMatrix(i, 22))
                        ' RRecQty becomes column 17 minus the received quantity in column 22; for
                        ' 100 and 40 it is stored as '60'. Val turns blank cells into 0.
                        CmdCommit.Parameters.Clear()
                        CmdCommit.CommandText = " Update TrnPOL set TrnPOL.RRecQty = '" & RecQty.ToString + "', TrnPOL.Status='Y'" + _
                        " where TrnPOL.EntNo = @POEntNo AND TrnPOL.CdItem = '" & CdItem.ToString & "'"
                        CmdCommit.Parameters.AddWithValue("@POEntNo", MSF.get_TextMatrix(i, 50))

                        CmdCommit.Connection = ConCommit
                        Exists = CmdCommit.ExecuteNonQuery()

                    End If
                Next
                CmdCommit.Parameters.Clear()
                ' Computes unit rates in SQL over all new lines at once; UnitQty <> 0 keeps
                ' zero-quantity lines out of the division and leaves their rates unset. Example:
                ' Amount 500 and UnitQty 50 give urate 10. RecdQty and UnitQty were written from
                ' the same column, so NewUrate equals NewRate: 12 times 50 over 50 gives 12.
                CmdCommit.CommandText = "update TrnMINL set urate = Amount/UnitQty,NewUrate= RecdQty*NewRate/UnitQty WHERE EntNo = @EntNo And UnitQty <> 0"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)

                CmdCommit.Connection = ConCommit

                u = CmdCommit.ExecuteNonQuery()
                ' Nothing above is durable until this commit; the lookups and checks on cn were
                ' never part of the transaction.
                Trans.Commit()

                ' k is positive here, because a zero count exited earlier, so this message follows
                ' every commit.
                If m > 0 Or k > 0 Then
                    MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                Else

                End If

            Else
                ' The duplicate branch writes nothing, and Finally still closes ConCommit with the
                ' transaction unused.
                MsgBox("MIN No Is Already Exist !!!", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtseries.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If


        Catch ex As Exception
            Try
                ' After a commit or a completed rollback the transaction's Connection is Nothing,
                ' so this skips the rollback for an exception raised after Trans.Commit.
                If Not (Trans.Connection Is Nothing) Then
                    Trans.Rollback()
                End If
            Catch ex1 As SqlException
                If Not (Trans.Connection Is Nothing) Then
                    MsgBox("An exception of type " & ex1.GetType().ToString() & _
                    " was encountered while attempting to roll back the transaction.")
                End If

            End Try
            ' Only the exception's type name is shown, not its message.
            MsgBox("Data Not Updated " & vbCr & "An exception of type " & ex.GetType().ToString() & _
            " was encountered while inserting the data.")

        Finally
            ' Runs on every path, including each Exit Sub. Closing ConCommit and disposing Trans
            ' roll back any uncommitted work, such as a retired header left by an early exit.
            CmdCommit.Parameters.Clear()
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub


End Class
End Namespace
