' Traces how inventory documents link to one another: indents, purchase orders, MINs, intimations,
' inspections, GRNs, GRN enclosures and issues. The user picks a document type with a radio button
' and types a number into that type's lookup text box, set up at Load. Pressing Enter or the print
' button puts the number into the matching list box. Clicking an entry then runs queries that
' refill the neighbouring list boxes with linked numbers, so repeated clicks walk along the chain.
' Every query is built in str01, run through fillreder and read back from dr5, so each result set
' is fully read before the next query starts.
Namespace Inventory
''' <summary>
''' Numbers are shown as "series-number", for example "A-12". Some link columns hold the form
''' "series number" with a space instead, so several handlers convert between the two by splitting
''' on "-" or on " ".
''' </summary>
Public Class Frm_ReferenceSearch

#Region "Declarations"
    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Dim hfqry As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    ''' <summary>
    ''' Holds the SQL text most recently built by any handler; each handler resets it before
    ''' building its own query.
    ''' </summary>
    Dim str01 As String
    ''' <summary>
    ''' Filled by Get_Right during Load and read only there to build the rights letters shown in
    ''' LblRight.
    ''' </summary>
    Dim URights As URR
#End Region 'Declartions -- End

#Region "Form Events"

    ''' <summary>
    ''' Sets the default date range, configures the lookup query of each of the eight
    ''' document-number boxes, and shows the current user's rights.
    ''' </summary>
    Private Sub Frm_ReferenceSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' Example: with fromdate 1 April, todate 31 March and a server date of 10 June between
        ' them, the range becomes 1 April to 10 June; a server date outside the range leaves the
        ' full fromdate to todate span.
        If CDate(ServerDateTime) >= fromdate And CDate(ServerDateTime) <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' The LIKE filter uses the text box contents as they stand when Load runs. An empty box
        ' gives LIKE '%', which matches every confirmed indent number. Only rows with iseditdel =
        ' 'C' are offered, here and in every lookup below.
        gridtxtIndNo.DbQuery = "select series+'-'+ltrim(Str(cdindno)) as IndNo from trnindent where iseditdel='C' and series+'-'+ltrim(Str(cdindno)) like '" & gridtxtIndNo.TextBox1.Text.Trim & "%'   order by series,cdindno"
        ' fieldnm repeats the display expression of the query and TabNm names its source table, so
        ' the control can match typed text against the same "series-number" form.
        gridtxtIndNo.fieldnm = "ltrim(series)+'-'+ltrim(Str(cdindno))"
        gridtxtIndNo.TabNm = "trnindent"
        GridtxtPoNo.DbQuery = "select ltrim(series)+'-'+ltrim(Str(cdpono)) as PoNo from trnpurchaseorder where iseditdel='C' order by series,cdpono "
        GridtxtPoNo.fieldnm = "ltrim(series)+'-'+ltrim(Str(cdpono))"
        GridtxtPoNo.TabNm = "trnpurchaseorder"
        GridtxtMinNo.DbQuery = "select ltrim(series)+'-'+ltrim(str(cdminno)) as MinNo from trnmin where iseditdel='C' order by series,cdminno"
        GridtxtMinNo.fieldnm = "ltrim(series)+'-'+ltrim(str(cdminno))"
        GridtxtMinNo.TabNm = "trnmin"
        ' Intimations and inspections keep their series in irseries and icseries rather than
        ' series, so their expressions differ from the other document types.
        GridtxtIntiNo.DbQuery = "select ltrim(irseries)+'-'+ltrim(Str(cdirno)) as IntiNo from trnintimation where iseditdel='C' order by irseries,cdirno"
        GridtxtIntiNo.fieldnm = "ltrim(irseries)+'-'+ltrim(Str(cdirno))"
        GridtxtIntiNo.TabNm = "trnintimation"
        GridtxtInspNo.DbQuery = "select ltrim(icseries)+'-'+ltrim(str(cdicno)) as InapNo from trninspection where iseditdel='C' order by icseries,cdicno"
        GridtxtInspNo.fieldnm = "ltrim(icseries)+'-'+ltrim(str(cdicno))"
        GridtxtInspNo.TabNm = "trninspection"
        GridtxtGrnNo.DbQuery = "select ltrim(series)+'-'+ltrim(Str(cdgrnno)) as GrnNo from trngrn where iseditdel='C' order by series,cdgrnno"
        GridtxtGrnNo.fieldnm = "ltrim(series)+'-'+ltrim(Str(cdgrnno))"
        GridtxtGrnNo.TabNm = "trngrn"
        GridtxtGRNEncloser.DbQuery = "select ltrim(series)+'-'+ltrim(Str(cdEncno)) as GrnEnc from trngrnenc where iseditdel='C' order by series,cdEncno"
        GridtxtGRNEncloser.fieldnm = "ltrim(series)+'-'+ltrim(Str(cdencno))"
        GridtxtGRNEncloser.TabNm = "trngrnenc"
        GridtxtIssue.DbQuery = "select ltrim(series)+'-'+ltrim(Str(cdissueno)) as IssueNo from trnIssue where iseditdel='C' order by series,cdIssueno"
        GridtxtIssue.fieldnm = "ltrim(series)+'-'+ltrim(Str(cdIssueno))"
        GridtxtIssue.TabNm = "trnIssue"
        ' Asks for the user's rights on the menu item whose Tag is passed, for the current branch;
        ' the result lands in URights.
        Get_Right(UserCode, MDIParent1.GatePassReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim Rights As String
        ' Each right that equals 1 adds one letter, in the fixed order A, E, D, F, V, P. Example:
        ' Add = 1, VEIW = 1 and Printing = 1 give "AVP"; no rights give an empty label.
        Rights = ""
        If URights.Add = 1 Then
            Rights = Rights & "A"
        End If
        If URights.Edit = 1 Then
            Rights = Rights & "E"
        End If
        If URights.Del = 1 Then
            Rights = Rights & "D"
        End If
        If URights.Fshow = 1 Then
            Rights = Rights & "F"
        End If
        If URights.VEIW = 1 Then
            Rights = Rights & "V"
        End If
        If URights.Printing = 1 Then
            Rights = Rights & "P"
        End If
        LblRight.Text = Rights
    End Sub

#End Region 'Formevents

#Region "Procedure"

    ''' <summary>
    ''' Empties the six checked lists and the eight plain list boxes, so a new trace starts from
    ''' nothing.
    ''' </summary>
    Private Sub Cler() 'clear checklist
        ChkListIndNo.Items.Clear()
        ChkListPoNo.Items.Clear()
        ChkListMinNo.Items.Clear()
        ChkListIntiNo.Items.Clear()
        ChkListInspNo.Items.Clear()
        ChkListGrnNo.Items.Clear()

        ListBoxGrnNo.Items.Clear()
        ListBoxIndNo.Items.Clear()
        ListBoxInsp.Items.Clear()
        ListBoxIntiNo.Items.Clear()
        ListBoxMinNo.Items.Clear()
        ListBoxPoNo.Items.Clear()
        ListBoxGRNEncloser.Items.Clear()
        ListBoxIssue.Items.Clear()
    End Sub

#End Region ' Btn Click function

#Region "design visibling"

    ''' <summary>
    ''' InitializeComponent has to run first so the controls exist before frmset(Me) works on them.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Clears every list, then puts the typed number into the list for the chosen document type.
    ''' Indent is handled the same way as the other types.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim z As String = ""
        Cler()
        If RbIndNo.Checked = True Then
            ListBoxIndNo.Items.Add(gridtxtIndNo.TextBox1.Text)
        ElseIf RbPONo.Checked = True Then
            ListBoxPoNo.Items.Add(GridtxtPoNo.TextBox1.Text)
        ElseIf RbMinNo.Checked = True Then
            ListBoxMinNo.Items.Add(GridtxtMinNo.TextBox1.Text)
        ElseIf RbIntiNo.Checked = True Then
            ListBoxIntiNo.Items.Add(GridtxtIntiNo.TextBox1.Text)
        ElseIf RbInspNo.Checked = True Then
            ListBoxInsp.Items.Add(GridtxtInspNo.TextBox1.Text)
        ElseIf RbGrnNo.Checked = True Then
            ListBoxGrnNo.Items.Add(GridtxtGrnNo.TextBox1.Text)
        ElseIf RbGRNEncloser.Checked = True Then
            ListBoxGRNEncloser.Items.Add(GridtxtGRNEncloser.TextBox1.Text)
        ElseIf RbIssue.Checked = True Then
            ListBoxIssue.Items.Add(GridtxtIssue.TextBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Closes only this form; the lists are not saved anywhere.
    ''' </summary>
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

#End Region 'design visibling -- End

#Region "All Paint Events"

    ''' <summary>
    ''' Each paint handler hands its own form or panel to the shared repaint routine, so the drawing
    ''' is redone every time the area is invalidated.
    ''' </summary>
    Private Sub Frm_GatePassReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub dtpickerfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerfrom.KeyPress
        ' Character 13 is Enter; it is turned into a Tab key so Enter moves focus to the next
        ' control, as in the to-date picker below.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub dtpickerto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

#End Region 'All Paint Events --End

#Region "Radio Button Clicked"

    ''' <summary>
    ''' CheckedChanged fires on the button that gains the check and on the one that loses it. The
    ''' Else branch therefore resets the box of the type just left: its text is cleared, it is
    ''' disabled and gridvis is called on it.
    ''' </summary>
    Private Sub RbIndNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbIndNo.CheckedChanged
        If RbIndNo.Checked = True Then

            gridtxtIndNo.Enabled = True
            gridtxtIndNo.TextBox1.Focus()
        Else
            gridtxtIndNo.TextBox1.Clear()
            gridtxtIndNo.Enabled = False
            gridtxtIndNo.gridvis()
        End If
    End Sub

    Private Sub RbPONo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbPONo.CheckedChanged
        If RbPONo.Checked = True Then
            GridtxtPoNo.Enabled = True
            GridtxtPoNo.Focus()
        Else
            GridtxtPoNo.TextBox1.Clear()
            GridtxtPoNo.Enabled = False
            GridtxtPoNo.gridvis()
        End If
    End Sub

    Private Sub RbMinNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbMinNo.CheckedChanged
        If RbMinNo.Checked = True Then
            GridtxtMinNo.Enabled = True
            GridtxtMinNo.Focus()
        Else
            GridtxtMinNo.TextBox1.Clear()
            GridtxtMinNo.Enabled = False
            GridtxtMinNo.gridvis()
        End If
    End Sub

    Private Sub RbIntiNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbIntiNo.CheckedChanged
        If RbIntiNo.Checked = True Then
            GridtxtIntiNo.Enabled = True
            GridtxtIntiNo.Focus()
        Else
            GridtxtIntiNo.TextBox1.Clear()
            GridtxtIntiNo.Enabled = False
            GridtxtIntiNo.gridvis()
        End If
    End Sub

    Private Sub RbInspNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbInspNo.CheckedChanged
        If RbInspNo.Checked = True Then
            GridtxtInspNo.Enabled = True
            GridtxtInspNo.Focus()
        Else
            GridtxtInspNo.TextBox1.Clear()
            GridtxtInspNo.Enabled = False
            GridtxtInspNo.gridvis()
        End If
    End Sub

    Private Sub RbGrnNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbGrnNo.CheckedChanged
        If RbGrnNo.Checked = True Then
            GridtxtGrnNo.Enabled = True
            GridtxtGrnNo.Focus()
        Else
            GridtxtGrnNo.TextBox1.Clear()
            GridtxtGrnNo.Enabled = False
            GridtxtGrnNo.gridvis()
        End If
    End Sub

    Private Sub RbGrnEncloser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbGRNEncloser.CheckedChanged
        If RbGRNEncloser.Checked = True Then
            GridtxtGRNEncloser.Enabled = True
            GridtxtGRNEncloser.Focus()
        Else
            GridtxtGRNEncloser.TextBox1.Clear()
            GridtxtGRNEncloser.Enabled = False
            GridtxtGRNEncloser.gridvis()
        End If
    End Sub

    Private Sub RbIssue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbIssue.CheckedChanged
        If RbIssue.Checked = True Then
            GridtxtIssue.Enabled = True
            GridtxtIssue.Focus()
        Else
            GridtxtIssue.TextBox1.Clear()
            GridtxtIssue.Enabled = False
            GridtxtIssue.gridvis()
        End If
    End Sub

#End Region 'Radio Button Clicked

#Region "Button Click"

    ''' <summary>
    ''' Clears every list without touching the radio buttons or the typed numbers.
    ''' </summary>
    Private Sub BtnClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClr.Click
        Cler()
    End Sub


    ''' <summary>
    ''' Builds an SQL IN list from the checked indent numbers and fills the PO checklist with the
    ''' POs whose lines refer to any of those indents.
    ''' </summary>
    Private Sub BtnIndNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIndNo.Click
        Dim TotIt As Integer = 0
        Dim ChkdIt = 0
        Dim st As String = ""
        str01 = ""
        TotIt = ChkListIndNo.Items.Count
        ChkdIt = ChkListIndNo.CheckedItems.Count
        ' Example: with "A-1" and "B-2" checked, st becomes 'A-1','B-2'. Any embedded quote is
        ' doubled, so O'K becomes 'O''K'.
        For i As Integer = 0 To TotIt - 1
            If ChkListIndNo.GetItemChecked(i) Then
                st = IIf(st = "", "'" & Replace(CStr(ChkListIndNo.Items.Item(i)), "'", "''") & "'", st & "," & "'" & Replace(CStr(ChkListIndNo.Items.Item(i)), "'", "''") & "'")
            End If
        Next
        If st <> "" Then
            ' trnpol lines store the indent as indseries and indentno, so the subquery rebuilds
            ' the "series-number" text to compare against the list. Lines with no indent are
            ' skipped.
            str01 = "select distinct ltrim(series)+'-'+ltrim(str(cdpono)) as PONo from trnpurchaseorder where entno in (select entno from trnpol where indentno is not null and indseries+'-'+ltrim(str(indentno)) in (" & st & ")) and iseditdel='C' order by series,cdpono"
            fillreder(str01, "")
        Else
            MsgBox("Please Checked any one Indent No.", MsgBoxStyle.Information, devlop)
            Exit Sub
        End If
        ' When the query returns no rows, ChkListPoNo is emptied.
        If dr5.HasRows = True Then
            ChkListPoNo.Items.Clear()
            While dr5.Read = True
                ChkListPoNo.Items.Add(dr5.Item(0))
            End While
        Else
            ChkListPoNo.Items.Clear()
        End If

    End Sub
    ''' <summary>
    ''' Works in the other direction from BtnIndNo_Click: the checked PO numbers first fill the
    ''' indent checklist, then the MIN checklist.
    ''' </summary>
    Private Sub BtnPoNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPoNo.Click
        Dim TotIt As Integer = 0
        Dim ChkdIt = 0
        Dim wrkst() As String
        Dim JV As Integer
        Dim st As String = ""
        str01 = ""
        TotIt = ChkListPoNo.Items.Count
        ChkdIt = ChkListPoNo.CheckedItems.Count
        For JV = 0 To TotIt - 1
            If ChkListPoNo.GetItemChecked(JV) Then
                st = IIf(st = "", "'" & Replace(CStr(ChkListPoNo.Items.Item(JV)), "'", "''") & "'", st & "," & "'" & Replace(CStr(ChkListPoNo.Items.Item(JV)), "'", "''") & "'")
            End If
        Next
        If st <> "" Then
            ' Finds the indents behind the checked POs by going through the PO's entno into its
            ' trnpol lines; lines with no indent series are left out.
            str01 = "select distinct ltrim(indseries)+'-'+ltrim(str(indentno)) as indno from trnpol where entno in (select entno from trnpurchaseorder where iseditdel='C' and ltrim(series)+'-'+ltrim(str(cdpono)) in (" & st & ")) and indseries is not null"
            fillreder(str01, "")
        Else
            MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
            Exit Sub
        End If
        If dr5.HasRows = True Then
            ChkListIndNo.Items.Clear()
            While dr5.Read = True
                ChkListIndNo.Items.Add(dr5.Item(0))
            End While
        Else
            ChkListIndNo.Items.Clear()
        End If

        ' The IN list is rebuilt from scratch because trnminl.cdpono is matched in "series number"
        ' form with a space, not in the hyphen form used above.
        TotIt = ChkListPoNo.Items.Count
        ChkdIt = ChkListPoNo.CheckedItems.Count
        st = ""

        For JV = 0 To TotIt - 1
            If ChkListPoNo.GetItemChecked(JV) Then
                ' Entries without a hyphen are skipped, so if no checked entry has a hyphen, st
                ' stays empty and the message is shown.
                If ChkListPoNo.Items(JV).ToString.Contains("-") Then

                    wrkst = ChkListPoNo.Items(JV).ToString.Split("-")

                    ' Example: "P-5" splits into "P" and "5" and becomes 'P 5'. Only the first two
                    ' parts are used.
                    st = IIf(st = "", "'" & Replace(wrkst(0), "'", "''") & " " & Replace(wrkst(1), "'", "''") & "'", st & "," & "'" & Replace(wrkst(0), "'", "''") & " " & Replace(wrkst(1), "'", "''") & "'")

                End If
            End If
        Next
        If st <> "" Then
            ' Lists the confirmed MINs that have any line whose cdpono is in the list.
            str01 = "select distinct ltrim(series)+'-'+ltrim(Str(cdminno)) as minno from trnmin where iseditdel='C' and entno in (select entno from trnminl where cdpono in (" & st & ")) order by series,cdminno"
            fillreder(str01, "")
        Else
            MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
            Exit Sub
        End If
        If dr5.HasRows Then
            ChkListMinNo.Items.Clear()
            While dr5.Read
                ChkListMinNo.Items.Add(dr5.Item(0))
            End While
        Else
            ChkListMinNo.Items.Clear()
        End If

    End Sub

    Private Sub BtnMinNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinNo.Click
        Dim TotIt As Integer = 0
        Dim ChkdIt = 0
        Dim st As String = ""
        TotIt = ChkListMinNo.Items.Count
        ChkdIt = ChkListMinNo.CheckedItems.Count
        st = ""
        For i As Integer = 0 To TotIt - 1
            If ChkListMinNo.GetItemChecked(i) Then
                st = ""
                st = IIf(st = "", "'" & st & " " & st & "'", st & "," & "'" & st & " " & st & "'")
            End If
        Next
    End Sub

#End Region ' Btn Click -- End

#Region " Procedure Related"

    ''' <summary>
    ''' A click that leaves nothing selected gives tot = 0, and nothing runs. Otherwise the POs
    ''' raised against the selected indent replace the contents of ListBoxPoNo.
    ''' </summary>
    Private Sub ListBoxIndNo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxIndNo.MouseClick
        Dim SelInd As String = ""
        Dim tot As Integer = ListBoxIndNo.SelectedItems.Count
        str01 = ""
        ' Wraps the selected number in quotes and doubles any embedded quote. Example: A-1 becomes
        ' 'A-1'.
        SelInd = "'" & Replace(CStr(ListBoxIndNo.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                str01 = "select distinct ltrim(series)+'-'+ltrim(str(cdpono)) as PONo from trnpurchaseorder where entno in (select entno from trnpol where indentno is not null and indseries+'-'+ltrim(str(indentno)) = " & SelInd & ") and iseditdel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Indent No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            ' With no rows, ListBoxPoNo is emptied.
            If dr5.HasRows = True Then
                ListBoxPoNo.Items.Clear()
                While dr5.Read = True
                    ListBoxPoNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxPoNo.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills two lists from the selected PO: first the indents on its lines, then the MINs received
    ''' against it.
    ''' </summary>
    Private Sub ListBoxPoNo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxPoNo.MouseClick
        Dim SelInd As String = ""
        Dim tot As Integer = ListBoxPoNo.SelectedItems.Count
        str01 = ""
        SelInd = "'" & Replace(CStr(ListBoxPoNo.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                ' Same lookup as in BtnPoNo_Click, but with the single selected PO inside the IN
                ' list.
                str01 = "select distinct ltrim(indseries)+'-'+ltrim(str(indentno)) as indno from trnpol where entno in (select entno from trnpurchaseorder where iseditdel='C' and ltrim(series)+'-'+ltrim(str(cdpono)) in (" & SelInd & ")) and indseries is not null"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxIndNo.Items.Clear()
                While dr5.Read = True
                    ListBoxIndNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxIndNo.Items.Clear()
            End If
        End If
        If tot > 0 Then
            SelInd = ""
            ' Rebuilds SelInd in the "series number" form needed by trnminl.cdpono. Example: "P-5"
            ' becomes 'P 5'. A selected entry without a hyphen leaves SelInd empty, which shows
            ' the message.
            If Not ListBoxPoNo.SelectedItem Is Nothing Then
                If ListBoxPoNo.SelectedItem.ToString.Contains("-") Then
                    Dim wrkst() As String = ListBoxPoNo.SelectedItem.ToString.Split("-")
                    SelInd = IIf(SelInd = "", "'" & Replace(wrkst(0), "'", "''") & " " & Replace(wrkst(1), "'", "''") & "'", SelInd & "," & "'" & Replace(wrkst(0), "'", "''") & " " & Replace(wrkst(1), "'", "''") & "'")
                End If
            End If
            If SelInd <> "" Then
                str01 = "select distinct ltrim(series)+'-'+ltrim(Str(cdminno)) as minno from trnmin where iseditdel='C' and entno in (select entno from trnminl where cdpono = " & SelInd & ") "
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows Then
                ListBoxMinNo.Items.Clear()
                While dr5.Read
                    ListBoxMinNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxMinNo.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' From the selected MIN, fills three lists in turn: its POs, the intimations raised on it, and
    ''' the issues that draw on it.
    ''' </summary>
    Private Sub ListBoxMinNo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxMinNo.MouseClick
        Dim SelInd As String = ""
        Dim tot As Integer = ListBoxMinNo.SelectedItems.Count
        str01 = ""
        SelInd = "'" & Replace(CStr(ListBoxMinNo.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                ' Only MINs of type 'P' are joined to their lines. CdPONo comes back in "series
                ' number" form.
                str01 = "SELECT DISTINCT TrnMINL.CdPONo, TrnMINL.POEntNo FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo WHERE (LTRIM(TrnMIN.Series) + '-' + LTRIM(STR(TrnMIN.CdMINNo)) = " & SelInd & ") AND (TrnMIN.MINType = 'P') and trnmin.iseditdel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxPoNo.Items.Clear()
                While dr5.Read = True
                    ' Converts each CdPONo from the space form into the hyphen form used in
                    ' ListBoxPoNo. Example: "P 5" becomes "P-5", so that clicking it later runs
                    ' the PO lookups.
                    Dim wrkst() As String = dr5.Item(0).ToString.Split(" ")
                    ListBoxPoNo.Items.Add(wrkst(0) & "-" & wrkst(1))
                End While
            Else
                ListBoxPoNo.Items.Clear()
            End If
        End If
        If tot > 0 Then
            If SelInd <> "" Then
                ' Intimations refer to their MIN by Minseries and MinNo, and that pair is rebuilt
                ' as "series-number" to compare with the selected MIN.
                str01 = "SELECT DISTINCT LTRIM(IRSeries) + '-' + LTRIM(STR(CdIRNo)) AS IRNo, MINEntno FROM TrnIntimation WHERE (LTRIM(Minseries) + '-' + LTRIM(STR(MinNo)) = " & SelInd & ") and iseditdel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxIntiNo.Items.Clear()
                While dr5.Read = True
                    ListBoxIntiNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxIntiNo.Items.Clear()
            End If
        End If

        If tot > 0 Then
            If SelInd <> "" Then
                ' Links an issue to the MIN through TrnSubIssuel, whose MinNo column is joined to
                ' TrnMin.EntNo, not to the MIN's display number.
                str01 = " SELECT DISTINCT LTRIM(TrnIssue.Series) + '-' + LTRIM(STR(TrnIssue.CdIssueNo)) AS IssueNo FROM TrnIssue " & _
                        " Inner Join TrnSubIssuel On TrnIssue.Entno=TrnSubIssuel.EntNo " & _
                        " Inner Join TrnMin On TrnSubIssuel.MinNo=TrnMin.EntNo " & _
                        " WHERE (LTRIM(TrnMin.series) + '-' + LTRIM(STR(TrnMin.CdMinNo)) = " & SelInd & ") and TrnMin.iseditdel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one P.O. No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If

            If dr5.HasRows = True Then
                ListBoxIssue.Items.Clear()
                While dr5.Read = True
                    ListBoxIssue.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxIssue.Items.Clear()
            End If
        End If

    End Sub

    ''' <summary>
    ''' From the selected intimation, fills the MIN list (type 'P' only) and the inspection list.
    ''' </summary>
    Private Sub ListBoxIntiNo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxIntiNo.MouseClick
        Dim SelInd As String = ""
        Dim tot As Integer = ListBoxIntiNo.SelectedItems.Count
        str01 = ""
        SelInd = "'" & Replace(CStr(ListBoxIntiNo.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                ' The MIN is taken from the intimation's own Minseries and MinNo; the join to
                ' TrnMIN only serves to apply the MINType filter.
                str01 = "SELECT DISTINCT LTRIM(TrnIntimation.Minseries) + '-' + LTRIM(STR(TrnIntimation.MinNo)) AS Expr1, TrnIntimation.MINEntno FROM TrnIntimation INNER JOIN TrnMIN ON TrnIntimation.MINEntno = TrnMIN.EntNo WHERE (LTRIM(TrnIntimation.IRSeries) + '-' + LTRIM(STR(TrnIntimation.CdIRNo)) = " & SelInd & ") AND (TrnMIN.MINType = 'P') AND (TrnIntimation.IsEditDel = 'C')"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Intimation No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxMinNo.Items.Clear()
                While dr5.Read = True
                    ListBoxMinNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxMinNo.Items.Clear()
            End If
        End If
        If tot > 0 Then
            If SelInd <> "" Then
                ' Inspections are matched on their own IRSeries and IRNo copy of the intimation
                ' number. Both the intimation and the inspection must have IsEditDel = 'C'.
                str01 = "SELECT DISTINCT LTRIM(TrnInspection.ICSeries) + '-' + LTRIM(STR(TrnInspection.CdICNo)) AS inspno FROM TrnIntimation INNER JOIN TrnInspection ON TrnIntimation.EntNo = TrnInspection.IntimationEntno WHERE (LTRIM(TrnInspection.IRSeries) + '-' + LTRIM(STR(TrnInspection.IRNo)) = " & SelInd & ") and (TrnIntimation.IsEditDel = 'C') and TrnInspection.IsEditDel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Intimation No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxInsp.Items.Clear()
                While dr5.Read = True
                    ListBoxInsp.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxInsp.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' From the selected inspection, fills the intimation list and then the GRN list.
    ''' </summary>
    Private Sub ListBoxInsp_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxInsp.MouseClick
        Dim SelInd As String = ""
        ' Splitting a single space gives two empty strings, so wrkst(0) and wrkst(1) already exist
        ' before any real split.
        Dim wrkst() As String = " ".Split(" ")
        Dim tot As Integer = ListBoxInsp.SelectedItems.Count
        str01 = ""
        ' SelInd is set only for an entry containing a hyphen; any other entry leads to the
        ' message and the handler exits.
        If Not ListBoxInsp.SelectedItem Is Nothing Then
            If ListBoxInsp.SelectedItem.ToString.Contains("-") Then
                SelInd = "'" & Replace(CStr(ListBoxInsp.SelectedItem), "'", "''") & "'"
                wrkst = ListBoxInsp.SelectedItem.ToString.Split("-")
            End If
        End If
        If tot > 0 Then
            If SelInd <> "" Then
                ' Finds the intimation number the selected inspection was raised against.
                str01 = "SELECT DISTINCT LTRIM(TrnInspection.IRSeries) + '-' + LTRIM(STR(TrnInspection.IRNo)) AS intino FROM TrnIntimation INNER JOIN TrnInspection ON TrnIntimation.EntNo = TrnInspection.IntimationEntno WHERE (LTRIM(TrnInspection.ICSeries) + '-' + LTRIM(STR(TrnInspection.CdICNo)) = " & SelInd & ") and (TrnInspection.IsEditDel = 'C')"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Intimation No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxIntiNo.Items.Clear()
                While dr5.Read = True
                    ListBoxIntiNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxIntiNo.Items.Clear()
            End If
        End If
        If tot > 0 Then
            If SelInd <> "" Then
                ' Replaces the hyphen form with the "series number" form stored in TrnGRNL.ICNO.
                ' Example: "IC-7" becomes 'IC 7'.
                SelInd = ""
                If Not ListBoxInsp.SelectedItem Is Nothing Then
                    If ListBoxInsp.SelectedItem.ToString.Contains("-") Then
                        SelInd = IIf(SelInd = "", "'" & Replace(wrkst(0), "'", "''") & " " & Replace(wrkst(1), "'", "''") & "'", SelInd & "," & "'" & Replace(wrkst(0), "'", "''") & " " & Replace(wrkst(1), "'", "''") & "'")
                        ' Lists the GRNs that have a line carrying this inspection number,
                        ' provided the linked inspection is confirmed.
                        str01 = "SELECT DISTINCT LTRIM(TrnGRN.Series) + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) AS Grnno FROM TrnGRNL INNER JOIN TrnGRN ON TrnGRNL.EntNo = TrnGRN.EntNo INNER JOIN TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo WHERE (TrnGRNL.ICNO = " & SelInd & ") AND (TrnInspection.IsEditDel = 'C') "
                        fillreder(str01, "")
                    End If
                End If
            Else
                MsgBox("Please Checked any one Intimation No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxGrnNo.Items.Clear()
                While dr5.Read = True
                    ListBoxGrnNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxGrnNo.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' From the selected GRN, fills the inspection list from its lines and the enclosure list from
    ''' the GRN's enclosure link.
    ''' </summary>
    Private Sub ListBoxGrnNo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxGrnNo.MouseClick
        Dim SelInd As String = ""
        Dim wrkst() As String
        Dim tot As Integer = ListBoxGrnNo.SelectedItems.Count
        str01 = ""
        SelInd = "'" & Replace(CStr(ListBoxGrnNo.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                ' ICNO comes back in "series number" form.
                str01 = "SELECT DISTINCT TrnGRNL.ICNO FROM TrnGRNL INNER JOIN TrnGRN ON TrnGRNL.EntNo = TrnGRN.EntNo INNER JOIN TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo WHERE (LTRIM(TrnGRN.Series) + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) = " & SelInd & ") and (TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Intimation No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxInsp.Items.Clear()
                While dr5.Read = True
                    ' Converts "IC 7" into "IC-7" so the entry matches the hyphen form that
                    ' ListBoxInsp_MouseClick splits.
                    wrkst = dr5.Item(0).ToString.Split(" ")
                    ListBoxInsp.Items.Add(wrkst(0) & "-" & wrkst(1))
                End While
            Else
                ListBoxInsp.Items.Clear()
            End If
        End If

        If tot > 0 Then
            If SelInd <> "" Then
                ' A GRN points to its enclosure through ENCENTNo, which is joined to the
                ' enclosure's EntNo.
                str01 = "SELECT DISTINCT LTRIM(TrnGRNEnc.Series) + '-' + LTRIM(STR(TrnGRNEnc.CdEncNo)) AS GrnEnc FROM TrnGRNEnc INNER JOIN TrnGRN ON TrnGRN.ENCENTNo = TrnGRNEnc.EntNo WHERE (LTRIM(TrnGRN.Series) + '-' + LTRIM(STR(TrnGRN.CdGRNNo)) = " & SelInd & ") and (TrnGRNEnc.IsEditDel = 'C')"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Intimation No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxGRNEncloser.Items.Clear()
                While dr5.Read = True
                    ListBoxGRNEncloser.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxGRNEncloser.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all eight lookup boxes. On Enter, the text of the box whose type is
    ''' checked is appended to that type's list box.
    ''' </summary>
    Private Sub gridtxtIndNo_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtIndNo.TKeyPress, GridtxtPoNo.TKeyPress, GridtxtMinNo.TKeyPress, GridtxtIntiNo.TKeyPress, GridtxtInspNo.TKeyPress, GridtxtGrnNo.TKeyPress, GridtxtGRNEncloser.TKeyPress, GridtxtIssue.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If RbIndNo.Checked = True Then
                ListBoxIndNo.Items.Add(gridtxtIndNo.TextBox1.Text)
                ' SelectedIndex = 0 selects the first entry, which is the new one only when the
                ' list was empty. Selecting an entry does not raise MouseClick, so the linked
                ' lists fill only after the user clicks an entry.
                ListBoxIndNo.SelectedIndex = 0
            ElseIf RbPONo.Checked = True Then
                ListBoxPoNo.Items.Add(GridtxtPoNo.TextBox1.Text)
                ListBoxPoNo.SelectedIndex = 0
            ElseIf RbMinNo.Checked = True Then
                ListBoxMinNo.Items.Add(GridtxtMinNo.TextBox1.Text)
                ListBoxMinNo.SelectedIndex = 0
            ElseIf RbIntiNo.Checked = True Then
                ListBoxIntiNo.Items.Add(GridtxtIntiNo.TextBox1.Text)
                ListBoxIntiNo.SelectedIndex = 0
            ElseIf RbInspNo.Checked = True Then
                ListBoxInsp.Items.Add(GridtxtInspNo.TextBox1.Text)
                ListBoxInsp.SelectedIndex = 0
            ElseIf RbGrnNo.Checked = True Then
                ListBoxGrnNo.Items.Add(GridtxtGrnNo.TextBox1.Text)
                ListBoxGrnNo.SelectedIndex = 0
            ElseIf RbGRNEncloser.Checked = True Then
                ListBoxGRNEncloser.Items.Add(GridtxtGRNEncloser.TextBox1.Text)
                ListBoxGRNEncloser.SelectedIndex = 0
            ElseIf RbIssue.Checked = True Then
                ListBoxIssue.Items.Add(GridtxtIssue.TextBox1.Text)
                ListBoxIssue.SelectedIndex = 0
            End If
        End If
    End Sub

#End Region 'Procedure Related -- End

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGRNEncloser.Click

    End Sub

    ''' <summary>
    ''' Clicking an issue lists the MINs issued against it. With no rows, ListBoxMinNo is
    ''' emptied.
    ''' </summary>
    Private Sub ListBoxIssue_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxIssue.MouseClick
        Dim SelInd As String = ""
        Dim tot As Integer = ListBoxIssue.SelectedItems.Count
        str01 = ""
        ' As with the other lists, a click with nothing selected does nothing.
        SelInd = "'" & Replace(CStr(ListBoxIssue.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                ' Works inside out: the issue's EntNo, then that issue's TrnSubIssuel lines, whose
                ' MinNo values are MIN EntNo values, then the confirmed MINs with those EntNo
                ' values.
                str01 = "SELECT LTRIM(TrnMin.Series) + '-' + LTRIM(STR(TrnMin.CdMinNo)) AS MinNo " & _
                        " FROM TRNMIN WHERE ENTNO IN (SELECT MINNO FROM TRNSUBISSUEL WHERE ENTNO=(SELECT ENTNO FROM TRNISSUE WHERE series+'-'+ltrim(str(cdissueno))= " & SelInd & " and iseditdel='C')) and IsEditDel='C'"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Indent No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            If dr5.HasRows = True Then
                ListBoxMinNo.Items.Clear()
                While dr5.Read = True
                    ListBoxMinNo.Items.Add(dr5.Item(0))
                End While
            Else
                ListBoxMinNo.Items.Clear()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Lists the confirmed GRNs that belong to the selected GRN enclosure.
    ''' </summary>
    Private Sub ListBoxGRNEncloser_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxGRNEncloser.MouseClick
        Dim SelInd As String = ""
        Dim tot As Integer = ListBoxGRNEncloser.SelectedItems.Count
        str01 = ""
        SelInd = "'" & Replace(CStr(ListBoxGRNEncloser.SelectedItem), "'", "''") & "'"
        If tot > 0 Then
            If SelInd <> "" Then
                ' The inner query has to return at most one EntNo, because it is compared with "="
                ' rather than IN.
                str01 = "select SERIES +'-'+LTRIM(CDGRNNO) AS GrnEnc from trngrn WHERE ENCENTNO= " & _
                        "(SELECT ENTNO FROM TRNGRNENC WHERE SERIES +'-'+LTRIM(CDENCNO)=" & SelInd & " and IsEditDel='C')" & _
                        " AND IsEditDel='C' ORDER BY SERIES +'-'+LTRIM(CDGRNNO)"
                fillreder(str01, "")
            Else
                MsgBox("Please Checked any one Indent No.", MsgBoxStyle.Information, devlop)
                Exit Sub
            End If
            ' There is no Else branch here, so when the query returns no rows, ListBoxGrnNo keeps
            ' its current entries.
            If dr5.HasRows = True Then
                ListBoxGrnNo.Items.Clear()
                While dr5.Read = True
                    ListBoxGrnNo.Items.Add(dr5.Item(0))
                End While
            End If

        End If

    End Sub

End Class
End Namespace
