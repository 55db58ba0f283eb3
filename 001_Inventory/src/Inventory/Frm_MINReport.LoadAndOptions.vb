' Drives the option screen for the MIN report. On load it prepares the database and the date
' range, and sets the lookup queries for party and item names. It fills the tax-column checklist,
' reads layout defaults from a settings file and shows the user's rights. The other handlers keep
' the column checkboxes consistent: the summary checkbox unlocks five report-mode radio buttons,
' each mode enables or clears a set of detail columns and the supplier and item filters, and
' select-all ticks whatever the current mode allows. Many handlers set Checked on other controls,
' which raises those controls' own CheckedChanged handlers, so the final state depends on the
' order of the assignments.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic

Namespace Inventory
Partial Public Class Frm_MINReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level counter; chkselectall_CheckedChanged declares its own local j, which hides this
    ''' one inside that handler.
    ''' </summary>
    Dim j As Integer = 0

    ''' <summary>
    ''' Fixed path of the INI settings file that MINReport_Load reads for the report type and the
    ''' two size defaults; the code here only reads it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    Private Sub MINReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' t1 to t5 are reset to empty on every load, so values left by an earlier use of the form
        ' don't carry into this one.
        t1 = ""
        t2 = ""
        t3 = ""
        t4 = ""
        t5 = ""

        condb()
        CenterForm(Me)
        ServerDate()

        ' Each lookup control takes a query, the field to show and the table name. Party names
        ' come from every ledger row and item names only from rows marked 'ITM', both sorted by
        ' name.
        gridtxtpartynm.DbQuery = "SELECT LedNmE FROM MstLedger order by LedNmE"
        gridtxtpartynm.fieldnm = "LedNmE"
        gridtxtpartynm.TabNm = "MstLedger"

        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        ' The filters and the five mode buttons start locked; the handlers for chksuppliernm,
        ' chkitemnm, chktype and chksummary unlock them.
        gridtxtpartynm.Enabled = False
        gridtxtitemnm.Enabled = False
        cmbtype.Enabled = False
        rdbtnsupplier.Enabled = False
        rdbtndtwise.Enabled = False
        rdbtnmonthdetail.Enabled = False
        rdbtnmonthsumm.Enabled = False
        rdbtnitemwise.Enabled = False

        ' Tax names are loaded before any select-all can happen, so filltax ticks each item
        ' according to chkselectall's designer state.
        filltax()
        ' When today falls inside fromdate..todate, the range runs from fromdate to the server's
        ' current time; otherwise, for example when today is after todate, it spans fromdate to
        ' todate.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If


        ' Each setting falls back to a default when its key reads as empty: "WIN" here and "25"
        ' for both sizes below. Any other stored text is shown exactly as read.
        sValue = INIRead(sPath, "MIN_RPT_Type", "MIN RPT Type", "")
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else
            Me.ComboBox1.Text = sValue
        End If

        sValue = INIRead(sPath, "Sup_SZ", "Sup SZ", "")
        If sValue = "25" Then
            Me.SupSZ.Text = "25"
        ElseIf sValue = "" Then
            Me.SupSZ.Text = "25"
        Else
            Me.SupSZ.Text = sValue
        End If

        sValue = INIRead(sPath, "Itm_SZ", "Itm SZ", "")
        If sValue = "25" Then
            Me.ItmSZ.Text = "25"
        ElseIf sValue = "" Then
            Me.ItmSZ.Text = "25"
        Else
            Me.ItmSZ.Text = sValue
        End If

        Dim Rs As String

        ' Get_Right fills URights for the user, the menu item's Tag and the branch. The letters
        ' below list the granted rights in a fixed order; for example, only Add and Printing gives
        ' "AP".
        Get_Right(UserCode, MDIParent1.MINRepotToolStripMenuItem.Tag, branch, 1, URights)
        Rs = ""

        If URights.Add = 1 Then Rs = Rs + "A"
        If URights.Edit = 1 Then Rs = Rs + "E"
        If URights.Del = 1 Then Rs = Rs + "D"
        If URights.Fshow = 1 Then Rs = Rs + "F"
        If URights.VEIW = 1 Then Rs = Rs + "V"
        If URights.Printing = 1 Then Rs = Rs + "P"
        Me.LblRight.Text = Rs

        ' Printing is the only right acted on here: a value of 0 disables the print button, and
        ' any other value enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then

        End If
    End Sub

    ''' <summary>
    ''' frmset runs after InitializeComponent, so the form it receives already has its designer
    ''' controls created.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        frmset(Me)

    End Sub

    ''' <summary>
    ''' The form and each of the four panels pass their painting to FormRePaint and GropboxRePaint
    ''' on every Paint event.
    ''' </summary>
    Private Sub MINReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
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
    ''' Checking the type filter enables the combo and selects its first entry, so a type is set
    ''' whenever the filter is on. Unchecking only disables the combo.
    ''' </summary>
    Private Sub chktype_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chktype.CheckedChanged

        If chktype.Checked = True Then
            cmbtype.Enabled = True
            cmbtype.SelectedIndex = 0
            cmbtype.Focus()
        Else
            cmbtype.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Checking enables the party lookup and focuses its text box. Unchecking clears the typed name
    ''' and calls gridvis, so no party name stays behind once the filter is off. The mode handlers
    ''' set Checked here, and that runs this code too.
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
    ''' Works the same way for items; rdbtnitemwise ticks this box, so this handler enables the item
    ''' lookup before the box itself is locked.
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
    ''' Ticks or clears every column choice the current mode allows. With supplier, date-wise,
    ''' month-summary or item-wise mode, only totals and tax names are ticked and the detail boxes
    ''' are locked. With summary on and no such mode, detail columns are cleared and totals ticked.
    ''' With summary off, every column and both checklists are ticked. Unticking clears everything.
    ''' A final block then reopens and ticks all detail columns when month detail is the mode.
    ''' </summary>
    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        Dim j As Integer
        Dim frst As Integer
        Dim scnd As Integer

        If chkselectall.Checked = True Then

            ' These four modes can only be chosen while chksummary is checked, because unchecking
            ' it clears every mode button. That is why chkqty and chkamount keep their tick here
            ' even when item name is off.
            If rdbtnsupplier.Checked = True Or rdbtndtwise.Checked = True Or rdbtnmonthsumm.Checked = True Or rdbtnitemwise.Checked = True Then

                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True
                chkregcol.Enabled = True

                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True

                'taxfieldloop 
                frst = Clb1.Items.Count
                ' Assigning the count's text to an Integer converts it back, so scnd equals frst
                ' and the loop runs one step past the last index; the j < frst test skips that
                ' step. For example, 3 items give j = 0..3 and only 0, 1 and 2 are ticked. An
                ' empty list runs once with j = 0 and ticks nothing.
                scnd = frst.ToString
                j = 0
                For j = 0 To scnd
                    If j < frst Then
                        Clb1.SetItemChecked(j, True)
                    End If

                Next j

                chkminno.Enabled = False
                chkmindate.Enabled = False
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                chkchallno.Enabled = False
                chkchallandate.Enabled = False
                chkgeno.Enabled = False
                chkgedate.Enabled = False
                chkRecievedBy.Enabled = False
                chkitemname.Enabled = False
                chksuppliername.Enabled = False
                chkrate.Enabled = False
                chkUnit.Enabled = False
                chkchallno.Enabled = False
                ChkAppQty.Enabled = False


                ' In these modes the PO and user-date columns are only ever unticked.
                chkpono.Checked = False
                chkpodate.Checked = False
                chkuserDt.Checked = False
                chkminudt.Checked = False
            ElseIf chksummary.Checked = True Then


                ' Summary is on but none of the four modes above is chosen, which includes month
                ' detail: detail columns are locked and cleared, and totals and approved quantity
                ' are ticked.
                chkminno.Enabled = False
                chkmindate.Enabled = False
                chkbillno.Enabled = False
                chkbilldt.Enabled = False
                chkchallno.Enabled = False
                chkchallandate.Enabled = False
                chkgeno.Enabled = False
                chkgedate.Enabled = False
                chkRecievedBy.Enabled = False
                chkitemname.Enabled = False
                chksuppliername.Enabled = False
                chkrate.Enabled = False
                chkUnit.Enabled = False
                chkchallno.Enabled = False
                ChkAppQty.Enabled = False


                chkminno.Checked = False
                chkmindate.Checked = False
                chkbillno.Checked = False
                chkbilldt.Checked = False
                chkchallno.Checked = False
                chkchallandate.Checked = False
                chkgeno.Checked = False
                chkgedate.Checked = False
                chkRecievedBy.Checked = False
                chkitemname.Checked = False
                chksuppliername.Checked = False
                chkrate.Checked = False
                chkUnit.Checked = False
                chkchallno.Checked = False
                ' Clearing chkitemname above also unticked qty, rate, amount and approved quantity
                ' through its handler, so they are ticked again here. In month-detail mode, chkqty
                ' and chkamount refuse this tick because item name is off, and they get it back in
                ' the final block after item name is ticked.
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
                ChkAppQty.Checked = True


                ' PO number, PO date and user date are ticked unless the type filter is on with
                ' "Direct" chosen; with the filter off they are always ticked.
                If chktype.Checked = True Then
                    If cmbtype.Text <> "Direct" Then

                        chkpono.Checked = True
                        chkpodate.Checked = True
                        chkuserDt.Checked = True

                    End If


                Else
                    chkpono.Checked = True
                    chkpodate.Checked = True
                    chkuserDt.Checked = True
                End If


                chkminudt.Checked = True
            Else


                ' Summary is off: both checklists and every column are ticked. chkitemname is
                ' ticked before rate, qty and amount, whose handlers reject a tick while item name
                ' is off.
                frst = Clb1.Items.Count
                scnd = frst.ToString
                j = 0
                For j = 0 To scnd
                    If j < frst Then
                        Clb1.SetItemChecked(j, True)
                    End If

                Next j

                frst = Clb.Items.Count
                scnd = frst.ToString
                j = 0
                For j = 0 To scnd

                    If j < frst Then
                        Clb.SetItemChecked(j, True)
                    End If

                Next j

                chkminno.Checked = True
                chkmindate.Checked = True
                chkbillno.Checked = True
                chkbilldt.Checked = True
                chkchallno.Checked = True
                chkchallandate.Checked = True
                chkgeno.Checked = True
                chkgedate.Checked = True
                chkRecievedBy.Checked = True
                chkitemname.Checked = True
                chksuppliername.Checked = True
                chkrate.Checked = True
                chkUnit.Checked = True
                chkchallno.Checked = True

                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True
                chkregcol.Checked = True
                ChkAppQty.Checked = True


                If chktype.Checked = True Then
                    If cmbtype.Text <> "Direct" Then

                        chkpono.Checked = True
                        chkpodate.Checked = True
                        chkuserDt.Checked = True

                    End If
                Else
                    chkpono.Checked = True
                    chkpodate.Checked = True
                    chkuserDt.Checked = True
                End If

                chkminudt.Checked = True
            End If

        Else
            ' Unticking chkitemname also unticks qty, rate, amount and approved quantity through
            ' its handler; the lines here clear them as well.
            chkminno.Checked = False
            chkmindate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkchallandate.Checked = False
            chkgeno.Checked = False
            chkgedate.Checked = False
            chkRecievedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkUnit.Checked = False
            chkchallno.Checked = False
            chkqty.Checked = False
            chkamount.Checked = False
            chkntamount.Checked = False
            chkregcol.Checked = False
            chkpono.Checked = False
            chkpodate.Checked = False
            chkuserDt.Checked = False
            chkminudt.Checked = False
            ChkAppQty.Checked = False


            frst = Clb1.Items.Count
            scnd = frst.ToString
            j = 0
            For j = 0 To scnd
                If j < frst Then
                    Clb1.SetItemChecked(j, False)
                End If

            Next j

            frst = Clb.Items.Count
            scnd = frst.ToString
            j = 0
            For j = 0 To scnd

                If j < frst Then
                    Clb.SetItemChecked(j, False)
                End If

            Next j


        End If

        ' Runs after either branch above. In month-detail mode with select-all on, it re-enables
        ' and ticks every column box, undoing the locking done by the summary branch. Only Clb1 is
        ' ticked here; Clb and chkregcol keep the state that branch left.
        If rdbtnmonthdetail.Checked = True Then
            If chkselectall.Checked = True Then
                chkminno.Enabled = True
                chkmindate.Enabled = True
                chkbillno.Enabled = True
                chkbilldt.Enabled = True
                chkchallno.Enabled = True
                chkchallandate.Enabled = True
                chkgeno.Enabled = True
                chkgedate.Enabled = True
                chkRecievedBy.Enabled = True
                chkitemname.Enabled = True
                chksuppliername.Enabled = True
                chkrate.Enabled = True
                chkUnit.Enabled = True
                chkchallno.Enabled = True
                chkqty.Enabled = True
                chkamount.Enabled = True
                chkntamount.Enabled = True
                chkpono.Enabled = True
                chkpodate.Enabled = True
                chkuserDt.Enabled = True
                chkminudt.Enabled = True
                ChkAppQty.Enabled = True
                ChkAppQty.Checked = True

                frst = Clb1.Items.Count
                scnd = frst.ToString
                j = 0
                For j = 0 To scnd
                    If j < frst Then
                        Clb1.SetItemChecked(j, True)
                    End If

                Next j

                chkminno.Checked = True
                chkmindate.Checked = True
                chkbillno.Checked = True
                chkbilldt.Checked = True
                chkchallno.Checked = True
                chkchallandate.Checked = True
                chkgeno.Checked = True
                chkgedate.Checked = True
                chkRecievedBy.Checked = True
                chkitemname.Checked = True
                chksuppliername.Checked = True
                chkrate.Checked = True
                chkUnit.Checked = True
                chkchallno.Checked = True
                chkqty.Checked = True
                chkamount.Checked = True
                chkntamount.Checked = True

                If chktype.Checked = True Then
                    If cmbtype.Text <> "Direct" Then
                        chkpono.Checked = True
                        chkpodate.Checked = True
                        chkuserDt.Checked = True
                    End If
                Else
                    chkpono.Checked = True
                    chkpodate.Checked = True
                    chkuserDt.Checked = True
                End If
                chkminudt.Checked = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turning summary on unlocks the five mode buttons. It clears and locks every detail, PO and
    ''' user-date column and locks the Clb list. If item name was ticked, clearing it here also
    ''' unticks qty, rate, amount and approved quantity through its handler.
    ''' </summary>
    Private Sub chksummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksummary.CheckedChanged

        If chksummary.Checked = True Then
            rdbtnsupplier.Enabled = True
            rdbtndtwise.Enabled = True
            rdbtnmonthdetail.Enabled = True
            rdbtnmonthsumm.Enabled = True
            rdbtnitemwise.Enabled = True

            chkminno.Checked = False
            chkmindate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkchallandate.Checked = False
            chkgeno.Checked = False
            chkgedate.Checked = False
            chkRecievedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkUnit.Checked = False


            chkpono.Checked = False
            chkpodate.Checked = False
            chkuserDt.Checked = False
            chkminudt.Checked = False

            chkpono.Enabled = False
            chkpodate.Enabled = False
            chkuserDt.Enabled = False
            chkminudt.Enabled = False

            chkminno.Enabled = False
            chkmindate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkchallandate.Enabled = False
            chkgeno.Enabled = False
            chkgedate.Enabled = False
            chkRecievedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkUnit.Enabled = False
            Clb.Enabled = False
        Else
            ' Turning summary off unticks the mode buttons first. If date-wise was selected, its
            ' handler runs on the uncheck and locks the filters and detail columns, so the
            ' enabling lines below must stay after these assignments.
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

            ' Both filters come back unlocked but unticked; a filter that was ticked is cleared
            ' through its handler, which disables and empties its lookup.
            chksuppliernm.Enabled = True
            chksuppliernm.Checked = False
            chkitemnm.Enabled = True
            chkitemnm.Checked = False

            chkpono.Enabled = True
            chkpodate.Enabled = True
            chkuserDt.Enabled = True
            chkminudt.Enabled = True

            chkminno.Enabled = True
            chkmindate.Enabled = True
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkchallno.Enabled = True
            chkchallandate.Enabled = True
            chkgeno.Enabled = True
            chkgedate.Enabled = True
            chkRecievedBy.Enabled = True
            chkitemname.Enabled = True
            chksuppliername.Enabled = True
            chkrate.Enabled = True
            chkUnit.Enabled = True
            Clb.Enabled = True
            ChkAppQty.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Pressing Enter (character code 13) in the party lookup calls gridvis and moves focus to the
    ''' print button; other keys are left to the control.
    ''' </summary>
    Private Sub gridtxtpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpartynm.TKeyPress

        If Asc(e.KeyChar) = 13 Then

            gridtxtpartynm.gridvis()
            btnprint1.Focus()


        End If

    End Sub

    ''' <summary>
    ''' Loads into Clb each name of a REGCOLOUM master row that at least one TrnPur row refers to
    ''' through RegCol, once per name and unticked. cn must be closed on entry, because opening an
    ''' already open SqlConnection throws; it is closed again after the loop. i tracks the index of
    ''' the item just added, e.g. the third row is added at index 2 while i is 2.
    ''' </summary>
    Private Sub List_Fill()

        'List box Code start
        Dim Est_Query As String

        Est_Query = "SELECT DISTINCT dbo.MstGen.Name, dbo.MstGen.MstName FROM dbo.MstGen INNER JOIN dbo.TrnPur ON dbo.MstGen.MstID = dbo.TrnPur.RegCol WHERE dbo.MstGen.MstName = 'REGCOLOUM'"
        cmd = New SqlClient.SqlCommand(Est_Query, cn)
        cn.Open()
        dr = cmd.ExecuteReader

        Clb.Items.Clear()
        i = 0

        Do While dr.Read

            Clb.Items.Add(dr.GetString(0))
            Clb.SetItemChecked(i, False)

            i = i + 1

        Loop

        cn.Close()
        'list box code end

    End Sub

    ''' <summary>
    ''' Fills Clb1 with TaxName1 values from the tax-field rows whose EntNo is '6', in DOrder order.
    ''' Each item is ticked when chkselectall is on, so a refill matches the select-all state. Like
    ''' List_Fill, it opens and closes cn and uses the outer cmd, dr and i. Opening cn before
    ''' building the command works because the command only needs the connection open at
    ''' ExecuteReader.
    ''' </summary>
    Public Sub filltax()

        'List box Code start

        Dim Est_Query As String

        Est_Query = "select TaxName1 from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo ='6' Order by DOrder "

        cn.Open()

        cmd = New SqlClient.SqlCommand(Est_Query, cn)
        dr = cmd.ExecuteReader

        Clb1.Items.Clear()
        i = 0

        Do While dr.Read

            ' The same font is set on every row, so the list ends in 12-point Microsoft Sans Serif
            ' when at least one row is read; an empty result leaves the font unchanged.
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
        'list box code end

    End Sub

    ''' <summary>
    ''' Supplier mode forces the party filter on and then locks it, so chksuppliernm's handler has
    ''' already enabled the party lookup and the box can't be unticked. The item filter is forced
    ''' off and locked. Detail, PO and user-date columns are locked and cleared. Nothing is undone
    ''' on uncheck; the next mode's handler sets its own state.
    ''' </summary>
    Private Sub rdbtnsupplier_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnsupplier.CheckedChanged

        If rdbtnsupplier.Checked = True Then
            chksuppliernm.Checked = True
            chksuppliernm.Enabled = False
            chkitemnm.Checked = False
            chkitemnm.Enabled = False
            gridtxtitemnm.Enabled = False

            chkpono.Enabled = False
            chkpodate.Enabled = False
            chkuserDt.Enabled = False
            chkminudt.Enabled = False

            chkminno.Enabled = False
            chkmindate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkchallandate.Enabled = False
            chkgeno.Enabled = False
            chkgedate.Enabled = False
            chkRecievedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkUnit.Enabled = False
            Clb.Enabled = False

            chkpono.Checked = False
            chkpodate.Checked = False
            chkuserDt.Checked = False
            chkminudt.Checked = False
            chkminno.Checked = False
            chkmindate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkchallandate.Checked = False
            chkgeno.Checked = False
            chkgedate.Checked = False
            chkRecievedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkUnit.Checked = False




        End If

    End Sub


    ''' <summary>
    ''' Date-wise mode turns both filters off and locks them, and clears the detail columns. There
    ''' is no Checked test, so the same locking also runs when this button is unchecked. The PO and
    ''' user-date boxes are locked but keep their tick.
    ''' </summary>
    Private Sub rdbtndtwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtndtwise.CheckedChanged

        chksuppliernm.Checked = False
        chksuppliernm.Enabled = False
        gridtxtpartynm.Enabled = False
        chkitemnm.Checked = False
        chkitemnm.Enabled = False
        gridtxtitemnm.Enabled = False

        chkpono.Enabled = False
        chkpodate.Enabled = False
        chkuserDt.Enabled = False
        chkminudt.Enabled = False

        chkminno.Enabled = False
        chkmindate.Enabled = False
        chkbillno.Enabled = False
        chkbilldt.Enabled = False
        chkchallno.Enabled = False
        chkchallandate.Enabled = False
        chkgeno.Enabled = False
        chkgedate.Enabled = False
        chkRecievedBy.Enabled = False
        chkitemname.Enabled = False
        chksuppliername.Enabled = False
        chkrate.Enabled = False
        chkUnit.Enabled = False
        Clb.Enabled = False


        chkminno.Checked = False
        chkmindate.Checked = False
        chkbillno.Checked = False
        chkbilldt.Checked = False
        chkchallno.Checked = False
        chkchallandate.Checked = False
        chkgeno.Checked = False
        chkgedate.Checked = False
        chkRecievedBy.Checked = False
        chkitemname.Checked = False
        chksuppliername.Checked = False
        chkrate.Checked = False
        chkUnit.Checked = False

    End Sub

    ''' <summary>
    ''' Month detail unlocks the detail columns, but not Clb, when chosen, and locks them together
    ''' with Clb when left. In both cases both filters end up off and locked.
    ''' </summary>
    Private Sub rdbtnmonthdetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnmonthdetail.CheckedChanged


        If rdbtnmonthdetail.Checked = True Then
            chkminno.Enabled = True
            chkmindate.Enabled = True
            chkbillno.Enabled = True
            chkbilldt.Enabled = True
            chkchallno.Enabled = True
            chkchallandate.Enabled = True
            chkgeno.Enabled = True
            chkgedate.Enabled = True
            chkRecievedBy.Enabled = True
            chkitemname.Enabled = True
            chksuppliername.Enabled = True
            chkrate.Enabled = True
            chkUnit.Enabled = True
        Else
            chkminno.Enabled = False
            chkmindate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkchallandate.Enabled = False
            chkgeno.Enabled = False
            chkgedate.Enabled = False
            chkRecievedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkUnit.Enabled = False
            Clb.Enabled = False
        End If

        chksuppliernm.Checked = False
        chksuppliernm.Enabled = False
        gridtxtpartynm.Enabled = False
        chkitemnm.Checked = False
        chkitemnm.Enabled = False
        gridtxtitemnm.Enabled = False

    End Sub

    ''' <summary>
    ''' Month summary turns both filters off and locks them, locks and clears the detail columns and
    ''' locks Clb; the PO and user-date boxes are left as they are.
    ''' </summary>
    Private Sub rdbtnmonthsumm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnmonthsumm.CheckedChanged

        If rdbtnmonthsumm.Checked = True Then
            chksuppliernm.Checked = False
            chksuppliernm.Enabled = False
            gridtxtpartynm.Enabled = False
            chkitemnm.Checked = False
            chkitemnm.Enabled = False
            gridtxtitemnm.Enabled = False
            chkminno.Enabled = False
            chkmindate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkchallandate.Enabled = False
            chkgeno.Enabled = False
            chkgedate.Enabled = False
            chkRecievedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkUnit.Enabled = False
            Clb.Enabled = False
            chkminno.Checked = False
            chkmindate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkchallandate.Checked = False
            chkgeno.Checked = False
            chkgedate.Checked = False
            chkRecievedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkUnit.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Item-wise mode ticks the item filter before locking it, so the filter's handler enables and
    ''' focuses the item lookup; the party filter is forced off.
    ''' </summary>
    Private Sub rdbtnitemwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnitemwise.CheckedChanged
        If rdbtnitemwise.Checked = True Then
            chksuppliernm.Checked = False
            chksuppliernm.Enabled = False
            gridtxtpartynm.Enabled = False
            chkitemnm.Checked = True
            chkitemnm.Enabled = False
            chkminno.Enabled = False
            chkmindate.Enabled = False
            chkbillno.Enabled = False
            chkbilldt.Enabled = False
            chkchallno.Enabled = False
            chkchallandate.Enabled = False
            chkgeno.Enabled = False
            chkgedate.Enabled = False
            chkRecievedBy.Enabled = False
            chkitemname.Enabled = False
            chksuppliername.Enabled = False
            chkrate.Enabled = False
            chkUnit.Enabled = False
            Clb.Enabled = False
            chkminno.Checked = False
            chkmindate.Checked = False
            chkbillno.Checked = False
            chkbilldt.Checked = False
            chkchallno.Checked = False
            chkchallandate.Checked = False
            chkgeno.Checked = False
            chkgedate.Checked = False
            chkRecievedBy.Checked = False
            chkitemname.Checked = False
            chksuppliername.Checked = False
            chkrate.Checked = False
            chkUnit.Checked = False
        End If
    End Sub

   
    ''' <summary>
    ''' Qty, rate, amount and approved quantity follow the item name column: ticking it ticks all
    ''' four and unticking it clears all four. The first three have handlers that read chkitemname,
    ''' which already holds its new value when these lines run.
    ''' </summary>
    Private Sub chkitemname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemname.CheckedChanged

        If chkitemname.Checked = False Then
            chkqty.Checked = False
            chkrate.Checked = False
            chkamount.Checked = False
            ChkAppQty.Checked = False
        Else
            chkqty.Checked = True
            chkrate.Checked = True
            chkamount.Checked = True
            ChkAppQty.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A qty tick is refused while item name is off, whether summary is off or month detail is the
    ''' mode; in the other summary modes qty may stand alone. For example, with summary and item
    ''' name both off, ticking qty sets it back to False. That re-enters this handler once, and the
    ''' second pass raises no further event because the value no longer changes.
    ''' </summary>
    Private Sub chkqty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkqty.CheckedChanged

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
    ''' Rate is refused without item name in every mode, unlike qty and amount.
    ''' </summary>
    Private Sub chkrate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrate.CheckedChanged

        If chkitemname.Checked = False Then
            chkrate.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Follows the chkqty rule: amount needs item name when summary is off or month detail is the
    ''' mode, and may be ticked alone in the other summary modes, which is how chkselectall ticks it
    ''' there.
    ''' </summary>
    Private Sub chkamount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkamount.CheckedChanged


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


End Class
End Namespace
