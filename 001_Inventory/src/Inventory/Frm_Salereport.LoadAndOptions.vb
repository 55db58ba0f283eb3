' Sets up and drives the options form for a sales report, loading its lookup lists from the
' database and keeping the many column, filter and mode controls consistent as the user toggles
' them. On load, fillcommodity must run before filltax1, because it sets COMM_TYPE, which the
' tax-field queries use as their @EntNo parameter. The summary checkbox gates the report-mode
' radio buttons. Each radio button then locks or frees the party, item, account-head and
' item-group filters and the detail columns. Several CheckedChanged handlers set other checkboxes,
' which fires those boxes' own handlers, so the order of assignments inside a handler affects the
' final state.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Salereport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds eleven strings, indexes 0 through 10, because Visual Basic array bounds are inclusive.
    ''' </summary>
    Dim updatequery(10) As String
    Dim j As Integer = 0

    Private Sub Frm_SaleReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before any of the queries below, which all use the connection cn.
        condb()

        ' Each lookup grid gets a field name, a table name and a query; the party and account-head
        ' lookups both read LedNme from MstLedger but filter on different ACCTY values.
        gridpartynm.fieldnm = "LedNme"
        griditemnm.fieldnm = "ItemNme"
        gridacchead.fieldnm = "LedNme"

        gridpartynm.TabNm = "MstLedger"
        griditemnm.TabNm = "MstItm"
        gridacchead.TabNm = "MstLedger"

        ' The TextBox1 text is concatenated in once, when the form loads, so this stored query
        ' string keeps whatever the box held at that moment.
        gridpartynm.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger WHERE ACCTY IN('SC','SD')" + _
                                " and " & "MstLedger.LedNme like '" & gridpartynm.TextBox1.Text & "%'"
        griditemnm.DbQuery = "select ItemNme From MstItm"
        gridacchead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger where ACCTY = 'PB'"

        griditemgroup.TabNm = "MstGen"
        griditemgroup.fieldnm = "Name"
        ' TOP 100 caps the item-group lookup at one hundred rows.
        griditemgroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & griditemgroup.TextBox1.Text & "%'"

        ComboBox1.SelectedItem = "WIN"

        ' The lookup grids start disabled; each one is enabled only when its filter checkbox is
        ' ticked (see chkpartynm_CheckedChanged and the handlers like it).
        gridpartynm.Enabled = False
        griditemnm.Enabled = False
        gridacchead.Enabled = False

        ' The report-mode radio buttons stay disabled until chksummary is checked, which enables
        ' them.
        rdbtnparty.Enabled = False
        rdbtndtwise.Enabled = False
        rdbtnmonthdetail.Enabled = False
        rdbtnmonthsumm.Enabled = False
        rdbtnheadwise.Enabled = False
        rdbtnitemwise.Enabled = False

        ' Order matters: fillcommodity sets COMM_TYPE, and filltax1 then passes it as @EntNo to
        ' load the tax-column list Clb1.
        fillcommodity()
        List_Fill()
        filltax1()

        ' If today falls inside the fromdate–todate range, the To picker shows the server's
        ' current date and time; otherwise it shows todate. For a range ending next month, To
        ' becomes today; for a range that has already ended, To becomes its last day.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' filltax1 has already filled Clb1, so this triggers a reload only if the English option
        ' was not already checked.
        rbdtnprinteng.Checked = True
        chkbillno.Checked = True
        chkbilldt.Checked = True
        chkpartyname.Checked = True
        ' chkitemname is checked before rate, qty and amount on purpose, because each of those
        ' handlers clears its own box while chkitemname is unchecked.
        chkitemname.Checked = True
        chkrate.Checked = True
        chkqty.Checked = True
        chkamount.Checked = True
        chkntamount.Checked = True
    End Sub
    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Ticking the party filter enables its lookup grid and puts the cursor in its text box;
    ''' unticking disables it, empties the search text and calls gridvis on the grid.
    ''' </summary>
    Private Sub chkpartynm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkpartynm.CheckedChanged
        If chkpartynm.Checked Then
            gridpartynm.Enabled = True
            gridpartynm.TextBox1.Focus()
        Else
            gridpartynm.Enabled = False
            gridpartynm.TextBox1.Text = ""
            gridpartynm.gridvis()
        End If
    End Sub
    Private Sub chkitmnm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkitmnm.CheckedChanged
        If chkitmnm.Checked Then
            griditemnm.Enabled = True
            griditemnm.TextBox1.Focus()
        Else
            griditemnm.Enabled = False
            griditemnm.TextBox1.Text = ""
            griditemnm.gridvis()
        End If
    End Sub
    ''' <summary>
    ''' Applies "select all" according to the current mode. A summary with a party, date,
    ''' month-summary, head or item radio checks only the total columns and the tax list. A summary
    ''' with no such radio, or with month-detail, clears the detail columns. A non-summary report
    ''' checks every column, tax item and region. Unticking clears all of them.
    ''' </summary>
    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        'Clb is REgion Column
        Dim itemCount As Integer
        Dim taxRow As Integer, taxTotal As Integer
        Dim taxRow2 As Integer, taxTotal2 As Integer
        Dim regRow As Integer, regTotal As Integer
        Dim taxRow3 As Integer, taxTotal3 As Integer
        Dim regRow2 As Integer, regTotal2 As Integer
        Dim taxRow4 As Integer, taxTotal4 As Integer
        If chkselectall.Checked = True Then
            ' rdbtnmonthdetail is not in this list, so in summary mode with month-detail the
            ' ElseIf branch clears the detail columns first, and the block at the end of this
            ' handler then re-enables and re-checks them.
            If rdbtnparty.Checked Or rdbtndtwise.Checked Or rdbtnmonthsumm.Checked Or rdbtnheadwise.Checked Or rdbtnitemwise.Checked Then
                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True
                chkregcol.Enabled = True
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True

                ' The loop runs from 0 to the count inclusive, and the guard skips the last pass,
                ' so only valid indexes are touched. With 3 tax items, passes 0 to 3 run, but only
                ' items 0, 1 and 2 are checked.
                itemCount = Clb1.Items.Count
                taxTotal = itemCount.ToString
                For taxRow = 0 To taxTotal
                    If taxRow < taxTotal Then Clb1.SetItemChecked(taxRow, True)
                Next
                ' Detail columns are disabled but keep their current check state in this branch.
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                chkgst.Enabled = False
                chkitemname.Enabled = False
                chkpartyname.Enabled = False
                chkitemdesc.Enabled = False
                chkrate.Enabled = False
                chkremarks.Enabled = False
                chkchallno.Enabled = False
                chkaccounthead.Enabled = False
            ElseIf chksummary.Checked Then
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                chkgst.Enabled = False
                chkitemname.Enabled = False
                chkpartyname.Enabled = False
                chkitemdesc.Enabled = False
                chkrate.Enabled = False
                chkremarks.Enabled = False
                chkchallno.Enabled = False
                chkaccounthead.Enabled = False
                chkbillno.Checked = False
                chkbilldt.Checked = False
                chkgst.Checked = False
                chkitemname.Checked = False
                chkpartyname.Checked = False
                chkitemdesc.Checked = False
                chkrate.Checked = False
                chkremarks.Checked = False
                chkchallno.Checked = False
                chkaccounthead.Checked = False
                ' These are set after chkitemname has been cleared. In summary mode the qty and
                ' amount handlers skip their item-name rule, so these boxes stay checked.
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
            Else
                ' Non-summary report: both the tax list Clb1 and the region list Clb are fully
                ' checked, using the same inclusive-loop-plus-guard pattern.
                itemCount = Clb1.Items.Count
                taxTotal2 = itemCount.ToString
                For taxRow2 = 0 To taxTotal2
                    If taxRow2 < taxTotal2 Then Clb1.SetItemChecked(taxRow2, True)
                Next
                itemCount = Clb.Items.Count
                regTotal = itemCount.ToString
                For regRow = 0 To regTotal
                    If regRow < regTotal Then Clb.SetItemChecked(regRow, True)
                Next
                ' chkitemname is set before item description, rate, qty and amount, whose handlers
                ' would otherwise clear them again.
                chkbillno.Checked = True
                chkbilldt.Checked = True
                chkgst.Checked = True
                chkitemname.Checked = True
                chkpartyname.Checked = True
                chkitemdesc.Checked = True
                chkrate.Checked = True
                chkremarks.Checked = True
                chkchallno.Checked = True
                chkaccounthead.Checked = True
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
            End If
        Else
            ' Unticking select-all clears every column box and both checked lists, whatever the
            ' mode.
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkgst.Checked = False
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkitemdesc.Checked = False
            chkrate.Checked = False
            chkremarks.Checked = False
            chkchallno.Checked = False
            chkaccounthead.Checked = False
            chkqty.Checked = False
            chkamount.Checked = False
            chkntamount.Checked = False
            chkregcol.Checked = False
            ' Same bounded loop as above, here setting every tax item to unchecked.
            itemCount = Clb1.Items.Count
            taxTotal3 = itemCount.ToString
            For taxRow3 = 0 To taxTotal3
                If taxRow3 < taxTotal3 Then Clb1.SetItemChecked(taxRow3, False)
            Next
            itemCount = Clb.Items.Count
            regTotal2 = itemCount.ToString
            For regRow2 = 0 To regTotal2
                If regRow2 < regTotal2 Then Clb.SetItemChecked(regRow2, False)
            Next
        End If
        ' Month-detail needs the detail columns even in summary mode, so this block runs after the
        ' branches above and re-enables and re-checks them. The region list Clb is not touched
        ' here.
        If rdbtnmonthdetail.Checked Then
            'no need here to uncheck all columns opposite of select all columns
            If chkselectall.Checked = True Then
                chkbillno.Enabled = True
                chkbilldt.Enabled = True
                chkgst.Enabled = True
                chkitemname.Enabled = True
                chkpartyname.Enabled = True
                chkitemdesc.Enabled = True
                chkrate.Enabled = True
                chkremarks.Enabled = True
                chkchallno.Enabled = True
                chkaccounthead.Enabled = True
                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True

                itemCount = Clb1.Items.Count
                taxTotal4 = itemCount.ToString
                For taxRow4 = 0 To taxTotal4
                    If taxRow4 < taxTotal4 Then Clb1.SetItemChecked(taxRow4, True)
                Next
                ' chkitemname is checked before item description, rate, qty and amount so that
                ' their handlers leave them checked.
                chkbillno.Checked = True
                chkbilldt.Checked = True
                chkgst.Checked = True
                chkitemname.Checked = True
                chkpartyname.Checked = True
                chkitemdesc.Checked = True
                chkrate.Checked = True
                chkremarks.Checked = True
                chkchallno.Checked = True
                chkaccounthead.Checked = True
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True

            End If
        End If
    End Sub
    ''' <summary>
    ''' Switching into summary mode enables the report-mode radios and clears and locks the detail
    ''' columns and the region list. Switching out resets every radio, frees the filter checkboxes
    ''' and unlocks the detail columns.
    ''' </summary>
    Private Sub chksummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksummary.CheckedChanged

        If chksummary.Checked = True Then
            rdbtnparty.Enabled = True
            rdbtndtwise.Enabled = True
            rdbtnmonthdetail.Enabled = True
            rdbtnmonthsumm.Enabled = True
            rdbtnheadwise.Enabled = True
            rdbtnitemwise.Enabled = True
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkgst.Checked = False
            ' Clearing chkitemname here also fires its handler if the box was checked, which
            ' clears item description, qty, rate and amount too.
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkrate.Checked = False
            chkitemdesc.Checked = False
            chkremarks.Checked = False
            chkaccounthead.Checked = False
            ' Region selections are cleared before the list is disabled, so no hidden selection
            ' carries into the summary.
            UncheckAll(Clb)
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = False
            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False

        Else
            ' Leaving summary mode unticks all three filter checkboxes; each of their handlers
            ' then disables its lookup grid and clears its search text.
            chkitemgrp.Checked = False
            chkitemgrp.Enabled = True
            rdbtnparty.Checked = False
            rdbtndtwise.Checked = False
            rdbtnmonthdetail.Checked = False
            rdbtnmonthsumm.Checked = False
            rdbtnheadwise.Checked = False
            rdbtnparty.Enabled = False
            rdbtndtwise.Enabled = False
            rdbtnmonthdetail.Enabled = False
            rdbtnmonthsumm.Enabled = False
            rdbtnheadwise.Enabled = False
            rdbtnitemwise.Enabled = False
            chkpartynm.Enabled = True
            chkpartynm.Checked = False
            chkitmnm.Enabled = True
            chkitmnm.Checked = False
            chkacchead.Enabled = True
            chkacchead.Checked = False
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkchallno.Enabled = True
            chkgst.Enabled = True
            chkitemname.Enabled = True
            chkpartyname.Enabled = True
            chkrate.Enabled = True
            chkitemdesc.Enabled = True
            chkremarks.Enabled = True
            chkaccounthead.Enabled = True
            Clb.Enabled = True

        End If

    End Sub
    ''' <summary>
    ''' Same pattern as the party filter, applied to the account-head lookup grid.
    ''' </summary>
    Private Sub chkacchead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkacchead.CheckedChanged
        If chkacchead.Checked = True Then
            gridacchead.Enabled = True
            gridacchead.TextBox1.Focus()
        Else
            gridacchead.Enabled = False
            gridacchead.TextBox1.Text = ""
            gridacchead.gridvis()
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter in the party lookup calls gridvis and moves the cursor to the Show button.
    ''' </summary>
    Private Sub gridpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridpartynm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            gridpartynm.gridvis()
            btnshow.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Fills the region list Clb with the distinct MstGen names of type REGCOLOUM that appear in
    ''' the RegCol column of TrnSale. Every entry starts unchecked.
    ''' </summary>
    Private Sub List_Fill()
        Dim str As String = "SELECT DISTINCT dbo.MstGen.Name, dbo.MstGen.MstName " & _
                             "FROM dbo.MstGen INNER JOIN " & _
                             "dbo.TrnSale ON dbo.MstGen.MstID = dbo.TrnSale.RegCol " & _
                             "WHERE dbo.MstGen.MstName = 'REGCOLOUM'"
        cmd = New SqlCommand(str, cn)
        ' Closing first means Open does not fail if the connection was left open;
        ' SqlConnection.Open throws on an already-open connection.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Clb.Items.Clear()
        ' i tracks the index of the item just added, so SetItemChecked targets that new row.
        i = 0
        While dr.Read
            Clb.Items.Add(dr.GetString(0))
            Clb.SetItemChecked(i, False)
            i = i + 1
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Loads the tax-column list Clb1 with the Gujarati name of each tax field for the current
    ''' commodity tax entry (COMM_TYPE), ordered by DOrder. Each item's check state follows
    ''' chkselectall.
    ''' </summary>
    Sub filltax()
        Dim str As String = "select Gujarati" & _
                            " from Msttaxfeild INNER JOIN" & _
                            " MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno" & _
                            " WHERE MstTaxFeild.EntNo = @EntNo" & " Order by DOrder "

        ' No Close comes before this Open, so the connection must already be closed when this
        ' routine is called.
        cn.Open()
        cmd = New SqlCommand(str, cn)
        ' If COMM_TYPE is Nothing, an empty string is sent instead, since AddWithValue cannot
        ' infer a type from Nothing.
        cmd.Parameters.AddWithValue("@EntNo", If(COMM_TYPE, String.Empty))
        dr = cmd.ExecuteReader
        Clb1.Items.Clear()
        i = 0
        While dr.Read
            ' The font is applied only when at least one row comes back; with no rows, Clb1 keeps
            ' its previous font.
            Clb1.Font = New Font("HARIKRISHNA", 12)
            Clb1.Items.Add(dr.GetString(0))
            If chkselectall.Checked = True Then Clb1.SetItemChecked(i, True) Else Clb1.SetItemChecked(i, False)
            i = i + 1
        End While
        cn.Close()
    End Sub
    ''' <summary>
    ''' Same query and fill as filltax, but it reads the TaxName1 column and shows it in an English
    ''' font; the print-language radios choose which of the two runs.
    ''' </summary>
    Sub filltax1()
        Dim str As String = "select TaxName1" & _
                            " from Msttaxfeild INNER JOIN" & _
                            " MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno" & _
                            " WHERE MstTaxFeild.EntNo = @EntNo" & " Order by DOrder "
        cn.Open()
        cmd = New SqlCommand(str, cn)
        cmd.Parameters.AddWithValue("@EntNo", If(COMM_TYPE, String.Empty))
        dr = cmd.ExecuteReader
        Clb1.Items.Clear()
        i = 0

        While dr.Read
            Clb1.Font = New Font("Microsoft Sans Serif", 12)
            Clb1.Items.Add(dr.GetString(0))
            If chkselectall.Checked = True Then Clb1.SetItemChecked(i, True) Else Clb1.SetItemChecked(i, False)
            i = i + 1
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Party-wise summary: ticking chkpartynm fires its handler, which enables and focuses the
    ''' party grid. The checkbox is then locked, so the party filter stays on while this mode is
    ''' selected. Every other filter and all detail columns are cleared and disabled.
    ''' </summary>
    Private Sub rdbtnparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnparty.CheckedChanged
        If rdbtnparty.Checked = True Then
            chkpartynm.Checked = True
            chkpartynm.Enabled = False
            chkitmnm.Checked = False
            chkitmnm.Enabled = False
            griditemnm.Enabled = False
            chkacchead.Checked = False
            chkacchead.Enabled = False
            gridacchead.Enabled = False
            chkitemgrp.Checked = False
            chkitemgrp.Enabled = False
            griditemgroup.Enabled = False

            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = False
            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkgst.Checked = False
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkrate.Checked = False
            chkitemdesc.Checked = False
            chkremarks.Checked = False
            chkaccounthead.Checked = False
            UncheckAll(Clb)
        End If
    End Sub

    ''' <summary>
    ''' Has no Checked test, so it runs both when date-wise is selected and when it is deselected.
    ''' Either way it clears and disables every filter and detail column.
    ''' </summary>
    Private Sub rdbtndtwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtndtwise.CheckedChanged
        chkpartynm.Checked = False
        chkpartynm.Enabled = False
        gridpartynm.Enabled = False
        chkitmnm.Checked = False
        chkitmnm.Enabled = False
        griditemnm.Enabled = False
        chkacchead.Checked = False
        chkacchead.Enabled = False
        gridacchead.Enabled = False
        chkitemgrp.Checked = False
        chkitemgrp.Enabled = False
        griditemgroup.Enabled = False
        chkbillno.Enabled = False
        chkbilldt.Enabled = False
        chkchallno.Enabled = False
        chkgst.Enabled = False
        chkitemname.Enabled = False
        chkpartyname.Enabled = False
        chkrate.Enabled = False
        chkitemdesc.Enabled = False
        chkremarks.Enabled = False
        chkaccounthead.Enabled = False
        Clb.Enabled = False
        chkbillno.Checked = False
        chkbilldt.Checked = False
        chkchallno.Checked = False
        chkgst.Checked = False
        chkitemname.Checked = False
        chkpartyname.Checked = False
        chkrate.Checked = False
        chkitemdesc.Checked = False
        chkremarks.Checked = False
        chkaccounthead.Checked = False
        UncheckAll(Clb)
    End Sub

    ''' <summary>
    ''' When month-detail is selected, the detail column boxes are enabled; the region list Clb is
    ''' not re-enabled here. When it is deselected, they are disabled again. In both cases the
    ''' party, item and account-head filters are then cleared and locked.
    ''' </summary>
    Private Sub rdbtnmonthdetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnmonthdetail.CheckedChanged
        If rdbtnmonthdetail.Checked = True Then
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkchallno.Enabled = True
            chkgst.Enabled = True
            chkitemname.Enabled = True
            chkpartyname.Enabled = True
            chkrate.Enabled = True
            chkitemdesc.Enabled = True
            chkremarks.Enabled = True
            chkaccounthead.Enabled = True
            chkacchead.Checked = False
            chkitemgrp.Checked = False
            chkitemgrp.Enabled = False
            griditemgroup.Enabled = False

        Else
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = False
            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False
        End If
        chkpartynm.Checked = False
        chkpartynm.Enabled = False
        gridpartynm.Enabled = False
        chkitmnm.Checked = False
        chkitmnm.Enabled = False
        griditemnm.Enabled = False
        chkacchead.Checked = False
        chkacchead.Enabled = False
        gridacchead.Enabled = False
    End Sub

    ''' <summary>
    ''' Head-wise summary: ticking chkacchead fires its handler, which enables and focuses the
    ''' account-head grid. The box is then locked, so that filter stays on.
    ''' </summary>
    Private Sub rdbtnheadwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnheadwise.CheckedChanged
        If rdbtnheadwise.Checked = True Then
            chkpartynm.Checked = False
            chkpartynm.Enabled = False
            gridpartynm.Enabled = False
            chkitmnm.Checked = False
            chkitmnm.Enabled = False
            gridpartynm.Enabled = False
            chkitemgrp.Checked = False
            chkitemgrp.Enabled = False
            griditemgroup.Enabled = False
            chkacchead.Checked = True
            chkacchead.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = False
            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkgst.Checked = False
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkrate.Checked = False
            chkitemdesc.Checked = False
            chkremarks.Checked = False
            chkaccounthead.Checked = False
            UncheckAll(Clb)
        End If
    End Sub

    ''' <summary>
    ''' Month summary uses no filters, so every filter and detail column is cleared and disabled.
    ''' </summary>
    Private Sub rdbtnmonthsumm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnmonthsumm.CheckedChanged
        If rdbtnmonthsumm.Checked = True Then
            chkpartynm.Checked = False
            chkpartynm.Enabled = False
            gridpartynm.Enabled = False
            chkitmnm.Checked = False
            chkitmnm.Enabled = False
            griditemnm.Enabled = False
            chkacchead.Checked = False
            chkacchead.Enabled = False
            gridacchead.Enabled = False
            chkitemgrp.Checked = False
            chkitemgrp.Enabled = False
            griditemgroup.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = False
            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkgst.Checked = False
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkrate.Checked = False
            chkitemdesc.Checked = False
            chkremarks.Checked = False
            chkaccounthead.Checked = False
            UncheckAll(Clb)
        End If
    End Sub

    ''' <summary>
    ''' Item-wise summary: forces the item filter on and locks it, then checks item name, qty and
    ''' amount. Item description stays enabled but unchecked, and net amount is disabled.
    ''' </summary>
    Private Sub rdbtnitemwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnitemwise.CheckedChanged
        If rdbtnitemwise.Checked = True Then
            chkpartynm.Checked = False
            chkpartynm.Enabled = False
            gridpartynm.Enabled = False
            chkitemgrp.Checked = False
            chkitemgrp.Enabled = False
            griditemgroup.Enabled = False
            chkitmnm.Checked = True
            chkitmnm.Enabled = False
            chkacchead.Checked = False
            chkacchead.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = True
            chkntamount.Enabled = False
            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkgst.Checked = False
            ' Item name is checked before qty and amount, so their handlers accept the change
            ' instead of clearing it.
            chkitemname.Checked = True
            chkpartyname.Checked = False
            chkqty.Checked = True
            chkrate.Checked = False
            chkitemdesc.Checked = False
            chkamount.Checked = True
            chkremarks.Checked = False
            chkaccounthead.Checked = False
            UncheckAll(Clb)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking item name clears the columns that depend on it: description, qty, rate and
    ''' amount.
    ''' </summary>
    Private Sub chkitemname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemname.CheckedChanged
        If chkitemname.Checked = False Then
            chkitemdesc.Checked = False
            chkqty.Checked = False
            chkrate.Checked = False
            chkamount.Checked = False
        End If
    End Sub

    Private Sub chkitemdesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemdesc.CheckedChanged
        ' Item description cannot stay checked without item name; the reset fires this handler
        ' once more, and with the value already False nothing else changes.
        If chkitemname.Checked = False Then chkitemdesc.Checked = False
    End Sub

    ''' <summary>
    ''' Outside summary mode, and always under month-detail, qty cannot stay checked without item
    ''' name. In summary mode without month-detail, qty is allowed on its own.
    ''' </summary>
    Private Sub chkqty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkqty.CheckedChanged
        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then chkqty.Checked = False
            ' Assigning the value the box already has does not raise CheckedChanged again, so
            ' these lines do not recurse.
            If chkqty.Checked = True Then chkqty.Checked = True Else chkqty.Checked = False
        End If
        If rdbtnmonthdetail.Checked Then
            If chkitemname.Checked = False Then chkqty.Checked = False
            If chkqty.Checked = True Then chkqty.Checked = True Else chkqty.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Rate cannot stay checked without item name, in any mode.
    ''' </summary>
    Private Sub chkrate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrate.CheckedChanged
        If chkitemname.Checked = False Then chkrate.Checked = False
    End Sub

    ''' <summary>
    ''' Same rule as qty: amount needs item name outside summary mode and under month-detail.
    ''' </summary>
    Private Sub chkamount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkamount.CheckedChanged
        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then chkamount.Checked = False
            If chkamount.Checked = True Then chkamount.Checked = True Else chkamount.Checked = False
        End If
        If rdbtnmonthdetail.Checked Then
            If chkitemname.Checked = False Then chkamount.Checked = False
            If chkamount.Checked = True Then chkamount.Checked = True Else chkamount.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on both selection and deselection of this button and reloads Clb1 with the Gujarati tax
    ''' names.
    ''' </summary>
    Private Sub rbdtnprintguj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnprintguj.CheckedChanged
        filltax()
    End Sub

    ''' <summary>
    ''' Runs on both selection and deselection and reloads Clb1 with the English tax names.
    ''' </summary>
    Private Sub rbdtnprinteng_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdtnprinteng.CheckedChanged
        filltax1()
    End Sub

    ''' <summary>
    ''' Same enable-and-focus or disable-and-clear pattern, applied to the item-group lookup grid.
    ''' </summary>
    Private Sub chkitemgrp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemgrp.CheckedChanged
        If chkitemgrp.Checked = True Then
            griditemgroup.Enabled = True
            griditemgroup.TextBox1.Focus()
        Else
            griditemgroup.Enabled = False
            griditemgroup.TextBox1.Text = ""
            griditemgroup.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' The account-head grid handles Enter through both its KeyPress and TKeyPress events, and both
    ''' do the same thing.
    ''' </summary>
    Private Sub gridacchead_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridacchead.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            gridacchead.gridvis()
            btnshow.Focus()
        End If
    End Sub

    Private Sub griditemnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles griditemnm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            griditemnm.gridvis()
            btnshow.Focus()
        End If
    End Sub

    Private Sub griditemgroup_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles griditemgroup.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            griditemgroup.gridvis()
            btnshow.Focus()
        End If
    End Sub

    Private Sub gridacchead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridacchead.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            gridacchead.gridvis()
            btnshow.Focus()
        End If
    End Sub

    ''' <summary>
    ''' frmset is called after InitializeComponent, so the form's controls already exist when it
    ''' receives the form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Calls FormRePaint with the form on each paint.
    ''' </summary>
    Private Sub Frm_Salereport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    ''' <summary>
    ''' Each panel's paint handler passes that panel to GropboxRePaint.
    ''' </summary>
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub fillcommodity()
        Dim Comm_Name As String = Get_Property("COMMIDITY_TYPE", "SALE", "0")
        cmd = New SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' AND NAME=@Name " & _
                                  "Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@Name", If(Comm_Name, String.Empty))
        cn.Open()
        dr = cmd.ExecuteReader
        ' If several rows match, the loop keeps the last one, which is the highest Mstid given the
        ' ORDER BY. If none match, MSTID keeps whatever value it held before.
        While dr.Read
            MSTID = dr(0)
        End While
        cn.Close()

        ' Ordering by EffDt descending and taking TOP 1 picks the most recently effective tax
        ' entry for the commodity.
        sql = " Select Top 1 Entno FROM MstComTax " & _
              " Where Mstid = " & MSTID & _
              " Order By EffDt Desc "
        ' Closing again before opening lets Open succeed while the first reader's connection is
        ' still open.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            COMM_TYPE = dr.GetInt32(0)
        Else
            ' With no tax entry found, COMM_TYPE falls back to "0", so the tax-field queries still
            ' receive a value.
            COMM_TYPE = "0"
        End If
        dr.Close()
        cn.Close()
    End Sub

End Class
End Namespace
