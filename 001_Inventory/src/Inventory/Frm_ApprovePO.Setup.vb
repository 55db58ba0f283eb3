' Drives a purchase-order approval screen in which the user steps through grid MSF one line at a
' time. A floating text box edits the approved quantity (column 15), then the rate (16), then the
' per value (18), and the next row follows. An approved quantity above the PO quantity in column
' 14 is refused, and a rate outside the item master's limits can be refused too. Cal_Amount
' recomputes each row's amount in column 20, and txtdispamt shows the sum of that column. Other
' helpers read the next order numbers, the series, labels and the date range through the shared
' cn, cmd and dr, closing cn before each reopen.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When set to 1, SetTextBox and the grid picker helpers fill their box from grid row v and
    ''' move v forward; they reset g to 0 once the rows run out.
    ''' </summary>
    Private g As Integer = 0
    ''' <summary>
    ''' The next grid row read while g is 1; it starts at 1 because row 0 is the header.
    ''' </summary>
    Dim v As Integer = 1
    Dim dispamt As Double = 0
    Dim dispamt1 As Double = 0
    Dim saveit As Integer = 0

    Dim sPath As String = "C:\Windows\X.ini"
    Dim dset As New DataSet
    Dim dsetM As New DataSet
    Dim ds As New DataSet
    Dim dsCname As New DataSet
    Dim adp As New SqlDataAdapter
    Dim Pline As Integer = 0

    ''' <summary>
    ''' Builds a letter code from the rights flags. For example, Add and Edit alone give "AE".
    ''' Delete is enabled only when Del is nonzero, and Save is enabled when either Add or Edit is
    ''' nonzero.
    ''' </summary>
    Public Sub UserRights()
        Call Get_Right(UserCode, MDIParent1.ApprovePOToolStripMenuItem9.Tag, branch, 1, URights)
        Dim rights As String = ""
        If URights.Add = 1 Then rights = rights + "A"
        If URights.Edit = 1 Then rights = rights + "E"
        If URights.Del = 1 Then rights = rights + "D"
        If URights.Fshow = 1 Then rights = rights + "F"
        If URights.VEIW = 1 Then rights = rights + "V"
        If URights.Printing = 1 Then rights = rights + "P"
        LblRight.Text = rights

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' frmset runs after InitializeComponent, so every designer control already exists when it is
    ''' called.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        MainMod.frmset(Me)
    End Sub
    ''' <summary>
    ''' A width of 0 only hides these columns. Their cells still hold data that the code reads, such
    ''' as column 27 in Cal_Amount.
    ''' </summary>
    Public Sub showornot()

        Msf.ColWidth(1) = 0
        Msf.ColWidth(3) = 0
        Msf.ColWidth(5) = 0
        Msf.ColWidth(8) = 0
        Msf.ColWidth(9) = 0

        Msf.ColWidth(17) = 0
        Msf.ColWidth(19) = 0
        Msf.ColWidth(21) = 0
        Msf.ColWidth(22) = 0

        Msf.ColWidth(23) = 0
        Msf.ColWidth(24) = 0
        Msf.ColWidth(25) = 0
        Msf.ColWidth(26) = 0
        Msf.ColWidth(27) = 0
        Msf.ColWidth(8) = 0

    End Sub

    ''' <summary>
    ''' The branch lives in the digits above the last six of EntNo, which the query selects with
    ''' EntNo/1000000. For branch 3 with no orders the code is "3000001"; if the highest is 3000041,
    ''' the next is 3000042. Any query or conversion failure is caught and ignored, leaving
    ''' txtpocode unchanged, and cn is closed either way.
    ''' </summary>
    Public Sub codegenerate()
        Try
            cmd = New SqlCommand("select top 1 EntNo from TrnPurchaseOrder where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Open()
            Dim codmax As String = Convert.ToString(cmd.ExecuteScalar())
            If codmax = "" Then
                txtpocode.Text = Convert.ToString(branch) & "000001"
            Else
                txtpocode.Text = Convert.ToString(Convert.ToInt32(codmax) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ex.ToString()
        End Try
        cn.Close()
    End Sub
    ''' <summary>
    ''' The series must be loaded first, because the second query filters on the text it puts into
    ''' gridtxtseries.
    ''' </summary>
    Public Sub fillseries()
        Dim p As Integer = 0
        cn.Close()
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='PO_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If
        End If
        cn.Close()

        ' MAX always returns one row, so Read succeeds even with no matching orders. A NULL
        ' maximum then gives PO number 1, and a maximum of 41 gives 42.
        cmd = New SqlCommand("select max(CdPoNo) from TrnPurchaseOrder where Series=@series AND TrnPurchaseOrder.ISEDITDEL='C' and TrnPurchaseOrder.Branchno=@branchno", cn)
        cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                p = dr.GetInt64(0)
                p = p + 1
                txtpono.Text = p
            Else
                txtpono.Text = 1
            End If
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Repeats the numbering half of fillseries with the series already on screen, and also leaves
    ''' the new number in cd.
    ''' </summary>
    Public Sub fillsee()
        cn.Close()
        cmd = New SqlCommand("select max(CdPoNo) from TrnPurchaseOrder where Series=@series AND TrnPurchaseOrder.ISEDITDEL='C' and TrnPurchaseOrder.Branchno=@branchno", cn)
        cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                cd = dr.GetInt64(0)
                cd = cd + 1
                txtpono.Text = cd
            Else
                txtpono.Text = 1
            End If
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Returns the PO_CONDITION text stored under the given name, or an empty string when no row
    ''' matches. A Nothing label is sent as an empty string.
    ''' </summary>
    Public Function changelabel(ByVal label As String) As String
        changelabel = ""
        cmd = New SqlCommand("select ProValT from MstProperty where ProNm=@label and ProForm ='PO_CONDITION'", cn)
        cmd.Parameters.AddWithValue("@label", If(label, ""))
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            changelabel = dr.GetString(0)
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Upper-cases the stored print choice into cmbprint, and leaves cmbprint as it was when no
    ''' setting row exists.
    ''' </summary>
    Public Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@check and ProForm='PO' and ProDsp='FT' "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@check", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbprint.Text = dr.GetString(0).ToUpper()
        End If
        cn.Close()

    End Sub

    ''' <summary>
    ''' accountye is split on spaces, with element 0 taken as the year's first date and element 5 as
    ''' its last. Inside that year the range runs from the first of month sermon/seryear to the
    ''' server date; otherwise it spans the whole year.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim dtto As String = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        Dim FYearDivide1 As String() = accountye.Split(" "c)
        If CDate(dtto) >= CDate(FYearDivide1(0)) AndAlso CDate(dtto) <= CDate(FYearDivide1(5)) Then
            dtprickerfrom.Text = "01/" + sermon + "/" + seryear
            dtpickerto.Text = dtto
        Else
            dtprickerfrom.Text = FYearDivide1(0)
            dtpickerto.Text = FYearDivide1(5)
        End If
    End Sub
    ''' <summary>
    ''' Locks the party and amount boxes, then opens the editor on row 1 of the approved quantity
    ''' column. The info label shows columns 2 and 4 of that row.
    ''' </summary>
    Public Sub ReadOn()
        gridpartynm.TextBox1.ReadOnly = True
        txtdispamt.ReadOnly = True

        MSF.Row = 1
        MSF.Col = 15
        LBLEFTINFO.Text = MSF.TextMatrix(MSF.Row, 2) & "-" & MSF.TextMatrix(MSF.Row, 4)
        Call SetTextBox()
    End Sub
    ''' <summary>The row's rate when the rate box opened; a refused rate is put back to it.</summary>
    Dim rateBefore As String = ""
    ''' <summary>
    ''' Cell positions are divided by 15, the twips-per-pixel ratio, so that the box sits exactly
    ''' over the current cell.
    ''' </summary>
    Private Sub SetTextBox()
        txtpomsf.Left = MSF.Left + ((MSF.CellLeft) / 15)
        txtpomsf.Top = MSF.Top + ((MSF.CellTop) / 15)
        txtpomsf.Height = MSF.CellHeight / 15
        txtpomsf.Width = MSF.CellWidth / 15

        ' In fill mode the box takes the cell of the current column when that column is 14, 16,
        ' 18, 20 or 5 and the cell is not empty. Reaching the end of the rows leaves fill mode.
        If g = 1 Then
            If MSF.Rows > MSF.Row Then
                If MSF.TextMatrix(MSF.Row, 14) <> "" And MSF.Col = 14 Then
                    txtpomsf.Text = MSF.TextMatrix(MSF.Row, 14)
                    v = v + 1
                ElseIf MSF.TextMatrix(MSF.Row, 16) <> "" And MSF.Col = 16 Then
                    txtpomsf.Text = MSF.TextMatrix(MSF.Row, 16)
                    v = v + 1
                ElseIf MSF.TextMatrix(MSF.Row, 18) <> "" And MSF.Col = 18 Then
                    txtpomsf.Text = MSF.TextMatrix(MSF.Row, 18)
                    v = v + 1
                ElseIf MSF.TextMatrix(MSF.Row, 20) <> "" And MSF.Col = 20 Then
                    txtpomsf.Text = MSF.TextMatrix(MSF.Row, 20)
                    v = v + 1
                ElseIf MSF.TextMatrix(MSF.Row, 5) <> "" And MSF.Col = 5 Then
                    txtpomsf.Text = MSF.TextMatrix(MSF.Row, 5)
                    v = v + 1
                Else
                    txtpomsf.Text = ""
                    v = v + 1

                End If

            Else
                txtpomsf.Text = ""
                g = 0
            End If

        End If

        ' Whatever the fill block chose is then replaced by column type. Column 16 shows porate
        ' after saving the cell in rateBefore, and column 18 shows its own cell. Any other column
        ' shows the approved quantity from column 15.
        txtpomsf.Visible = True
        If MSF.Col = 16 Then  'rate field 
            rateBefore = MSF.Text
            txtpomsf.Text = porate
        ElseIf MSF.Col = 18 Then  'per field 
            txtpomsf.Text = MSF.TextMatrix(MSF.Row, 18)
        Else
            txtpomsf.Text = MSF.TextMatrix(MSF.Row, 15)

            ' Home then Shift+End selects the whole text, so the first keystroke replaces it.
            SendKeys.Send("{Home}+{End}")
        End If
        txtpomsf.Focus()
    End Sub

    ''' <summary>
    ''' Places the item code picker over the current cell. In fill mode it loads column 2 of row v
    ''' and stops once v equals the row count.
    ''' </summary>
    Private Sub SetGridTextBox1()
        gridtxtitemcode.Left = MSF.Left + ((MSF.CellLeft) / 15)
        gridtxtitemcode.Top = MSF.Top + ((MSF.CellTop) / 15)
        gridtxtitemcode.Height = MSF.CellHeight / 15
        gridtxtitemcode.Width = MSF.CellWidth / 15
        gridtxtitemcode.Visible = True


        If g = 1 Then
            If MSF.Rows <> v Then
                If MSF.TextMatrix(v, 2) <> "" Then
                    gridtxtitemcode.TextBox1.Text = MSF.TextMatrix(v, 2)
                    v = v + 1
                Else
                    gridtxtitemcode.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                gridtxtitemcode.TextBox1.Text = ""
                g = 0
            End If
        Else
            gridtxtitemcode.TextBox1.Text = ""
        End If
        gridtxtitemcode.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtitemcode.Focus()
    End Sub

    ''' <summary>
    ''' Same as SetGridTextBox1, but for the item name picker and column 4.
    ''' </summary>
    Private Sub SetGridTextBox2()
        gridtxtitemname.Left = MSF.Left + ((MSF.CellLeft) / 15)
        gridtxtitemname.Top = MSF.Top + ((MSF.CellTop) / 15)
        gridtxtitemname.Height = MSF.CellHeight / 15
        gridtxtitemname.Width = MSF.CellWidth / 15
        gridtxtitemname.Visible = True

        If g = 1 Then
            If MSF.Rows <> v Then
                If MSF.TextMatrix(v, 4) <> "" Then
                    gridtxtitemname.TextBox1.Text = MSF.TextMatrix(v, 4)
                    v = v + 1
                Else
                    gridtxtitemname.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                gridtxtitemname.TextBox1.Text = ""
                g = 0
            End If
        Else
            gridtxtitemname.TextBox1.Text = ""
        End If
        gridtxtitemname.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtitemname.Focus()
    End Sub

    ''' <summary>
    ''' porate is refreshed from the row's rate cell on every key, so SetTextBox can show the stored
    ''' rate when column 16 opens. Each key also passes through onlynum before being handled.
    ''' </summary>
    Private Sub txtpomsf_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpomsf.KeyPress

        porate = Val(MSF.TextMatrix(MSF.Row, 16))
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))

        If Asc(e.KeyChar) = Keys.Enter Then

            If MSF.Col = 15 Then
                ' With a PO quantity of 10, typing 12 is refused and 10 is accepted.
                If Val(MSF.TextMatrix(MSF.Row, 14)) < Val(txtpomsf.Text) Then
                    MsgBox("Approve Quantity Less Than or Equal to PO Quantity ! ! ! ")
                    txtpomsf.Focus()
                    Exit Sub
                End If

            End If
            ' The typed value is written into the cell before the rate checks run, which is why a
            ' refused rate must be put back from rateBefore.
            MSF.Text = txtpomsf.Text

            If MSF.Col = 16 Then

                '------ Min Max Rate Check ------
                Dim MinMaxRateCheck As Double = 0

                ' The min/max check runs only when this setting's ProValN equals 1.
                sql = "SELECT ProValN FROM MstProperty WHERE ProNm = 'MinMax_Check_Rate' AND ProForm = 'MIN' AND ProDsp = 'LN'"
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        MinMaxRateCheck = dr.GetDouble(0)
                        If MinMaxRateCheck = 1 Then

                            cn.Close()

                            ' The item is looked up by the name in column 4. Reorderlvl acts as
                            ' the lowest allowed rate and Rate as the highest.
                            sql = "SELECT Reorderlvl, Rate FROM MstItm WHERE ItemNmE = @item"
                            cn.Close()
                            cn.Open()
                            cmd = New SqlCommand(sql, cn)
                            cmd.Parameters.AddWithValue("@item", If(MSF.TextMatrix(MSF.Row, 4), ""))
                            dr = cmd.ExecuteReader
                            If dr.Read Then
                                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) And _
                                    Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then

                                    ' When both limits are zero the rate is refused until the item
                                    ' master is filled in. The cell then gets its previous rate back.
                                    If Convert.ToInt64(dr.GetDouble(0)) = 0 And Convert.ToInt64(dr.GetDouble(1)) = 0 Then
                                        MsgBox("Please Enter the MinRate & MaxRate In Item Master !!", MsgBoxStyle.Information, MsgTitle)
                                        txtpomsf.Text = rateBefore : MSF.Text = rateBefore
                                        cn.Close()
                                        Exit Sub
                                    ElseIf (Val(MSF.TextMatrix(MSF.Row, 16)) >= dr.GetDouble(0)) And (Val(MSF.TextMatrix(MSF.Row, 16)) <= dr.GetDouble(1)) Then
                                        ' check ok
                                    Else
                                        MsgBox("Rate Must Be Between Than " & dr.GetDouble(0).ToString & " And " & dr.GetDouble(1).ToString & " Or Equal To " & dr.GetDouble(0).ToString & " Or " & dr.GetDouble(1).ToString & "", MsgBoxStyle.Information, MsgTitle)
                                        txtpomsf.Text = rateBefore : MSF.Text = rateBefore
                                        cn.Close()
                                        Exit Sub
                                    End If


                                End If
                            End If


                        End If
                    End If
                End If
                cn.Close()
                ' ----- Over -----

                MSF.Col = 18
                ' An accepted rate moves editing on to the per value column of the same row.
                SetTextBox()
                Dim grandtot As Double = 0
                ' Rows 1 to Rows-2 are summed, so the header row and the final grid row are left
                ' out of the total.
                For i = 1 To MSF.Rows - 2
                    grandtot = grandtot + MSF.TextMatrix(i, 20)

                Next
                txtdispamt.Text = Format((grandtot), "0.00")
            ElseIf MSF.Col = 18 Then
                MSF.TextMatrix(MSF.Row, 18) = txtpomsf.Text

                ' On the last data row the total is refreshed, the editor is hidden and focus
                ' moves to the approver box. Any other row continues at the next row's approved
                ' quantity.
                If MSF.Row = MSF.Rows - 2 Then
                    Call Cal_Amount()
                    Dim grandtot As Double = 0
                    For i = 1 To MSF.Rows - 2
                        grandtot = grandtot + MSF.TextMatrix(i, 20)
                    Next
                    txtdispamt.Text = Format((grandtot), "0.00")

                    gridtxtappby.TextBox1.Focus()
                    txtpomsf.Visible = False
                    LBLEFTINFO.Text = ""

                Else

                    Call Cal_Amount()
                    MSF.Row = MSF.Row + 1
                    MSF.Col = 15
                    LBLEFTINFO.Text = (MSF.TextMatrix(MSF.Row, 2) & "-") & MSF.TextMatrix(MSF.Row, 4)
                    Call SetTextBox()
                    txtpomsf.Text = MSF.Text
                End If
            ElseIf MSF.Col = 15 Then
                ' An empty approved quantity is refused and the box is reopened on the same cell.
                If txtpomsf.Text.Trim.Length <= 0 Then
                    MsgBox("Please Enter Approved Quantity", MsgBoxStyle.Critical)
                    Call SetTextBox()
                    Exit Sub
                End If
                ' The amount is recomputed with the new quantity before editing moves to the rate
                ' cell.
                Call Cal_Amount()
                MSF.Col = 16
                LBLEFTINFO.Text = (MSF.TextMatrix(MSF.Row, 2) & "-") & MSF.TextMatrix(MSF.Row, 4)

                Dim itc As String = MSF.TextMatrix(MSF.Row, 16)  'rate field 
                txtpomsf.Text = itc
                Call SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works on the current row: column 14 is the PO quantity, 15 the approved quantity, 16 the
    ''' rate, 18 the per value, 27 the deduction and 20 the amount.
    ''' </summary>
    Private Sub Cal_Amount()
        Dim per As Double = 0
        Dim disc As Double = 0
        Dim prAmt As Double = 0
        Dim qty As Decimal = 0
        Dim rate As Decimal = 0
        Dim poqty, price, MSFPrice, Amount, PrimamtWithout As Double
        poqty = Val(MSF.TextMatrix(MSF.Row, 14))
        price = Val(MSF.TextMatrix(MSF.Row, 18))
        MSFPrice = Val(MSF.TextMatrix(MSF.Row, 18))
        Amount = Val(MSF.TextMatrix(MSF.Row, 20))

        PrimamtWithout = Val(MSF.TextMatrix(MSF.Row, 27))
        Dim per1 As Double = 0
        ' price and MSFPrice are read from the same cell, so column 18 is normally rewritten as
        ' its numeric value.
        If MSFPrice = 0 Then
            If PrimamtWithout <> 0 AndAlso price <> 0 Then
                per1 = (PrimamtWithout * 100) / (poqty / price)
                MSF.TextMatrix(MSF.Row, 18) = per1.ToString
            End If
        Else
            MSF.TextMatrix(MSF.Row, 18) = MSFPrice.ToString

        End If

        qty = Val(MSF.TextMatrix(MSF.Row, 15))
        rate = Val(MSF.TextMatrix(MSF.Row, 16))


        ' The deduction is recomputed only while column 15 or 18 is current. Otherwise the stored
        ' column 27 is used as it is.
        If MSF.Col = 18 Or MSF.Col = 15 Then
            PrimamtWithout = MSFPrice * qty * rate / 100
            MSF.TextMatrix(MSF.Row, 27) = PrimamtWithout.ToString
        End If

        If qty <> 0 And poqty <> 0 And PrimamtWithout <> 0 Then
            MSFPrice = qty * PrimamtWithout / poqty
        Else
            MSFPrice = 0
        End If
        ' The amount is quantity times rate minus the deduction, rounded to two places. For
        ' quantity 10, rate 50 and per value 5, the deduction is 10*50*5/100 = 25 and the amount
        ' is 475.00.
        prAmt = Format((qty * rate) - PrimamtWithout, "0.00")

        MSF.TextMatrix(MSF.Row, 20) = prAmt.ToString


    End Sub

End Class
End Namespace
