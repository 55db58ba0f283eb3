' Toolbar handlers for the goods received note form: saving, deleting, searching, printing and
' closing. Save runs a chain of checks that each stop at the first failure. It then either
' inserts, after picking a free note number, or hands off to one of two update routines. Delete
' marks the loaded note (oldcode) and its links as deleted inside one transaction on ConCommit.
' Search shows the search panel and calls find at once. Find leaves the shared cmd holding a
' parameterised query and then calls findrecords.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports System.Convert
Imports System.Data.OleDb

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' The checks run in a fixed order: closed month, user rights, header fields, grid rates,
    ''' journal head, GRN date, rates, then date sequence. Each failed check shows a message,
    ''' focuses the field where it can, and exits before anything is written.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim newGrnNo, gt As Integer
        Dim ct As String
        ' A True result means the month of the GRN date is closed. This is checked before rights,
        ' so nobody can save into a closed month.
        If ChkMonthEnd("GRN", mtbgrndate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        ' The button's own Enabled state carries the rights check: the Add right in insert mode,
        ' the Edit right otherwise. When the button ends up disabled, the form is cleared and the
        ' save stops.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then clearform()
        If btnsave1.Enabled = False Then Exit Sub

        ' A blank bill number is refused, and so is one of one to four zeros. Other texts such as
        ' "00000" pass this check.
        If txtbillno.Text = "" Or txtbillno.Text = "0" Or txtbillno.Text = "00" Or txtbillno.Text = "000" Or txtbillno.Text = "0000" Then
            MsgBox("Please Enter Bill No", MsgBoxStyle.Information)
            txtbillno.Focus()
            Exit Sub
        End If

        If gridtxtpreparedby.TextBox1.Text = "" Then
            MsgBox("Please Enter The Prepared By !!", , MsgTitle)
            gridtxtpreparedby.TextBox1.Focus()
            Exit Sub
        End If

        If gridtxtpartynm.TextBox1.Text = "" Then
            MsgBox("Please Enter The Party Name !!", , MsgTitle)
            gridtxtpartynm.TextBox1.Focus()
            Exit Sub
        End If
        ' "/  /" is what the trimmed masked date box holds when no date has been typed, so it is
        ' treated as an empty date.
        If mtbbilldate.Text.Trim = "/  /" Then
            MsgBox("Enter the Bill Date !!!")
            mtbbilldate.Focus()
            Exit Sub
        End If
        If cmbbilltype.Text = "" Then
            MsgBox("Select Bill Type !!!")
            cmbbilltype.Focus()
            Exit Sub
        End If
        If CmbGrnHd.Text = "" Then
            MsgBox("Select GRN Head !!!")
            CmbGrnHd.Focus()
            Exit Sub
        End If
        ' Val reads the leading number of each text. For example, a net amount of 1000 with a
        ' passing amount of 1200 is refused.
        If Val(txtpassingamount.Text) > Val(txtnetamount.Text) Then
            MsgBox("Passing Amount Should Not Greater Than Net Amount", MsgBoxStyle.Information, MsgTitle)
            txtpassingamount.Focus()
            Exit Sub
        End If
        ' Remarks become required whenever the passing and bill amounts differ, for example a bill
        ' of 1000 passed at 950.
        If Val(txtpassingamount.Text) <> Val(TxtBillAmt.Text) Then
            If txtrmks.Text.Trim = "" Then
                MsgBox("Please Enter The Remarks")
                txtrmks.Focus()
                Exit Sub
            End If
        End If
        ' Row 0 and the last grid row are skipped. A row fails when its rate (column 14) is above
        ' its PO rate (column 13). A PO rate of 0 turns the check off for that row. The cursor is
        ' then placed on the rate cell and its editor is opened.
        For i = 1 To MSF.Rows - 2
            If Val(MSF.TextMatrix(i, 14)) > Val(MSF.TextMatrix(i, 13)) And (Val(MSF.TextMatrix(i, 13))) <> 0 Then
                MsgBox("Please Enter The Rate Is Smaller Than PO Rate.", MsgBoxStyle.Information, MsgTitle)
                MSF.Row = i
                MSF.Col = 14
                SetTextBox()
                Txtset.Enabled = True
                Exit Sub
            End If
        Next

        ' The same amount difference that requires remarks also requires an account head. PanelJv
        ' is opened so that the head can be entered.
        If Not GridtxtAcHd.TextBox1.Text.Trim.Length > 0 Then
            If Val(txtpassingamount.Text) <> Val(TxtBillAmt.Text) Then
                PanelJv.Visible = True
                GridtxtAcHd.TextBox1.Focus()
                MsgBox("Please Enter A/C head", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
        End If

        If mtbgrndate.Text.Trim = "/  /" Then
            MsgBox("Enter the GRN Date !!!")
            mtbgrndate.Focus()
            Exit Sub
        End If
        If lblmode.Text = "INSERT MODE" Then
            ' A result of 1 from checkrate stops the save. If the current column is 18, column 20
            ' of that row first gets avat.
            gt = checkrate()
            If gt = 1 Then
                If MSF.Col = 18 Then
                    MSF.TextMatrix(MSF.Row, 20) = avat
                End If
                Exit Sub
            End If
            ' GRN_date_check sets datestate and lastdate. The values 2, 0 and any negative value
            ' are accepted. Any other value means the date is before lastdate, and the save is
            ' refused.
            GRN_date_check()
            If datestate = 2 Then
            ElseIf datestate = 0 Then
            ElseIf datestate < 0 Then
            Else
                mtbgrndate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' GRN Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If

            If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
' This is a retry loop. While a current note in this series and branch already has the typed
' number, the number becomes the found number plus 1 and the check runs again. For example, if 57
' and 58 are both taken, the loop moves to 58 and then 59. If the found value is blank, the number
' becomes 1. insertproc runs only once no match is found.
Here:
                Sql = "select CdGRNNo from TrnGRN where Series = @Series and IsEditDel='C' And TrnGRN.BranchNo=@BranchNo And CdGRNNo=@GRNNo"
                cmd = New SqlClient.SqlCommand(Sql, cn)
                cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
                cmd.Parameters.AddWithValue("@GRNNo", txtgrnno.Text.Trim)
                If cn.State = ConnectionState.Closed Then cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> "" And Not dr.IsDBNull(0) Then
                        ct = dr.GetInt64(0)
                        newGrnNo = ct
                        newGrnNo = newGrnNo + 1
                        MsgBox("Duplicate GRN No. " & txtgrnno.Text & " New GRN No. " & newGrnNo)
                        txtgrnno.Text = newGrnNo
                    Else : txtgrnno.Text = 1
                    End If
                    ' The reader is closed before jumping back, because the next pass runs a new
                    ' reader on the same cn.
                    dr.Close()
                    GoTo Here
                End If
                dr.Close()
                insertproc()
            Else
                Exit Sub
            End If
        Else
            gt = checkrate()
            If gt = 1 Then
                If MSF.Col = 18 Then
                    MSF.TextMatrix(MSF.Row, 20) = avat
                End If
                Exit Sub
            End If
            ' In edit mode an out-of-order date is also accepted when the date box cannot be
            ' edited, because the user could not have changed it.
            GRN_date_check()
            If datestate = 2 Then
            ElseIf datestate = 0 Then
            ElseIf datestate < 0 Then
            ElseIf mtbgrndate.Enabled = False Or mtbgrndate.ReadOnly = True Then
            Else
                mtbgrndate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' GRN Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If
            '.......................Updation...................
            If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' If the number and series still equal bno and ser, updateproc1 runs. Otherwise
                ' updateproc runs, and it refuses a number and series that is already a current
                ' note for the supplier.
                If bno = txtgrnno.Text And ser = gridtxtseries.TextBox1.Text Then
                    updateproc1()
                Else
                    updateproc()
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works only in EDIT MODE, on the note whose entry number is in oldcode. All statements share
    ''' one transaction, so either every release and mark is kept or none is.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ChkMonthEnd("GRN", mtbgrndate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        Dim i, a, newstk As Integer
        Dim ct As String
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans
                Try


                    ' Each item of the list is one link. For work orders, the item text is the
                    ' order number. Otherwise it is "series number", split on a space into vr(0)
                    ' and vr(1). Only ticked items are released back to GRNStatus '0'.
                    newstk = CheckedListBox1.Items.Count
                    a = newstk.ToString
                    If cmbcomd.Text = "WORK ORDER" Then
                        For i = 0 To a - 1
                            If CheckedListBox1.GetItemChecked(i) Then
                                ct = CheckedListBox1.Items(i).ToString
                                CmdCommit.CommandText = "Update TrnTender set GRNStatus='0' where orderno='" & ct.ToString & "' "
                                CmdCommit.Connection = ConCommit
                                s = CmdCommit.ExecuteNonQuery
                            End If
                        Next
                    Else
                        For i = 0 To a - 1
                            If CheckedListBox1.GetItemChecked(i) Then
                                Dim vr() As String
                                vr = CheckedListBox1.Items(i).ToString.Split(" ")
                                CmdCommit.CommandText = "update TrnInspection set GRNStatus='0' " & _
                                "where ICSeries='" & vr(0) & "' and CdICNo='" & vr(1) & "' and IsEditDel='C' and TrnInspection.Branch='" & branchno.ToString & "'"
                                CmdCommit.Connection = ConCommit
                                s = CmdCommit.ExecuteNonQuery
                            End If
                        Next
                    End If

                    ' The rows are not removed. They are marked 'D' with the deleting user, the
                    ' server time and the host, and the header, its lines and its journal are all
                    ' marked the same way.
                    CmdCommit.CommandText = "Update TrnGRN set IsEditDel='D' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate()" & _
                    ",DelHost='" & host1.ToString & "'" & _
                    " where EntNo='" & oldcode & "'"
                    CmdCommit.Connection = ConCommit
                    k = CmdCommit.ExecuteNonQuery
                    DeletePurBal()
                    CmdCommit.CommandText = "Update TrnGRNL " & _
                     "set IsEditDel='D' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate()" & _
                    ",DelHost='" & host1.ToString & "'" & _
                    " where EntNo='" & oldcode & "'"
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery

                    CmdCommit.CommandText = "Update TrnGrnJv " & _
                    "set IsEditDel='D' ,DelCdUser='" & UserCode & "',DelUserDt=GetDate()" & _
                   ",DelHost='" & host1 & "'" & _
                   " where Grn_Entno='" & oldcode & "'"
                    CmdCommit.Connection = ConCommit
                    k = CmdCommit.ExecuteNonQuery

                    ' The IF EXISTS guard makes the statement do nothing when the note has no
                    ' purchase, credit or debit ledger rows. These rows are removed outright
                    ' rather than marked.
                    Sql = "If exists (Select Entno From TrnLedger Where Entno= '" & oldcode & "' and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr'))" & _
                      " Delete From TrnLedger Where Entno= '" & oldcode & "' and (Etyp='Pur' Or Etyp='Pcr' Or Etyp='Pdr')"
                    CmdCommit.CommandText = Sql
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()

                    Trans.Commit()

                    MsgBox("Record Is Deleted !!", , MsgTitle)
                    clearform()
                Catch ex As Exception
                    ' A rollback that itself fails is reported separately, and then the general
                    ' failure message follows. The Finally block still closes ConCommit and
                    ' disposes the transaction.
                    Try
                        If Not Trans.Connection Is Nothing Then Trans.Rollback()
                    Catch ex2 As SqlException
                        If Not Trans.Connection Is Nothing Then
                            MsgBox("An exception of type " & ex2.GetType.ToString & " was encountered while attempting to roll back the transaction.")
                        End If
                    End Try
                    MsgBox("Data Not Deleted " & vbCr & "An exception of type " & ex.GetType.ToString & " was encountered while inserting the data.")
                    Exit Sub
                Finally
                    CmdCommit.Dispose()
                    ConCommit.Close()
                    Trans.Dispose()
                End Try

            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' The search panel is placed over the main panel's position, and optional header fields
    ''' switched on by the Is flags are hidden. Save and delete follow the Edit and Del rights,
    ''' because a found note is opened for editing. The find then runs at once with the current
    ''' filters.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        If PanelJv.Visible = True Then PanelJv.Visible = False
        DGV.Rows.Clear()
        panelsearch.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        panelsearch.Top = panelmain.Top : panelsearch.Left = panelmain.Left
        chkgrno.Focus()
        If IsGRNHead Then LbGrnHd.Visible = False : CmbGrnHd.Visible = False
        If IsRevCap Then lblRevCap.Visible = False : cmbRevCap.Visible = False
        If IsExpenses Then lblExpenses.Visible = False : txtExpenses.Visible = False
        If IsModvateType Then lblModvateType.Visible = False : cmbModvateType.Visible = False
        If IsExcAmount Then txtExcAmount.Visible = False : lblExcAmount.Visible = False

        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnfind1_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The Printing right is applied through the button's Enabled state. cmbprint "1" gives the
    ''' HTML preview, "2" the other preview, and any other value prints nothing.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub

        If cmbprint.Text = "1" Then
            PrintPreviewHtml()
        ElseIf cmbprint.Text = "2" Then
            PrintPreview()
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns from the search panel to the entry panel without loading a record.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        panelmain.Visible = True
        panelsearch.Visible = False
        lbltitle.Visible = True : lblmode.Visible = True : lblsearch.Visible = False
    End Sub
    ''' <summary>
    ''' Only current ('C') notes of the logged-in branch are listed. Each ticked or filled filter
    ''' adds an AND clause. Values go in as parameters, except the date range.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Dim cont As String()
        Dim fr, t As String
        Dim prms As New System.Collections.Generic.List(Of SqlParameter)
        ' The "mmm" format gives the abbreviated month name. The date text is then placed between
        ' quotes in the SQL.
        fr = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        t = VB6.Format(dtpto.Value, "dd/mmm/yyyy")
        Sql = "SELECT TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, MstLedger.LedNmE, TrnGRN.BillNo, TrnGRN.BillAmt, TrnGRN.EntNo,TrnGrn.PassingAmt" & _
        " FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN" & _
        " MstEmp ON TrnGRN.CdPreparedBy = MstEmp.empid" & _
        " WHERE 1 = 1 AND TrnGRN.IsEditDel = 'C' And TrnGRN.Branchno=@SrchBranchNo"
        prms.Add(New SqlParameter("@SrchBranchNo", branchno.ToString))
        If chkdatewise.Checked = True Then
            ' When both date texts are empty, a message is shown, but the search still runs
            ' without a date filter.
            If dtpfrom.Text = "" And dtpto.Text = "" Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                cont = New String() {Sql, " And TrnGRN.GRNDt BETWEEN '", fr, "' AND '", t, "'"}
                Sql = String.Concat(cont)
            End If
        End If
        ' Filtering by GRN number also matches on the search series box, even when that box is
        ' empty.
        If gridtxtGRNNo.TextBox1.Text <> "" Then
            cont = New String() {Sql, " And TrnGRN.Series = @SrchSeries and TrnGRN.CdGRNNo=@SrchGRNNo"}
            Sql = String.Concat(cont)
            prms.Add(New SqlParameter("@SrchSeries", gridtxtseriessearch.TextBox1.Text))
            prms.Add(New SqlParameter("@SrchGRNNo", gridtxtGRNNo.TextBox1.Text))
        End If
        If gridtxtsrchpartynm.TextBox1.Text <> "" Then
            Sql = Sql & " And MstLedger.LedNmE = @SrchPartyNm"
            prms.Add(New SqlParameter("@SrchPartyNm", gridtxtsrchpartynm.TextBox1.Text))
        End If
        If chkbillno.Checked = True Then
            Sql = Sql & " And TrnGRN.BillNo =@SrchBillNo"
            ' A numeric bill number is sent as a decimal and anything else as text, so the
            ' comparison follows the type of the column.
            If IsNumeric(txtsrchbillno.Text) Then
                prms.Add(New SqlParameter("@SrchBillNo", Convert.ToDecimal(txtsrchbillno.Text)))
            Else
                prms.Add(New SqlParameter("@SrchBillNo", txtsrchbillno.Text))
            End If
        End If
        If chkamount.Checked = True Then
            ' A plain number matches the bill amount exactly. Otherwise the text must begin with a
            ' comparison sign. For example, ">= 500" gives "BillAmt >= @SrchAmt" with 500. Only a
            ' sign from the fixed list ever enters the SQL text.
            If IsNumeric(txtsrchamt.Text) Then
                Sql = Sql & " and TrnGRN.BillAmt =@SrchAmt"
                prms.Add(New SqlParameter("@SrchAmt", Convert.ToDecimal(txtsrchamt.Text)))
            Else
                Dim amtOp As String = ""
                Dim amtVal As Decimal
                If Not SplitAmountFilter(txtsrchamt.Text, amtOp, amtVal) Then
                    MsgBox("Please Enter A Valid Amount !!!")
                    txtsrchamt.Focus()
                    Exit Sub
                End If
                Sql = Sql & " and TrnGRN.BillAmt " & amtOp & " @SrchAmt"
                prms.Add(New SqlParameter("@SrchAmt", amtVal))
            End If
        End If
        ' The sort column comes from the ticked option button, and " Desc" reverses it.
        Sql = Sql & " Order By "
        If rbdtngrno.Checked Then
            Sql = Sql & "TrnGRN.CdGRNNo"
        ElseIf rbdtngrdate.Checked Then
            Sql = Sql & "TrnGRN.GRNDt"
        ElseIf rbdtnbillno.Checked Then
            Sql = Sql & "TrnGRN.BillNo"
        ElseIf rbdtnamt.Checked Then
            Sql = Sql & "TrnGRN.BillAmt"
        ElseIf rbdtnpartynm.Checked Then
            Sql = Sql & "MstLedger.LedNmE"
        End If
        If rbdescending.Checked Then
            Sql = Sql & " Desc"
        End If

        ' cmd is left holding the finished query and its parameters just before findrecords is
        ' called.
        cmd = New SqlClient.SqlCommand(Sql, cn)
        cmd.Parameters.AddRange(prms.ToArray())
        MSF1.Visible = False
        findrecords()
        MSFWo.Visible = False
    End Sub
    ''' <summary>
    ''' Two-character signs are tried before "&gt;" and "&lt;", so "&gt;=500" is not read as "&gt;"
    ''' followed by "=500". The first sign that matches decides the result: "&lt;=abc" returns False
    ''' without trying other signs. Text with no sign also returns False. "!=" is passed on
    ''' unchanged, and SQL Server accepts it as not-equal.
    ''' </summary>
    Private Shared Function SplitAmountFilter(ByVal text As String, ByRef op As String, ByRef amount As Decimal) As Boolean
        Dim s As String = text.Trim
        For Each candidate As String In New String() {">=", "<=", "<>", "!=", ">", "<", "="}
            If s.StartsWith(candidate) Then
                Dim rest As String = s.Substring(candidate.Length).Trim
                If IsNumeric(rest) Then
                    op = candidate
                    amount = Convert.ToDecimal(rest)
                    Return True
                End If
                Return False
            End If
        Next
        Return False
    End Function
End Class
End Namespace
