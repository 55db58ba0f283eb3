' Drives the option screen of a purchase report. On load it connects and gives four lookup grids
' their field, table and SQL. It then fills the register-column list Clb and the tax-column list
' Clb1 from the database, sets the date range and ticks a default set of report columns. The
' remaining handlers keep the check boxes consistent: chksummary unlocks the grouping radios and
' locks the per-bill columns, each radio forces or blocks the party, item, account-head and
' item-group filters, and chkitemname gates description, quantity, rate and amount. Handlers
' trigger one another through Checked assignments, so the order of those assignments matters, and
' the shared cn, cmd, dr and i are reused by every fill routine shown here.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Purchasereport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the state the form needs before the designer controls are built: updatequery gets
    ''' eleven slots, indices 0 to 10, and j starts at zero.
    ''' </summary>
    Public Sub New()
        updatequery = New String(10) {}
        j = 0
        InitializeComponent()
        ' frmset receives the form only after InitializeComponent, so every designer control
        ' already exists when it runs.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Runs once when the form first shows. condb comes first because the fill routines below use
    ''' cn. Each lookup grid gets the field it shows (fieldnm), its table (TabNm) and its listing
    ''' query (DbQuery). The party and item-group queries embed the text box content as it is at
    ''' this moment, so those strings are fixed at load and do not follow later typing by
    ''' themselves.
    ''' </summary>
    Private Sub Frm_PurchaseReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        gridpartynm.fieldnm = "LedNme"
        griditemnm.fieldnm = "ItemNme"
        gridacchead.fieldnm = "LedNme"
        gridpartynm.TabNm = "MstLedger"
        griditemnm.TabNm = "MstItm"
        gridacchead.TabNm = "MstLedger"
        ' Party lookup is limited to ledgers whose ACCTY is SC or SD. Doubling each single quote
        ' keeps typed text inside the SQL literal: A'B becomes A''B, giving the pattern like
        ' 'A''B%'.
        gridpartynm.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger WHERE ACCTY IN('SC','SD') and MstLedger.LedNme like '" & gridpartynm.TextBox1.Text.Replace("'", "''") & "%'"
        griditemnm.DbQuery = "select ItemNme From MstItm"
        ' The account-head lookup lists only PB ledgers and has no name filter; the item lookup
        ' has no filter at all.
        gridacchead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger where ACCTY = 'PB'"
        griditemgroup.TabNm = "MstGen"
        griditemgroup.fieldnm = "Name"
        ' TOP 100 caps the item-group lookup at 100 rows of the ITEM GROUP master, matched by name
        ' prefix.
        griditemgroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & griditemgroup.TextBox1.Text.Replace("'", "''") & "%'"

        ComboBox1.SelectedItem = "WIN"
        ' Filters and grouping radios start locked. The filter grids are opened by their own check
        ' boxes, and within this form the radios are unlocked only by ticking chksummary.
        gridpartynm.Enabled = False
        griditemnm.Enabled = False
        gridacchead.Enabled = False
        rdbtnparty.Enabled = False
        rdbtndtwise.Enabled = False
        rdbtnmonthdetail.Enabled = False
        rdbtnmonthsumm.Enabled = False
        rdbtnheadwise.Enabled = False
        rdbtnitemwise.Enabled = False


        ' Order matters for the connection: filltax1 calls cn.Open without closing first, so cn
        ' must be closed on entry. List_Fill closes it on exit, which makes this sequence work.
        fillcommodity()

        List_Fill()


        filltax1()

        ' Picks the default period. When Now lies between Module1.fromdate and Module1.todate, the
        ' range runs from the period start to the server's current date. Otherwise the whole
        ' period from fromdate to todate is used.
        If Now >= Module1.fromdate And Now <= Module1.todate Then
            dtpickerfrom.Text = Module1.fromdate
            ' The end date comes from Module1.ServerDateTime, not from the local Now used in the
            ' test above.
            dtpickerto.Value = CDate(Module1.ServerDateTime)
        Else
            dtpickerfrom.Text = Module1.fromdate
            dtpickerto.Text = Module1.todate
        End If

        ' If this changes the radio, its handler reloads Clb1 through filltax1 a second time.
        rbdtnprinteng.Checked = True

        ' These are the default columns. chkitemname is ticked before rate, quantity and amount
        ' because their handlers can untick them while item name is clear. Ticking rate first, for
        ' example, would leave rate cleared.
        chkbillno.Checked = True
        chkbilldt.Checked = True
        chkpartyname.Checked = True
        chkitemname.Checked = True
        chkrate.Checked = True
        chkqty.Checked = True
        chkamount.Checked = True
        chkntamount.Checked = True

    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Ticking unlocks the party lookup and puts the caret in it. Unticking locks it, empties the
    ''' typed name and calls gridvis.
    ''' </summary>
    Private Sub chkpartynm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartynm.CheckedChanged
        If chkpartynm.Checked = True Then
            gridpartynm.Enabled = True
            gridpartynm.TextBox1.Focus()
        Else
            gridpartynm.Enabled = False
            gridpartynm.TextBox1.Text = ""
            gridpartynm.gridvis()
        End If
    End Sub

    Private Sub chkitmnm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitmnm.CheckedChanged
        If chkitmnm.Checked = True Then
            griditemnm.Enabled = True
            griditemnm.TextBox1.Focus()
        Else
            griditemnm.Enabled = False
            griditemnm.TextBox1.Text = ""
            griditemnm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Applies or clears the whole column selection, and what "all" means depends on the mode. With
    ''' a grouping radio on (party, date, month summary, head or item), every total column and every
    ''' Clb1 tax column is ticked while the per-bill columns are locked. In summary mode without
    ''' such a radio, the totals are ticked and the per-bill columns are cleared. In detail mode
    ''' everything in both lists is ticked. Unticking clears every column and both lists. The
    ''' month-detail block at the end runs last and overrides these results.
    ''' </summary>
    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        Dim i, c, n, y, n1, m, m4, m5, c4, c5, m6, m7, c6, c7 As Integer
        If chkselectall.Checked = True Then
            If rdbtnparty.Checked = True Or rdbtndtwise.Checked = True Or rdbtnmonthsumm.Checked = True Or rdbtnheadwise.Checked = True Or rdbtnitemwise.Checked = True Then
                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True
                chkregcol.Enabled = True

                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
                ' Each of these loops runs from 0 to the count inclusive and skips the final pass,
                ' so it touches exactly the existing indices. With 3 items, i goes 0, 1, 2, 3 and
                ' only 0 to 2 are ticked. With an empty list, the single pass at 0 is skipped.
                ' CInt(m6.ToString()) returns the same integer.
                m6 = Clb1.Items.Count
                c6 = CInt(m6.ToString())
                i = 0
                For i = 0 To c6
                    If i < c6 Then
                        Clb1.SetItemChecked(i, True)
                    End If
                Next
                ' This branch sets only the Enabled state of the per-bill columns; their ticks are
                ' left as they are.
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                chkgst.Enabled = False
                chkitemname.Enabled = False
                chkpartyname.Enabled = False
                chkitemdesc.Enabled = False
                chkrate.Enabled = False
                chkremarks.Enabled = False
                chkchallno.Enabled = False
                chkbook.Enabled = False
                chkaccounthead.Enabled = False
            ElseIf chksummary.Checked = True Then

                ' Summary mode with no radio from the list above, which includes month detail:
                ' per-bill columns are locked and cleared, while the totals stay on.
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                chkgst.Enabled = False
                chkitemname.Enabled = False
                chkpartyname.Enabled = False
                chkitemdesc.Enabled = False
                chkrate.Enabled = False
                chkremarks.Enabled = False
                chkchallno.Enabled = False
                chkbook.Enabled = False
                chkaccounthead.Enabled = False

                chkbillno.Checked = False
                chkbilldt.Checked = False
                chkgst.Checked = False
                ' Unticking chkitemname fires its handler, which clears description, quantity,
                ' rate and amount.
                chkitemname.Checked = False
                chkpartyname.Checked = False
                chkitemdesc.Checked = False
                chkrate.Checked = False
                chkremarks.Checked = False
                chkchallno.Checked = False
                chkaccounthead.Checked = False
                chkbook.Checked = False

                ' Quantity and amount are re-ticked here. Their handlers skip the item-name rule
                ' because chksummary is ticked, except when rdbtnmonthdetail is on; in that case
                ' the block at the end restores them.
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True

            Else
                ' Detail mode ticks every tax column in Clb1 and every register column in Clb.
                m6 = Clb1.Items.Count
                c6 = CInt(m6.ToString())
                i = 0
                For i = 0 To c6
                    If i < c6 Then
                        Clb1.SetItemChecked(i, True)
                    End If
                Next

                m7 = Clb.Items.Count
                c7 = CInt(m7.ToString())
                c = 0
                For c = 0 To c7
                    If c < c7 Then
                        Clb.SetItemChecked(c, True)
                    End If
                Next

                ' chkitemname is ticked first so the item-name rule in the description and rate
                ' handlers lets those boxes stay ticked.
                chkbillno.Checked = True
                chkbilldt.Checked = True
                chkgst.Checked = True
                chkitemname.Checked = True
                chkpartyname.Checked = True
                chkitemdesc.Checked = True
                chkrate.Checked = True
                chkremarks.Checked = True
                chkchallno.Checked = True
                chkbook.Checked = True
                chkaccounthead.Checked = True

                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True

            End If
        Else

            ' Clearing chkitemname triggers its handler's clearing of description, quantity, rate
            ' and amount, so the later assignments find most of these already clear.
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkgst.Checked = False
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkitemdesc.Checked = False
            chkrate.Checked = False
            chkremarks.Checked = False
            chkchallno.Checked = False
            chkbook.Checked = False
            chkaccounthead.Checked = False

            chkqty.Checked = False
            chkamount.Checked = False
            chkntamount.Checked = False
            chkregcol.Checked = False

            ' Both lists lose their ticks through the same count-plus-one loop and guard.
            m4 = Clb1.Items.Count
            c4 = CInt(m4.ToString())
            n = 0
            For n = 0 To c4
                If n < c4 Then
                    Clb1.SetItemChecked(n, False)
                End If
            Next

            m5 = Clb.Items.Count
            c5 = CInt(m5.ToString())
            y = 0
            For y = 0 To c5
                If y < c5 Then
                    Clb.SetItemChecked(y, False)
                End If
            Next
        End If

        ' Month-detail mode needs the per-bill columns even though chksummary is ticked, and the
        ' summary branch above cleared them. This block re-enables and re-ticks them together with
        ' the Clb1 tax columns; chkregcol and Clb are not touched. chkitemname is again set before
        ' rate, quantity and amount, because the month-detail rule in their handlers rejects them
        ' without an item name.
        If rdbtnmonthdetail.Checked = True Then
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
                chkbook.Enabled = True
                chkaccounthead.Enabled = True

                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True

                m = Clb1.Items.Count
                c = CInt(m.ToString())
                n1 = 0
                For n1 = 0 To c
                    If n1 < c Then
                        Clb1.SetItemChecked(n1, True)
                    End If
                Next

                chkbillno.Checked = True
                chkbilldt.Checked = True
                chkgst.Checked = True
                chkitemname.Checked = True
                chkpartyname.Checked = True
                chkitemdesc.Checked = True
                chkrate.Checked = True
                chkremarks.Checked = True
                chkchallno.Checked = True
                chkbook.Checked = True
                chkaccounthead.Checked = True


                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches between the summary and detail layouts. Ticking unlocks the six grouping radios and
    ''' clears and locks every per-bill column and the register list Clb. Unticking clears and locks
    ''' the radios again and reopens the filters and columns.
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
            chkbook.Checked = False
            chkgst.Checked = False
            ' When item name was ticked, unticking it here fires its handler, which also clears
            ' description, quantity, rate and amount.
            chkitemname.Checked = False
            chkpartyname.Checked = False
            chkrate.Checked = False
            chkitemdesc.Checked = False
            chkremarks.Checked = False
            chkaccounthead.Checked = False

            ' Clb goes through UncheckAll and is locked below, matching the per-bill columns.
            UncheckAll(Clb)

            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkbook.Enabled = False
            chkgst.Enabled = False
            chkitemname.Enabled = False
            chkpartyname.Enabled = False
            chkrate.Enabled = False
            chkitemdesc.Enabled = False

            chkremarks.Enabled = False
            chkaccounthead.Enabled = False
            Clb.Enabled = False

        Else

            chkitemgrp.Checked = False
            chkitemgrp.Enabled = True

            ' Clearing the radios raises their handlers. rdbtndtwise's handler runs on any change,
            ' and rdbtnmonthdetail's has an unticked branch; both lock the filter boxes and the
            ' per-bill columns. The re-enabling lines therefore come after these so that they take
            ' effect last.
            rdbtnparty.Checked = False
            rdbtndtwise.Checked = False
            rdbtnmonthdetail.Checked = False
            rdbtnmonthsumm.Checked = False
            rdbtnheadwise.Checked = False
            rdbtnitemwise.Checked = False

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
            chkbook.Enabled = True
            chkgst.Enabled = True
            chkitemname.Enabled = True
            chkpartyname.Enabled = True
            chkrate.Enabled = True
            chkitemdesc.Enabled = True
            chkremarks.Enabled = True
            chkaccounthead.Enabled = True
            ' chkntamount is re-enabled here because the item-wise radio locks it.
            chkntamount.Enabled = True

            Clb.Enabled = True

        End If
    End Sub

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
    ''' On Enter in the party lookup, calls gridvis and moves focus to btnshow. Keys.Enter has the
    ''' value 13, the same as Asc of a carriage return.
    ''' </summary>
    Private Sub gridpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridpartynm.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            gridpartynm.gridvis()
            btnshow.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fills Clb with distinct register-column names from the REGCOLOUM master that at least one
    ''' PURCHASE row in TrnPur refers to through RegCol, each added unticked. cn is closed before
    ''' opening so this works whether or not it was left open, and it is closed again at the end.
    ''' The shared counter i is reset here and tracks the index of the item just added.
    ''' </summary>
    Private Sub List_Fill()

        Dim sql As String = "SELECT DISTINCT dbo.MstGen.Name, dbo.MstGen.MstName FROM dbo.MstGen INNER JOIN dbo.TrnPur ON dbo.MstGen.MstID = dbo.TrnPur.RegCol WHERE dbo.MstGen.MstName = 'REGCOLOUM' and trnpur.purtyp='PURCHASE'"

        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        Clb.Items.Clear()
        i = 0
        Do While dr.Read()
            ' GetString reads column 0 as text and throws when a name is NULL.
            Clb.Items.Add(dr.GetString(0))
            Clb.SetItemChecked(i, False)
            i = i + 1
        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Loads tax-column captions from the Gujarati column into Clb1, in DOrder order, for entry
    ''' number COMM_TYPE, shown in the HARIKRISHNA font. Each item's tick follows chkselectall, so
    ''' changing language keeps the select-all choice. cn.Open is called directly, so cn must be
    ''' closed on entry.
    ''' </summary>
    Sub filltax()
        Dim mysql As String = "select Gujarati from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo ='" & "1" & "' Order by DOrder "
        ' This is the query actually run: COMM_TYPE is bound as @EntNo instead of being joined
        ' into the text.
        mysql = "select Gujarati from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo = @EntNo Order by DOrder "

        cn.Open()

        cmd = New SqlCommand(mysql, cn)
        cmd.Parameters.AddWithValue("@EntNo", COMM_TYPE)

        dr = cmd.ExecuteReader()


        Clb1.Items.Clear()
        i = 0
        Do While dr.Read()
            ' The font is set on every row, so when the query returns no rows the list keeps its
            ' previous font.
            Clb1.Font = New Font("HARIKRISHNA", 12)
            Clb1.Items.Add(dr.GetString(0))
            If chkselectall.Checked = True Then
                Clb1.SetItemChecked(i, True)
            Else
                Clb1.SetItemChecked(i, False)
            End If

            i = i + 1
        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Uses the same join, filter and ordering as filltax but reads TaxName1 and uses Microsoft
    ''' Sans Serif, so the two routines differ only in caption column and font. It runs on load and
    ''' whenever the English print radio changes.
    ''' </summary>
    Sub filltax1()
        Dim mysql As String = "select TaxName1 from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo ='" & "1" & "' Order by DOrder "
        mysql = "select TaxName1 from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo = @EntNo Order by DOrder "

        cn.Open()
        cmd = New SqlCommand(mysql, cn)
        cmd.Parameters.AddWithValue("@EntNo", COMM_TYPE)
        dr = cmd.ExecuteReader()


        Clb1.Items.Clear()
        i = 0
        Do While dr.Read()
            Clb1.Font = New Font("Microsoft Sans Serif", 12)
            Clb1.Items.Add(dr.GetString(0))
            If chkselectall.Checked = True Then
                Clb1.SetItemChecked(i, True)
            Else
                Clb1.SetItemChecked(i, False)
            End If
            i = i + 1
        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Party-wise grouping ticks and locks the party filter and clears and locks the item,
    ''' account-head and item-group filters. When chkpartynm changes, its handler enables
    ''' gridpartynm and focuses it, so the grid stays usable even though its box is locked. Per-bill
    ''' columns and Clb are cleared and locked.
    ''' </summary>
    Private Sub rdbtnparty_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnparty.CheckedChanged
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
            chkbook.Enabled = False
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
            chkbook.Checked = False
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
    ''' There is no Checked test, so this runs both when the date-wise radio is chosen and when it
    ''' is left. Either way all four filters and every per-bill column are cleared and locked.
    ''' </summary>
    Private Sub rdbtndtwise_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtndtwise.CheckedChanged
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
        chkbook.Enabled = False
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
        chkbook.Checked = False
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
    ''' Month-detail grouping unlocks the per-bill columns but not Clb, which chksummary left
    ''' locked; leaving this radio locks them again. In both cases the party, item and account-head
    ''' filters are cleared and locked, and item group is locked on entry.
    ''' </summary>
    Private Sub rdbtnmonthdetail_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnmonthdetail.CheckedChanged
        If rdbtnmonthdetail.Checked = True Then
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkchallno.Enabled = True
            chkbook.Enabled = True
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
            chkbook.Enabled = False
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
    ''' Account-head grouping ticks and locks chkacchead. Its handler, raised when the box changes,
    ''' enables gridacchead so a head can still be chosen. Party, item and item-group filters and
    ''' the per-bill columns are cleared and locked.
    ''' </summary>
    Private Sub rdbtnheadwise_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnheadwise.CheckedChanged
        If rdbtnheadwise.Checked = True Then
            chkpartynm.Checked = False
            chkpartynm.Enabled = False
            gridpartynm.Enabled = False

            ' griditemnm is disabled through chkitmnm's own handler when that box goes from ticked
            ' to unticked.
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
            chkbook.Enabled = False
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
            chkbook.Checked = False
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
    ''' Month-summary grouping uses no filter: all four filter boxes and grids are cleared and
    ''' locked, along with the per-bill columns.
    ''' </summary>
    Private Sub rdbtnmonthsumm_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnmonthsumm.CheckedChanged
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
            chkbook.Enabled = False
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
            chkbook.Checked = False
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
    ''' Item-wise grouping ticks and locks the item filter; its handler enables griditemnm when the
    ''' box changes. Item name, quantity and amount are forced on. Description stays selectable but
    ''' starts unticked, and net amount is locked.
    ''' </summary>
    Private Sub rdbtnitemwise_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnitemwise.CheckedChanged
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
            chkbook.Enabled = False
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
            chkbook.Checked = False
            chkgst.Checked = False
            ' chkitemname is ticked before quantity and amount, so their handlers never see a
            ' missing item name when those boxes are set.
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
    ''' Item name is the parent of description, quantity, rate and amount: unticking it clears all
    ''' four, but ticking it restores none of them.
    ''' </summary>
    Private Sub chkitemname_CheckedChanged(sender As Object, e As EventArgs) Handles chkitemname.CheckedChanged
        If chkitemname.Checked = False Then
            chkitemdesc.Checked = False
            chkqty.Checked = False
            chkrate.Checked = False
            chkamount.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Description can only stay ticked while item name is ticked. Setting Checked inside its own
    ''' handler raises the event again, and that second run finds nothing to change.
    ''' </summary>
    Private Sub chkitemdesc_CheckedChanged(sender As Object, e As EventArgs) Handles chkitemdesc.CheckedChanged
        If chkitemname.Checked = False Then
            chkitemdesc.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Outside summary mode, and in month-detail mode, quantity is refused without an item name. In
    ''' summary mode without month detail it may stand alone: with chksummary ticked,
    ''' rdbtnmonthdetail clear and chkitemname clear, ticking quantity keeps it ticked.
    ''' </summary>
    Private Sub chkqty_CheckedChanged(sender As Object, e As EventArgs) Handles chkqty.CheckedChanged
        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then
                chkqty.Checked = False
            End If
            If chkqty.Checked = True Then
                chkqty.Checked = True
            Else
                chkqty.Checked = False
            End If
        End If
        If rdbtnmonthdetail.Checked = True Then
            If chkitemname.Checked = False Then
                chkqty.Checked = False
            End If
            If chkqty.Checked = True Then
                chkqty.Checked = True
            Else
                chkqty.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rate is refused without an item name in every mode.
    ''' </summary>
    Private Sub chkrate_CheckedChanged(sender As Object, e As EventArgs) Handles chkrate.CheckedChanged
        If chkitemname.Checked = False Then
            chkrate.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Amount follows the same rule as quantity: it is refused without an item name outside summary
    ''' mode or in month-detail mode.
    ''' </summary>
    Private Sub chkamount_CheckedChanged(sender As Object, e As EventArgs) Handles chkamount.CheckedChanged
        If chksummary.Checked = False Then
            If chkitemname.Checked = False Then
                chkamount.Checked = False
            End If
            If chkamount.Checked = True Then
                chkamount.Checked = True
            Else
                chkamount.Checked = False
            End If
        End If
        If rdbtnmonthdetail.Checked = True Then
            If chkitemname.Checked = False Then
                chkamount.Checked = False
            End If
            If chkamount.Checked = True Then
                chkamount.Checked = True
            Else
                chkamount.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this radio is chosen and when it is left, so a language
    ''' change can reload Clb1 in each language handler. Whichever handler runs last decides the
    ''' captions that remain.
    ''' </summary>
    Private Sub rbdtnprintguj_CheckedChanged(sender As Object, e As EventArgs) Handles rbdtnprintguj.CheckedChanged
        filltax()
    End Sub

    Private Sub rbdtnprinteng_CheckedChanged(sender As Object, e As EventArgs) Handles rbdtnprinteng.CheckedChanged
        filltax1()
    End Sub

    ''' <summary>
    ''' Same pattern as the other filter boxes: ticking opens the item-group lookup and focuses it,
    ''' and unticking locks it, clears the typed name and calls gridvis.
    ''' </summary>
    Private Sub chkitemgrp_CheckedChanged(sender As Object, e As EventArgs) Handles chkitemgrp.CheckedChanged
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
    ''' gridacchead has a handler on its own KeyPress as well as one on TKeyPress below, and both do
    ''' the same Enter handling.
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
    ''' Calls FormRePaint on every paint of the form; the panel handlers below call GropboxRePaint
    ''' for their own panel in the same way.
    ''' </summary>
    Private Sub Frm_Purchasereport_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Call FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint
        Call GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

End Class
End Namespace
