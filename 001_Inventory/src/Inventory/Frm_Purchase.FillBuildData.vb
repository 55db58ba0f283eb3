' Loads one saved purchase entry, picked by its entry number, into the purchase form: header
' fields, ledger and master names, the party address, item lines in grid MSF and tax slots in grid
' MSF1. When ImportData is True the header, lines and taxes are read over RemoteCn from the GRN
' tables, joined through TrnGRNL, TrnInspection and TrnMIN/TrnMINL. Remote ledger and master codes
' are then replaced by whatever Insert_Ledger and Insert_MstGen leave in the shared Gen_Code
' field. Otherwise everything comes from TrnPur, TrnPurL and TrnLedger over cn, and name, address
' and commodity lookups always run on cn. Readers, commands and both connections are class-level
' fields reused from step to step, so each connection is closed before it is reopened for the next
' reader.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    Private Sub FillBuildData(ByVal no As Integer)

        ' Ac, PurHd, RegCol and Comid carry codes from the header row to the name lookups further
        ' down. They stay 0 or empty when the row is missing or the column is blank.
        Dim Ac As Integer
        Dim PurHd As Integer
        Dim RegCol As String
        Dim Comid As Integer
        Dim ComidDefault As Object

        Dim sno, X As String
        Dim n, cnt As Integer
        Dim d As Double
        Dim ch As Integer

        '********************Commodity by default
        Dim commodityType As String
        ' Single quotes in the property value are doubled so it can sit inside the SQL literal.
        ' Val turns a missing or non-numeric result into 0. The commodity name placed in cmbcomd
        ' here stays unless the lookup near the end finds a name for Comid.
        commodityType = Get_Property("COMMIDITY_TYPE", "PURCHASE", "0")
        ComidDefault = Val(Get_Data("select mstid from mstgen where mstname = 'COMMODITY' and name =  '" & commodityType.Replace("'", "''") & "'"))
        cmbcomd.Text = commodityType


        Flex_Data()

        RegCol = ""
        Dim strEntNo As String
        strEntNo = Convert.ToString(no)


        Panel6.Visible = False
        Panel7.Visible = True

        ' Save is enabled only when URights.Edit is nonzero and Delete only when URights.Del is
        ' nonzero. Import mode then forces Delete off regardless of rights.
        If URights.Edit = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
        btndelete.Enabled = IIf(URights.Del = 0, False, True)
        Dim cmd3 As String
        cmd3 = ""
        If ImportData = True Then
            btndelete.Enabled = False


            ' Columns are ordered and aliased to match the local TrnPur query, so the ordinal
            ' reads below work in both modes. Constants fill fields with no remote source: 'R'
            ' shows CREDIT, 'RL' shows REGULAR, '0' is the cash book, and Book and the order
            ' number are blank. BillNo is cut to 15 characters, and ordinal 11 becomes Series-GRN
            ' number (for example series A and number 7 give "A-7"). The inner joins can return
            ' one row per GRN line; only the first is read.
            cmd3 = " Select TrnGrn.PurHead,TrnGrn.BillType,Left(TrnGrn.BillNo,15) as BillNO," & _
                                      "TrnGrn.BillDt,TrnGrn.CdSupplier," & _
                                      "'R' as CCTyp,TrnGrn.Amt,TrnGrn.Ta15,TrnGrn.RegCol,TrnGrn.ItoI,'' as Book," & _
                                      "TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS grnno  ,'' as Oth2 ,TrnGrn.BillAmtRemak,'0' as CshBk," & _
                                      "TrnMin.ChlnNo,'',TrnMin.TransNm,TrnMin.LrNo," & _
                                      "'RL',@CommId AS CommId,TrnGrn.AssVal,TrnGrn.RndOff,TrnGrn.PassingAmt,TrnGrn.BillAmt From TrnGrn " & _
                                      " INNER JOIN  TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo" & _
                                      " INNER JOIN  TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo" & _
                                      " INNER JOIN  TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo " & _
                                      " Where TrnGrn.Entno=@EntNo"


            cmd1 = New SqlCommand(cmd3, RemoteCn)
            ' The CommId field value is selected back as ordinal 20, so in import mode Comid
            ' starts from it.
            cmd1.Parameters.AddWithValue("@CommId", CommId.ToString)
            cmd1.Parameters.AddWithValue("@EntNo", strEntNo)
            ' Closing before opening releases any reader still open on the reused connection,
            ' since a connection serves one open reader at a time. The same close-then-open pair
            ' recurs before each ExecuteReader below.
            RemoteCn.Close()
            RemoteCn.Open()
        Else

            cmd1 = New SqlCommand("select PurHead,PTyp,InvNo,InvDt,CdLed,CCtyp,NtWt,Ta15,RegCol,ItoI," & _
                                     "Book,Oth1,Oth2,Remk,CshBk,ChnNo,OrderNo,Trans,LrNo,CbPurTyp,CdComi,AssVal,RndOff,PassingAmt,Ta15 from TrnPur " & _
                                     "where EntNo=@EntNo", cn)
            cmd1.Parameters.AddWithValue("@EntNo", strEntNo)

            cn.Close()
            cn.Open()
        End If

        dr = cmd1.ExecuteReader
        If dr.Read Then


            txtcode.Text = Convert.ToString(no)


            ' A column is used only when it is not DBNull and not exactly one space;
            ' Convert.ToString turns DBNull into "", so the first test does not throw. The else
            ' branches clear only the display box, so PurHd, Ac and RegCol keep their starting
            ' values.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                PurHd = Val(dr.GetValue(0))
            Else
                GridtxtPurHead.TextBox1.Text = ""
            End If

            ' Codes other than T, R, C and L leave cmbbilltype with whatever text it already had.
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                If dr.GetString(1) = "T" Then
                    cmbbilltype.Text = "TAX"
                ElseIf dr.GetString(1) = "R" Then
                    cmbbilltype.Text = "RETAIL"
                ElseIf dr.GetString(1) = "C" Then
                    cmbbilltype.Text = "CST"
                ElseIf dr.GetString(1) = "L" Then
                    cmbbilltype.Text = "LABOUR"
                End If
            Else
                cmbbilltype.Text = ""
            End If

            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                txtbillno.Text = dr.GetString(2)
            Else
                txtbillno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                dtpbilldt.Text = dr.GetDateTime(3)
            Else
                dtpbilldt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                Ac = dr.GetValue(4)
            Else
                GridtxtPartyNm.TextBox1.Text = ""
            End If

            ' There is no else here, so a blank or unknown CCTyp leaves cmbtype unchanged.
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                If dr.GetString(5) = "R" Then
                    cmbtype.Text = "CREDIT"
                ElseIf dr.GetString(5) = "C" Then
                    cmbtype.Text = "CASH"
                End If
            End If

            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                txtamt.Text = dr.GetValue(6)
            Else
                txtamt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                ' finalamt is a class field. It takes Ta15 here and keeps its previous value when
                ' the column is blank.
                txtnetamt.Text = dr.GetDouble(7)
                finalamt = dr.GetDouble(7)
            Else
                txtnetamt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(8)) <> " " And dr.IsDBNull(8) = False Then
                RegCol = dr.GetValue(8)
            Else
                GridtxtRegCol.TextBox1.Text = ""
            End If

            If Convert.ToString(dr.GetValue(10)) <> " " And dr.IsDBNull(10) = False Then
                txtbook.Text = dr.GetString(10)
            Else
                txtbook.Text = ""
            End If

            If Convert.ToString(dr.GetValue(11)) <> " " And dr.IsDBNull(11) = False Then
                txtother1.Text = dr.GetString(11)
            Else
                txtother1.Text = ""
            End If

            If Convert.ToString(dr.GetValue(12)) <> " " And dr.IsDBNull(12) = False Then
                txtother2.Text = dr.GetString(12)
            Else
                txtother2.Text = ""
            End If


            If Convert.ToString(dr.GetValue(13)) <> " " And dr.IsDBNull(13) = False Then
                txtrmk.Text = dr.GetString(13)
            Else
                txtrmk.Text = ""
            End If

            If Convert.ToString(dr.GetValue(14)) <> " " And dr.IsDBNull(14) = False Then
                cbcashbook.Text = dr.GetString(14)
            Else
                cbcashbook.Text = ""
            End If

            If Convert.ToString(dr.GetValue(15)) <> " " And dr.IsDBNull(15) = False Then
                txtchallanno.Text = dr.GetString(15)
            Else
                txtchallanno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(16)) <> " " And dr.IsDBNull(16) = False Then
                txtorderno.Text = dr.GetString(16)
            Else
                txtorderno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(17)) <> " " And dr.IsDBNull(17) = False Then
                txttrans.Text = dr.GetString(17)
            Else
                txttrans.Text = ""
            End If
            If Convert.ToString(dr.GetValue(18)) <> " " And dr.IsDBNull(18) = False Then
                txtlrno.Text = dr.GetString(18)
            Else
                txtlrno.Text = ""
            End If
            ' Taken together with the second test below, Comid ends up as ordinal 20 when it has a
            ' value and as the default commodity id otherwise.
            If Convert.ToString(dr.GetValue(20)) <> " " And dr.IsDBNull(20) = False Then
                Comid = dr.GetValue(20)

                Comid = ComidDefault
            Else
                Comid = ComidDefault
            End If

            If Convert.ToString(dr.GetValue(20)) <> " " And dr.IsDBNull(20) = False Then
                Comid = dr.GetValue(20)
            End If

            If Convert.ToString(dr.GetValue(21)) <> " " And dr.IsDBNull(21) = False Then
                txtassval.Text = dr.GetValue(21)
            Else
                txtassval.Text = ""
            End If

            If Convert.ToString(dr.GetValue(22)) <> " " And dr.IsDBNull(22) = False Then
                txtrndoff.Text = dr.GetDouble(22)
            Else
                txtrndoff.Text = ""
            End If

            If Convert.ToString(dr.GetValue(23)) <> " " And dr.IsDBNull(23) = False Then
                txtPassingAmt.Text = dr.GetDouble(23)
            Else
                txtPassingAmt.Text = ""
            End If

            Dim strCheck As String = "0"
            Dim strPurtyp As String = ""

            ' Only the exact string "1" ticks cbimtoimvat; any other value or a blank column
            ' unticks it.
            If Convert.ToString(dr.GetValue(9)) <> " " And dr.IsDBNull(9) = False Then
                strCheck = dr.GetString(9)
            End If

            If Convert.ToString(dr.GetValue(19)) <> " " And dr.IsDBNull(19) = False Then
                strPurtyp = dr.GetString(19)
            End If

            Dim strPurCode As String = ""
            Dim strPartyCode As String = ""
            Dim strTaxM As String = ""
            Dim strRCCode As String = ""
            Dim strCommCode As String = ""
            ' In import mode the remote codes are read by their aliases from the remote query
            ' before the reader is closed.
            If ImportData = True Then
                strPurCode = dr("PurHead").ToString
                strPartyCode = dr("CdSupplier").ToString
                strTaxM = dr("BillType").ToString()
                strRCCode = dr("RegCol").ToString
                strCommCode = dr("CommId").ToString
            End If

            If strCheck = "1" Then
                cbimtoimvat.Checked = True
            Else
                cbimtoimvat.Checked = False
            End If


            ' disppurtyp is a class field that is not reset here, so a blank or unknown code shows
            ' the previous entry's type. Import mode always supplies RL.
            If strPurtyp = "FD" Then
                disppurtyp = "FOOD"
            ElseIf strPurtyp = "RL" Then
                disppurtyp = "REGULAR"
            ElseIf strPurtyp = "PD" Then
                disppurtyp = "PESTISIDE"
            End If

            cbpurchasetype.Text = disppurtyp

            If ImportData = True Then
                ' Each remote code is passed to Insert_Ledger or Insert_MstGen, and the result is
                ' read back from Gen_Code. Clearing it first means a call that leaves it unset
                ' yields Val("") = 0 instead of the previous code.
                Gen_Code = ""
                Insert_Ledger(strPurCode)
                PurHd = Val(Gen_Code)

                Gen_Code = ""
                Insert_Ledger(strPartyCode)
                Ac = Val(Gen_Code)

                Gen_Code = ""
                Insert_MstGen(strRCCode, "REGCOLOUM")
                ' RegCol is a String, so the numeric code is stored as its text form for the later
                ' @MstId parameter.
                RegCol = Val(Gen_Code)

                Gen_Code = ""
                Insert_MstGen(strCommCode, "COMMODITY")
                Comid = Val(Gen_Code)
                Gen_Code = ""

                cmd1.Dispose()
                RemoteCn.Close()
            End If

            ' In local mode this closes cn and with it the header reader dr.
            cn.Close()

            If ImportData = True Then
                ' Both modes run the same query. Only the connection differs, and the entry number
                ' must be the remote one in import mode.
                sql1 = "SELECT CdAcc,LedDesc FROM TrnLedger where ((Etyp='Pdr' and Serial=3) Or (Etyp='Pcr' and Serial=3)) and Entno=@EntNo"
                cmd1 = New SqlCommand(sql1, RemoteCn)
                cmd1.Parameters.AddWithValue("@EntNo", strEntNo)
                RemoteCn.Close()
                RemoteCn.Open()
            Else
                sql1 = "SELECT CdAcc,LedDesc FROM TrnLedger where ((Etyp='Pdr' and Serial=3) Or (Etyp='Pcr' and Serial=3)) and Entno=@EntNo"
                cmd1 = New SqlCommand(sql1, cn)
                cmd1.Parameters.AddWithValue("@EntNo", strEntNo)
                cn.Close()
                cn.Open()
            End If

            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                ' Both CdDebit and CdCredit take CdAcc from the first row returned, whichever Etyp
                ' it has. LedDesc goes to txtJVRemark.
                CdDebit = dr1(0).ToString
                CdCredit = dr1(0).ToString
                txtJVRemark.Text = dr1(1).ToString

                If ImportData = True Then
                    Gen_Code = ""
                    Insert_Ledger(CdDebit)
                    CdDebit = Val(Gen_Code)
                    Gen_Code = ""
                    Insert_Ledger(CdCredit)
                    CdCredit = Val(Gen_Code)
                    Gen_Code = ""
                End If
            End If

            If ImportData = True Then
                RemoteCn.Close()
            Else
                cn.Close()
            End If

            ' This and the following lookups run on cn in both modes, so they see the codes as set
            ' above. A code with no match leaves the box as it was.
            sql1 = "SELECT LedNme FROM MstLedger where CdLed=@CdLed"
            cmd1 = New SqlCommand(sql1, cn)
            cmd1.Parameters.AddWithValue("@CdLed", CdDebit)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                gridtxtJVAc.TextBox1.Text = dr1(0).ToString
            End If
            cn.Close()

            sql1 = "SELECT MstLedger.LedNme FROM MstLedger where cdled=@CdLed"
            cmd1 = New SqlCommand(sql1, cn)
            cmd1.Parameters.AddWithValue("@CdLed", PurHd.ToString)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                GridtxtPurHead.TextBox1.Text = dr1.GetString(0)
                ' The grid text control is shrunk to its inner TextBox height after a name is
                ' placed in it.
                GridtxtPurHead.Height = GridtxtPurHead.TextBox1.Height
            End If
            cn.Close()

            sql1 = "SELECT MstLedger.LedNme FROM MstLedger where cdled=@CdLed"
            cmd1 = New SqlCommand(sql1, cn)
            cmd1.Parameters.AddWithValue("@CdLed", Ac.ToString)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                GridtxtPartyNm.TextBox1.Text = dr1.GetString(0)
                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
            End If
            cn.Close()

            sql1 = "select Name from mstgen where MStName = 'REGCOLOUM' and MstId=@MstId"
            cmd1 = New SqlCommand(sql1, cn)
            cmd1.Parameters.AddWithValue("@MstId", RegCol.ToString)
            cn.Close()
            cn.Open()

            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                GridtxtRegCol.TextBox1.Text = dr1.GetString(0)
                GridtxtRegCol.Height = GridtxtPurHead.TextBox1.Height
            End If

            cn.Close()
        End If

        ' This runs whether or not a header row was found, so the remote connection is always
        ' released before the local queries below.
        If ImportData = True Then
            RemoteCn.Close()
        End If

        cn.Close()
        ' The address is found by party name text, not by code, so it depends on GridtxtPartyNm
        ' being filled above; with duplicate names the first row wins. Filled fields are joined
        ' with single spaces and blank ones add nothing, so Address1 "A", Address2 null and City
        ' "B" give "A B".
        cmd = New SqlCommand("select Address1,Address2,City,District,State from MstLedger " & _
                                 "where LedNme=@LedNme", cn)
        cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)

        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            Dim Address As String
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                Address = dr.GetString(0)
            Else
                Address = ""
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                Address = Address & " " & dr.GetString(1)
            Else
                Address = Address & ""
            End If

            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                Address = Address & " " & dr.GetString(2)
            Else
                Address = Address & ""
            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                Address = Address & " " & dr.GetString(3)
            Else
                Address = Address & ""
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                Address = Address & " " & dr.GetString(4)
            Else
                Address = Address & ""
            End If

            txtadd1.Text = Address
        End If


        ' Comid is 0 when no header row was read. If no name matches, cmbcomd keeps the default
        ' commodity text set at the start.
        cmd = New SqlCommand("select Name from mstgen where MStName = 'COMMODITY' and mstid = @MstId Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@MstId", Convert.ToString(Comid))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader


        If dr.Read Then
            cmbcomd.Text = dr.GetString(0)
        End If
        cn.Close()

        cn.Close()
        ' Setting Rows to 1 and then 2 drops every earlier item line and leaves the header row
        ' plus one empty row to fill.
        MSF.Rows = 1
        MSF.Rows = 2
        Dim cmd2 As String
        cmd2 = ""
        X = ""


        ' The item columns line up with the local query below. Approved quantity stands in for
        ' quantity, scheme and free-piece values are 0, and description, maker, batch and expiry
        ' are blank. TrnMINL.CdPoNo is a twentieth column that the loop does not read.
        If ImportData = True Then
            cmd2 = "SELECT MstItm.CdItem,MstItm.ItemNme,'',MstGen.Name,TrnMINL.Approvedqty, TrnMINL.Rate, TrnMINL.DisPer, TrnMINL.DisAmt, " & _
                                "0,0,TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.Amount,0 ,  " & _
                                " TrnMINL.AVatPer, TrnMINL.AVatAmt,'','','',TrnMINL.CdPoNo  " & _
                                "FROM TrnGRN " & _
                                "INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo " & _
                                "INNER JOIN TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo " & _
                                "INNER JOIN TrnMINL ON TrnInspection.MinEntNo = TrnMINL.EntNo " & _
                                "INNER JOIN  MstGen ON TrnMinl.CdUnit = MstGen.MstID " & _
                                "INNER JOIN  MstItm ON TrnMINL.CdItem = MstItm.CdItem " & _
                                "WHERE MstGen.MstName = 'UNIT' and TrnGRN.EntNo= @EntNo ORDER BY TrnMINL.Autono"
        Else
            cmd2 = "SELECT MstItm.CdItem, MstItm.ItemNme, TrnPurL.ItmDesc, MstGen.Name, " & _
           "TrnPurL.ItQty, TrnPurL.Rate, TrnPurL.DisPer, TrnPurL.DisAmt, " & _
            "TrnPurL.SkimPer, TrnPurL.SkimAmt, TrnPurL.VatPer, TrnPurL.VatAmt, " & _
         "TrnPurL.ItAmt, TrnPurL.FrPieces, TrnPurL.AVatPer, TrnPurL.AVatAmt, " & _
              "TrnPurL.MfgComp, TrnPurL.BatchNo, TrnPurL.ExpDt " & _
           "FROM TrnPurL INNER JOIN MstGen ON TrnPurL.Unit = MstGen.MstID INNER JOIN MstItm ON TrnPurL.CdItem = MstItm.CdItem " & _
         "WHERE MstGen.MstName = 'UNIT' AND TrnPurL.Entno = @EntNo ORDER BY TrnPurL.Autono"
        End If

        If ImportData = True Then
            cmd1 = New SqlCommand(cmd2, RemoteCn)
            ' Both branches bind txtcode.Text, which holds no only when the header row was found.
            cmd1.Parameters.AddWithValue("@EntNo", txtcode.Text)
            RemoteCn.Close()
            RemoteCn.Open()
        Else
            cmd1 = New SqlCommand(cmd2, cn)
            cmd1.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ' No close is needed first here, because cn was closed just above.
            cn.Open()
        End If

        dr1 = cmd1.ExecuteReader

        ' Each reader row is written into the current MSF.Row. Item code goes to grid column 0,
        ' name to 4, description to 6 and unit to 8. Quantity, rate, discount, scheme, VAT and
        ' amount go to the even columns 22 to 38, free pieces to 20, additional VAT percent and
        ' amount to 39 and 37, and maker, batch and expiry to 14, 16 and 18.
        While dr1.Read
            If Convert.ToString(dr1.GetValue(0)) <> "" And dr1.IsDBNull(0) = False Then
                sno = dr1.GetValue(0)
                MSF.TextMatrix(MSF.Row, 0) = sno.ToString
            End If
            ' Column 1 holds the running serial, which is the grid row index.
            MSF.TextMatrix(MSF.Row, 1) = MSF.Row.ToString

            If Convert.ToString(dr1.GetValue(1)) <> "" And dr1.IsDBNull(1) = False Then
                sno = dr1.GetString(1)
                MSF.TextMatrix(MSF.Row, 4) = sno.ToString
            End If

            If Convert.ToString(dr1.GetValue(2)) <> "" And dr1.IsDBNull(2) = False Then
                sno = dr1.GetString(2)
                MSF.TextMatrix(MSF.Row, 6) = sno.ToString
            End If

            If Convert.ToString(dr1.GetValue(3)) <> "" And dr1.IsDBNull(3) = False Then
                sno = dr1.GetString(3)
                MSF.TextMatrix(MSF.Row, 8) = sno.ToString
            End If

            If Convert.ToString(dr1.GetValue(4)) <> "" And dr1.IsDBNull(4) = False Then
                d = dr1.GetDouble(4)
                MSF.TextMatrix(MSF.Row, 22) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(5)) <> "" And dr1.IsDBNull(5) = False Then
                d = dr1.GetDouble(5)
                MSF.TextMatrix(MSF.Row, 24) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(6)) <> "" And dr1.IsDBNull(6) = False Then
                d = dr1.GetDouble(6)
                MSF.TextMatrix(MSF.Row, 26) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(7)) <> "" And dr1.IsDBNull(7) = False Then
                d = dr1.GetDouble(7)
                MSF.TextMatrix(MSF.Row, 28) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(8)) <> "" And dr1.IsDBNull(8) = False Then
                d = dr1.GetValue(8)
                MSF.TextMatrix(MSF.Row, 30) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(9)) <> "" And dr1.IsDBNull(9) = False Then
                d = dr1.GetValue(9)
                MSF.TextMatrix(MSF.Row, 32) = d.ToString
            End If


            If Convert.ToString(dr1.GetValue(10)) <> "" And dr1.IsDBNull(10) = False Then
                d = dr1.GetValue(10)
                MSF.TextMatrix(MSF.Row, 34) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(11)) <> "" And dr1.IsDBNull(11) = False Then
                d = dr1.GetValue(11)
                MSF.TextMatrix(MSF.Row, 36) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(12)) <> "" And dr1.IsDBNull(12) = False Then
                d = dr1.GetValue(12)
                MSF.TextMatrix(MSF.Row, 38) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(13)) <> "" And dr1.IsDBNull(13) = False Then
                sno = dr1.GetValue(13)
                MSF.TextMatrix(MSF.Row, 20) = sno.ToString
            End If

            If Convert.ToString(dr1.GetValue(14)) <> "" And dr1.IsDBNull(14) = False Then
                d = dr1.GetValue(14)
                MSF.TextMatrix(MSF.Row, 39) = d.ToString
            End If

            If Convert.ToString(dr1.GetValue(15)) <> "" And dr1.IsDBNull(15) = False Then
                d = dr1.GetValue(15)
                MSF.TextMatrix(MSF.Row, 37) = d.ToString
            End If


            If Convert.ToString(dr1.GetValue(16)) <> "" And dr1.IsDBNull(16) = False Then
                sno = dr1.GetValue(16)
                MSF.TextMatrix(MSF.Row, 14) = sno.ToString
            End If

            If Convert.ToString(dr1.GetValue(17)) <> "" And dr1.IsDBNull(17) = False Then
                ' The batch number passes through the Integer n, so it must hold a whole number.
                n = dr1.GetValue(17)
                MSF.TextMatrix(MSF.Row, 16) = n.ToString
            End If

            If Convert.ToString(dr1.GetValue(18)) <> "" And dr1.IsDBNull(18) = False Then
                Dim str As String
                If dr1.GetValue(18) = "" Then
                    str = ""
                Else
                    str = dr1.GetValue(18)
                End If
                MSF.TextMatrix(MSF.Row, 18) = str.ToString
            End If

            ' Column 40 copies the quantity through Val, so an empty or non-numeric quantity is
            ' stored as "0".
            MSF.TextMatrix(MSF.Row, 40) = Val(MSF.TextMatrix(MSF.Row, 22)).ToString

            ' The grid grows by one row per item and the current row moves onto it, so a blank row
            ' always follows the last item.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1

        End While

        If ImportData = True Then
            ' fillNewItem runs only in import mode and only after every line has been placed in
            ' MSF.
            fillNewItem()
        End If


        Dim tax As Double

        If ImportData = True Then
            ' The 28 columns are 14 percent/amount pairs, so pair k sits at ordinals 2k-2 and
            ' 2k-1.
            cmd = New SqlCommand("select tp1,ta1,tp2,ta2,tp3,ta3,tp4,ta4,tp5,ta5,tp6,ta6,tp7,ta7,tp8,ta8,tp9,ta9,tp10,ta10,tp11,ta11,tp12,ta12,tp13,ta13,tp14,ta14 from TrnGrn " & _
                            "where EntNo = @EntNo", RemoteCn)
            cmd.Parameters.AddWithValue("@EntNo", strEntNo)

            RemoteCn.Close()
            RemoteCn.Open()
        Else
            cmd = New SqlCommand("select tp1,ta1,tp2,ta2,tp3,ta3,tp4,ta4,tp5,ta5,tp6,ta6,tp7,ta7,tp8,ta8,tp9,ta9,tp10,ta10,tp11,ta11,tp12,ta12,tp13,ta13,tp14,ta14 from TrnPur " & _
                            "where EntNo = @EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", strEntNo)
            cn.Close()
            cn.Open()
        End If

        dr = cmd.ExecuteReader

        cnt = 1
        Dim f As Integer
        f = 0
        ch = 0

        If dr.Read Then
            ' Column 7 of each MSF1 row names its tax slot, which must be 1 to 14 or the ordinal
            ' falls outside the reader. For example slot 3 reads ordinals 4 and 5 (tp3 and ta3)
            ' into grid columns 3 and 4. A blank or null value is shown as "0".
            For cnt = 1 To MSF1.Rows - 1
                f = Val(MSF1.TextMatrix(cnt, 7))
                If Convert.ToString(dr.GetValue(f * 2 - 2)) <> " " And IsDBNull(dr.GetValue(f * 2 - 2)) = False Then
                    tax = dr.GetDouble(f * 2 - 2)
                    MSF1.TextMatrix(cnt, 3) = tax.ToString
                Else
                    tax = 0
                    MSF1.TextMatrix(cnt, 3) = tax.ToString
                End If

                If Convert.ToString(dr.GetValue(f * 2 - 1)) <> " " And IsDBNull(dr.GetValue(f * 2 - 1)) = False Then
                    tax = dr.GetDouble(f * 2 - 1)
                    MSF1.TextMatrix(cnt, 4) = tax.ToString
                Else
                    tax = 0
                    MSF1.TextMatrix(cnt, 4) = tax.ToString
                End If

                f = f + 2
                If cnt = MSF1.Rows Then
                    cn.Close()
                    Exit Sub
                End If
            Next
            ' With no tax row, MSF1 keeps its existing values. Import mode also closes the reader
            ' and RemoteCn just below.
            cn.Close()
        End If

        If ImportData = True Then
            dr.Close()
            RemoteCn.Close()
        End If

        ' The cursor is left on the purchase-head field once loading ends.
        GridtxtPurHead.TextBox1.Focus()
    End Sub
End Class
End Namespace
