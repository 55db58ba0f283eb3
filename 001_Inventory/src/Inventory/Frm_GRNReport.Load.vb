' Sets up the GRN report options form and keeps its filter and column checkboxes consistent with
' each other. On load it fills the sale-type combo, the register-column list Clb and the
' tax-column list Clb1 from the database. It also binds the lookup text boxes to indent, ledger
' and item queries, picks a default date range and restores saved settings from an INI file.
' Filter lookups and layout radio buttons start disabled; their checkboxes switch them on, and the
' select-all checkbox checks or locks columns according to the chosen layout. All database
' routines share the connection cn, command cmd and reader dr, so each opens and closes cn itself
' and their calls must not overlap.
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing.Font
Imports System.Drawing.Printing

Namespace Inventory
Partial Public Class Frm_GRNReport
    Inherits System.Windows.Forms.Form

    Dim j As Integer = 0
    ''' <summary>
    ''' Path of the INI file from which Load reads the report type and the supplier and item size
    ''' values.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    Private Sub Frm_GRNReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' condb runs before the routines below that query through cn.
        condb()
        CenterForm(Me)
        ServerDate()
        'fill combo box , checkbox panel and gridtxt
        fillbilltype()
        ' The sale-type combo stays disabled until chkBilltype is ticked.
        cmbbilltype.Enabled = False
       
        ' The prefix filter takes whatever TextBox1 holds at the moment Load runs, concatenated
        ' into the query once; apostrophes are doubled so the text stays inside the SQL string
        ' literal.
        gridtxtIndNo.DbQuery = "select series+'-'+ltrim(Str(cdindno)) as IndNo from trnindent where iseditdel='C' and series+'-'+ltrim(Str(cdindno)) like '" & gridtxtIndNo.TextBox1.Text.Trim.Replace("'", "''") & "%' " & "  order by series,cdindno"
        gridtxtIndNo.fieldnm = "ltrim(series)+'-'+ltrim(Str(cdindno))"
        gridtxtIndNo.TabNm = "trnindent"
        gridtxtpartynm.DbQuery = "SELECT LedNmE FROM MstLedger order by LedNmE"
        gridtxtpartynm.fieldnm = "LedNmE"
        gridtxtpartynm.TabNm = "MstLedger"

        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        Gridtxtparty.DbQuery = "SELECT LedNmE FROM MstLedger order by LedNmE"
        Gridtxtparty.fieldnm = "LedNmE"
        Gridtxtparty.TabNm = "MstLedger"
        ' Only these two lookups set CheckValue; the name-filter lookups above leave it unset.
        Gridtxtparty.CheckValue = True

        Gridtxtitem.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        Gridtxtitem.fieldnm = "ItemNmE"
        Gridtxtitem.TabNm = "MstItm"
        Gridtxtitem.CheckValue = True


        ' These start disabled: gridtxtpartynm is enabled by chksuppliernm, gridtxtitemnm by
        ' chkitemnm, and the five layout radios by chksummary.
        gridtxtpartynm.Enabled = False
        gridtxtitemnm.Enabled = False
        rdbtnsupplier.Enabled = False
        rdbtndtwise.Enabled = False
        rdbtnmonthdetail.Enabled = False
        rdbtnmonthsumm.Enabled = False
        rdbtnitemwise.Enabled = False
        Gridtxtparty.Enabled = False
        Gridtxtitem.Enabled = False

        ' List_Fill and filltax open cn without closing it first, so they depend on fillbilltype
        ' having left it closed.
        List_Fill()
        filltax()

        ' When the local clock falls inside the fromdate–todate period, the range runs from its
        ' start to the server date; otherwise it covers the whole period. For example, with a
        ' period ending 31 March and today in May, both ends come from the period.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' Both "WIN" and a blank or missing key show "WIN"; any other saved value, such as "DOS",
        ' is shown as stored.
        sValue = INIRead(sPath, "GRN_RPT_Type", "GRN RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox1.Text = "WIN"
            Else
                ComboBox1.Text = sValue

            End If
        End If

        ' Same rule as the report type, with "25" as the default: blank gives "25", while a saved
        ' "30" stays "30".
        sValue = INIRead(sPath, "GRN_Sup_SZ", "GRN Sup SZ", "")
        If sValue = "25" Then
            SupSZ.Text = "25"
        Else
            If sValue = "" Then
                SupSZ.Text = "25"
            Else
                SupSZ.Text = sValue

            End If
        End If
        sValue = INIRead(sPath, "GRN_Itm_SZ", "GRN Itm SZ", "")
        If sValue = "25" Then
            ItmSZ.Text = "25"
        Else
            If sValue = "" Then
                ItmSZ.Text = "25"
            Else
                ItmSZ.Text = sValue

            End If
        End If

        ' The rights string is built in a fixed A, E, D, F, V, P order; a user with only add, view
        ' and print rights gets "AVP".
        Get_Right(UserCode, MDIParent1.GRNReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim rpth As String = ""
        If URights.Add = Permission.Yes Then rpth = rpth & "A"
        If URights.Edit = Permission.Yes Then rpth = rpth & "E"
        If URights.Del = Permission.Yes Then rpth = rpth & "D"
        If URights.Fshow = Permission.Yes Then rpth = rpth & "F"
        If URights.VEIW = Permission.Yes Then rpth = rpth & "V"
        If URights.Printing = Permission.Yes Then rpth = rpth & "P"
        LblRight.Text = rpth
        ' Printing is disabled only when the right is exactly No; any other permission value
        ' leaves the button enabled.
        btnprint1.Enabled = IIf(URights.Printing = Permission.No, False, True)
        If URights.Edit = Permission.No And URights.Add = Permission.No Then
        End If

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Appends every SALE TYPE name from MstGen to the combo without clearing it, so a second call
    ''' would list each type twice.
    ''' </summary>
    Sub fillbilltype()
        sql = "select Name from MstGen Where MstName='SALE TYPE'"
        ' Closing first lets this routine run whether or not cn was left open, since opening an
        ' already open connection throws.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            cmbbilltype.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub

    Private Sub Frm_GRNReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)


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
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    ''' <summary>
    ''' Selecting index 0 needs at least one sale type loaded; with an empty combo that assignment
    ''' throws.
    ''' </summary>
    Private Sub chkBilltype_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBilltype.CheckedChanged
        If chkBilltype.Checked = True Then
            cmbbilltype.Enabled = True
            cmbbilltype.SelectedIndex = 0
            cmbbilltype.Focus()
        Else
            cmbbilltype.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unticking clears the lookup text so a previously chosen supplier no longer applies as a
    ''' filter.
    ''' </summary>
    Private Sub chksuppliernm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksuppliernm.CheckedChanged
        If chksuppliernm.Checked = True Then
            gridtxtpartynm.Enabled = True
            gridtxtpartynm.TextBox1.Focus()
        Else
            gridtxtpartynm.Enabled = False
            gridtxtpartynm.TextBox1.Text = ""
            gridtxtpartynm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the supplier filter, for the item-name lookup.
    ''' </summary>
    Private Sub chkitemnm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemnm.CheckedChanged
        If chkitemnm.Checked = True Then
            gridtxtitemnm.Enabled = True
            gridtxtitemnm.TextBox1.Focus()
        Else
            gridtxtitemnm.Enabled = False
            gridtxtitemnm.TextBox1.Text = ""
            gridtxtitemnm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' What select-all ticks depends on the layout: summary layouts check only the totals and tax
    ''' columns, the detail report checks everything, and unticking clears every box and list item.
    ''' The month-detail block at the end runs after the main branch and can override it.
    ''' </summary>
    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        If chkselectall.Checked = True Then
            ' Month detail is not in this list, so with summary on and month detail chosen the
            ' ElseIf branch runs first.
            If rdbtnsupplier.Checked = True Or rdbtndtwise.Checked = True Or rdbtnmonthsumm.Checked = True Or rdbtnitemwise.Checked = True Then
                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True
                chkregcol.Enabled = True
                chkqty.Checked = True
                ChkApqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
                ChkExpns.Checked = True
                chknewrate.Checked = True

                Dim cnt, cnt1 As Integer
                ' Count goes through a string and back to Integer; the loop runs to cnt, and the
                ' guard skips that final index. With 3 items, indexes 0–2 are checked and 3 is
                ' skipped; with 0 items nothing is checked.
                cnt = Clb1.Items.Count.ToString
                cnt1 = 0
                For cnt1 = 0 To cnt
                    If cnt1 < cnt Then
                        Clb1.SetItemChecked(cnt1, True)
                    End If
                Next
                ' Detail columns are locked but keep their current checked state in this branch.
                chkgrnno.Enabled = False
                chkgrndate.Enabled = False
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                Chkminno.Enabled = False
                ChkIcNo.Enabled = False
                Chkmindt.Enabled = False
                chkPreparedBy.Enabled = False
                chkitemname.Enabled = False
                chksuppliername.Enabled = False
                chkrate.Enabled = False
                chkunit.Enabled = False

            ElseIf chksummary.Checked = True Then
                ' Reached with summary on and no listed radio chosen, including month detail:
                ' detail columns are unchecked and locked, and only the trailing month-detail
                ' block restores them.
                chkgrnno.Enabled = False
                chkgrndate.Enabled = False
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                Chkminno.Enabled = False
                ChkIcNo.Enabled = False
                Chkmindt.Enabled = False
                chkPreparedBy.Enabled = False
                chkitemname.Enabled = False
                chksuppliername.Enabled = False
                chkrate.Enabled = False
                chkunit.Enabled = False

                ChkExpns.Checked = False
                chknewrate.Checked = False
                chkgrnno.Checked = False
                chkgrndate.Checked = False
                chkbillno.Checked = False
                chkbilldt.Checked = False
                Chkminno.Checked = False
                Chkmindt.Checked = False
                ChkIcNo.Checked = False
                chkPreparedBy.Checked = False
                chkitemname.Checked = False
                chksuppliername.Checked = False
                chkrate.Checked = False
                chkunit.Checked = False

                chkqty.Checked = True
                ChkApqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
            Else

                ' Detail report (summary off): every tax and register column and every column
                ' checkbox is ticked.
                Dim cnt, cnt1 As Integer
                cnt = Clb1.Items.Count.ToString
                cnt1 = 0
                For cnt1 = 0 To cnt
                    If cnt1 < cnt Then
                        Clb1.SetItemChecked(cnt1, True)
                    End If
                Next

                cnt = Clb.Items.Count.ToString
                cnt1 = 0
                For cnt1 = 0 To cnt
                    If cnt1 < cnt Then
                        Clb.SetItemChecked(cnt1, True)
                    End If
                Next

                chkgrnno.Checked = True
                chkgrndate.Checked = True
                chkbillno.Checked = True
                chkbilldt.Checked = True
                Chkminno.Checked = True
                Chkmindt.Checked = True
                ChkIcNo.Checked = True
                chkPreparedBy.Checked = True
                chkitemname.Checked = True
                chksuppliername.Checked = True
                chkrate.Checked = True
                chkunit.Checked = True

                chkqty.Checked = True
                ChkApqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
                ChkExpns.Checked = True
                chknewrate.Checked = True
            End If

        Else
            ' Unticking select-all clears every column box and both check lists, whatever layout
            ' is chosen.
            chkgrnno.Checked = False
            chkgrndate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            Chkminno.Checked = False
            Chkmindt.Checked = False
            ChkIcNo.Checked = False
            chkPreparedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkunit.Checked = False

            chkqty.Checked = False
            ChkApqty.Checked = False
            chkamount.Checked = False
            chkntamount.Checked = False
            chkregcol.Checked = False
            ChkExpns.Checked = False
            chknewrate.Checked = False

            Dim cnt, cnt1 As Integer
            cnt = Clb1.Items.Count.ToString
            cnt1 = 0
            For cnt1 = 0 To cnt
                If cnt1 < cnt Then
                    Clb1.SetItemChecked(cnt1, False)
                End If
            Next

            cnt = Clb.Items.Count.ToString
            cnt1 = 0
            For cnt1 = 0 To cnt
                If cnt1 < cnt Then
                    Clb.SetItemChecked(cnt1, False)
                End If
            Next

        End If
        'For chkselectall_CheckedChanged in monthduetail 
        If rdbtnmonthdetail.Checked = True Then
            ' Month detail re-enables and re-ticks the detail columns after the branch above. For
            ' example, with summary on, the ElseIf branch first unchecks chkgrnno and this block
            ' ticks it again. chkregcol, chknewrate and the Clb items are not touched here.
            If chkselectall.Checked = True Then
                chkgrnno.Enabled = True
                chkgrndate.Enabled = True
                chkbillno.Enabled = True
                chkbilldt.Enabled = True
                Chkminno.Enabled = True
                Chkmindt.Enabled = True
                ChkIcNo.Enabled = True
                chkPreparedBy.Enabled = True
                chkitemname.Enabled = True
                chksuppliername.Enabled = True
                chkrate.Enabled = True
                chkunit.Enabled = True
                chkqty.Enabled = True
                ChkApqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True
                ChkExpns.Checked = True

                Dim cnt, cnt1 As Integer
                cnt = Clb1.Items.Count.ToString
                cnt1 = 0
                For cnt1 = 0 To cnt
                    If cnt1 < cnt Then
                        Clb1.SetItemChecked(cnt1, True)
                    End If
                Next

                chkgrnno.Checked = True
                chkgrndate.Checked = True
                chkbillno.Checked = True
                chkbilldt.Checked = True
                Chkminno.Checked = True
                Chkmindt.Checked = True
                ChkIcNo.Checked = True
                chkPreparedBy.Checked = True
                chkitemname.Checked = True
                chksuppliername.Checked = True
                chkrate.Checked = True
                chkunit.Checked = True

                chkqty.Checked = True
                ChkApqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Ticking summary opens the layout radios and clears and locks the detail columns and all
    ''' register columns in Clb; the min number, min date and IC number boxes are left as they are.
    ''' </summary>
    Private Sub chksummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksummary.CheckedChanged
        If (chksummary.Checked = True) Then
            rdbtnsupplier.Enabled = True
            rdbtndtwise.Enabled = True
            rdbtnmonthdetail.Enabled = True
            rdbtnmonthsumm.Enabled = True
            rdbtnitemwise.Enabled = True

            chkgrnno.Checked = False
            chkgrndate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkPreparedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkunit.Checked = False
            ' Items are unchecked before Clb is disabled so no register column stays selected
            ' while locked.
            For n As Integer = 0 To Clb.Items.Count - 1
                Clb.SetItemChecked(n, False)
            Next


            chkgrnno.Enabled = False
            chkgrndate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkPreparedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkunit.Enabled = False
            Clb.Enabled = False
        Else
            ' Unchecking the radios first means no summary layout stays selected once they are
            ' disabled.
            rdbtnsupplier.Checked = False
            rdbtndtwise.Checked = False
            rdbtnmonthdetail.Checked = False
            rdbtnmonthsumm.Checked = False
            rdbtnitemwise.Checked = False

            rdbtnsupplier.Enabled = False
            rdbtndtwise.Enabled = False
            rdbtnmonthdetail.Enabled = False
            rdbtnmonthsumm.Enabled = False
            rdbtnitemwise.Enabled = False

            ' If the filter boxes were ticked, unchecking them raises their handlers, which
            ' disable and clear the matching lookups.
            chksuppliernm.Enabled = True
            chksuppliernm.Checked = False
            chkitemnm.Enabled = True
            chkitemnm.Checked = False

            chkgrnno.Enabled = True
            chkgrndate.Enabled = True
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkPreparedBy.Enabled = True
            chkitemname.Enabled = True
            chksuppliername.Enabled = True
            chkrate.Enabled = True
            chkunit.Enabled = True
            Clb.Enabled = True
        End If
    End Sub

 
    Private Sub gridtxtpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpartynm.TKeyPress
        ' Character code 13 is Enter: it hides the lookup's grid and moves focus to the print
        ' button.
        If Asc(e.KeyChar) = 13 Then
            gridtxtpartynm.gridvis()
            btnprint1.Focus()
        End If
    End Sub

    Private Sub List_Fill()
        Dim sql As String
        ' DISTINCT names of REGCOLOUM entries that some TrnGRN row references through RegCol, so
        ' only register columns actually used by a GRN are listed.
        sql = "SELECT DISTINCT dbo.MstGen.Name, dbo.MstGen.MstName " & _
          "FROM dbo.MstGen INNER JOIN dbo.TrnGRN ON dbo.MstGen.MstID = dbo.TrnGRN.RegCol " & _
          "WHERE dbo.MstGen.MstName = 'REGCOLOUM'"
        cmd = New SqlCommand(sql, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        Clb.Items.Clear()
        ' i is shared, not local; after Clear it tracks the index of each newly added item.
        i = 0

        While dr.Read
            Clb.Items.Add(dr.GetString(0))
            Clb.SetItemChecked(i, False)
            i = i + 1
        End While
        cn.Close()
    End Sub
    Sub filltax()
        Dim sql As String
        ' Tax column names for tax-field entry 6, in DOrder display order.
        sql = "select TaxName1 from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo ='6' Order by DOrder "
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        Clb1.Items.Clear()
        i = 0
        While dr.Read

            ' The font is reset on every row read; with no rows it stays unchanged.
            Clb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12)
            Clb1.Items.Add(dr.GetString(0))
            ' New tax items follow select-all's current state, so the list matches even when it is
            ' refilled while select-all is ticked.
            If chkselectall.Checked = True Then
                Clb1.SetItemChecked(i, True)
            Else
                Clb1.SetItemChecked(i, False)
            End If
            i = i + 1
        End While
        cn.Close()

    End Sub

End Class
End Namespace
