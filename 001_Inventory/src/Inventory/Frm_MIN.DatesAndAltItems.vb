' Handles field events on the MIN entry form: it validates the date, bill and challan fields,
' remembers a few choices in the settings file, and prepares the series picker for the chosen
' entry type. It also splits one row of the main grid MSF into alternate items entered in the
' small grid MSFAltItm, and keeps the amount totals current. All database work shares the form's
' single connection cn, with results in the shared readers dr and dr5, so each query closes and
' reopens cn first. An alternate-item entry goes through a fixed cycle: pick an item, enter its
' quantity, repeat, then press Enter on an empty pick to merge the rows into MSF.
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.Office.Interop
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region


#Region "Other Part"
    ''' <summary>
    ''' Runs on every keystroke and selection, so the type is written to the settings file each
    ''' time. An empty type is stored as "Purchase Order".
    ''' </summary>
    Private Sub cmbtype_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtype.TextChanged
        If cmbtype.Text = "" Then
            INIWrite(sPath, "MIN_Type", "Type", "Purchase Order")
        Else
            INIWrite(sPath, "MIN_Type", "Type", cmbtype.Text)
        End If
        If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
            Txtset.Enabled = True
        ElseIf cmbtype.Text = "Gate Pass" Then
            Txtset.Enabled = True
        Else

        End If
        ' The series box is cleared first, so it stays empty when the lookup below returns no row.
        gridtxtseries.TextBox1.Clear()
        If cmbtype.Text = "Gate Pass" Then
            ' Gate Pass lists only series used by MinType 'G' entries and Purchase Order only 'P'.
            ' Any other type lists every series for the branch.
            gridtxtseries.DbQuery = "select Distinct series from TrnMIN where TrnMIN.BranchNo='" & branchno.ToString & "' And Data='MIN' And MinType='G' And IsEditDel='C' order by series"
        ElseIf cmbtype.Text = "Purchase Order" Then
            gridtxtseries.DbQuery = "select Distinct series from TrnMIN where TrnMIN.BranchNo='" & branchno.ToString & "' And Data='MIN' And MinType='P' And IsEditDel='C'  order by series"
        Else
            gridtxtseries.DbQuery = "select Distinct series from TrnMIN where TrnMIN.BranchNo='" & branchno.ToString & "' And Data='MIN'  And IsEditDel='C' order by series"
        End If
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnMIN"
        gridtxtseries.gridvis()
        ' For Gate Pass and Purchase Order the default series is the first in the sorted list just
        ' built. Other types take the series stored in MstProperty under MIN_SERIES.
        If cmbtype.Text = "Gate Pass" OrElse cmbtype.Text = "Purchase Order" Then
            cmd = New SqlCommand(gridtxtseries.DbQuery, cn)
        Else
            cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='MIN_SERIES'", cn)
        End If
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            ' A single-space or null value leaves the box empty instead of showing it.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
            Else
                gridtxtseries.TextBox1.Text = ""
            End If
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' The text "/  /" is the masked box with no digits typed, and that case is left alone.
    ''' Anything else must parse as a date whose year is 1940 or later, or focus returns to the box.
    ''' </summary>
    Private Sub mtbbilldate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbbilldate.Leave
        If mtbbilldate.Text.Trim <> "/  /" Then
            If IsDate(mtbbilldate.Text) = True Then
                If Year(mtbbilldate.Text) < 1940 Then
                    MsgBox("Year Must Be Greter then 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbbilldate.Focus()
                    Exit Sub
                Else
                End If
            Else
                MsgBox("Enter Date Is Right Format !!!     ""format is DD/MM/YYYY""")
                mtbbilldate.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter acts like Tab here, so the user moves on to the next field.
    ''' </summary>
    Private Sub mtbchlndate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbchlndate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rules as the bill date: a blank mask passes, and an unparsable date or a year
    ''' before 1940 sends focus back.
    ''' </summary>
    Private Sub mtbchlndate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbchlndate.Leave
        If mtbchlndate.Text.Trim <> "/  /" Then
            If IsDate(mtbchlndate.Text) = True Then
                If Year(mtbchlndate.Text) < 1940 Then
                    MsgBox("Year Must Be Greter then 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbchlndate.Focus()
                    Exit Sub
                Else
                End If
            Else
                MsgBox("Enter Date Is Right Format !!!     ""format is DD/MM/YYYY""")
                mtbchlndate.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same empty-mask, parse and 1940 checks as the other date boxes.
    ''' </summary>
    Private Sub mtbgateentrydate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbgateentrydate.Leave
        If mtbgateentrydate.Text.Trim <> "/  /" Then
            If IsDate(mtbgateentrydate.Text) = True Then
                If Year(mtbgateentrydate.Text) < 1940 Then
                    MsgBox("Year Must Be Greter then 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbgateentrydate.Focus()
                    Exit Sub
                Else

                End If
            Else
                MsgBox("Enter Date Is Right Format !!!     ""format is DD/MM/YYYY""")
                mtbgateentrydate.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the from/to range. Elements 0 and 5 of accountye, split on single spaces, are read as
    ''' the start and end of the period, so that string needs at least six space-separated parts. If
    ''' the server date falls inside the period, the range runs from day 01 of sermon/seryear to
    ''' today. Otherwise it is the whole period.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim arrser() As String, sersearch As String
        Dim mydate As String
        mydate = Microsoft.VisualBasic.Compatibility.VB6.Format(ServerDateTime, "dd/mm/yyyy")
        sersearch = accountye
        arrser = sersearch.Split(CChar(" "))

        If CDate(mydate) >= CDate(arrser(0)) AndAlso CDate(mydate) <= CDate(arrser(5)) Then
            dtpfrom.Text = "01" & "/" & sermon & "/" & seryear
            dtpto.Text = mydate
        Else
            dtpfrom.Text = arrser(0)
            dtpto.Text = arrser(5)
        End If
    End Sub

    ''' <summary>
    ''' Toggling this box rebuilds the grid through flx_Gr.
    ''' </summary>
    Private Sub cbimtoimvat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbimtoimvat.CheckedChanged
        flx_Gr()
    End Sub

    Private Sub gridtxtentno_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            ' Enter loads an existing entry for viewing, so Save and Delete are turned off. A box
            ' that holds no number loads nothing.
            If Not IsNumeric(gridtxtentno.TextBox1.Text) Then Exit Sub
            builddata(CInt(gridtxtentno.TextBox1.Text))

            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets datestate and lastdate for callers. The check runs only when MstProperty holds ProValN
    ''' 1 for check_date on form MIN. In that case the latest MINDt of the branch's current entries
    ''' is compared with the date typed in mtbmindate.
    ''' </summary>
    Public Sub MIN_date_check()
        Dim mindate As Date
        Dim dt As Date
        Dim datecheck As Integer
        cn.Close()
        cn.Open()

        cmd = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'MIN')", cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            datecheck = Convert.ToInt32(dr.GetValue(0))
            If datecheck = 1 Then
                cn.Close()
                cn.Open()
                ' TOP 1 with a descending sort returns the branch's most recent entry date.
                cmd = New SqlCommand("SELECT TOP 1 MINDt FROM TrnMIN where IsEditDel='C' And Branchno='" & branchno.ToString & "' ORDER BY MINDt DESC", cn)
                dr = cmd.ExecuteReader

                If dr.Read Then
                    mindate = dr.GetDateTime(0)
                    dt = mindate.Date
                    mindate = Convert.ToDateTime(mtbmindate.Text)
                    mindate = mindate.Date
                    lastdate = dr.GetDateTime(0).Date
                    ' DateTime.Compare gives a negative value when the last saved date is earlier
                    ' than the typed date, zero when they are the same day, and a positive value
                    ' when it is later. Both dates are cut to the day first, so time of day does
                    ' not count.
                    datestate = DateTime.Compare(dt, mindate)
                    cn.Close()
                Else
                    ' The value 2 means no comparison was made, either because the branch has no
                    ' entries or because the check is turned off. If the property row is missing,
                    ' datestate is left as it was.
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A single click hides the controls. A double-click also raises Click first, so AllHide runs
    ''' before AllShow.
    ''' </summary>
    Private Sub lblmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.Click
        AllHide()
    End Sub

    Private Sub lblmode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        AllShow()
    End Sub

    ''' <summary>
    ''' Enter in the expenses box jumps straight to the save button.
    ''' </summary>
    Private Sub txtExpenses_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExpenses.KeyPress
        If e.KeyChar = Chr(13) Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A bill date with no bill number sends the user back to fill in the number.
    ''' </summary>
    Private Sub mtbbilldate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbbilldate.LostFocus
        If mtbbilldate.Text.Trim <> "/  /" Then
            If txtbillno.Text.Trim = "" Then
                MsgBox("Enter Bill No !!", MsgBoxStyle.OkOnly, MsgTitle)
                txtbillno.Focus()
                Exit Sub
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks for the same bill number from the same supplier name among current entries whose MIN
    ''' date lies within the company period Per1–Per2 of MstCmp. Single quotes are doubled so that
    ''' names like O'Neil still form valid SQL. fillreder is expected to leave its result in dr5.
    ''' </summary>
    Private Sub txtbillno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtbillno.Validating
        If txtbillno.Text.Trim.Length > 0 Then
            Dim str As String
            str = "SELECT DISTINCT TrnMIN.BillNo, MstLedger.LedNmE" & _
                        " FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed CROSS JOIN MstCmp " & _
                        " WHERE (TrnMIN.BillNo = '" + txtbillno.Text.Trim.Replace("'", "''") + "') AND (MstLedger.LedNmE = '" + Gridtxtsupplier.TextBox1.Text.Replace("'", "''") + _
                        "') AND (TrnMIN.IsEditDel = 'C') AND (TrnMIN.MINDt BETWEEN MstCmp.Per1 AND MstCmp.Per2)"
            fillreder(str, "")
            If dr5.HasRows Then
                MsgBox("Duplicate Bill No. For The Supplier")
                txtbillno.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when no bill number is given. Unlike the bill check, it matches the challan number
    ''' for the supplier across all dates, with no period limit.
    ''' </summary>
    Private Sub txtchlnno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtchlnno.Validating
        If txtbillno.Text.Trim.Length <= 0 And txtchlnno.Text.Trim.Length > 0 Then
            Dim str As String
            str = "SELECT DISTINCT MstLedger.LedNmE, TrnMIN.ChlnNo" & _
                      " FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed" & _
                      " WHERE (MstLedger.LedNmE = '" + Gridtxtsupplier.TextBox1.Text.Trim.Replace("'", "''") + "') AND (TrnMIN.IsEditDel = 'C') AND (TrnMIN.ChlnNo = '" + txtchlnno.Text.Trim.Replace("'", "''") + "')"
            fillreder(str, "")
            If dr5.HasRows Then
                MsgBox("Duplicate Chln No. For The Supplier")
                txtchlnno.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires at least one of bill number and challan number. Each number and its date must then
    ''' come as a pair: a number without a date asks for the date, and a date without a number asks
    ''' for the number.
    ''' </summary>
    Private Sub mtbchlndate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbchlndate.LostFocus
        If txtbillno.Text = "" And txtchlnno.Text = "" Then
            MsgBox("Enter the Bill No or Challan No !!!")
            txtbillno.Focus()
            Exit Sub
        End If
        If mtbbilldate.Text.Trim = "/  /" Then
            If txtbillno.Text.Trim <> "" Then
                MsgBox("Enter the Bill Date !!!")
                mtbbilldate.Focus()
                Exit Sub
            End If
        Else
            If txtbillno.Text.Trim = "" Then
                MsgBox("Enter Bill No !!", MsgBoxStyle.OkOnly, MsgTitle)
                txtbillno.Focus()
                Exit Sub
            End If
        End If
        If mtbchlndate.Text.Trim = "/  /" Then
            If txtchlnno.Text <> "" Then
                MsgBox("Enter the Challan Date !!!")
                mtbchlndate.Focus()
            Else
            End If
        Else
            If txtchlnno.Text = "" Then
                MsgBox("Enter Challan No !!", MsgBoxStyle.OkOnly, MsgTitle)
                txtchlnno.Focus()
            Else
            End If
        End If
    End Sub


    ''' <summary>
    ''' Persists the save-and-print choice as the text "True" or "False" in the settings file.
    ''' </summary>
    Private Sub chksaveprint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksaveprint.CheckedChanged
        If chksaveprint.Checked Then
            INIWrite(sPath, "MINchk", "MIN_chk", "True")
        Else
            INIWrite(sPath, "MINchk", "MIN_chk", "False")
        End If
    End Sub

    Private Sub chkDeleteRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeleteRow.CheckedChanged
        If chkDeleteRow.Checked Then
            MsgBox("Select Unit and Then Press {Delete} Key", MsgBoxStyle.OkOnly, MsgTitle)
        End If
    End Sub

    ''' <summary>
    ''' Row deletion is offered only for the Direct and Direct Stock types.
    ''' </summary>
    Private Sub cmbtype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtype.SelectedIndexChanged
        If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
            chkDeleteRow.Enabled = True
        Else
            chkDeleteRow.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty picker ends alternate-item entry. The picker is hidden, the entered rows
    ''' are merged into MSF by fil_msf, and focus moves to the remarks.
    ''' </summary>
    Private Sub GridtxtAltItm_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtAltItm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If GridtxtAltItm.TextBox1.Text = "" Then
                lbldesc.Visible = False
                GridtxtAltItm.Visible = False
                fil_msf()
                txtremarks.Focus()
                Exit Sub
            End If
            Dim k As Integer = 1
            ' The chosen name goes into the current cell before the repeat check, because the
            ' check reads it back from that cell.
            MSFAltItm.Text = GridtxtAltItm.TextBox1.Text.Trim
            ' The item name is checked against the names already in rows 1 to Rows-2, other than
            ' the row being edited. A repeat is cleared and the picker is shown again.
            For i As Integer = 1 To MSFAltItm.Rows - 2
                Dim stritm As String = MSFAltItm.TextMatrix(i, 1)
                If i <> MSFAltItm.Row AndAlso MSFAltItm.TextMatrix(MSFAltItm.Row, 1) = stritm Then
                    MsgBox("Item Name Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                    GridtxtAltItm.TextBox1.Text = ""
                    GridtxtAltItm.gridvis()
                    Exit Sub
                End If
            Next
            ' After a unique item, the cursor moves to the quantity column and the quantity editor
            ' opens.
            MSFAltItm.Col = 2
            setalttxtqty()
        End If
    End Sub


    ''' <summary>
    ''' Copies each alternate row into a new MSF row and takes its quantity from the source row
    ''' MSFRowId(ar). Example: the source has 10 in column 46, and the alternate rows hold
    ''' quantities 4 and 3. The first pass leaves 6 in column 46 and 4 in columns 20/22. The second
    ''' pass leaves 3 in column 46 and 7 in columns 20/22. The new rows get 12 = 4 and 12 = 7.
    ''' </summary>
    Private Sub fil_msf()
        Dim iAmt As Double = 0, j As Object, jj As Double = 0, kk As Double = 0
        ' The last row of MSFAltItm is always the empty entry row, so the loop stops at Rows-2.
        For j = 1 To MSFAltItm.Rows - 2
            ' A blank name ends the method at once, before the totals and the grid reset below
            ' run.
            If MSFAltItm.TextMatrix(CInt(j), 1).Trim.ToString = "" Then Exit Sub
            ' Adding a row and then writing to Rows-2 places each new item above MSF's trailing
            ' blank row.
            MSF.Rows += 1
            MSF.Row = MSF.Rows - 2
            MSF.TextMatrix(MSF.Row, 4) = (MSFAltItm.TextMatrix(CInt(j), 1)).ToString
            MSF.TextMatrix(MSF.Row, 20) = MSFAltItm.TextMatrix(CInt(j), 2).ToString
            MSF.TextMatrix(MSF.Row, 22) = MSFAltItm.TextMatrix(CInt(j), 2).ToString
            MSF.TextMatrix(MSF.Row, 6) = MSF.TextMatrix(MSFRowId(ar), 6).ToString
            MSF.TextMatrix(MSF.Row, 8) = MSF.TextMatrix(MSFRowId(ar), 8).ToString
            MSF.TextMatrix(MSF.Row, 10) = MSF.TextMatrix(MSFRowId(ar), 10).ToString
            MSF.TextMatrix(MSF.Row, 12) = MSF.TextMatrix(MSFRowId(ar), 22).ToString
            MSF.TextMatrix(MSF.Row, 14) = MSF.TextMatrix(MSFRowId(ar), 14).ToString
            MSF.TextMatrix(MSF.Row, 16) = MSF.TextMatrix(MSFRowId(ar), 16).ToString
            MSF.TextMatrix(MSF.Row, 17) = MSF.TextMatrix(MSFRowId(ar), 17).ToString
            MSF.TextMatrix(MSF.Row, 18) = MSF.TextMatrix(MSFRowId(ar), 46).ToString
            MSF.TextMatrix(MSF.Row, 24) = MSF.TextMatrix(MSFRowId(ar), 24).ToString
            MSF.TextMatrix(MSF.Row, 26) = MSF.TextMatrix(MSFRowId(ar), 26).ToString
            MSF.TextMatrix(MSF.Row, 28) = MSF.TextMatrix(MSFRowId(ar), 28).ToString
            MSF.TextMatrix(MSF.Row, 30) = MSF.TextMatrix(MSFRowId(ar), 30).ToString
            MSF.TextMatrix(MSF.Row, 32) = MSF.TextMatrix(MSFRowId(ar), 32).ToString
            ' The new row's gross amount is its quantity (column 22) times the rate copied into
            ' column 24.
            iAmt = Val(MSF.TextMatrix(MSF.Row, 22)) * Val(MSF.TextMatrix(MSF.Row, 24))
            MSF.TextMatrix(MSF.Row, 36) = iAmt.ToString
            MSF.TextMatrix(MSF.Row, 42) = MSF.TextMatrix(MSFRowId(ar), 42).ToString
            MSF.TextMatrix(MSF.Row, 44) = MSF.TextMatrix(MSFRowId(ar), 44).ToString
            ' Column 46 of the source is the remaining quantity, reduced by each alternate row.
            ' The new row records the balance left after it.
            kk = Val(MSF.TextMatrix(MSFRowId(ar), 46)) - Val(MSF.TextMatrix(MSF.Row, 22))
            jj += Val(MSFAltItm.TextMatrix(CInt(j), 2).ToString)
            MSF.TextMatrix(MSFRowId(ar), 46) = kk
            MSF.TextMatrix(MSF.Row, 50) = MSF.TextMatrix(MSFRowId(ar), 50).ToString
            MSF.TextMatrix(MSF.Row, 46) = kk.ToString
            MSF.TextMatrix(MSFRowId(ar), 20) = jj.ToString
            MSF.TextMatrix(MSFRowId(ar), 22) = jj.ToString
            ' The "A" mark tells fil_amt to drop the source row's gross from the total, since the
            ' alternate rows now carry that amount.
            MSF.TextMatrix(MSFRowId(ar), 52) = "A"
            ' Column 12 is set again after the source's column 22 has grown, so it holds the
            ' running total up to this row.
            MSF.TextMatrix(MSF.Row, 12) = MSF.TextMatrix(MSFRowId(ar), 22).ToString
        Next
        fil_amt()
        ChkAlt.Checked = False
        ' Setting Rows to 1 and then 2 empties the alternate grid and leaves one blank entry row.
        MSFAltItm.Rows = 1
        MSFAltItm.Rows = 2
        MSFAltItm.Visible = False
    End Sub


    ''' <summary>
    ''' Places the quantity box over the current cell of MSFAltItm. Cell positions come in twips,
    ''' and dividing by 15 converts them to pixels at the standard 96 DPI (1440 twips per inch).
    ''' </summary>
    Private Sub setalttxtqty()
        GridtxtAltItm.Visible = False
        TxtAltQty.Left = CInt(MSFAltItm.Left + MSFAltItm.CellLeft / 15)
        TxtAltQty.Top = CInt(MSFAltItm.Top + MSFAltItm.CellTop / 15)
        TxtAltQty.Height = CInt(MSFAltItm.CellHeight / 15)
        TxtAltQty.Width = CInt(MSFAltItm.CellWidth / 15)
        TxtAltQty.Visible = True
        TxtAltQty.BackColor = System.Drawing.Color.Cornsilk
        TxtAltQty.Text = MSFAltItm.Text
        ' Home followed by Shift+End selects the existing text, so typing replaces it.
        SendKeys.Send("{Home}+{End}")
        TxtAltQty.Focus()
    End Sub

    ''' <summary>
    ''' onlynumber filters each key before Enter is handled. A blank box counts as zero through Val
    ''' and is rejected.
    ''' </summary>
    Private Sub TxtAltQty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAltQty.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), TxtAltQty))
        If Asc(e.KeyChar) = Keys.Enter Then
            If Val(TxtAltQty.Text) = 0 Then
                MsgBox("Please Entner Quntity..")
                setalttxtqty()
                Exit Sub
            Else
                ' An alternate quantity may not exceed column 18 of the source row. For example,
                ' with 5 there, entering 6 is refused and the editor reopens.
                If Val(TxtAltQty.Text) > Val(MSF.TextMatrix(MSFRowId(ar), 18)) Then
                    MsgBox("Can't Enter Quantity Greater Than PO Quantity..")
                    setalttxtqty()
                    Exit Sub
                Else
                    ' An accepted quantity adds a new empty row below, moves to its name column,
                    ' and reopens the item picker for the next entry.
                    MSFAltItm.Text = TxtAltQty.Text
                    MSFAltItm.Rows = MSFAltItm.Rows + 1
                    MSFAltItm.Row = MSFAltItm.Row + 1
                    MSFAltItm.Col = 1
                    SetAltTxt()
                End If
            End If

        End If
    End Sub

    Private Sub GridtxtAltItm_TLostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridtxtAltItm.TLostFocus
        GridtxtAltItm.TextBox1.Visible = False
    End Sub

    Private Sub TxtAltQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAltQty.LostFocus
        TxtAltQty.Visible = False
    End Sub

    ''' <summary>
    ''' Totals are recomputed whenever the received-by field gets focus.
    ''' </summary>
    Private Sub gridtxtrecevby_TGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtrecevby.TGotFocus
        fil_amt()
    End Sub
    ''' <summary>
    ''' Computes two totals over MSF. txtamount sums column 36 from row 1 up and skips rows marked
    ''' "A". txtassval sums column 22 times column 24 for every row from row 0, so marked rows still
    ''' count there. Example: a marked row with 7 × 10 and split rows of 4 × 10 and 3 × 10 give
    ''' txtamount 70 and txtassval 140.
    ''' </summary>
    Private Sub fil_amt()
        Dim TAmt As Double = 0, iAmt As Double = 0, jAmtP As Double = 0
        Dim iRow As Long
        Dim iRowF As Long, iRowT As Long
        iRowF = 1
        iRowT = MSF.Rows - 1
        For iRow = iRowF To iRowT
            ' Marked split rows get their gross zeroed before it is summed, so they are left out
            ' of the gross total.
            If MSF.TextMatrix(iRow, 52) = "A" Then MSF.TextMatrix(iRow, 36) = "0"
            TAmt += Val(MSF.TextMatrix(iRow, 36))
        Next
        jAmtP = 0
        iRowF = 0
        iRowT = MSF.Rows - 1
        For iRow = iRowF To iRowT
            jAmtP += Val(MSF.TextMatrix(iRow, 22)) * Val(MSF.TextMatrix(iRow, 24))
        Next
        txtassval.Text = CStr(jAmtP)
        txtamount.Text = CStr(TAmt)
    End Sub

    ''' <summary>
    ''' Totals are refreshed whenever the main grid loses focus.
    ''' </summary>
    Private Sub MSF_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF.LostFocus
        fil_amt()
    End Sub

    ''' <summary>
    ''' Clicking the alternate grid reopens an editor only for the Purchase Order type. Column 1
    ''' opens the item picker and column 2 opens the quantity editor.
    ''' </summary>
    Private Sub MSFAltItm_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSFAltItm.ClickEvent
        If cmbtype.Text = "Purchase Order" Then
            If MSFAltItm.Row <= MSFAltItm.Rows - 1 Then

            Else
                Exit Sub
            End If
            If MSFAltItm.Col = 1 Then
                SetAltTxt()
            ElseIf MSFAltItm.Col = 2 Then
                setalttxtqty()
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Releasing the mouse on the list rebuilds the main grid through FillMSF, so the grid reflects
    ''' the check changes.
    ''' </summary>
    Private Sub CheckedListBox1_MouseUP(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListBox1.MouseUp
        FillMSF()
    End Sub

    ''' <summary>
    ''' The list opens on focus, and the DropDown style lets the user type a number as well as pick
    ''' one.
    ''' </summary>
    Private Sub cmbminno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbminno.GotFocus
        cmbminno.DroppedDown = True
        cmbminno.DropDownStyle = ComboBoxStyle.DropDown
    End Sub

    Private Sub cmbminno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbminno.LostFocus
        cmbminno.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Leave and LostFocus both close the list, so it does not stay open whichever event comes
    ''' first.
    ''' </summary>
    Private Sub cmbminno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbminno.Leave
        cmbminno.DroppedDown = False
    End Sub

End Class
End Namespace
