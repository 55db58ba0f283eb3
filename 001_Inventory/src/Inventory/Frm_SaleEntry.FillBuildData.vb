' Loads one saved sale, chosen by its entry number, into the sale entry form. The TrnSale header
' fills the header controls first, and the codes kept from it are then turned into names through
' MstLedger and mstgen. Next the party's address is built, the line grid MSF is filled from
' TrnSaleL with item, unit, work order and equipment data, and MSF1 gets the amounts for each tax
' slot. Every query shares the form-level connection cn and the form fields cmd, cmd1, dr and dr1,
' closing and reopening cn before each command; lookups made while the line reader is open go
' through ConCommit. Later steps depend on earlier ones: name lookups use codes taken from the
' header, and the address query keys on the party name just shown.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The entry number no is the EntNo of TrnSale and TrnSaleL and becomes the string l used in
    ''' the header and tax queries. If no header row matches, the header controls keep their old
    ''' values, but the address, line grid and tax steps still run.
    ''' </summary>
    Private Sub FillBuildData(ByVal no As Integer)
        Dim ItoIFlag As String
        Dim rs, l As String
        Dim Mytax As String
        Dim vrtamt As Double
        Dim CtCd As String
        Dim Adr As String
        Dim i As Integer, j As Integer
        Dim vrnt As Double
        Dim str1 As String
        Dim pendingQty As Double
        Dim frpc As String = ""
        Dim inval As String
        Dim accode1 As String
        Dim Accode2 As String
        Dim PidNo As Integer
        Dim DeptId As Integer
        Dim PartyCd As Integer
        Dim SalHeadCd As Integer
        Dim ComiId As Integer
        Dim k As Integer
        Dim TaxVal As Double
        Dim str2 As String
        Dim AgId As String
        Dim AgNm As String
        l = Convert.ToString(no)
        Panel6.Visible = False
        Panel7.Visible = True
        ' Save stays enabled when the user has either the edit or the add right, and only lacking
        ' both disables it; it can still be turned off further down for a work order entry in edit
        ' mode.
        If (URights.Edit = False) And (URights.Add = False) Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If

        ' Delete follows the delete right alone.
        btndelete.Enabled = IIf(URights.Del = False, False, True)
        str2 = ""
        ' The entry type is shown from the record but cannot be changed by the user for a loaded
        ' sale.
        cmbEntryType.Enabled = False
        cmd1 = New SqlCommand("select SalHead,PTyp,InvNo,InvDt,CdLed,CCtyp,NtWt,Ta15,RegCol,ItoI," & _
                              "Book,Oth1,Oth2,Remk,CshBk,ChnNo,OrderNo,Trans,LrNo,cbSalTyp,CdComi," & _
                              "AssVal,RndOff,0.00,Ta15,OrderType,CdDept" & _
                              " from TrnSale where EntNo='" & l & "'", cn)
        ' Closing first means Open does not throw when an earlier step left cn open; the same
        ' close-then-open pair comes before every command below.
        cn.Close()
        cn.Open()
        dr = cmd1.ExecuteReader
        If dr.Read Then
            ' The entry number is copied to txtcode only when its header row exists.
            txtcode.Text = Convert.ToString(no)
            ' Each header column is used only when it is neither NULL nor a single space;
            ' Convert.ToString turns DBNull into an empty string, so the comparison does not fail
            ' on NULL. SalHead is stored as text and converted with CInt, which throws if the text
            ' is not numeric.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                SalHeadCd = CInt(dr.GetString(0))
            Else
                Me.GridtxtSalHead.TextBox1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                ' Bill type codes T, R, C and L map to the four combo texts; any other non-blank
                ' code leaves the combo's current text as it was.
                If dr.GetString(1) = "T" Then
                    Me.cmbbilltype.Text = "TAX"
                ElseIf dr.GetString(1) = "R" Then
                    Me.cmbbilltype.Text = "RETAIL"
                ElseIf dr.GetString(1) = "C" Then
                    Me.cmbbilltype.Text = "CST"
                ElseIf dr.GetString(1) = "L" Then
                    Me.cmbbilltype.Text = "LABOUR"
                End If
            Else
                Me.cmbbilltype.Text = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                Me.txtbillno.Text = dr.GetString(2)
            Else
                Me.txtbillno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                Me.dtpbilldt.Text = dr.GetDateTime(3)
            Else
                Me.dtpbilldt.Text = ""
            End If
            ' The department column is compared with an empty string instead of a single space;
            ' when it is absent DeptId stays 0, and the department lookup then searches for MstId
            ' 0.
            If Convert.ToString(dr.GetValue(26)) <> "" And Not dr.IsDBNull(26) Then
                DeptId = CInt(dr.GetValue(26))
            Else
                Me.gridtxtDepartment.TextBox1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                PartyCd = CInt(dr.GetValue(4))
            Else
                Me.GridtxtPartyNm.TextBox1.Text = ""
            End If
            ' R shows CREDIT and C shows CASH; with no else branch, a blank or unknown code keeps
            ' the previous selection.
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                If dr.GetString(5) = "R" Then
                    Me.cmbtype.Text = "CREDIT"
                ElseIf dr.GetString(5) = "C" Then
                    Me.cmbtype.Text = "CASH"
                End If
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                Me.txtamt.Text = dr.GetValue(6)
            Else
                Me.txtamt.Text = ""
            End If
            ' The net amount goes both to the text box and to the form field finalamt. GetDouble
            ' does no conversion, so the column must come back as a float.
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                Me.txtnetamt.Text = dr.GetDouble(7)
                finalamt = dr.GetDouble(7)
            Else
                Me.txtnetamt.Text = ""
            End If
            ' The RegCol code is only kept here as frpc, and its name is looked up further down in
            ' mstgen; when it is blank, frpc stays empty and that lookup finds nothing.
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                frpc = dr.GetValue(8)
            Else
                Me.GridtxtRegCol.TextBox1.Text = ""
            End If
            ' Columns 10 to 18 are text fields copied straight to their boxes, and a blank or NULL
            ' value clears the box.
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                Me.txtbook.Text = dr.GetString(10)
            Else
                Me.txtbook.Text = ""
            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                Me.txtother1.Text = dr.GetString(11)
            Else
                Me.txtother1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                Me.txtother2.Text = dr.GetString(12)
            Else
                Me.txtother2.Text = ""
            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                Me.txtrmk.Text = dr.GetString(13)
            Else
                Me.txtrmk.Text = ""
            End If
            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                Me.cbcashbook.Text = dr.GetString(14)
            Else
                Me.cbcashbook.Text = ""
            End If
            If Convert.ToString(dr.GetValue(15)) <> " " And Not dr.IsDBNull(15) Then
                Me.txtchallanno.Text = dr.GetString(15)
            Else
                Me.txtchallanno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(16)) <> " " And Not dr.IsDBNull(16) Then
                Me.txtorderno.Text = dr.GetString(16)
            Else
                Me.txtorderno.Text = ""
            End If
            If Convert.ToString(dr.GetValue(17)) <> " " And Not dr.IsDBNull(17) Then
                Me.txttrans.Text = dr.GetString(17)
            Else
                Me.txttrans.Text = ""
            End If
            If Convert.ToString(dr.GetValue(18)) <> " " And Not dr.IsDBNull(18) Then
                Me.txtlrno.Text = dr.GetString(18)
            Else
                Me.txtlrno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(20)) <> " " And Not dr.IsDBNull(20) Then
                ComiId = dr.GetValue(20)
            End If
            If Convert.ToString(dr.GetValue(21)) <> " " And Not dr.IsDBNull(21) Then
                Me.txtassval.Text = dr.GetValue(21)
            Else
                Me.txtassval.Text = ""
            End If
            If Convert.ToString(dr.GetValue(22)) <> " " And Not dr.IsDBNull(22) Then
                Me.txtrndoff.Text = dr.GetDouble(22)
            Else
                Me.txtrndoff.Text = ""
            End If
            ' No header column feeds the passing amount, so it is cleared on every load.
            Me.txtPassingAmt.Text = ""
            ' These defaults hold when the columns are blank: ItoIFlag "0" leaves chkimtoimvat
            ' unchecked, and an empty Mytax matches none of the sale type codes.
            ItoIFlag = "0"
            Mytax = ""

            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                ItoIFlag = dr.GetString(9)
            End If
            If Convert.ToString(dr.GetValue(19)) <> " " And Not dr.IsDBNull(19) Then
                Mytax = dr.GetString(19)
            End If
            ' OrderType W selects Work Order, while D and any other non-blank code select Direct;
            ' a blank or NULL value keeps the previous selection.
            If Convert.ToString(dr.GetValue(25)) <> " " And Not dr.IsDBNull(25) Then
                If dr.GetString(25) = "W" Then
                    cmbEntryType.SelectedItem = "Work Order"
                ElseIf dr.GetString(25) = "D" Then
                    cmbEntryType.SelectedItem = "Direct"
                Else
                    cmbEntryType.SelectedItem = "Direct"
                End If
            End If
            ' This test reads cmbEntryType after the header above sets it from the record.
            If cmbEntryType.Text = "Work Order" And lblmode.Text = "Edit Mode" Then
                btnsave.Enabled = False
            End If
            AgId = ""
            AgNm = ""
            accode1 = ""
            Accode2 = ""
            CtCd = ""
            If ItoIFlag = "1" Then
                Me.chkimtoimvat.Checked = True
            Else
                Me.chkimtoimvat.Checked = False
            End If

            ' FD, RL and PD set the form field dispSaltyp. Any other code leaves dispSaltyp at
            ' whatever an earlier load or the form set, and that value is still copied into
            ' cbSaletype.
            If Mytax = "FD" Then
                dispSaltyp = "FOOD"
            ElseIf Mytax = "RL" Then
                dispSaltyp = "REGULAR"
            ElseIf Mytax = "PD" Then
                dispSaltyp = "PESTISIDE"
            End If
            Me.cbSaletype.Text = dispSaltyp
            ' Reads this entry's serial-3 ledger posting, whether Sdr or Scr. Only the first row
            ' is used, and its account code becomes both CdDebit and CdCredit; with no such row,
            ' both fields keep their previous values.
            sql1 = "SELECT CdAcc,LedDesc FROM TrnLedger where ((Etyp='Sdr' and Serial=3) Or " & _
                   "(Etyp='Scr' and Serial=3)) and Entno='" & l & "'"
            cmd1 = New SqlCommand(sql1, cn)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                CdDebit = dr1(0).ToString
                CdCredit = dr1(0).ToString
                txtJVRemark.Text = dr1(1).ToString
            End If
            cn.Close()
            sql1 = "SELECT LedNme FROM MstLedger where CdLed=@CdLed"
            cmd1 = New SqlCommand(sql1, cn)
            ' Appending an empty string turns a Nothing CdDebit into an empty parameter value, so
            ' the query just finds no ledger.
            cmd1.Parameters.AddWithValue("@CdLed", CdDebit & "")
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                gridtxtJVAc.TextBox1.Text = dr1(0).ToString
            End If
            cn.Close()
            ' SalHeadCd and PartyCd are 0 when their header columns were blank, so these lookups
            ' then search for ledger code '0'. A match also sets the grid text box to the height
            ' of its inner text box.
            sql1 = "SELECT MstLedger.LedNme FROM MstLedger where cdled='" & SalHeadCd.ToString & "'"
            cmd1 = New SqlCommand(sql1, cn)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                GridtxtSalHead.TextBox1.Text = dr1.GetString(0)
                GridtxtSalHead.Height = GridtxtSalHead.TextBox1.Height
            End If
            cn.Close()
            sql1 = "SELECT MstLedger.LedNme FROM MstLedger where cdled='" & PartyCd.ToString & "'"
            cmd1 = New SqlCommand(sql1, cn)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                GridtxtPartyNm.TextBox1.Text = dr1.GetString(0)
                GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
            End If
            cn.Close()
            ' Looks up the name for frpc among mstgen entries of kind REGCOLOUM.
            sql1 = "select Name from mstgen where MStName = 'REGCOLOUM' and MstId=@MstId"
            cmd1 = New SqlCommand(sql1, cn)
            cmd1.Parameters.AddWithValue("@MstId", frpc.ToString)
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            If dr1.Read Then
                GridtxtRegCol.TextBox1.Text = dr1.GetString(0)
                GridtxtRegCol.Height = GridtxtSalHead.TextBox1.Height
            End If
            cn.Close()
            ' Every matching row overwrites the department box, so the last row read is the one
            ' shown.
            cmd = New SqlCommand("select Name from mstgen where mstname='DEPARTMENT' and MstId = " & DeptId, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            Do While dr.Read
                Me.gridtxtDepartment.TextBox1.Text = dr.GetValue(0)
            Loop
            cn.Close()

        End If

        cn.Close()
        ' Runs even when no header row was found and keys on whatever party name the box holds
        ' then. If several ledgers share that name, the first row returned is used.
        cmd = New SqlCommand("select Address1,Address2,City,District,State from MstLedger where " & _
                             "LedNme=@LedNme", cn)
        cmd.Parameters.AddWithValue("@LedNme", Me.GridtxtPartyNm.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' Address parts are joined with single spaces, and NULL or single-space parts are
            ' skipped: Address1 "12 Main", Address2 NULL and City "Pune" give "12 Main Pune". A
            ' missing Address1 leaves a leading space before the next part.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                Adr = dr.GetString(0)
            Else
                Adr = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                Adr = Adr & " " & dr.GetString(1)
            Else
                Adr = Adr & ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                Adr = Adr & " " & dr.GetString(2)
            Else
                Adr = Adr & ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                Adr = Adr & " " & dr.GetString(3)
            Else
                Adr = Adr & ""
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                Adr = Adr & " " & dr.GetString(4)
            Else
                Adr = Adr & ""
            End If
            Me.txtadd1.Text = Adr
        End If

        Me.cmbcomd.Text = "SALE"
        cn.Close()
        ' Setting Rows to 1 and then 2 cuts the line grid back to its first row plus one blank
        ' row, so lines from an entry loaded earlier do not remain.
        Me.MSF.Rows = 1
        Me.MSF.Rows = 2
        rs = ""
        inval = ""
        ' The inner joins keep only lines whose unit exists in MstGen as a UNIT and whose item
        ' exists in MstItm. The left join adds the work order line for the same work order and
        ' item, and PendQty is NULL where there is none. Rows come back in Autono order, which
        ' sets the order of the grid lines.
        rs = "SELECT MstItm.CdItem, MstItm.ItemNme, TrnSaleL.ItmDesc, MstGen.Name, TrnSaleL.ItQty, " & _
             "TrnSaleL.Rate, TrnSaleL.DisPer, TrnSaleL.DisAmt, TrnSaleL.SkimPer, TrnSaleL.SkimAmt, " & _
             "TrnSaleL.VatPer, TrnSaleL.VatAmt, TrnSaleL.ItAmt, TrnSaleL.FrPieces, TrnSaleL.AVatPer, " & _
             "TrnSaleL.AVatAmt, TrnSaleL.MfgComp, TrnSaleL.BatchNo, TrnSaleL.ExpDt,TrnWorkOrderl.PendQty," & _
             "TrnSaleL.CdWONo,TrnSaleL.CdEqpNo " & _
             "FROM TrnSaleL INNER JOIN MstGen " & _
             "ON TrnSaleL.Unit = MstGen.MstID INNER JOIN MstItm " & _
             "ON TrnSaleL.CdItem = MstItm.CdItem Left Outer Join TrnWorkOrderL" & _
             " on (TrnSaleL.CdWONo=TrnWorkOrderl.Entno And TrnSaleL.CdItem=TrnWorkOrderl.CdItem)" & _
             "WHERE MstGen.MstName = 'UNIT' AND TrnSaleL.Entno = @EntNo " & _
             "ORDER BY TrnSaleL.Autono"
        ' Cleared before the loop because work order numbers are added to it line by line.
        CheckedListBox1.Items.Clear()
        cmd1 = New SqlCommand(rs, cn)
        cmd1.Parameters.AddWithValue("@EntNo", l)
        cn.Open()
        dr1 = cmd1.ExecuteReader
        Dim MyStr As String
        ' Each record fills the grid's current Row, and column 1 gets the row number itself as the
        ' line's serial. Blank or NULL columns leave their cells untouched.
        Do While dr1.Read
            If Convert.ToString(dr1.GetValue(0)) <> "" And Not dr1.IsDBNull(0) Then
                MyStr = dr1.GetValue(0)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 0, MyStr.ToString)
            End If
            Me.MSF.set_TextMatrix(Me.MSF.Row, 1, Me.MSF.Row.ToString)
            If Convert.ToString(dr1.GetValue(1)) <> "" And Not dr1.IsDBNull(1) Then
                MyStr = dr1.GetString(1)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 4, MyStr.ToString)
            End If
            If Convert.ToString(dr1.GetValue(2)) <> "" And Not dr1.IsDBNull(2) Then
                MyStr = dr1.GetString(2)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 6, MyStr.ToString)
            End If
            If Convert.ToString(dr1.GetValue(3)) <> "" And Not dr1.IsDBNull(3) Then
                MyStr = dr1.GetString(3)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 8, MyStr.ToString)
            End If
            ' Column 21 gets the work order's pending quantity plus this line's own quantity, so
            ' PendQty 5 and ItQty 3 give 8. Lines without a matching work order line get nothing
            ' in that column.
            If Convert.ToString(dr1.GetValue(19)) <> "" And Not dr1.IsDBNull(19) Then
                pendingQty = dr1.GetDouble(19)
                If Convert.ToString(dr1.GetValue(4)) <> "" And Not dr1.IsDBNull(4) Then
                    pendingQty = pendingQty + dr1.GetDouble(4)
                End If
                Me.MSF.set_TextMatrix(Me.MSF.Row, 21, pendingQty.ToString)
            End If
            If Convert.ToString(dr1.GetValue(4)) <> "" And Not dr1.IsDBNull(4) Then
                vrnt = dr1.GetDouble(4)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 22, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(5)) <> "" And Not dr1.IsDBNull(5) Then
                vrnt = dr1.GetDouble(5)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 24, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(6)) <> "" And Not dr1.IsDBNull(6) Then
                vrnt = dr1.GetDouble(6)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 26, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(7)) <> "" And Not dr1.IsDBNull(7) Then
                vrnt = dr1.GetDouble(7)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 28, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(8)) <> "" And Not dr1.IsDBNull(8) Then
                vrnt = dr1.GetValue(8)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 30, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(9)) <> "" And Not dr1.IsDBNull(9) Then
                vrnt = dr1.GetValue(9)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 32, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(10)) <> "" And Not dr1.IsDBNull(10) Then
                vrnt = dr1.GetValue(10)
                ' The VAT percent goes to column 34.
                Me.MSF.set_TextMatrix(Me.MSF.Row, 34, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(11)) <> "" And Not dr1.IsDBNull(11) Then
                vrnt = dr1.GetValue(11)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 36, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(12)) <> "" And Not dr1.IsDBNull(12) Then
                vrnt = dr1.GetValue(12)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 38, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(13)) <> "" And Not dr1.IsDBNull(13) Then
                MyStr = dr1.GetValue(13)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 20, MyStr.ToString)
            End If
            If Convert.ToString(dr1.GetValue(14)) <> "" And Not dr1.IsDBNull(14) Then
                vrnt = dr1.GetValue(14)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 39, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(15)) <> "" And Not dr1.IsDBNull(15) Then
                vrnt = dr1.GetValue(15)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 37, vrnt.ToString)
            End If
            If Convert.ToString(dr1.GetValue(16)) <> "" And Not dr1.IsDBNull(16) Then
                MyStr = dr1.GetValue(16)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 14, MyStr.ToString)
            End If
            If Convert.ToString(dr1.GetValue(17)) <> "" And Not dr1.IsDBNull(17) Then
                MyStr = Convert.ToString(dr1.GetValue(17))
                Me.MSF.set_TextMatrix(Me.MSF.Row, 16, MyStr)
            End If
            If Convert.ToString(dr1.GetValue(18)) <> "" And Not dr1.IsDBNull(18) Then
                If dr1.GetValue(18) = "" Then
                    str1 = ""
                Else
                    str1 = dr1.GetValue(18)
                End If
                Me.MSF.set_TextMatrix(Me.MSF.Row, 18, str1.ToString)
            End If
            ' The work order lookup uses ConCommit because cn is still serving dr1, and a
            ' connection carries only one open reader unless multiple active result sets are
            ' enabled. Every line with a work order adds its order number, so a work order shared
            ' by several lines is listed once per line.
            If Convert.ToString(dr1.GetValue(20)) <> "" And Not dr1.IsDBNull(20) Then
                i = dr1.GetValue(20)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 42, i.ToString)
                rs = "Select OrderNo From TrnWorkOrder Where Entno='" & i.ToString & "'"
                cmd = New SqlCommand(rs, ConCommit)
                ConCommit.Close()
                ConCommit.Open()
                dr = cmd.ExecuteReader
                Do While dr.Read
                    CheckedListBox1.Items.Add(dr(0).ToString)
                Loop
                ConCommit.Close()
            End If
            If Convert.ToString(dr1.GetValue(21)) <> "" And Not dr1.IsDBNull(21) Then
                i = dr1.GetValue(21)
                Me.MSF.set_TextMatrix(Me.MSF.Row, 43, i.ToString)
                ' str() pads the number to a fixed width, which the trims remove: Series " EQ "
                ' and docno 42 give "EQ-42", which is passed through NullStr into column 19.
                rs = "Select ltrim(rtrim(Series)) +'-'+ltrim(rtrim(str(docno))) From TrnEQP Where Entno='" & i.ToString & "'"
                cmd = New SqlCommand(rs, ConCommit)
                ConCommit.Close()
                ConCommit.Open()
                Me.MSF.set_TextMatrix(Me.MSF.Row, 19, NullStr(cmd.ExecuteScalar))
                ConCommit.Close()
            End If
            ' Column 40 gets a copy of the quantity in column 22, read back from the grid.
            vrtamt = Me.MSF.get_TextMatrix(Me.MSF.Row, 22)
            Me.MSF.set_TextMatrix(Me.MSF.Row, 40, vrtamt.ToString)
            ' Adding a row before moving Row keeps a blank row under the last filled line, ready
            ' for the next record.
            Me.MSF.Rows = Me.MSF.Rows + 1
            Me.MSF.Row = Me.MSF.Row + 1
        Loop
        cn.Close()
        ' Every work order listed is shown checked.
        For k = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(k, True)
        Next

        ' TrnSale keeps fourteen tax slots as the pairs tp1/ta1 through tp14/ta14, which this
        ' reader sees as zero-based columns 0 to 27.
        cmd = New SqlCommand("select tp1,ta1,tp2,ta2,tp3,ta3,tp4,ta4,tp5,ta5,tp6,ta6,tp7,ta7,tp8,ta8,tp9," & _
                             "ta9,tp10,ta10,tp11,ta11,tp12,ta12,tp13,ta13,tp14,ta14 " & _
                             "from TrnSale where EntNo = '" & l & "'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        j = 1
        PidNo = 0
        If dr.Read Then
            ' Each MSF1 row holds its slot number in column 7, and slot n reads columns 2n-2 and
            ' 2n-1: slot 3 reads columns 4 and 5, that is tp3 and ta3. A slot number outside 1 to
            ' 14 indexes past the 28 columns and throws. Blank or NULL values are shown as 0 in
            ' columns 3 and 4.
            For j = 1 To MSF1.Rows - 1
                PidNo = Me.MSF1.get_TextMatrix(j, 7)
                If Convert.ToString(dr.GetValue((PidNo * 2) - 2)) <> " " And Not IsDBNull(dr.GetValue((PidNo * 2) - 2)) Then
                    TaxVal = dr.GetDouble((PidNo * 2) - 2)
                    Me.MSF1.set_TextMatrix(j, 3, TaxVal.ToString)
                Else
                    TaxVal = 0
                    Me.MSF1.set_TextMatrix(j, 3, TaxVal.ToString)
                End If
                If Convert.ToString(dr.GetValue((PidNo * 2) - 1)) <> " " And Not IsDBNull(dr.GetValue((PidNo * 2) - 1)) Then
                    TaxVal = dr.GetDouble((PidNo * 2) - 1)
                    Me.MSF1.set_TextMatrix(j, 4, TaxVal.ToString)
                Else
                    TaxVal = 0
                    Me.MSF1.set_TextMatrix(j, 4, TaxVal.ToString)
                End If
                PidNo = PidNo + 2
                If j = Me.MSF1.Rows Then
                    cn.Close()
                    Exit Sub
                End If
            Next
            cn.Close()
        End If
        ' Puts the cursor on the sales head box once loading is done.
        GridtxtSalHead.TextBox1.Focus()
    End Sub

#End Region
End Class
End Namespace
