' Edits cells of the purchase-order approval grid MSF through the overlaid text box txtpomsf, and
' searches saved purchase orders so that one can be loaded into that grid. Each keystroke writes
' the box's text into the current MSF cell and then recomputes the dependent columns (quantity 15,
' rate 16, discount 18, amount 20) and the total in txtdispamt. The find button runs searching,
' which builds a WHERE, HAVING and ORDER BY clause from the checked filters and places the command
' in the shared cmd on the shared connection cn. It then calls findrecords, which executes cmd and
' fills DGV and lblfinalamt. Double-clicking a DGV row passes that row's entry number to
' filltextbox and highlights column 14 of MSF.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form

#Region "Find Control"

	''' <summary>
	''' Column values are read before the empty-text check. In the column 16 and 18 branches they
	''' are read again after the cell write, so those calculations see the newly typed value.
	''' </summary>
	Private Sub txtpomsf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpomsf.TextChanged
		Dim total As Double = 0
		Dim costper As Double = 0
		Dim value As Double = 0
		Dim cqty As Decimal = 0
		Dim rate As Decimal = 0

        Dim approveqty As Double = Val(MSF.TextMatrix(MSF.Row, 14))
		Dim costprice As Double = Val(MSF.TextMatrix(MSF.Row, 27))
		Dim amount As Double = Val(MSF.TextMatrix(MSF.Row, 27))
		Dim disper1 As Double = Val(MSF.TextMatrix(MSF.Row, 25))
		Dim fcrate As Double = Val(MSF.TextMatrix(MSF.Row, 18))
		' An empty box leaves the cell untouched. Clearing txtpomsf inside this handler re-raises
		' TextChanged, and that second call stops here.
		If Convert.ToString(txtpomsf.Text).Trim.Length <= 0 Then Exit Sub
		If MSF.Col = 15 Then
			' An approved quantity in column 15 may not exceed the PO quantity in column 14. For
			' example, with column 14 = 10, typing 12 shows the message and the cell is not
			' written.
			If Val(MSF.TextMatrix(MSF.Row, 14)) < Val(txtpomsf.Text) Then
				MsgBox("Approve Quantity Less Than or Equal to PO Quantity ! ! ! ")
				txtpomsf.Focus()
				Exit Sub
			End If
		End If
		' The cell is written before any recalculation, so the TextMatrix reads below include the
		' new entry.
		MSF.Text = txtpomsf.Text
		If MSF.Col = 18 Then
            If txtpomsf.Text = "" Then
            End If
        End If
		If MSF.Col = 15 Then
			Call Cal_Amount()
		End If
		' A rate or discount edit recomputes the net amount as qty × rate minus a percentage of
		' that product. For example, qty 10, rate 50 and column 18 = 5 give costper = 5×10×50/100
		' = 25, and value = 475.00 goes to column 20 and txtdispamt.
		If MSF.Col = 16 Or MSF.Col = 18 Then
			cqty = Val(MSF.TextMatrix(MSF.Row, 15))
			rate = Val(MSF.TextMatrix(MSF.Row, 16))
            amount = Val(MSF.TextMatrix(MSF.Row, 18))
            costper = fcrate * cqty * rate / 100
            If MSF.Col = 18 Then

                costper = amount * cqty * rate / 100


            End If
            value = Format(cqty * rate - costper, "0.00")
            ' A discount whose own value reaches the net amount is refused and the box is cleared.
            ' For example, qty 1, rate 10 and discount 10 give value 9, and since 10 ≥ 9 the entry
            ' is rejected.
            If (Val(MSF.TextMatrix(MSF.Row, 18)) >= value And MSF.Col = 18) Then
                MsgBox("You Can't Enter More Than Amount", MsgBoxStyle.OkOnly, MsgTitle)
                txtpomsf.Text = ""
                Exit Sub
            Else

                MSF.TextMatrix(MSF.Row, 20) = value.ToString
                txtdispamt.Text = value.ToString
            End If
        End If
        ' An amount edit works backwards in insert mode. Outside insert mode it recomputes column
        ' 20 from the rate less column 25.
        If MSF.Col = 20 Then
            Dim A, b, c, dval As Double
            A = 0 : b = 0 : c = 0 : dval = 0
            If lblmode.Text = "INSERT MODE" Then
                If MSF.Col = 20 Then
                    ' When a discount exists, column 18 becomes the gross amount minus the typed
                    ' amount. For example, qty 10, rate 50 and amount 475 give 500 − 475 = 25.000.
                    ' A zero gross is treated as 1.
                    If Val(MSF.TextMatrix(MSF.Row, 18)) <> 0 Then
                        cqty = Val(MSF.TextMatrix(MSF.Row, 15))
                        rate = Val(MSF.TextMatrix(MSF.Row, 16))
                        value = Format(cqty * rate, "0.00")
                        If Val(txtpomsf.Text) > value Then txtpomsf.Text = ""
                        A = IIf(value = 0, 1, value)
                        b = A - Val(MSF.TextMatrix(MSF.Row, 20))
                        b = Format(b, "0.000")
                        MSF.TextMatrix(MSF.Row, 18) = b.ToString
                    Else
                        ' Without a discount, the rate is derived as amount / qty. For example,
                        ' 450 / 10 gives 45.00. A zero amount or zero quantity yields 0.00, so no
                        ' division by zero occurs.
                        cqty = Val(MSF.TextMatrix(MSF.Row, 15))
                        dval = Val(MSF.TextMatrix(MSF.Row, 20))
                        If dval <> 0 And cqty <> 0 Then
                            c = Format(dval / cqty, "0.00")
                        Else
                            c = Format(0, "0.00")
                        End If
                        MSF.TextMatrix(MSF.Row, 16) = c.ToString
                    End If
                End If
            Else
                ' For example, qty 10, rate 50 and column 25 = 5 give 10 × 45 = 450.00 in column
                ' 20.
                cqty = Val(MSF.TextMatrix(MSF.Row, 15))
                rate = Val(MSF.TextMatrix(MSF.Row, 16)) - disper1
                value = Format(cqty * rate, "0.00")
                MSF.TextMatrix(MSF.Row, 20) = value.ToString
                txtdispamt.Text = value.ToString

            End If
        End If
		' The grand total sums column 20 over rows 1 to Rows-2, which skips row 0 and the last
		' row. Each of those cells must convert to a number.
		total = 0
		For i = 1 To MSF.Rows - 2
			total = total + MSF.TextMatrix(i, 20)
		Next
		txtdispamt.Text = Format(total, "0.00")
	End Sub

#End Region

#Region "Buttons"

	''' <summary>
	''' Returns from the search panel to the main panel by swapping visibility only. No data
	''' changes.
	''' </summary>
	Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
		maipanel.Visible = True
		lbltitle.Visible = True
		panelsearch.Visible = False
	End Sub
	Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click

		searching()

	End Sub

	''' <summary>
	''' Builds the search SQL from the checked filters. It validates the inputs and either shows a
	''' message or hands the prepared cmd to findrecords.
	''' </summary>
	Sub searching()
		g = 1
		Dim order As String = ""
		Dim record As String = ""
		Dim having As String = ""
		Dim date1 As String
		Dim date2 As String
		Dim sql As String
		Dim amtvalue As Double = 0
		' Both dates are formatted with an abbreviated month name and embedded as quoted literals
		' in the BETWEEN condition.
		date1 = VB6.Format(dtprickerfrom.Text, "dd/mmm/yyyy")
		date2 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

		' The series and the PO number are bound as @series and @pono, either alone or together.
		' When both are empty, record stays "" and the check further down reports it.
		If chkpono.Checked Then
			If txtsearchseries.Text <> "" And txtsearchpono.Text = "" Then
				record = " where Series=@series and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
			ElseIf txtsearchseries.Text = "" And txtsearchpono.Text <> "" Then
				record = " where CdPoNo=@pono and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
			ElseIf txtsearchseries.Text <> "" And txtsearchpono.Text <> "" Then
				record = " where Series=@series and CdPoNo=@pono and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
			Else
				record = ""

			End If
		End If

		' Starts the WHERE clause when no earlier filter produced one, otherwise appends with AND.
		If chkpartynm.Checked Then
			If gridsearchpartynm.TextBox1.Text <> "" Then
				If record = "" Then
					record = " where dbo.MstLedger.LedNmE=@partynm and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
				Else
					record = record & " and dbo.MstLedger.LedNmE=@partynm AND dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
				End If
			End If
		End If
		If chkpoamt.Checked Then
			If txtsearchamt.Text <> "" Then
				' Splits leading comparison signs from the number. For example, "<=500" gives
				' amttext "500", amtop "<=", amtvalue 500 and the clause
				' HAVING(SUM(dbo.TrnPOL.Amt) <= @amt).
				Dim amttext As String = txtsearchamt.Text.TrimStart("<"c, ">"c, "="c)
				Dim amtop As String = txtsearchamt.Text.Substring(0, txtsearchamt.Text.Length - amttext.Length)
				If Not IsNumeric(amttext) Then MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle) : txtsearchamt.Focus() : Exit Sub
				amtvalue = CDbl(amttext)
				If txtsearchamt.Text.StartsWith("<") Or txtsearchamt.Text.StartsWith(">") Then
					' The text must be at least three characters when it begins with < or >, so
					' "<5" is refused.
					If txtsearchamt.Text.Length < 3 Then MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle) : txtsearchamt.Focus() : Exit Sub
					' The stripped operator must be one of the five listed signs, so "<<5" or
					' "=>5" is refused.
					If Array.IndexOf(New String() {"<", ">", "<=", ">=", "<>"}, amtop) < 0 Then MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle) : txtsearchamt.Focus() : Exit Sub
					If having = "" Then
						having = " HAVING(SUM(dbo.TrnPOL.Amt) " & amtop & " @amt)"
					Else
						having = having & " HAVING(SUM(dbo.TrnPOL.Amt) " & amtop & " @amt"
					End If
				Else
					If txtsearchamt.Text.Length < 1 Then MsgBox("Enter Amount", MsgBoxStyle.OkOnly, MsgTitle) : txtsearchamt.Focus() : Exit Sub
					If having = "" Then
						having = " HAVING(SUM(dbo.TrnPOL.Amt)= @amt)"
					Else
						having = having & " HAVING(SUM(dbo.TrnPOL.Amt)= @amt"
					End If
				End If
			End If
		End If
		' Adds the date range only when both pickers have text.
		If chkdatewise.Checked Then
			If dtpickerto.Text <> "" And dtprickerfrom.Text <> "" Then
				If record = "" Then
					record = " where PODate between '" & date1 & "' and '" & date2 & "' and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
				Else
					record = record & " and PODate between '" & date1 & "' and '" & date2 & "' and dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
				End If
			End If
		End If

		' Appends an approval-status condition, 'A' for Approved or 'P' for Pending. Any other
		' combo text adds nothing.
		If cmbrecords.Text = "Approved" Then
			record = record & " and dbo.TrnPurchaseOrder.ApproveStatus = 'A' and TrnPurchaseOrder.Branchno='" & branchno & "'"
		ElseIf cmbrecords.Text = "Pending" Then
			record = record & " and dbo.TrnPurchaseOrder.ApproveStatus = 'P' and TrnPurchaseOrder.Branchno='" & branchno & "'"
		End If
		' The sort uses the chosen key (number, date or party), and rbascending decides the
		' direction.
		If rbdtnpono.Checked Then
			If order = "" Then
				If rbascending.Checked Then
					order = " order by Series,CdPoNo asc"
				Else
					order = " order by Series, CdPoNo desc"
				End If
			Else
				If rbascending.Checked Then
					order = order & " order by Series,CdPoNo asc"
				Else
					order = order & " order by Series,CdPoNo desc"
				End If
			End If
		End If
		If rbdtnpodate.Checked Then
			If order = "" Then
				If rbascending.Checked Then
					order = " order by PODate asc"
				Else
					order = " order by PODate desc"
				End If
			Else
				If rbascending.Checked Then
					order = " order by PODate asc"
				Else
					order = order & " order by PODate desc"
				End If
			End If
		End If
		If rbdtnparty.Checked Then
			If order = "" Then

				If rbascending.Checked Then
					order = " order by dbo.MstLedger.LedNmE asc"
				Else
					order = " order by dbo.MstLedger.LedNmE desc"
				End If
			Else
				If rbascending.Checked Then
					order = order & " order by dbo.MstLedger.LedNmE asc"
				Else
					order = order & " order by dbo.MstLedger.LedNmE desc"
				End If
			End If
		End If

        ' Closes cn here because findrecords opens it again before executing.
        cn.Close()

        ' The first checked filter with empty input produces a message, and no query runs.
        If chkpono.Checked And txtsearchseries.Text = "" And txtsearchpono.Text = "" Then
            MsgBox("Enter The Series or IndentNo", MsgBoxStyle.OkOnly, MsgTitle)
            txtsearchseries.Focus()
        ElseIf chkpartynm.Checked And gridsearchpartynm.TextBox1.Text = "" Then
            MsgBox("Enter The PartyName", MsgBoxStyle.OkOnly, MsgTitle)
            gridsearchpartynm.TextBox1.Focus()
        ElseIf chkpoamt.Checked And txtsearchamt.Text = "" Then
            MsgBox("Enter The Amount", MsgBoxStyle.OkOnly, MsgTitle)
            txtsearchamt.Focus()
        Else
            If chkpoamt.Checked Then
                ' A bare "=" such as "=500" is refused, even though the parsing above would accept
                ' it.
                If (txtsearchamt.Text.Contains("=") And Not txtsearchamt.Text.Contains(">") And Not txtsearchamt.Text.Contains("<")) Then
                    MsgBox("Please Use Only >,>=,<=,<=  Sign", MsgBoxStyle.OkOnly, MsgTitle)
                    txtsearchamt.Focus()
                    Exit Sub
                End If
            End If
            ' With any filter checked, record forms the whole WHERE clause and having is included.
            ' Otherwise record follows a fixed WHERE, and no HAVING is added.
            If chkpono.Checked Or chkpartynm.Checked Or chkdatewise.Checked Or chkpoamt.Checked Then
                If record = "" Then
                    record = " WHERE dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "'"
                End If
                sql = "SELECT dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.MstLedger.LedNmE AS partyname," & _
                      "dbo.TrnPurchaseOrder.PODate, SUM(dbo.TrnPOL.Amt) AS Amt, dbo.TrnPurchaseOrder.EntNo " & _
                      "FROM dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON " & _
                      "dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL.EntNo INNER JOIN " & _
                      "dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed " & record & _
                      " GROUP BY dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPartyNm, dbo.TrnPurchaseOrder.PODate," & _
                      "dbo.TrnPurchaseOrder.EntNo, dbo.MstLedger.LedNmE" & having & order
            Else
                sql = "SELECT dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.MstLedger.LedNmE AS partyname, " & _
                      "dbo.TrnPurchaseOrder.PODate,SUM(dbo.TrnPOL.Amt) AS Amt, dbo.TrnPurchaseOrder.EntNo " & _
                      "FROM dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL ON dbo.TrnPurchaseOrder.EntNo = " & _
                      "dbo.TrnPOL.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = " & _
                      "dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno='" & branchno & "' " & record & " GROUP BY dbo.TrnPurchaseOrder.CdPoNo, dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPartyNm, dbo.TrnPurchaseOrder.PODate," & _
                      "dbo.TrnPurchaseOrder.EntNo, dbo.MstLedger.LedNmE" & order
            End If
            ' All four parameters are always added. Ones the text does not reference are simply
            ' unused.
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@series", txtsearchseries.Text)
            cmd.Parameters.AddWithValue("@pono", txtsearchpono.Text)
            cmd.Parameters.AddWithValue("@partynm", gridsearchpartynm.TextBox1.Text)
            cmd.Parameters.AddWithValue("@amt", amtvalue)
            findrecords()
		End If
	End Sub
	''' <summary>
	''' Executes the prepared cmd and rebuilds DGV with one row per order. The cells are: series and
	''' number, party, date, amount, and entry number. The amounts are summed into lblfinalamt.
	''' </summary>
	Sub findrecords()
		Dim poAmount As Double = 0
		Dim rowamt As Double = 0
		Dim col As Integer
		Dim rowno As Integer
		Dim rownoseg As String = ""
		Dim otherstr As String = ""
		Dim date1 As DateTime
		cn.Open()
		dr = cmd.ExecuteReader()

		DGV.Rows.Clear()
		While dr.Read
			DGV.Rows.Add()

			col = 0
			If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
				rownoseg = dr.GetInt64(0)
            Else
                DGV.Rows(rowno).Cells(col).Value = ""
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                otherstr = dr.GetString(1)
            Else
                DGV.Rows(rowno).Cells(col).Value = ""
            End If

			' Series "AB" and number 12 become "AB  12". The two spaces are relied on by
			' DGV_DoubleClick when it splits this text.
			DGV.Rows(rowno).Cells(col).Value = otherstr + Space(2) + rownoseg
			col = col + 1
			If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
				DGV.Rows(rowno).Cells(col).Value = dr.GetString(2)
			Else
                DGV.Rows(rowno).Cells(col).Value = ""

			End If
			col = col + 1
            If (Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3)) Then
                date1 = dr.GetDateTime(3)
                ' In this date format, "mm" means the month, giving for example 05/03/2024.
                DGV.Rows(rowno).Cells(col).Value = VB6.Format(date1.Date, "dd/mm/yyyy")
            Else
                DGV.Rows(rowno).Cells(col).Value = ""
			End If
			col = col + 1
			If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
				' GetDouble and GetInt64 expect the summed amount and the entry number to arrive
				' as float and bigint.
				poAmount = dr.GetDouble(4)
				DGV.Rows(rowno).Cells(col).Value = poAmount
				rowamt = rowamt + poAmount

			Else
                DGV.Rows(rowno).Cells(col).Value = ""
			End If
			col = col + 1
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                DGV.Rows(rowno).Cells(col).Value = dr.GetInt64(5)
            Else
                DGV.Rows(rowno).Cells(col).Value = ""
            End If
			rowno = rowno + 1
		End While
		' Shows the sum of the listed amounts with two decimals.
		lblfinalamt.Text = Format(rowamt, "0.00")
		cn.Close()
		DGV.Focus()

	End Sub


	''' <summary>
	''' Loads the order in the double-clicked row. A zero entry number in cell 4 does nothing.
	''' </summary>
	Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
		Dim r, c As Integer
		Dim rstr As String = CStr(DGV.CurrentRow.Index)
		rstr = Convert.ToString(Convert.ToInt16(rstr))
		entpodo = CInt(DGV.Rows(rstr).Cells(4).Value)


		If entpodo <> 0 Then
			Dim inputString As String = DGV.Rows(rstr).Cells(0).Value.ToString
			Dim result() As String
			Dim terminators() As Char = {" "c}
			' Splitting "AB  12" on single spaces gives {"AB", "", "12"}, so index 0 is the series
			' and index 2 is the PO number.
			result = inputString.Split(terminators)
			retseries = result(0)
			podno = CInt(result(2))


		End If

		If entpodo = 0 Then
		Else
			filltextbox(entpodo)
			' The current cell is saved because painting column 14 moves MSF.Row and MSF.Col.
			' Restoring them afterwards keeps the user's edit position.
			r = MSF.Row
			c = MSF.Col
			For i = 1 To MSF.Rows - 1
				MSF.Row = i
				MSF.Col = 14
                MSF.CellBackColor = Color.Yellow

			Next
			MSF.Row = r
			MSF.Col = c
		End If
	End Sub
#End Region
End Class

End Namespace
