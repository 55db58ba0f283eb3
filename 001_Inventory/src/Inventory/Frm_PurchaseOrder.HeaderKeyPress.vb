' Runs the header entry of a purchase order form, where each Enter key moves focus on from one
' field to the next: order type, number, date, indent list or reference, then party. Once the
' party is accepted, the handlers place the item grid on row 1 and open an editor over the chosen
' cell. The form-level connection cn, command cmd and reader dr are shared by every query, and
' each query closes and reopens cn before it runs. The counters g and v drive a row-by-row
' prefill. While g is 1, each editor setup copies the cell in row v and moves v on. When v reaches
' the grid's row count, g is reset to 0.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works out the next purchase order number for the current branch and puts it in txtpocode.
    ''' Any error is shown in a message box instead of being raised.
    ''' </summary>
    Public Sub codegenerate()
        Try
            ' Entry numbers keep the branch in the digits above the last six. Dividing by
            ' 1,000,000 picks out this branch's entries, and the descending sort makes the top row
            ' the latest one.
            cmd = New SqlClient.SqlCommand("select top 1 EntNo from TrnPurchaseOrder where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim str As String = Convert.ToString(cmd.ExecuteScalar())
            ' ExecuteScalar gives Nothing when no row matches, and Convert.ToString turns that
            ' into "". So an empty string means the branch has no orders yet.
            If str = "" Then
                ' This is the first number for a branch. For example, branch 3 gives "3" &
                ' "000001" = 3000001.
                Me.txtpocode.Text = Convert.ToString(branch) & "000001"
            Else
                ' The last number plus one, so 3000041 becomes 3000042. Convert.ToInt32 throws for
                ' values above Int32's range, and the Catch below reports it.
                Me.txtpocode.Text = Convert.ToString(Convert.ToInt32(str) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try
        ' Closes again after the Try, so the connection ends closed whether or not the query
        ' failed.
        cn.Close()
    End Sub

    ''' <summary>
    ''' Fills the overlay label with up to six earlier rates for the item named in column 4 of the
    ''' grid's current row. The label is cleared first, so each call replaces the last list.
    ''' </summary>
    Public Sub ShowLastThreeRate()
        lbllastthreeratedisplay.Visible = True
        lbllastthreeratedisplay.BringToFront()
        lbllastthreeratedisplay.Text = ""
        ' Only confirmed orders (IsEditDel = 'C') are counted, and the highest rates come first.
        sql = "SELECT TOP 6 MstLedger.LedNmE, TrnPurchaseOrder.PODate, TrnPOL.Rate FROM TrnPOL INNER JOIN MstItm ON TrnPOL.CdItem = MstItm.CdItem INNER JOIN TrnPurchaseOrder ON TrnPOL.EntNo = TrnPurchaseOrder.EntNo INNER JOIN MstLedger ON TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed WHERE MstItm.ItemNmE = @ItemName AND MstItm.Data = 'ITM' AND TrnPurchaseOrder.IsEditDel = 'C' ORDER BY TrnPOL.Rate DESC"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemName", msf.TextMatrix(msf.Row, 4))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        While dr.Read = True
            ' Each row adds one line of fixed-width fields: party, date and rate.
            lbllastthreeratedisplay.Text = lbllastthreeratedisplay.Text + "PartyName : " + ks002Lib.TxtL(dr.GetString(0), 40) + "Date : " + ks002Lib.TxtL(dr.GetDateTime(1), 13) + "Rate : " + ks002Lib.TxtL(dr.GetDouble(2), 10) + vbCrLf
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Lays the txtpomsf editor over the current cell of msf, prefills it during a row walk, and
    ''' selects its text so that typing replaces it.
    ''' </summary>
    Private Sub SetTextBox()
        ' The grid reports cell positions in twips. Dividing by 15 converts them to pixels at the
        ' usual 96 DPI.
        txtpomsf.Left = msf.Left + msf.CellLeft / 15

        txtpomsf.Top = msf.Top + msf.CellTop / 15

        txtpomsf.Height = msf.CellHeight / 15

        txtpomsf.Width = msf.CellWidth / 15

        ' While a row walk is running (g = 1), only the branch for the current column copies row
        ' v. Every branch moves v on, even when the cell is empty, so the walk always advances one
        ' row per call.
        If g = 1 Then
            If msf.Rows <> v Then

                If msf.TextMatrix(v, 14) <> "" And msf.Col = 14 Then
                    Me.txtpomsf.Text = msf.TextMatrix(v, 14)
                    v = v + 1
                ElseIf msf.TextMatrix(v, 4) <> "" And msf.Col = 4 Then
                    Me.txtpomsf.Text = msf.TextMatrix(v, 4)
                    v = v + 1

                ElseIf msf.TextMatrix(v, 16) <> "" And msf.Col = 16 Then
                    Me.txtpomsf.Text = msf.TextMatrix(v, 16)
                    v = v + 1
                ElseIf msf.TextMatrix(v, 17) <> "" And msf.Col = 17 Then
                    Me.txtpomsf.Text = msf.TextMatrix(v, 17)
                    v = v + 1
                ElseIf msf.TextMatrix(v, 20) <> "" And msf.Col = 20 Then
                    Me.txtpomsf.Text = msf.TextMatrix(v, 20)
                    v = v + 1
                ElseIf msf.TextMatrix(v, 5) <> "" And msf.Col = 5 Then
                    Me.txtpomsf.Text = msf.TextMatrix(v, 5)
                    v = v + 1
                Else
                    txtpomsf.Text = ""
                    v = v + 1
                End If
            Else
                txtpomsf.Text = ""
                g = 0
            End If
        Else
            txtpomsf.Text = ""
        End If

        txtpomsf.Visible = True
        txtpomsf.Text = msf.Text
        ' Home then Shift+End selects the whole text. The keys are queued and take effect once
        ' Focus below has moved to the editor.
        SendKeys.Send("{Home}+{End}")
        txtpomsf.Focus()

    End Sub

    ''' <summary>
    ''' Same positioning and selection for the txtpomsf2 editor over msf2, but without the row-walk
    ''' prefill.
    ''' </summary>
    Private Sub SetTextBox1()
        txtpomsf2.Left = msf2.Left + msf2.CellLeft / 15
        txtpomsf2.Top = msf2.Top + msf2.CellTop / 15
        txtpomsf2.Height = msf2.CellHeight / 15
        txtpomsf2.Width = msf2.CellWidth / 15
        txtpomsf2.Visible = True
        txtpomsf2.Text = msf2.Text
        SendKeys.Send("{Home}+{End}")
        txtpomsf2.Focus()
    End Sub
    ''' <summary>
    ''' Opens the item-code editor over the current msf cell. During a row walk its inner TextBox1
    ''' gets the code from column 2 of row v. The control's own Text gets the current cell.
    ''' </summary>
    Private Sub SetGridTextBox1()
        gridtxtitemcode.Left = msf.Left + msf.CellLeft / 15

        gridtxtitemcode.Top = msf.Top + msf.CellTop / 15

        gridtxtitemcode.Height = msf.CellHeight / 15

        gridtxtitemcode.Width = msf.CellWidth / 15

        gridtxtitemcode.Visible = True

        ' Same walk rule as SetTextBox: v always moves on, and g drops to 0 once v equals the row
        ' count.
        If g = 1 Then
            If (msf.Rows <> v) Then
                If msf.TextMatrix(v, 2) <> "" Then
                    gridtxtitemcode.TextBox1.Text = msf.TextMatrix(v, 2)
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

        gridtxtitemcode.Text = msf.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtitemcode.Focus()
    End Sub

    ''' <summary>
    ''' Same as SetGridTextBox1, but for the item-name editor, which takes its row-walk value from
    ''' column 4.
    ''' </summary>
    Private Sub SetGridTextBox2()
        gridtxtitemname.Left = msf.Left + msf.CellLeft / 15

        gridtxtitemname.Top = msf.Top + msf.CellTop / 15

        gridtxtitemname.Height = msf.CellHeight / 15

        gridtxtitemname.Width = msf.CellWidth / 15

        gridtxtitemname.Visible = True

        If g = 1 Then
            If (msf.Rows <> v) Then
                If msf.TextMatrix(v, 4) <> "" Then
                    gridtxtitemname.TextBox1.Text = msf.TextMatrix(v, 4)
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

        gridtxtitemname.Text = msf.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtitemname.Focus()
    End Sub

    ''' <summary>
    ''' Hides columns by setting their width to zero. Their values stay in TextMatrix, where code
    ''' can still read them.
    ''' </summary>
    Public Sub showornot()
        msf.ColWidth(1) = 0
        msf.ColWidth(3) = 0

        msf.ColWidth(8) = 0
        msf.ColWidth(9) = 0

        msf.ColWidth(15) = 0
        msf.ColWidth(18) = 0
        msf.ColWidth(19) = 0
        msf.ColWidth(21) = 0
        msf.ColWidth(22) = 0
        msf.ColWidth(23) = 0
        msf.ColWidth(24) = 0
        msf.ColWidth(25) = 0
        msf.ColWidth(8) = 0

        msf2.ColWidth(1) = 0
        msf2.ColWidth(3) = 0
        msf2.ColWidth(5) = 0
        msf2.ColWidth(7) = 0
        msf2.ColWidth(9) = 0
        msf2.ColWidth(11) = 0
        msf2.ColWidth(13) = 0
        msf2.ColWidth(10) = 0
    End Sub

    Private Sub chklistindentno_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chklistindentno.ItemCheck

    End Sub


    ''' <summary>
    ''' Enter on the order type skips the series in edit mode and goes straight to the date.
    ''' </summary>
    Private Sub cmbpotype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbpotype.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Me.lblmode.Text = "EDIT MODE" Then
                Me.LBMessage.Text = "Enter The Date"
                Me.mktextboxdt.Focus()
            Else
                Me.LBMessage.Text = "Enter The Series"
                Me.gridtxtseries.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key presses pass through onlynum before the Enter check. When saveit is 1, Enter jumps to
    ''' the save button.
    ''' </summary>
    Private Sub txtpono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpono.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            If saveit = 1 Then
                Me.btnsave1.Focus()
                Exit Sub
            End If
            Me.LBMessage.Text = "Enter The Date"
            mktextboxdt.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Checks the date on Enter, then reloads the indent list (insert mode, Indent type) or moves
    ''' on to the reference. Invalid input keeps focus on the date.
    ''' </summary>
    Private Sub mktextboxdt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktextboxdt.KeyPress

        If Asc(e.KeyChar) = 13 Then
            If saveit = 1 Then
                Me.btnsave1.Focus()
                Exit Sub
            End If

            If Not (IsDate(mktextboxdt.Text)) Then
                MsgBox("Please Enter The Date In Right Format", MsgBoxStyle.OkOnly, MsgTitle)
                Me.mktextboxdt.Focus()
                Exit Sub
            ElseIf mktextboxdt.Text.Trim = "/  /" Then
            Else
                ' The year part is compared as text. This orders four-digit years correctly, so
                ' 1945 and earlier are rejected.
                If (mktextboxdt.Text.Split("/"c)(2)) <= "1945" Then
                    MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                    mktextboxdt.Focus()
                    Exit Sub
                End If
            End If

            ' po_date_check sets datestate. A value of 0 or below moves focus on, 2 falls through
            ' with focus unchanged, and any other value rejects the date with a message citing
            ' lastdate.
            po_date_check()
            If datestate = 2 Then

            ElseIf datestate = 0 Then
                If cmbpotype.Text = "Indent" Then
                    chklistindentno.Focus()
                Else
                    txtrefno.Focus()
                End If
            ElseIf datestate < 0 Then
                If cmbpotype.Text = "Indent" Then
                    chklistindentno.Focus()
                Else
                    txtrefno.Focus()
                End If
            Else
                Me.mktextboxdt.Focus()
                MsgBox("Enter Date is Less Than " & "'" & lastdate & "'" & " " & "Purchase Order Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If

            ' Keeps the picker in step with the typed date. dtpicker_GotFocus copies the other
            ' way.
            Me.dtpicker.Text = Me.mktextboxdt.Text

            If Me.lblmode.Text = "INSERT MODE" Then

                If Me.cmbpotype.Text = "Indent" Then
                    ' The date is reformatted as dd/mmm/yyyy text and passed as the @Appdt
                    ' parameter.
                    dt = Support.Format(Me.mktextboxdt.Text, "dd/mmm/yyyy")
                    If dt.Trim = "/  /" Then
                        chklistindentno.Items.Clear()
                        MsgBox("You Have To Enter The Date for Create A PO", MsgBoxStyle.OkOnly, MsgTitle)
                        Me.mktextboxdt.Focus()
                        Exit Sub
                    Else
                        ' Lists indents from this branch that were approved on or before the date,
                        ' are confirmed, are not closed, and still have a nonzero quantity open
                        ' for PO. The results are ordered by series and number.
                        cmd = New SqlClient.SqlCommand("SELECT distinct dbo.TrnIndent.CdIndNo, dbo.TrnIndent.IndDate, dbo.TrnIndent.Series, dbo.MstGen.Name FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo WHERE dbo.TrnIndent.Appdt  <= @Appdt AND dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndentL.AppqtyPo <> '0' And CloseIndent='N' AND dbo.TrnIndent.IsEditDel = 'C' and trnindent.branchno=@branchno ORDER BY  dbo.TrnIndent.Series, dbo.TrnIndent.CdIndNo", cn)
                        cmd.Parameters.AddWithValue("@Appdt", dt)
                        cmd.Parameters.AddWithValue("@branchno", branchno)
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader
                        Dim add As Integer
                        chklistindentno.Items.Clear()
                        Dim i As Integer = 0

                        While dr.Read = True
                            ' Each item reads "series  indentNo  department", joined by two
                            ' spaces. GetInt64 needs CdIndNo to come back as a bigint.
                            add = chklistindentno.Items.Add(dr.GetString(2) + Space(2) + dr.GetInt64(0).ToString + Space(2) + dr.GetString(3))
                            add.ToString()
                            ' The list was cleared above, so the counter i matches the index of
                            ' the item just added.
                            chklistindentno.SetItemChecked(i, False)
                            i += 1
                        End While
                        cn.Close()

                        ' A count of zero means no indent qualified. The list stays empty and
                        ' focus returns to the date.
                        If i = 0 Then
                            chklistindentno.Items.Clear()
                            MsgBox("There Is No IndentNo below On This Date", MsgBoxStyle.OkOnly, MsgTitle)
                            Me.mktextboxdt.Focus()
                            Exit Sub
                        End If

                        Me.LBMessage.Text = "Checked Atleast One Indent No."
                        Me.chklistindentno.Focus()
                    End If

                ElseIf cmbpotype.Text = "Direct" Then
                    Me.LBMessage.Text = "Enter The Reference No."
                    Me.txtrefno.Focus()
                End If
            ElseIf Me.lblmode.Text = "EDIT MODE" Then
                If Me.cmbpotype.Text = "Indent" Then
                    Me.LBMessage.Text = "Checked Atleast One Indent No."
                    Me.chklistindentno.Focus()

                ElseIf cmbpotype.Text = "Direct" Then
                    Me.LBMessage.Text = "Enter The Reference No."
                    Me.txtrefno.Focus()

                End If
            End If


            ' For non-admin users, the date is locked once it has been accepted.
            If ADminlog = False Then
                Me.mktextboxdt.Enabled = False
                Me.dtpicker.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Direct orders go from the reference to the department. Indent orders go straight to the
    ''' party.
    ''' </summary>
    Private Sub txtrefno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrefno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Me.cmbpotype.Text = "Direct" Then
                Me.LBMessage.Text = "Enter The Department Name"
                Me.gridtxtdepartment.TextBox1.Focus()

            Else
                Me.LBMessage.Text = "Enter The Party Name"
                Me.gridpartynm.TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub dtpicker_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpicker.GotFocus
        Me.mktextboxdt.Text = Me.dtpicker.Text
    End Sub

    ''' <summary>
    ''' FillMSF runs on every key press in the list, not only Enter. On Enter, at least one checked
    ''' indent is required before moving on.
    ''' </summary>
    Private Sub chklistindentno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chklistindentno.KeyPress
        Call FillMSF()
        If Asc(e.KeyChar) = 13 Then
            Dim num As Integer
            Dim str As String
            num = Me.chklistindentno.CheckedItems.Count
            str = num.ToString
            ' The count string is compared with 0 through VB's implicit conversion, so a count of
            ' zero blocks.
            If str = 0 Then
                MsgBox("Please Atleast Check One Indent No for Create A PO", MsgBoxStyle.OkOnly, MsgTitle)
                chklistindentno.Focus()
                Exit Sub
            End If
            LBMessage.Text = "Enter The Reference No."
            Me.txtrefno.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter on the party name checks it against the approved ledgers. It then either jumps to save
    ''' or sets up the item grid for entry.
    ''' </summary>
    Private Sub gridpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridpartynm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            cn.Close()
            ' With EnggOff = 1, any approved ledger is accepted. Otherwise the ledger must also
            ' have account type 'SC'.
            If EnggOff = 1 Then
                cmd = New SqlClient.SqlCommand("Select LedNme from MstLedger where approve='1' and lednme=@LedNme", cn)
            Else
                cmd = New SqlClient.SqlCommand("Select LedNme from MstLedger where approve='1' and AccTy='SC' and lednme=@LedNme", cn)
            End If
            cmd.Parameters.AddWithValue("@LedNme", gridpartynm.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            ' The reader serves only as an existence check, since no row means the name is not
            ' valid.
            If Not (dr.Read) Then
                cn.Close()
                MsgBox("Please Enter Valid Party Name", MsgBoxStyle.OkOnly, MsgTitle)
                Me.gridpartynm.TextBox1.Focus()
                Exit Sub
            End If
            Me.LBMessage.Text = ""


            If saveit = 1 Then
                Me.btnsave1.Focus()
                Exit Sub
            End If

            ' Every branch below starts at row 1 and resets v to 1. g is set to 1, which starts
            ' the prefill walk, only while the search panel is hidden.
            If Me.lblmode.Text = "INSERT MODE" Then
                If Me.cmbpotype.Text = "Indent" Then
                    msf.Row = 1
                    msf.Col = 5
                    If Panel2.Visible = False Then
                        g = 1
                    End If
                    v = 1
                    ' In insert mode an Indent order goes to the description field rather than
                    ' opening a grid editor.
                    txtdesc.Focus()
                    v = 1
                    msf2.Visible = True
                ElseIf Me.cmbpotype.Text = "Direct" Then
                    If rbdtnitemcd.Checked = True Then
                        ' Written before Row and Col move, so the text lands in whichever cell was
                        ' current beforehand.
                        msf.Text = gridtxtitemcode.TextBox1.Text
                        msf.Row = 1
                        msf.Col = 2

                        If panelsearch.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        Me.SetGridTextBox1()
                    Else
                        msf.Text = gridtxtitemname.TextBox1.Text
                        msf.Row = 1
                        msf.Col = 4
                        If panelsearch.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        Me.SetGridTextBox2()
                    End If

                End If
            ElseIf Me.lblmode.Text = "EDIT MODE" Then
                If Me.cmbpotype.Text = "Indent" Then
                    msf.Row = 1
                    msf.Col = 5
                    If Panel2.Visible = False Then
                        g = 1
                    End If
                    v = 1
                    ' In edit mode an Indent order opens the txtpomsf editor on row 1, column 5,
                    ' starting the walk when g is 1.
                    Me.SetTextBox()
                    v = 1
                    msf2.Visible = True
                ElseIf Me.cmbpotype.Text = "Direct" Then
                    If rbdtnitemcd.Checked = True Then
                        msf.Text = gridtxtitemcode.TextBox1.Text
                        msf.Row = 1
                        msf.Col = 2

                        If panelsearch.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        Me.SetGridTextBox1()
                    Else
                        msf.Text = gridtxtitemname.TextBox1.Text
                        msf.Row = 1
                        msf.Col = 4
                        If panelsearch.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        Me.SetGridTextBox2()
                    End If
                End If
            End If
        End If
        ' Runs after any Enter path, and also after other keys, so msf2 stays above overlapping
        ' controls.
        msf2.BringToFront()
    End Sub

End Class
End Namespace
