' Loads the tax and charge rows for the chosen commodity and bill date into the MSFTax grid. It
' then works out each row's amount and adds them to the assessable value to get the net amount and
' round-off. Flex_Data fills the grid and calls Tax_Calc after each row it adds. Tax_Calc passes
' values from row to row through script variables held in SC1 (Ass, Qty, TpN, TaN) and through
' form fields such as cshamt, and Tot_Amt then sums the amounts that Tax_Calc left in column 4.
' The cbimtoimvat check box switches Tax_Calc between two ways of computing amounts and reloads
' the grid, while the remaining handlers move focus on Enter, turn search filters on or off, and
' check MSF1 selections against TrnIntimation.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the commodity id, picks the tax set in force on the bill date, and rebuilds MSFTax
    ''' with one row per tax field. If the commodity name is not found it returns early and leaves a
    ''' single blank data row.
    ''' </summary>
    Private Sub Flex_Data()

        Dim str As String
        Dim Mid As Integer

        Dim billdate As String
        Dim i As Integer
        Dim term As String
        Dim val As Double

        cn1 = Module1.cn
        ' Setting Rows to 1 and then to 2 drops every data row and leaves one empty row under the
        ' header.
        MSFTax.Rows = 1
        MSFTax.Rows = 2

        str = "select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid "
        cmd = New SqlClient.SqlCommand(str, cn)
        cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            Mid = dr.GetInt32(0)
        Else
            Exit Sub
        End If
        cn.Close()
        ' The masked box shows "/  /" when no date has been typed. Otherwise the typed date is
        ' reformatted as dd/MMM/yyyy for the query.
        If mtbmindate.Text.Trim = "/  /" Then
            billdate = ""
        Else
            billdate = Convert.ToString(Format(Convert.ToDateTime(mtbmindate.Text), "dd/MMM/yyyy"))
        End If
        ' The subquery takes the one MstComTax entry with the latest Effdt not after the bill
        ' date. Its fields are then listed in DOrder. If no entry qualifies, the subquery yields
        ' null and the grid gets no rows.
        term = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString " & _
               " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " & _
               " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = '" & Mid & "' " & _
               " AND Effdt <= '" & billdate & "' ORDER BY EffDt DESC ) " & _
               " ORDER BY MstTaxFeild.DOrder "

        cmd = New SqlClient.SqlCommand(term, cn)

        cn.Open()
        dr = cmd.ExecuteReader
        i = 0
        MSFTax.Rows = 1
        MSFTax.Rows = 2
        Do While dr.Read()
            ' Column layout: 0 is the serial number, 1 the name (field 10), 2 the sign (default
            ' "+"), 3 the percent, 4 the amount (starts at 0) and 5 the formula. Columns 6, 7 and
            ' 8 take byte fields 7, 6 and 9, so columns 6 and 7 are crossed over. Column 7's code
            ' decides how Tax_Calc treats the row and gives the suffix of its Tp/Ta variables.
            MSFTax.set_TextMatrix(MSFTax.Row, 0, (MSFTax.Rows - 1).ToString)
            MSFTax.set_TextMatrix(MSFTax.Row, 1, If(dr.IsDBNull(10), "", dr.GetString(10)).ToString)
            MSFTax.set_TextMatrix(MSFTax.Row, 2, If(dr.IsDBNull(3), "+", dr.GetString(3)).ToString)
            val = If(dr.IsDBNull(4), "0.00", Format(dr.GetDouble(4), "0.00"))
            MSFTax.set_TextMatrix(MSFTax.Row, 3, val.ToString)
            val = 0.0
            MSFTax.set_TextMatrix(MSFTax.Row, 4, val.ToString)
            MSFTax.set_TextMatrix(MSFTax.Row, 5, If(dr.IsDBNull(5), "", dr.GetString(5)).ToString)
            MSFTax.set_TextMatrix(MSFTax.Row, 6, If(dr.IsDBNull(7), "", dr.GetByte(7).ToString).ToString)
            MSFTax.set_TextMatrix(MSFTax.Row, 7, If(dr.IsDBNull(6), "", dr.GetByte(6).ToString).ToString)
            MSFTax.set_TextMatrix(MSFTax.Row, 8, If(dr.IsDBNull(9), "", dr.GetByte(9).ToString).ToString)

            ' Stores the grid row of each specially named entry, compared in upper case. Tax_Calc
            ' leaves the cash, VAT and AVAT rows alone when cbimtoimvat is checked.
            If dr.GetString(11).ToUpper = "VAT" Then
                vatrow = MSFTax.Row
            End If
            If dr.GetString(11).ToUpper = "AVAT" Then
                avatrow = MSFTax.Row
            End If
            If dr.GetString(11).ToUpper = "CASH DISCOUNT" Then
                cashrow = MSFTax.Row
            End If
            If dr.GetString(11).ToUpper = "SKIM DISC" Then
                skimrow = MSFTax.Row
            End If
            ' Recalculating as each row arrives gives every row an amount at once. Because rows
            ' come in DOrder, a row's formula can use the Ta variables of the rows above it.
            Tax_Calc()
            MSFTax.Rows = MSFTax.Rows + 1
            MSFTax.Row = MSFTax.Row + 1

        Loop
        cn.Close()
        ' Removes the spare empty row added after the last record.
        MSFTax.Rows = MSFTax.Rows - 1

        ' Colours columns 1 to 4 of the current row, then hides the grid. The grid still holds the
        ' data that Tax_Calc and Tot_Amt read.
        MSFTax.Col = 1

        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Col = 2
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Col = 3
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Col = 4
        MSFTax.CellBackColor = Color.LightSkyBlue
        MSFTax.Visible = False

    End Sub

    ''' <summary>
    ''' Walks every MSFTax row in order and writes its amount to column 4. Each row's percent and
    ''' amount are also published to SC1 as TpN and TaN, where N is the row's column 7 code.
    ''' </summary>
    Private Sub Tax_Calc()
        Dim i As Long
        Dim tval As Double
        Dim setbase As String
        Dim setno As Integer
        Dim vall As Double
        Dim zeroAmt As Double

        ' Ass holds the assessable value for the formulas, and Qty is fixed at 0.
        SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))
        SC1.ExecuteStatement("Qty = 0")
        For i = 1 To MSFTax.Rows - 1

            If cbimtoimvat.Checked = True Then


                SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))

                ' In this mode the cash discount, VAT and AVAT rows keep whatever amount they
                ' already have.
                If (i = cashrow) Or (i = vatrow) Or (i = avatrow) Then
                Else
                    'Reset the value 
                    If MSFTax.get_TextMatrix(i, 7) = "2" Then
                        setbase = "0"
                        MSFTax.set_TextMatrix(i, 4, setbase.ToString)
                        For setno = 1 To MSF.Rows - 1
                            tval = Val(MSFTax.get_TextMatrix(i, 4)) + Val(MSF.get_TextMatrix(setno, 28))
                            MSFTax.set_TextMatrix(i, 4, tval.ToString)
                        Next
                    ElseIf MSFTax.get_TextMatrix(i, 7) = "7" Then
                        ' Code 7 and 8 rows are summed from MSF column 32 or 34 only while MSF's
                        ' current column is 34. If column 34 is hidden (width 0), every code 7 and
                        ' code 8 row is set to 0 instead.
                        If MSF.Col = 34 Then
                            setbase = "0"
                            MSFTax.set_TextMatrix(i, 4, setbase.ToString)
                            For setno = 1 To MSF.Rows - 1
                                tval = Val(MSFTax.get_TextMatrix(i, 4)) + Val(MSF.get_TextMatrix(setno, 32))
                                MSFTax.set_TextMatrix(i, 4, tval.ToString)
                            Next
                        ElseIf MSF.get_ColWidth(34) = 0 Then
                            vall = 0.0
                            For setno = 1 To MSFTax.Rows - 1
                                If (MSFTax.get_TextMatrix(setno, 7) = "7") Then
                                    MSFTax.set_TextMatrix(setno, 4, vall.ToString)
                                End If
                                If (MSFTax.get_TextMatrix(setno, 7) = "8") Then
                                    MSFTax.set_TextMatrix(setno, 4, vall.ToString)
                                End If
                            Next
                        End If
                    ElseIf MSFTax.get_TextMatrix(i, 7) = "8" Then
                        If MSF.Col = 34 Then
                            setbase = "0"
                            MSFTax.set_TextMatrix(i, 4, setbase.ToString)
                            For setno = 1 To MSF.Rows - 1
                                tval = Val(MSFTax.get_TextMatrix(i, 4)) + Val(MSF.get_TextMatrix(setno, 34))
                                MSFTax.set_TextMatrix(i, 4, tval.ToString)
                            Next
                        ElseIf MSF.get_ColWidth(34) = 0 Then
                            zeroAmt = 0.0
                            For setno = 1 To MSFTax.Rows - 1
                                If (MSFTax.get_TextMatrix(setno, 7) = "7") Then
                                    MSFTax.set_TextMatrix(setno, 4, zeroAmt.ToString)
                                End If
                                If (MSFTax.get_TextMatrix(setno, 7) = "8") Then
                                    MSFTax.set_TextMatrix(setno, 4, zeroAmt.ToString)
                                End If
                            Next
                        End If

                    Else

                        ' Example: code "3", percent 5, sign "-" and a formula evaluating to 50
                        ' give Tp3 = 5, then 50 × Val("-1") = -50, and Abs makes it 50, so Ta3 =
                        ' 50. Only the last row keeps its sign. A row with zero percent keeps its
                        ' current amount, and its Ta is set to that amount times the sign.
                        SC1.ExecuteStatement("Tp" & MSFTax.get_TextMatrix(i, 7) & " = " & Val(MSFTax.get_TextMatrix(i, 3)).ToString)
                        If (Val(MSFTax.get_TextMatrix(i, 3)) <> 0) And Not (i = MSFTax.Rows - 1) Then
                            tval = SC1.Eval(MSFTax.get_TextMatrix(i, 5)) * Val(MSFTax.get_TextMatrix(i, 2) & "1")
                            tval = Math.Abs(tval)
                            MSFTax.set_TextMatrix(i, 4, tval.ToString)
                        End If
                        If (i = MSFTax.Rows - 1) Then
                            tval = SC1.Eval(MSFTax.get_TextMatrix(i, 5)) * Val(MSFTax.get_TextMatrix(i, 2) & "1")
                            MSFTax.set_TextMatrix(i, 4, tval.ToString)
                        End If

                        If (Val(MSFTax.get_TextMatrix(i, 3)) <> 0) Then
                            SC1.ExecuteStatement("Ta" & MSFTax.get_TextMatrix(i, 7) & " = " & Val(MSFTax.get_TextMatrix(i, 4)).ToString)
                        Else
                            SC1.ExecuteStatement("Ta" & MSFTax.get_TextMatrix(i, 7) & " = " & Val(MSFTax.get_TextMatrix(i, 4)).ToString & "*" & MSFTax.get_TextMatrix(i, 2) & "1")
                        End If
                        ' Format returns text that is turned back into a Double, so the stored
                        ' text loses trailing zeros; "5.00" is stored as "5".
                        tval = Format(Val(MSFTax.get_TextMatrix(i, 3)), "0.00")
                        MSFTax.set_TextMatrix(i, 3, tval.ToString)
                        tval = Format(Val(MSFTax.get_TextMatrix(i, 4)), "0.00")
                        MSFTax.set_TextMatrix(i, 4, tval.ToString)
                    End If
                End If
            Else

                ' In unchecked mode every row is computed, and signs are not removed.
                SC1.ExecuteStatement("Tp" & MSFTax.get_TextMatrix(i, 7) & " = " & Val(MSFTax.get_TextMatrix(i, 3)).ToString)
                If (Val(MSFTax.get_TextMatrix(i, 3)) <> 0) And Not (i = MSFTax.Rows) Then
                    ' cshamt is a form field set by a code 2 row. While it is 0, formulas are
                    ' used. Once it is set, code 7 and 8 rows use (assessable − cshamt) × percent
                    ' / 100; for example, 1000, 20 and 5% give 49. The code 2 row must come
                    ' earlier in DOrder to affect the same pass, otherwise the value from an
                    ' earlier call is used.
                    If cshamt = 0 Then
                        tval = SC1.Eval(MSFTax.get_TextMatrix(i, 5)) * Val(MSFTax.get_TextMatrix(i, 2) & "1")
                    ElseIf MSFTax.get_TextMatrix(i, 7) = "7" Then
                        vtper = Val(MSFTax.get_TextMatrix(i, 3))
                        tval = ((Val(txtassval.Text)) - cshamt) * vtper / 100
                    ElseIf MSFTax.get_TextMatrix(i, 7) = "8" Then
                        avtper = Val(MSFTax.get_TextMatrix(i, 3))
                        tval = ((Val(txtassval.Text)) - cshamt) * avtper / 100
                    Else
                        tval = SC1.Eval(MSFTax.get_TextMatrix(i, 5)) * Val(MSFTax.get_TextMatrix(i, 2) & "1")
                    End If
                    MSFTax.set_TextMatrix(i, 4, tval.ToString)
                End If
                ' Keeps the absolute cash, VAT and AVAT amounts in form fields for later rows and
                ' later calls.
                If MSFTax.get_TextMatrix(i, 7) = "2" Then
                    cshamt = Math.Abs(Val(MSFTax.get_TextMatrix(i, 4)))
                End If
                If MSFTax.get_TextMatrix(i, 7) = "7" Then
                    vtamt = Math.Abs(Val(MSFTax.get_TextMatrix(i, 4)))
                End If
                If MSFTax.get_TextMatrix(i, 7) = "8" Then
                    avtamt = Math.Abs(Val(MSFTax.get_TextMatrix(i, 4)))
                End If
                If i = MSFTax.Rows Then
                    tval = SC1.Eval(MSFTax.get_TextMatrix(i, 5)) * Val(MSFTax.get_TextMatrix(i, 2) & "1")
                    MSFTax.set_TextMatrix(i, 4, tval.ToString)
                End If
                ' The same Ta rule as the checked branch: a nonzero percent publishes the amount,
                ' and a zero percent publishes the amount multiplied by the row's sign.
                If (Val(MSFTax.get_TextMatrix(i, 3)) <> 0) Then
                    SC1.ExecuteStatement("Ta" & MSFTax.get_TextMatrix(i, 7) & " = " & Val(MSFTax.get_TextMatrix(i, 4)).ToString)
                Else
                    SC1.ExecuteStatement("Ta" & MSFTax.get_TextMatrix(i, 7) & " = " & Val(MSFTax.get_TextMatrix(i, 4)).ToString & "*" & MSFTax.get_TextMatrix(i, 2) & "1")
                End If
                tval = Format(Val(MSFTax.get_TextMatrix(i, 3)), "0.00")
                MSFTax.set_TextMatrix(i, 3, tval.ToString)
                If Math.Abs(Val(MSFTax.get_TextMatrix(i, 4))) < 0 Then
                    setbase = "0"
                    MSFTax.set_TextMatrix(i, 4, setbase.ToString)
                End If
                tval = Format(Val(MSFTax.get_TextMatrix(i, 4)), "0.00")
                MSFTax.set_TextMatrix(i, 4, tval.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds the assessable value to every amount in column 4. netamt keeps the unrounded total; for
    ''' example, 1000 + 49.4 = 1049.4 shows 1049 with a round-off of -0.40.
    ''' </summary>
    Private Sub Tot_Amt(ByVal AssAmt As Double)
        Dim totamt As Double
        Dim i As Long

        totamt = AssAmt
        For i = 1 To MSFTax.Rows - 1
            totamt = totamt + Val(MSFTax.get_TextMatrix(i, 4))
        Next
        netamt = totamt
        ' Math.Round on a Decimal rounds halves to the even number, so 1048.5 becomes 1048 and
        ' 1049.5 becomes 1050.
        txtnetamt.Text = Math.Round(CDec(totamt))
        txtrndoff.Text = Format(txtnetamt.Text - netamt, "0.00")
    End Sub

    ''' <summary>
    ''' Switching mode clears both grids and all totals, so nothing computed under the other mode
    ''' carries over.
    ''' </summary>
    Private Sub cbimtoimvat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbimtoimvat.Click
        MSF.Rows = 1
        MSF.Rows = 2
        MSFTax.Rows = 1
        MSFTax.Rows = 2
        txtamount.Text = 0.0
        txtrndoff.Text = 0.0
        txtnetamt.Text = 0.0
        txtassval.Text = 0.0

        ' Reloads the tax rows when either a date or a commodity has been entered.
        If mtbmindate.Text.Trim <> "/  /" Or cmbcomd.Text <> "" Then
            Flex_Data()
        End If
        flx_Gr()
        cmbtype.Focus()
    End Sub

    ''' <summary>
    ''' TxtSet1 edits the current MSFTax cell, and each change recomputes all rows and the totals.
    ''' </summary>
    Private Sub TxtSet1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.TextChanged
        Dim vall As Double
        Dim cashdet As Integer
        vall = Val(txtassval.Text)

        ' A percent above 100 is cleared. That raises TextChanged again, and the nested call runs
        ' with empty text, which Val reads as 0.
        If (MSFTax.Col = 3) And (Val(TxtSet1.Text) > 100) Then
            TxtSet1.Text = ""
        End If
        ' Entering zero also clears the amount column of the current row.
        If TxtSet1.Text <> MSF.Text And Val(TxtSet1.Text) = 0 Then
            cashdet = 0
            MSFTax.set_TextMatrix(MSFTax.Row, 4, cashdet.ToString)
        End If
        ' Totals use the assessable value read at the start of this handler.
        MSFTax.Text = Val(TxtSet1.Text)
        Tax_Calc()
        Tot_Amt(Val(vall))
    End Sub

    Private Sub cmbtype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbtype.Leave
        flx_Gr()
    End Sub


    ''' <summary>
    ''' Enter in remarks clears ChkAlt and moves to the received-by search box.
    ''' </summary>
    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ChkAlt.Checked = False
            gridtxtrecevby.TextBox1.Focus()
        End If
    End Sub

    Private Sub gridtxtrecevby_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtrecevby.Leave
        gridtxtrecevby.gridvis()
    End Sub
    ''' <summary>
    ''' Ticking enables the series and MIN number filters and focuses the series search.
    ''' </summary>
    Private Sub chkminno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkminno.Click
        If chkminno.Checked = True Then
            gridtxtseriessearch.Enabled = True
            cmbminno.Enabled = True
            gridtxtseriessearch.Focus()
        Else
            gridtxtseriessearch.Enabled = False
            cmbminno.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unticking also empties the supplier search text and calls gridvis before disabling the
    ''' filter.
    ''' </summary>
    Private Sub chksupplier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksupplier.Click
        If chksupplier.Checked = True Then
            gridtxtsrchsupplier.Enabled = True
            gridtxtsrchsupplier.Focus()
        Else
            gridtxtsrchsupplier.TextBox1.Text = ""
            gridtxtsrchsupplier.gridvis()
            gridtxtsrchsupplier.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The date range pickers and their labels are enabled only while this box is ticked.
    ''' </summary>
    Private Sub chkmindate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkmindate.Click
        If chkmindate.Checked = True Then
            lblfrom.Enabled = True
            dtpfrom.Enabled = True
            lblto.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
        Else
            lblfrom.Enabled = False
            dtpfrom.Enabled = False
            lblto.Enabled = False
            dtpto.Enabled = False
        End If
    End Sub

    Private Sub chksrchamt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksrchamt.Click
        If chksrchamt.Checked = True Then
            txtsrchamount.Enabled = True
            txtsrchamount.Focus()
        Else
            txtsrchamount.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Ticking sets the type filter to "Direct" by default.
    ''' </summary>
    Private Sub chksrchtype_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksrchtype.Click
        If chksrchtype.Checked = True Then
            cmbsrchtype.Enabled = True
            cmbsrchtype.Text = "Direct"
            cmbsrchtype.Focus()
        Else
            cmbsrchtype.Text = ""
            cmbsrchtype.Enabled = False
        End If
    End Sub

    Private Sub gridtxtseriessearch_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseriessearch.TKeyPress
        ' The queued backspace runs after the space has been inserted and deletes it, so the
        ' series search never keeps spaces.
        If Asc(e.KeyChar) = 32 Then
            System.Windows.Forms.SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then
            cmbminno.Focus()
        End If
    End Sub

    Private Sub cmbminno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbminno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            chksupplier.Focus()
        End If
    End Sub

    Private Sub gridtxtsrchsupplier_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtsrchsupplier.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            chkmindate.Focus()
        End If
    End Sub

    Private Sub chksrchamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chksrchamt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnfind1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves three check boxes: Enter acts as Tab.
    ''' </summary>
    Private Sub chkminno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chksupplier.KeyPress, chkminno.KeyPress, chkmindate.KeyPress
        If Asc(e.KeyChar) = 13 Then

            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Enter on a row with a code in column 14 remembers that code in oldcode and passes it to
    ''' builddata. Enter on a row without a code stops here.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If e.keyAscii = 13 Then
            oldcode = MSF1.get_TextMatrix(MSF1.Row, 14)
            If MSF1.get_TextMatrix(MSF1.Row, 14) <> "" Then
                builddata(MSF1.get_TextMatrix(MSF1.Row, 14))
            Else
                Exit Sub
            End If
        End If


        ' This part runs for every key, not only Enter. It looks for the current series and MIN
        ' number among this branch's TrnIntimation entries.
        flag = False
        sql = "SELECT MinNo, Minseries FROM TrnIntimation where TrnIntimation.Branch='" & branchno.ToString & "'"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        Do While dr.Read()
            ' The first match sets flag and shows the read-only message. GetInt64 needs MinNo to
            ' come back as a 64-bit integer.
            If gridtxtseries.TextBox1.Text = dr.GetString(1) And Val(txtminno.Text) = dr.GetInt64(0) Then
                flag = True
                LBMessage.Text = "Received Quantity is Read Only !!"
                Exit Do
            End If

        Loop

    End Sub

End Class


End Namespace
