' Lets the form search material inward records (TrnMIN rows joined to the supplier ledger and
' receiving employee) and handles editing of the item grid. Searching builds the SQL text and
' parameters into the shared sql and cmd fields, and findrecords then runs that cmd on the shared
' connection cn and fills MSF1, so findrecords must only run after a command has been built.
' fillminno fills the number lookup from the same connection. Txtset_TextChanged keeps each MSF
' line's discount, VAT, additional VAT and total columns consistent, then refreshes the tax grid
' and the form totals.
Imports System.Data.sqlclient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends every distinct MIN number of this branch whose IsEditDel is 'C' to cmbminno, in
    ''' ascending order, reading each value as Int64.
    ''' </summary>
    Private Sub fillminno()
        sql = "SELECT dISTINCT CdMINNo FROM TrnMIN where IsEditDel='C' And TrnMIN.BranchNo='" & branchno.ToString & "' Order By CdMINNo "
        cmd = New SqlCommand(sql, cn)
        ' Closing before opening lets the shared connection be reused even if it is still open,
        ' for example with an earlier reader from dr still attached.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While (dr.Read() = True)
            cmbminno.Items.Add(dr.GetInt64(0))
        End While

    End Sub

    Private Sub btnfind1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Searching()
    End Sub
    ''' <summary>
    ''' Only filters whose controls are set are added, each with a leading AND, after the fixed base
    ''' conditions. Each named parameter is bound below under the same condition that added its
    ''' clause, so text and parameters stay in step.
    ''' </summary>
    Private Sub Searching()
        Dim Cmpstr As String = ""
        Dim fdt As String
        Dim tdt As String
        Dim srchamt As Double = 0
        ' VB6 format: two-digit day, abbreviated month name and four-digit year, passed to SQL
        ' Server as a date literal.
        fdt = VB6.Format(Me.dtpfrom.Value, "dd/mmm/yyyy")
        tdt = VB6.Format(Me.dtpto.Value, "dd/mmm/yyyy")
        sql = "SELECT TrnMIN.Series, TrnMIN.CdMINNo, TrnMIN.MINDt, MstLedger.LedNmE, TrnMIN.BillNo, TrnMIN.ChlnNo, TrnMIN.Amt, TrnMIN.EntNo FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid where 1 = 1 AND TrnMIN.IsEditDel = 'C' And BranchNo='" & branchno.ToString & "' And Data='MIN'"
        If Me.chkmindate.Checked = True Then
            ' If both picker texts are empty, a message is shown but the search still runs, only
            ' without the date range.
            If Me.dtpfrom.Text = "" And Me.dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else

                sql = sql + " And MINDt BETWEEN '" & fdt & "' AND '" & tdt & "'"
            End If
        End If

        ' Maps the combo text to the stored MINType code; any other text leaves Cmpstr empty, so
        ' the filter becomes MINType = ''.
        If Me.chksrchtype.Checked = True Then
            If Me.cmbsrchtype.Text = "Direct" Then
                Cmpstr = "D"
            ElseIf Me.cmbsrchtype.Text = "Purchase Order" Then
                Cmpstr = "P"
            End If

        End If
        If Me.chksrchtype.Checked = True Then

            sql = sql + "And MINType='" & Cmpstr.ToString & "'"
        End If

        ' The series comes from gridtxtseriessearch, so a number is always matched together with
        ' its series.
        If Me.cmbminno.Text <> "" Then
            sql = sql + " And TrnMIN.Series = @series and TrnMIN.CdMINNo=@minno"
        End If
        If Me.gridtxtsrchsupplier.TextBox1.Text <> "" Then
            sql = sql + " And MstLedger.LedNmE = @supplier"
        End If

        ' A plain number gives an equality test. Otherwise leading characters from < > = ! are
        ' taken as the operator: "<= 250" gives opLen 2, operator "<=" and value "250".
        If Me.chksrchamt.Checked = True Then
            If IsNumeric(Me.txtsrchamount.Text) Then
                srchamt = CDbl(Me.txtsrchamount.Text)
                sql = sql + " and TrnMIN.Amt = @amount"
            Else
                Dim amtText As String = Me.txtsrchamount.Text.Trim
                Dim opLen As Integer = 0
                While opLen < amtText.Length AndAlso "<>=!".IndexOf(amtText(opLen)) >= 0
                    opLen += 1
                End While
                Dim amtOp As String = amtText.Substring(0, opLen)
                Dim amtValue As String = amtText.Substring(opLen).Trim
                ' Only the listed operators can reach the SQL text; an unknown operator, or a
                ' listed one followed by a non-number, shows a message and ends the search before
                ' any query runs.
                Select Case amtOp
                    Case "=", "<", ">", "<=", ">=", "<>", "!=", "!<", "!>"
                        If Not IsNumeric(amtValue) Then
                            MsgBox("Invalid Amount !!! ")
                            Exit Sub
                        End If
                    Case Else
                        MsgBox("Invalid Amount !!! ")
                        Exit Sub
                End Select
                srchamt = CDbl(amtValue)
                ' The amount itself is bound as @amount; only the whitelisted operator is placed
                ' in the SQL text.
                sql = sql + " and TrnMIN.Amt " & amtOp & " @amount"
            End If
        End If

        ' The sort column follows whichever sort radio button is checked, and Desc is added for
        ' descending order.
        sql = sql + " Order By "
        If Me.rbminno.Checked = True Then
            sql = sql + "TrnMIN.CdMINNo"
        ElseIf Me.rbsupplier.Checked = True Then
            sql = sql + "MstLedger.LedNmE"
        ElseIf Me.rbreceiveby.Checked = True Then
            ' The inner join to MstEmp also leaves out any MIN whose receiver has no employee row.
            sql = sql + "MstEmp.empid"
        End If

        If Me.rbdescending.Checked = True Then
            sql = sql + " Desc"
        End If
        cmd = New SqlCommand(sql, cn)
        If Me.cmbminno.Text <> "" Then
            cmd.Parameters.AddWithValue("@series", Me.gridtxtseriessearch.TextBox1.Text)
            cmd.Parameters.AddWithValue("@minno", Me.cmbminno.Text)
        End If
        If Me.gridtxtsrchsupplier.TextBox1.Text <> "" Then
            cmd.Parameters.AddWithValue("@supplier", Me.gridtxtsrchsupplier.TextBox1.Text)
        End If
        If Me.chksrchamt.Checked = True Then
            cmd.Parameters.AddWithValue("@amount", srchamt)
        End If
        Call findrecords()
    End Sub
    ''' <summary>
    ''' Runs the cmd left by Searching and writes each row into MSF1 row k, starting at row 1, using
    ''' the even columns 2 to 14.
    ''' </summary>
    Sub findrecords()
        cn.Close()
        cn.Open()
        k = 1
        dr = cmd.ExecuteReader
        ' Setting Rows to 1 and then 2 drops every old data row, keeping the header row and one
        ' empty row. Each record adds a row, so with n records Rows is n + 2 and rows 1 to n hold
        ' data.
        MSF1.Rows = 1
        MSF1.Rows = 2
        Dim str1 As String = ""
        ' The grid stays hidden while it is filled and is shown again after the last row.
        MSF1.Visible = False
        Dim dt1 As Date
        Dim Int1 As Integer

        While dr.Read <> False
            j = 2
            MSF1.Rows = MSF1.Rows + 1
            str1 = ""
            Int1 = 0

            ' A NULL column fails the IsDBNull test and leaves its cell empty. Because And does
            ' not short-circuit, both tests run on every column.
            If (Convert.ToString(dr.GetValue(0)) <> (" ")) And Not dr.IsDBNull(0) Then
                str1 = dr.GetString(0)
            End If
            If (Convert.ToString(dr.GetValue(1)) <> (" ")) And Not dr.IsDBNull(1) Then
                Int1 = dr.GetInt64(1)
            End If
            ' Series and number form one display value: series "A" with number 15 shows as "A15".
            ' With a NULL series only the number is shown.
            str1 = str1 & Int1.ToString
            MSF1.TextMatrix(k, j) = str1.ToString

            j = 4
            If (Convert.ToString(dr.GetValue(2)) <> (" ")) And Not dr.IsDBNull(2) Then
                dt1 = dr.GetDateTime(2)
                str1 = dt1.ToShortDateString
                MSF1.TextMatrix(k, j) = str1.ToString
            End If

            j = 6
            If (Convert.ToString(dr.GetValue(3)) <> (" ")) And Not dr.IsDBNull(3) Then
                str1 = dr.GetString(3)
                MSF1.TextMatrix(k, j) = str1.ToString
            End If

            j = 8
            If (Convert.ToString(dr.GetValue(4)) <> (" ")) And Not dr.IsDBNull(4) Then
                str1 = dr.GetString(4)
                MSF1.TextMatrix(k, j) = str1.ToString
            End If

            j = 10
            If (Convert.ToString(dr.GetValue(5)) <> (" ")) And Not dr.IsDBNull(5) Then
                str1 = dr.GetString(5)
                MSF1.TextMatrix(k, j) = str1.ToString
            End If

            j = 12
            If (Convert.ToString(dr.GetValue(6)) <> (" ")) And Not dr.IsDBNull(6) Then
                str1 = dr.GetDouble(6)
                MSF1.TextMatrix(k, j) = str1.ToString
            End If

            j = 14
            If (Convert.ToString(dr.GetValue(7)) <> (" ")) And Not dr.IsDBNull(7) Then
                str1 = dr.GetInt64(7)
                MSF1.TextMatrix(k, j) = str1.ToString
            End If

            k = k + 1
        End While
        MSF1.Visible = True

    End Sub

    ''' <summary>
    ''' Leaves search mode: hides Panel3 and the search label, and shows the main panel, title, mode
    ''' and description labels again.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Me.lbldesc.Visible = True
        Me.Panel1.Visible = True
        Me.Panel3.Visible = False
        Me.lbltitle.Visible = True
        Me.lblmode.Visible = True
        Me.lblsearch.Visible = False
    End Sub

    Private Sub txtsrchamount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchamount.KeyPress
        ' Every key pressed in the amount box is replaced by the character code that OnlyNumlgp
        ' returns for it.
        e.KeyChar = Chr(OnlyNumlgp(Asc(e.KeyChar), Me.txtsrchamount))
    End Sub

    ''' <summary>
    ''' Each picker copies its text into the matching masked date box and moves focus to the next
    ''' entry field.
    ''' </summary>
    Private Sub dtp1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtp1.ValueChanged
        Me.mtbmindate.Text = Me.dtp1.Text
        Me.Gridtxtsupplier.TextBox1.Focus()
    End Sub

    Private Sub dtp2_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtp2.ValueChanged
        Me.mtbbilldate.Text = Me.dtp2.Text
        Me.txtchlnno.Focus()
    End Sub

    Private Sub dtp3_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtp3.ValueChanged
        Me.mtbchlndate.Text = Me.dtp3.Text
        Me.txtgateentryno.Focus()
    End Sub

    ''' <summary>
    ''' After the last header date, the cursor moves to row 1 of MSF at column 2 when searching by
    ''' item code, or column 4 otherwise, before SetATextBox runs.
    ''' </summary>
    Private Sub dtp4_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtp4.ValueChanged
        Me.mtbgateentrydate.Text = Me.dtp4.Text
        Me.MSF.Row = 1
        If rbitemcode.Checked = True Then
            Me.MSF.Col = 2
        Else
            Me.MSF.Col = 4
        End If
        SetATextBox()
    End Sub

    Private Sub cmbtype_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbtype.SelectedValueChanged
        flx_Gr()
    End Sub

    ''' <summary>
    ''' Both radio handlers test rbitemname, so the Atxtset source ends up the same whichever of
    ''' them fires: active, approved items with Data 'ITM', listed either by name or by number.
    ''' </summary>
    Private Sub rbitemcode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbitemcode.CheckedChanged
        If Me.rbitemname.Checked = True Then
            Me.Atxtset.DbQuery = "Select ItemNmE FROM MstItm where ChkActInact=0  and MstItm.Approve='1' and Data = 'ITM' order by ItemNmE"
            Me.Atxtset.fieldnm = "ItemNmE"
            Me.Atxtset.TabNm = "MstItm"
        Else
            Me.Atxtset.DbQuery = "Select ItemNo FROM MstItm where ChkActInact=0  and MstItm.Approve='1' and Data = 'ITM' order by ItemNo"
            Me.Atxtset.fieldnm = "ItemNo"
            Me.Atxtset.TabNm = "MstItm"
        End If
    End Sub

    Private Sub rbitemname_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbitemname.CheckedChanged
        If Me.rbitemname.Checked = True Then
            Me.Atxtset.DbQuery = "Select ItemNmE FROM MstItm where ChkActInact=0  and MstItm.Approve='1' and Data = 'ITM' order by ItemNmE"
            Me.Atxtset.fieldnm = "ItemNmE"
            Me.Atxtset.TabNm = "MstItm"
        Else
            Me.Atxtset.DbQuery = "Select Itemno FROM MstItm where ChkActInact=0  and MstItm.Approve='1' and Data = 'ITM' order by Itemno"
            Me.Atxtset.fieldnm = "Itemno"
            Me.Atxtset.TabNm = "MstItm"
        End If
    End Sub

    ''' <summary>
    ''' Copies the edited text into the current MSF cell and recalculates that line. Column layout:
    ''' 22 quantity, 24 rate, 26 discount %, 28 discount amount, 30 VAT %, 32 VAT amount, 38
    ''' additional VAT %, 34 additional VAT amount, 36 line total. Clearing Txtset raises this event
    ''' again with empty text.
    ''' </summary>
    Private Sub Txtset_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Txtset.TextChanged
        Dim vatper, addvatper As Double
        Dim assval As Double, taxamount As Long
        Dim qty As Decimal
        Dim atotamt As Double, totamt As Double, totass As Long
        Dim rate1 As Decimal
        Me.MSF.Text = Me.Txtset.Text
        If Me.MSF.Col = 20 Then
            Me.MSF.TextMatrix(Me.MSF.Row, 22) = Me.MSF.TextMatrix(Me.MSF.Row, 20)
        End If
        ' Column 46 holds column 18 minus column 22 for the current row.
        atotamt = Val(Me.MSF.TextMatrix(Me.MSF.Row, 18)) - Val(Me.MSF.TextMatrix(Me.MSF.Row, 22))
        Me.MSF.TextMatrix(Me.MSF.Row, 46) = atotamt.ToString
        ' Editing any column except the line total works forward from quantity times rate;
        ' example: quantity 10 at rate 50 gives 500.
        If Me.MSF.Col <> 36 Then
            assval = Val(Me.MSF.TextMatrix(Me.MSF.Row, 22)) * Val(Me.MSF.TextMatrix(Me.MSF.Row, 24))
            Dim dis As Double
            ' Entering a discount amount works out the percentage: 25 on 500 gives 5.000. An
            ' amount above the base is cleared, and a zero base is treated as 1 to avoid dividing
            ' by zero.
            If Me.MSF.Col = 28 Then
                If Val(Me.Txtset.Text) > assval Then
                    Me.Txtset.Text = ""
                End If
                dis = IIf(assval = 0, 1, assval)
                disper = 100 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 28)) / dis
                disper = CDec(Format(disper, "0.000"))
                Me.MSF.TextMatrix(Me.MSF.Row, 26) = disper.ToString
            ElseIf Val(Me.Txtset.Text) > 100 And Me.MSF.Col = 26 Then
                Me.Txtset.Text = ""
            Else
                ' Otherwise the discount amount comes from the percentage: 500 × 5 / 100 = 25.00.
                disamt = CDec(assval * Val(Me.MSF.TextMatrix(Me.MSF.Row, 26)) / 100)
                disamt = CDec(Format(disamt, "0.00"))
                Me.MSF.TextMatrix(Me.MSF.Row, 28) = disamt.ToString
                damt = 0
                ' The tax grid totals are only updated when cmbcomd has a value. The discount
                ' total sums rows 1 to Rows-2 into MSFTax row 1.
                If Me.cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 2
                        damt += Val(Me.MSF.TextMatrix(i, 28))
                    Next
                    taxamount = MSFTax.Row
                    Me.MSFTax.TextMatrix(1, 4) = damt.ToString
                End If
            End If
            ' dis1 is the amount after discount, 500 - 25 = 475, and VAT is charged on it.
            Dim dis1, dis2 As Double
            dis1 = assval - Val(Me.MSF.TextMatrix(Me.MSF.Row, 28))
            If Me.MSF.Col = 32 Then
                If Val(Me.Txtset.Text) > dis1 Then
                    Me.Txtset.Text = ""
                End If
                dis2 = IIf(dis1 = 0, 1, dis1)
                ' Me.vatper is the form's field, not the local vatper declared above. A VAT amount
                ' of 23.75 on 475 gives 5.000%.
                Me.vatper = 100 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 32)) / dis2
                Me.vatper = CDec(Format(Me.vatper, "0.000"))
                Me.MSF.TextMatrix(Me.MSF.Row, 30) = Me.vatper.ToString
            ElseIf Val(Me.Txtset.Text) > 100 And Me.MSF.Col = 30 Then
                Me.Txtset.Text = ""
            Else
                ' From the percentage: 475 × 5 / 100 = 23.75. The column 32 total of rows 1 to
                ' Rows-1 goes to MSFTax row vatrow.
                vatamt = CDec(dis1 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 30)) / 100)
                vatamt = CDec(Format(vatamt, "0.00"))
                Me.MSF.TextMatrix(Me.MSF.Row, 32) = vatamt.ToString
                vamt = 0
                If Me.cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt += Val(Me.MSF.TextMatrix(i, 32))
                    Next
                    Me.MSFTax.TextMatrix(vatrow, 4) = vamt.ToString
                End If
            End If

            ' Unless column 34 is being edited, additional VAT comes from the column 38 percentage
            ' of dis1, and the column total goes to MSFTax row avatrow.
            If Me.MSF.Col = 34 Then
            Else
                addvatamt = CDec(dis1 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 38)) / 100)
                addvatamt = CDec(Format(addvatamt, "0.00"))
                Me.MSF.TextMatrix(Me.MSF.Row, 34) = addvatamt.ToString
                vamt = 0
                If Me.cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt += Val(Me.MSF.TextMatrix(i, 34))
                    Next
                    Me.MSFTax.TextMatrix(avatrow, 4) = vamt.ToString
                End If
            End If
            ' Line total is the base minus the discount plus both taxes: 500 - 25 + 23.75 + 0 =
            ' 498.75.
            tot1 = assval - Val(Me.MSF.TextMatrix(Me.MSF.Row, 28)) + Val(Me.MSF.TextMatrix(Me.MSF.Row, 32)) + Val(Me.MSF.TextMatrix(Me.MSF.Row, 34))
            tot1 = CDec(Format(tot1, "0.00"))
            Me.MSF.TextMatrix(Me.MSF.Row, 36) = tot1.ToString
        Else
            ' Editing the line total with ChkVatAmt checked works backward to the rate. A zero
            ' quantity is first set to 1.
            If ChkVatAmt.Checked = True Then
                If Val(Me.MSF.TextMatrix(Me.MSF.Row, 22)) = 0 Then
                    Me.MSF.TextMatrix(Me.MSF.Row, 22) = CDbl("1")
                End If
                vatper = Val(Me.MSF.TextMatrix(Me.MSF.Row, 30))
                addvatper = Val(Me.MSF.TextMatrix(Me.MSF.Row, 38))
                vatper += addvatper
                Dim qty1, totamt1 As Double
                ' qty1 is the amount per unit after discount and before tax: 498.75 / 1.05 / 10 =
                ' 47.5 with 5% total VAT.
                qty1 = Val(Me.MSF.TextMatrix(Me.MSF.Row, 36)) / ((vatper / 100) + 1) / (Val(Me.MSF.TextMatrix(Me.MSF.Row, 22)))
                ' Adding the discount back gives the rate: 47.5 × 100 / (100 - 5) = 50.
                totamt1 = Decimal.Multiply(qty1, 100) / (100 - Val(Me.MSF.TextMatrix(Me.MSF.Row, 26)))
                Me.MSF.TextMatrix(Me.MSF.Row, 24) = totamt1.ToString
                ' The discount, VAT and additional VAT amounts are rebuilt from these values: 50 ×
                ' 5% × 10 = 25, and 47.5 × 5% × 10 = 23.75.
                disamt = Val(totamt1) * ((Val(Me.MSF.TextMatrix(Me.MSF.Row, 26))) / 100 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 22)))
                disamt = CDec(Format(disamt, "0.00"))
                Me.MSF.TextMatrix(Me.MSF.Row, 28) = disamt.ToString
                vatamt = Val(qty1) * ((Val(Me.MSF.TextMatrix(Me.MSF.Row, 30))) / 100 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 22)))
                vatamt = CDec(Format(vatamt, "0.00"))
                Me.MSF.TextMatrix(Me.MSF.Row, 32) = vatamt.ToString
                addvatamt = Val(qty1) * ((Val(Me.MSF.TextMatrix(Me.MSF.Row, 38))) / 100 * Val(Me.MSF.TextMatrix(Me.MSF.Row, 22)))
                addvatamt = CDec(Format(addvatamt, "0.00"))
                Me.MSF.TextMatrix(Me.MSF.Row, 34) = addvatamt.ToString
                damt = 0
                If Me.cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        damt += Val(Me.MSF.TextMatrix(i, 28))
                    Next
                    Me.MSFTax.TextMatrix(1, 4) = damt.ToString
                End If
                vamt = 0

                If Me.cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt += Val(Me.MSF.TextMatrix(i, 32))
                    Next
                    Me.MSFTax.TextMatrix(vatrow, 4) = vamt.ToString
                End If
                vamt = 0
                If Me.cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt += Val(Me.MSF.TextMatrix(i, 34))
                    Next
                    Me.MSFTax.TextMatrix(avatrow, 4) = vamt.ToString
                End If
            End If
        End If
        ' Totals are skipped while the quantity is blank or the rate reads exactly "0.00".
        If Me.MSF.TextMatrix(Me.MSF.Row, 22) = "" Or Me.MSF.TextMatrix(Me.MSF.Row, 24) = "0.00" Then
            Exit Sub
        End If
        ' Text in column 22 that is not yet a number, such as a lone "." or "-", stops the
        ' totals here.
        If Not Decimal.TryParse(Me.MSF.TextMatrix(Me.MSF.Row, 22), qty) Then
            Exit Sub
        End If
        ' Quantity is rounded to three decimals and rate to two, and both are written back to the
        ' row.
        rate1 = Val(Me.MSF.TextMatrix(Me.MSF.Row, 24))
        qty = CDec(Format(qty, "0.000"))
        Me.MSF.TextMatrix(Me.MSF.Row, 22) = qty
        rate1 = CDec(Format(rate1, "0.00"))
        Me.MSF.TextMatrix(Me.MSF.Row, 24) = rate1
        totamt = 0
        ' The amount total sums column 36 over rows 1 to Rows-1. Val gives 0 for a blank cell, so
        ' empty rows add nothing.
        For totass = 1 To MSF.Rows - 1
            totamt += Val(Me.MSF.TextMatrix(totass, 36))
        Next

        Me.assval = 0
        ' Me.assval is the form's total, separate from the per-row local assval; it sums quantity
        ' × rate over every row from 0.
        For totass = 0 To MSF.Rows - 1
            Me.assval += Val(Me.MSF.TextMatrix(totass, 22)) * Val(Me.MSF.TextMatrix(totass, 24))
        Next
        Me.txtassval.Text = Me.assval
        Me.txtamount.Text = totamt

        ' Without a cmbcomd value, the net amount is the total rounded to a whole number with
        ' Decimal banker's rounding, so 498.75 becomes 499 and 498.5 becomes 498.
        If Me.cmbcomd.Text = "" Then
            Me.txtnetamt.Text = ((System.Math.Round(CDec(Me.txtamount.Text), 0)).ToString)
        Else
            ' Tax_Calc runs before Tot_Amt only when cbimtoimvat is unchecked; in both cases
            ' Tot_Amt gets the assessable value.
            If Me.cbimtoimvat.Checked = False Then
                Call Tax_Calc()
                Call Tot_Amt(Val(Me.txtassval.Text))
            Else
                Call Tot_Amt(Val(Me.txtassval.Text))
            End If
        End If
    End Sub

End Class
End Namespace
