' Lets a user enter, find, edit and delete journal vouchers. Each voucher line pairs a ledger
' party with a debit or a credit amount and is kept in MSFGrid1, and the grid's totals must
' balance before saving. Saving writes one TrnPayRec row per grid line under a branch-based entry
' number from code() and a voucher number one above the highest found by generateJV(), then
' derives two TrnLedger postings per line from those rows by INSERT…SELECT. Editing marks the old
' rows E and re-saves them under a fresh entry number, while deleting marks them D and drops their
' postings. The search panel builds a filtered query in searching(), findrecords() shows the hits
' in DGV, and a double-click hands a voucher to filltextbox(), which reloads it into the grid in
' edit mode. lblmode's text switches between insert and edit behaviour, txtcode carries the entry
' number between methods, and code() has to run before generateJV() because generateJV reuses the
' SqlCommand that code() creates.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_J_voucher
    ''' <summary>
    ''' Form-wide command: code() creates it, and generateJV() and the insert path of btnsave_Click
    ''' reuse it by changing CommandText. searching() replaces it with the parameterised search that
    ''' findrecords() then executes.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Running totals of the grid's credit and debit columns; TotalCrDr recomputes them from
    ''' scratch and cleartext resets them to zero.
    ''' </summary>
    Dim credit, debit As Double
    Dim entjvno, retseries As String
    Dim upd, podno As Integer
    Dim entnocd, ptynm, ptnm As String
    Dim del As Integer
    ''' <summary>
    ''' Rights for this menu entry as loaded by Get_Right in UserRights; btnsave_Click reads Add and
    ''' Edit again at save time.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' maxjv holds the highest voucher number read by generateJV and is then incremented in place,
    ''' so after a refresh it holds the number shown in txtjvno.
    ''' </summary>
    Dim strjv, maxjv As String

    Public Sub New()
        InitializeComponent()
        ' frmset receives the form only after InitializeComponent, so every designer control
        ' already exists when it runs.
        frmset(Me)
    End Sub

    Private Sub Frm_J_voucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ServerDate()
        panelsearch.Visible = False
        ' code() runs before generateJV() because it creates the cmd object that generateJV only
        ' reconfigures.
        code()
        Call generateJV()
        ' maxjv is a String, so the addition converts it to a number and the result is stored back
        ' as text; a highest stored voucher of 41 puts 42 in txtjvno.
        maxjv = maxjv + 1
        strjv = "jv" & maxjv
        Me.txtjvno.Text = maxjv
        jvdtp.Enabled = True
        txtjvno.Focus()
        ' The entry lookup offers every approved ledger name. The search lookup set up next is
        ' further narrowed to iseditdelete='C', until btnsearch_Click resets it to the plain
        ' approved list.
        gridpartynm.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where approve='1'"
        gridpartynm.fieldnm = "LedNme"
        gridpartynm.TabNm = "MstLedger"
        gridpartynm.CheckValue = True
        gridsearchpartynm.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where Mstledger.iseditdelete='C' and approve='1'"
        gridsearchpartynm.fieldnm = "LedNme"
        gridsearchpartynm.TabNm = "MstLedger"
        gridsearchpartynm.CheckValue = True
        ' Setting Rows to 1 and then 2 discards all data lines and leaves the header plus one
        ' blank entry row. Every routine that walks the grid relies on that trailing blank row.
        MSFGrid1.Rows = 1
        MSFGrid1.Rows = 2
        credit = 0
        debit = 0
        UserRights()
        Me.txtjvno.Focus()
        txttotaldebit.ReadOnly = True
        txttotalcredit.ReadOnly = True
        txtjvno.ReadOnly = True
    End Sub

    Public Sub UserRights()
        ' Get_Right fills URights for this user, the journal voucher menu entry's Tag and the
        ' branch; the letter string summarises the result, e.g. Add, Edit and Printing rights give
        ' AEP.
        Get_Right(UserCode, MDIParent1.JournalVovcharToolStripMenuItem.Tag, branch, 1, URights)
        Dim Str As String = ""
        If URights.Add = 1 Then Str = Str & "A"
        If URights.Edit = 1 Then Str = Str & "E"
        If URights.Del = 1 Then Str = Str & "D"
        If URights.Fshow = 1 Then Str = Str & "F"
        If URights.VEIW = 1 Then Str = Str & "V"
        If URights.Printing = 1 Then Str = Str & "P"
        LblRight.Text = Str
        btndelete.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled if either Add or Edit is granted; btnsave_Click decides from the
        ' current mode which of the two applies.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub
    ''' <summary>
    ''' Appends the entry boxes as a voucher line: values go into the trailing blank row, a new
    ''' blank row is added after it, and the totals are recomputed. Grid columns are 0 serial, 1
    ''' party, 2 debit, 3 credit, 4 description.
    ''' </summary>
    Private Sub fillgrid()
        Dim n As Integer = MSFGrid1.Rows - 1

        ' The serial is the grid's current Row, which this method advances in step with Rows, so
        ' serials follow row positions as long as nothing else moves Row.
        MSFGrid1.TextMatrix(n, 0) = MSFGrid1.Row
        MSFGrid1.TextMatrix(n, 1) = gridpartynm.TextBox1.Text
        MSFGrid1.TextMatrix(n, 2) = txtdebit.Text
        MSFGrid1.TextMatrix(n, 3) = txtcredit.Text
        MSFGrid1.TextMatrix(n, 4) = txtdiscription.Text

        MSFGrid1.Rows = MSFGrid1.Rows + 1
        MSFGrid1.Row = MSFGrid1.Row + 1
        n = MSFGrid1.Rows - 1


        gridpartynm.TextBox1.Text = ""

        txtdebit.Text = ""
        txtcredit.Text = ""
        txtdiscription.Text = ""

        TotalCrDr()
        txttotalcredit.Text = credit
        txttotaldebit.Text = debit
        gridpartynm.Focus()
    End Sub

    Private Sub gridpartynm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            Dim i As Integer
            For i = 1 To MSFGrid1.Rows - 1
                If gridpartynm.TextBox1.Text = MSFGrid1.TextMatrix(i, 2) Then
                    MsgBox("Party already exist.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next

            If Val(txttotalcredit.Text) > Val(txttotaldebit.Text) Then
                SendKeys.Send("{tab}")
                txtdebit.Text = Val(txttotalcredit.Text) - Val(txttotaldebit.Text)

            ElseIf Val(txttotaldebit.Text) > Val(txttotalcredit.Text) Then
                SendKeys.Send("{tab}")
                SendKeys.Send("{tab}")
                txtcredit.Text = Val(txttotaldebit.Text) - Val(txttotalcredit.Text)
            Else
                SendKeys.Send("{tab}")
            End If
        End If
    End Sub

    Private Sub txtjvno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtjvno.KeyPress
        ' The Enter check below runs on the character returned by onlynum, not on the raw key.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub jvdtp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles jvdtp.KeyPress
        ' Any character key here, not only Enter, sends focus on to the party lookup.
        gridpartynm.Focus()
    End Sub

    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        panelsearch.Visible = False

    End Sub

    ''' <summary>
    ''' Enter in the description completes a line. The duplicate check covers rows 1 to Rows-1,
    ''' which includes the trailing blank row, so an empty party name matches that row and is
    ''' refused with the same message.
    ''' </summary>
    Private Sub txtdiscription_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdiscription.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim m As Integer
            For m = 1 To MSFGrid1.Rows - 1
                If gridpartynm.TextBox1.Text = MSFGrid1.TextMatrix(m, 1) Then
                    MsgBox("Party already exist.", MsgBoxStyle.Exclamation)
                    gridpartynm.Focus()
                    Exit Sub
                End If
            Next
            ' fillgrid appends the line and clears the boxes, so the next Enter in the party
            ' lookup sees the updated totals.
            fillgrid()
            gridpartynm.TextBox1.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Enter in the party lookup drives the balancing flow. When the voucher already balances at a
    ''' non-zero total, focus jumps to Save. Otherwise the party is checked against column 1 and the
    ''' missing side is prefilled with the difference.
    ''' </summary>
    Private Sub gridpartynm_TKeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridpartynm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The non-zero test keeps an empty voucher, where both totals are 0, from jumping
            ' straight to Save.
            If Val(txttotalcredit.Text) = Val(txttotaldebit.Text) And Val(txttotalcredit.Text) <> 0 Then
                btnsave.Focus()
                Exit Sub
            End If
            Dim m As Integer
            For m = 1 To MSFGrid1.Rows - 1

                ' A blank party never counts as a duplicate here, so the blank trailing row does
                ' not trigger the message.
                If gridpartynm.TextBox1.Text = MSFGrid1.TextMatrix(m, 1) And gridpartynm.TextBox1.Text <> "" Then
                    MsgBox("Party already exist.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next

            ' Example: with credits of 500 and debits of 300, the debit box gets 200 and focus.
            ' The mirror case fills the credit box, and equal totals leave both boxes empty with
            ' focus on debit.
            If Val(txttotalcredit.Text) > Val(txttotaldebit.Text) Then
                txtdebit.Text = Val(txttotalcredit.Text) - Val(txttotaldebit.Text)
                txtdebit.Focus()
            ElseIf Val(txttotaldebit.Text) > Val(txttotalcredit.Text) Then
                txtcredit.Text = Val(txttotaldebit.Text) - Val(txttotalcredit.Text)
                txtcredit.Focus()
            Else
                txtdebit.Focus()
            End If

        End If

    End Sub

    Private Sub txtcredit_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcredit.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            txtdiscription.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Chooses the search date range from accountye, whose first and sixth space-separated parts
    ''' are read as the accounting year's bounds. A server date inside them gives the first of the
    ''' server month up to today; otherwise the whole accounting year is used.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim serverdt As Long = Format(ServerDateTime, "#")
        Dim arr() As String
        ' accountye must split into at least six parts, otherwise reading arr(5) throws
        ' IndexOutOfRangeException.
        arr = accountye.Split(New Char() {" "c})
        If serverdt >= Format(arr(0), "#") And serverdt <= Format(arr(5), "#") Then
            dtprickerfrom.Text = "01" + "/" + sermon + "/" + seryear
            dtpickerto.Text = Format(ServerDateTime, "dd/mm/yyyy")
        Else
            dtprickerfrom.Text = arr(0)
            dtpickerto.Text = arr(5)


        End If
    End Sub

    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        searching()

    End Sub
    ''' <summary>
    ''' Builds the search SQL from the ticked filters and leaves it, with its parameters, in the
    ''' form's cmd for findrecords. A filter applies only when its checkbox is ticked and its input
    ''' is non-empty. Each fragment starts with and, so it appends to the fixed WHERE clause that
    ''' already limits rows to current journal entries.
    ''' </summary>
    Public Sub searching()
        Dim order As String = ""
        Dim where As String = ""
        Dim sqlstr As String = ""
        Dim j, tdt As String
        Dim amtop As String = ""
        Dim amt As Double = 0
        ' Both bounds are rewritten as day, abbreviated month name and year, then placed in the
        ' SQL text as quoted literals rather than parameters.
        Dim fdt As String = Microsoft.VisualBasic.Compatibility.VB6.Format(Me.dtprickerfrom.Text, "dd/mmm/yyyy")
        tdt = Microsoft.VisualBasic.Compatibility.VB6.Format(Me.dtpickerto.Text, "dd/mmm/yyyy")


        If chkvono.Checked = True Then
            If txtfindvono.Text <> "" Then
                where = " and TrnPayrec.jv=@jv and TrnPayrec.trntype='jv' AND TrnPayrec.IsEditDel = 'C'"
            End If
        End If
        If chkpartynm.Checked = True Then
            If gridsearchpartynm.TextBox1.Text <> "" Then
                If where = "" Then
                    where = " and MstLedger.lednme=@lednme and TrnPayrec.trntype='jv' AND TrnPayrec.IsEditDel = 'C'"
                Else
                    where = where & " and MstLedger.lednme=@lednme and TrnPayrec.trntype='jv' AND TrnPayrec.IsEditDel = 'C'"
                End If
            End If
        End If
        If chkamt.Checked = True Then
            If Me.txtsearchamt.Text <> "" Then
                ' AmountFilter returns the comparison operator and sets amt through its ByRef
                ' argument. An empty result means the text did not parse, and the amount filter is
                ' dropped.
                amtop = AmountFilter(Me.txtsearchamt.Text, amt)
            End If
            If amtop <> "" Then
                If where = "" Then
                    where = " and TrnPayrec.amt " & amtop & " @amt and TrnPayrec.trntype='jv' AND TrnPayrec.IsEditDel = 'C'"
                Else
                    where = where & " and  TrnPayrec.amt " & amtop & " @amt and TrnPayrec.trntype='jv' AND TrnPayrec.IsEditDel = 'C'"
                End If
            End If
        End If
        If chkdatewise.Checked = True Then
            If Me.dtpickerto.Text <> "" And Me.dtprickerfrom.Text <> "" Then
                If where = "" Then
                    where = " and TrnPayrec.Trndt between '" & fdt & "' and '" & tdt & "' and TrnPayrec.IsEditDel = 'C' and TrnPayrec.trntype='jv'"
                Else
                    where = where & " and TrnPayrec.Trndt between '" & fdt & "' and '" & tdt & "'and TrnPayrec.IsEditDel = 'C' and TrnPayrec.trntype='jv'"
                End If
            End If
        End If
        ' With neither radio button checked, no ORDER BY is added and row order is left to the
        ' server.
        If rbascending.Checked = True Then
            order = " ORDER BY TrnPayrec.entno "
        ElseIf rbdescending.Checked = True Then
            order = " ORDER BY TrnPayrec.entno desc"
        Else
            order = ""
        End If

        j = " SELECT     MstLedger.LedNmE AS ptynm, TrnPayRec.TrnDt AS trndt, TrnPayRec.Amt AS amount, TrnPayRec.jv, TrnPayRec.Descr, TrnPayrec.etyp  FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed where TrnPayrec.IsEditDel = 'C' and TrnPayrec.trntype='jv'" + where + " " + order


        cmd = New SqlCommand(j, cn)
        ' All three parameters are added on every search even when their placeholders are absent
        ' from the text; SQL Server ignores the unreferenced ones.
        cmd.Parameters.AddWithValue("@jv", txtfindvono.Text)
        cmd.Parameters.AddWithValue("@lednme", gridsearchpartynm.TextBox1.Text)
        cmd.Parameters.AddWithValue("@amt", amt)
        findrecords()
    End Sub

    ''' <summary>
    ''' Splits an optional leading comparison operator off the amount text and parses the rest with
    ''' invariant culture. It returns the operator (= when none is given), or an empty string when
    ''' the number does not parse. Example: ' &gt;= 1500 ' yields &gt;= with 1500, and '1500' yields
    ''' = with 1500. '1,500' and 'abc' yield an empty string, because Float style allows no group
    ''' separator.
    ''' </summary>
    Private Function AmountFilter(ByVal text As String, ByRef amount As Double) As String
        ' Two-character operators are tried first, so >= is not taken as > followed by =1500,
        ' which would fail to parse.
        Dim ops() As String = {"<=", ">=", "<>", "!=", "=", "<", ">"}
        Dim s As String = text.Trim()
        Dim op As String = "="
        For Each o As String In ops
            If s.StartsWith(o) Then
                op = o
                s = s.Substring(o.Length).Trim()
                Exit For
            End If
        Next
        ' Because the returned op is always one of the listed strings, searching() splices it into
        ' the SQL text while the number travels separately as @amt.
        If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, amount) Then Return op
        Return ""
    End Function

    ''' <summary>
    ''' Runs the command prepared by searching() and fills DGV with one row per voucher line. DGV
    ''' columns are 0 voucher number, 1 date, 2 party, 3 debit for Pay, 4 credit for Rec, and 5
    ''' description. Reader ordinals follow searching's SELECT list: 0 party, 1 date, 2 amount, 3
    ''' jv, 4 description, 5 etyp.
    ''' </summary>
    Public Sub findrecords()
        Dim tot As Double = 0
        Dim crdr As Double = 0
        Dim debit, credit, parti, etyp As String
        Dim i As Integer = 0
        Dim j As Integer = 0
        debit = ""
        credit = ""


        ' The connection is closed and reopened before each ExecuteReader in this form, which
        ' closes any reader still held in the shared dr from an earlier call.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader


        DGV.Rows.Clear()
        While dr.Read
            DGV.Rows.Add()

            j = 0
            ' A cell is blanked when its value is NULL or a single space. GetInt64 and GetDouble
            ' throw unless jv and amt come back as 64-bit integer and float values.
            If Convert.ToString(dr.Item(3)) <> " " And Not dr.IsDBNull(3) Then
                DGV.Rows(i).Cells(j).Value = dr.GetInt64(3)

            Else
                DGV.Rows(i).Cells(j).Value = ""
            End If
            j = j + 1
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                DGV.Rows(i).Cells(j).Value = Format(dr.GetDateTime(1).Date, "dd/mm/yyyy")


            Else
                DGV.Rows(i).Cells(j).Value = ""

            End If
            j = j + 1
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                DGV.Rows(i).Cells(j).Value = dr.GetString(0)


            Else
                DGV.Rows(i).Cells(j).Value = ""

            End If
            j = j + 1
            If Convert.ToString(dr.Item(5)) <> "" And Not dr.IsDBNull(5) Then
                etyp = dr.Item(5)
            Else
                etyp = ""
            End If
            ' Pay lines put the amount in the debit column and Rec lines in the credit column,
            ' matching how insertproc labelled debit and credit entries. For any other etyp no
            ' amount cell is written and j is not advanced, so the description lands in column 3.
            If etyp = "Pay" Then
                If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                    DGV.Rows(i).Cells(j).Value = dr.GetDouble(2)

                Else
                    DGV.Rows(i).Cells(j).Value = ""

                End If
                j = j + 1
                DGV.Rows(i).Cells(j).Value = ""

                j = j + 1
            ElseIf etyp = "Rec" Then
                DGV.Rows(i).Cells(j).Value = ""

                j = j + 1
                If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                    DGV.Rows(i).Cells(j).Value = dr.GetDouble(2)


                Else
                    DGV.Rows(i).Cells(j).Value = ""

                End If


                j = j + 1


            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                DGV.Rows(i).Cells(j).Value = dr.GetString(4)

            Else
                DGV.Rows(i).Cells(j).Value = ""
            End If
            j = j + 1


            i = i + 1
        End While
        ' i counts the rows read, so zero means the filters matched nothing.
        If i = 0 Then
            MsgBox("Record not found...", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opening the search panel first resets the entry side through cleartext and lays the panel
    ''' over Panel1. It then runs searching() at once with the current filters, so a list appears
    ''' without pressing Find.
    ''' </summary>
    Private Sub btnsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch.Click
        cleartext()

        panelsearch.Visible = True
        panelsearch.Top = Panel1.Top
        panelsearch.Left = Panel1.Left
        Panel1.Visible = True
        lbltitle.Text = "Journel Voucher Search"
        panelsearch.Show()
        panelsearch.BringToFront()
        SetFromToDate()
        ' Replaces the Load-time query, so from here on the search lookup offers every approved
        ' ledger, not only those with iseditdelete='C'.
        gridsearchpartynm.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where approve='1'"
        gridsearchpartynm.fieldnm = "LedNme"
        gridsearchpartynm.TabNm = "MstLedger"
        gridsearchpartynm.CheckValue = True
        ' When several filters are ticked, the last Focus call wins: the voucher number box takes
        ' priority over party, and party over amount.
        If chkamt.Checked = True Then
            txtsearchamt.Focus()
        End If
        If chkpartynm.Checked = True Then
            gridsearchpartynm.Focus()
        End If
        If chkvono.Checked = True Then
            txtfindvono.Focus()
        End If
        searching()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' Rights are rechecked for the current mode: insert needs Add and edit needs Edit. Without
        ' that right the button is disabled and the click ends here.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If Not btnsave.Enabled Then Exit Sub
        If lblmode.Text = "INSERT MODE" Then
            If MsgBox("Are You Sure Want To Insert The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                ' fillgrid advances Row once per line, so a Row of 1 is read as a voucher with no
                ' lines.
                If MSFGrid1.Row - 1 = 0 Then
                    MsgBox("Please Enter Data First... ")
                    Exit Sub
                End If
                cn.Close()
                Dim i As Integer = 0
' Retry point: each attempt recomputes the entry number and voucher number from the latest stored
' rows before NEw_entno is asked to confirm the entry number.
again:
                Call code()
                Call generateJV()
                maxjv = maxjv + 1
                strjv = "jv" & maxjv
                Me.txtjvno.Text = maxjv

                ' The procedure runs in tempdb with the type jv, the candidate entry number and
                ' this database's name. The first column of its first row must equal the candidate
                ' for the save to go ahead.
                sql = "use tempdb " & vbCrLf & " exec NEw_entno 'jv'," & Me.txtcode.Text & ",'" & DbName & "' "


                cmd.CommandText = sql
                cmd.Connection = cn
                cn.Close()
                cn.Open()

                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If dr(0) = txtcode.Text Then
                        ' On a match the voucher is written. Afterwards this workstation's rows
                        ' for jv and this database are deleted from
                        ' tempdb.dbo.ins_Entno_Dup_Cheking.
                        Call insertproc()

                        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='jv' and host=host_name()"
                        cmd.CommandText = sql
                        cmd.Connection = cn
                        cn.Close()
                        cn.Open()
                        cmd.ExecuteNonQuery()

                    Else
                        ' A mismatch counts as a failed attempt: the first two failures jump back
                        ' to again with freshly computed numbers, and the third gives up, so at
                        ' most three attempts are made. If the procedure returns no row at all,
                        ' nothing is saved and no message is shown.
                        i = i + 1
                        If i < 3 Then
                            GoTo again
                        Else
                            MsgBox("Please try after sometime")
                            Exit Sub
                        End If
                    End If

                End If

                cn.Close()
            End If
        ElseIf lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure Want To Updated The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                ' Same empty-voucher test as insert; filltextbox advances Row past each loaded
                ' line, so a loaded voucher passes it.
                If MSFGrid1.Row - 1 = 0 Then
                    MsgBox("Please Enter Data First To Update... ")
                    Exit Sub
                End If
                cn.Close()
                Call UpdateProc()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes a balanced voucher as one TrnPayRec row per grid line. All rows share the entry
    ''' number in txtcode and the voucher number in maxjv. Four INSERT…SELECT statements then derive
    ''' TrnLedger postings from those rows by entno.
    ''' </summary>
    Private Sub insertproc()
        Dim sqlstr, parti, where, ETYP, RETSERIES As String
        Dim i, cdl As Integer
        Dim cmd As SqlCommand
        parti = ""
        sqlstr = ""
        Dim debit1, debit, credit As Double
        debit = 0
        credit = 0
        i = 0
        ETYP = ""
        ' The balance check compares the two total boxes as text, as TotalCrDr filled them.
        If txttotalcredit.Text = txttotaldebit.Text Then

            RETSERIES = "JV" & Format(maxjv, "0000")
            ' Rows 1 to Rows-2 are the data lines; row 0 is the header and the last row is the
            ' blank entry row.
            For i = 1 To MSFGrid1.Rows - 2
                Dim j1 As String = Microsoft.VisualBasic.Compatibility.VB6.Format(jvdtp.Text, "yyyy/mmm/dd")
                parti = MSFGrid1.TextMatrix(i, 1)
                debit = Val(MSFGrid1.TextMatrix(i, 2))
                credit = Val(MSFGrid1.TextMatrix(i, 3))
                sqlstr = MSFGrid1.TextMatrix(i, 4)
                ' A line with no credit becomes Pay for its debit amount, and a line with no debit
                ' becomes Rec for its credit; empty cells read as 0 through Val. Example: debit
                ' 250 with an empty credit gives Pay 250.
                If credit = 0 Then
                    debit1 = debit
                    ETYP = "Pay"
                ElseIf debit = 0 Then
                    debit1 = credit
                    ETYP = "Rec"
                End If

                ' The party's ledger code is looked up by its exact name, and cdl is stored in
                ' cdpty.
                sql = "select MstLedger.cdled from MstLedger where mstledger.lednme=@lednme"

                cmd = New SqlCommand
                cmd.CommandText = sql
                cmd.Connection = cn
                cn.Close()
                cn.Open()

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@lednme", parti)

                dr = cmd.ExecuteReader
                If dr.Read Then
                    cdl = dr("cdled")
                End If


                ' jv1 stores the line number i, which later becomes serial in TrnLedger and the
                ' ORDER BY key in filltextbox. cdacc is fixed at 2, cheno receives RETSERIES, and
                ' only the description is passed as a parameter.
                sql = "Insert into trnpayrec (Entno, Etyp, trndt, cdpty, amt, cheno, descr, Rectyp, Trntype, jv, jv1, CdUser,Host,IsEditDel,Branchno,cdacc) Values('" & txtcode.Text & "','" & ETYP & "','" & j1 & "','" & cdl.ToString & "','" & debit1.ToString & "','" & RETSERIES & "',@descr,'" & "jv" & "','jv','" & maxjv.ToString & "','" & i.ToString & "','" & UserCode.ToString & "','" & host1.ToString & "','" & "C" & "','" & branchno.ToString & "',2)"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@descr", sqlstr.ToString)
                ConCommit.Close()
                ConCommit.Open()
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
            Next
            'Enter ledger posting for Pay Party
            sql = " insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data) select entno,'JV',jv1,cheno,trndt,cdpty,cdacc,amt,0,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Pay' and entno=" & txtcode.Text
            ' Each line yields two postings. Example: Pay 250 to party P debits P by 250 with
            ' account 2 as reference, and credits account 2 by 250 with P as reference. Rec 250
            ' from Q debits account 2 and credits Q. When the voucher balances, the postings on
            ' account 2 net to zero.
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            'Party and revsed Put to Cash accoutn
            sql = "insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data)select entno,'JV',jv1,cheno,trndt,cdacc,cdpty,0,amt,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Pay' and entno=" & txtcode.Text
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            'Enter ledger posting for Rec Party
            sql = " insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data)  select entno,'JV',jv1,cheno,trndt,cdacc,cdpty,amt,0,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Rec' and entno=" & txtcode.Text & ""
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            'Party and revsed Put to Cash accoutn
            sql = " insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data)  select entno,'JV',jv1,cheno,trndt,cdpty,cdacc,0,amt,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Rec' and entno=" & txtcode.Text & ""
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            MsgBox("Data saved successfully...", MsgBoxStyle.Information)
            ' PerformClick runs btnnew_Click, whose cleartext call computes the next entry and
            ' voucher numbers for the following voucher.
            btnnew.PerformClick()
        Else
            MsgBox("Total credit and Debit must be Equal", MsgBoxStyle.Information)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Re-saves an edited voucher. The rows carrying its voucher number are marked E, and its
    ''' TrnLedger postings under the old entry number are deleted. The grid is then written as new
    ''' rows under a fresh entry number from code(), keeping the same voucher number and recording
    ''' the old entry number in cdoldent.
    ''' </summary>
    Private Sub UpdateProc()
        Dim sqlstr, parti, where, ETYP, RETSERIES As String
        Dim i, cdl As Integer
        Dim cdoldent As Long
        Dim cmd As SqlCommand
        Dim debit1, debit, credit As Double
        parti = ""
        sqlstr = ""
        debit = 0
        credit = 0
        i = 0
        ETYP = ""

        If txttotalcredit.Text <> txttotaldebit.Text Then
            MsgBox("Total credit and Debit must be Equal", MsgBoxStyle.Information)
            Exit Sub
        End If

        ConCommit.Close()
        ConCommit.Open()
        ' Rows are matched by voucher number and stamped with the editing user, time and host.
        CmdCommit.CommandText = "update Trnpayrec set IsEditDel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where JV='" & txtjvno.Text & "'"
        CmdCommit.Connection = ConCommit
        upd = CmdCommit.ExecuteNonQuery()
        ConCommit.Close()
        ConCommit.Open()
        ' Postings are removed by the old entry number still held in txtcode, before code()
        ' replaces it.
        CmdCommit.CommandText = "delete from trnledger where entno=" & Me.txtcode.Text & " and etyp='JV'"
        CmdCommit.Connection = ConCommit
        Dim lednm As Integer = CmdCommit.ExecuteNonQuery()


        ' cdoldent keeps the old entry number for the new rows; code() then puts the next free
        ' entry number for the branch in txtcode.
        cdoldent = txtcode.Text
        Call code()
        If txttotalcredit.Text = txttotaldebit.Text Then
            ' RETSERIES and jv reuse the number shown in txtjvno, so an edited voucher keeps its
            ' number while its entry number changes.
            RETSERIES = "JV" & Format(txtjvno.Text, "0000")
            For i = 1 To MSFGrid1.Rows - 2
                Dim j1 As String = Microsoft.VisualBasic.Compatibility.VB6.Format(jvdtp.Text, "yyyy/mmm/dd")
                parti = MSFGrid1.TextMatrix(i, 1)
                debit = Val(MSFGrid1.TextMatrix(i, 2))
                credit = Val(MSFGrid1.TextMatrix(i, 3))
                sqlstr = MSFGrid1.TextMatrix(i, 4)
                If credit = 0 Then
                    debit1 = debit
                    ETYP = "Pay"
                ElseIf debit = 0 Then
                    debit1 = credit
                    ETYP = "Rec"
                End If

                sql = "select MstLedger.cdled from MstLedger where mstledger.lednme=@lednme"

                cmd = New SqlCommand
                cmd.CommandText = sql
                cmd.Connection = cn
                cn.Close()
                cn.Open()

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@lednme", parti)


                dr = cmd.ExecuteReader
                If dr.Read Then cdl = dr("cdled")

                sql = "Insert into trnpayrec (Entno, Etyp, trndt, cdpty, amt, cheno, descr, Rectyp, Trntype, jv, jv1, CdUser,Host,IsEditDel,Branchno, cdoldent,cdacc) Values('" & txtcode.Text & "','" & ETYP & "','" & j1 & "','" & cdl.ToString & "','" & debit1.ToString & "','" & RETSERIES & "',@descr,'" & "jv" & "','jv','" & txtjvno.Text & "','" & i.ToString & "','" & UserCode.ToString & "','" & host1.ToString & "','" & "C" & "','" & branchno.ToString & "','" & cdoldent.ToString & "',2)"
                CmdCommit.CommandText = sql
                CmdCommit.Connection = ConCommit
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@descr", sqlstr.ToString)
                ConCommit.Close()
                ConCommit.Open()
                CmdCommit.ExecuteNonQuery()
                CmdCommit.Parameters.Clear()
            Next
            'Enter ledger posting for Pay Party
            sql = " insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data) select entno,'JV',jv1,cheno,trndt,cdpty,cdacc,amt,0,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Pay' and entno=" & txtcode.Text
            ' Postings are derived exactly as in insertproc, now from the rows stored under the
            ' new entry number.
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            'Party and revsed Put to Cash accoutn
            sql = "insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data)select entno,'JV',jv1,cheno,trndt,cdacc,cdpty,0,amt,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Pay' and entno=" & txtcode.Text
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            'Enter ledger posting for Rec Party
            sql = " insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data)  select entno,'JV',jv1,cheno,trndt,cdacc,cdpty,amt,0,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Rec' and entno=" & txtcode.Text & ""
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            'Party and revsed Put to Cash accoutn
            sql = " insert into TrnLedger (entno,etyp,serial,billno,leddt,cdacc,cdref,dramt,cramt,data)  select entno,'JV',jv1,cheno,trndt,cdpty,cdacc,0,amt,'JV' from  TrnPayRec WHERE  RecTyp = 'jv' and etyp='Rec' and entno=" & txtcode.Text & ""
            CmdCommit.CommandText = sql
            CmdCommit.Connection = ConCommit
            ConCommit.Close()
            ConCommit.Open()
            CmdCommit.ExecuteNonQuery()
            MsgBox("Data saved successfully...", MsgBoxStyle.Information)
            ' cleartext returns the form to insert mode with fresh numbers.
            Call cleartext()
        Else
            MsgBox("Total credit and Debit must be Equal", MsgBoxStyle.Information)
            Exit Sub
        End If

    End Sub
    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew.Click
        Call cleartext()

    End Sub
    ''' <summary>
    ''' Returns the form to an empty insert-mode voucher. Totals are zeroed, the grid is reduced to
    ''' header plus blank row, and txtcode and txtjvno receive a fresh entry number from code() and
    ''' the next voucher number from generateJV.
    ''' </summary>
    Private Sub cleartext()
        credit = 0
        debit = 0
        lblmode.Text = "INSERT MODE"
        MSFGrid1.Rows = 1
        MSFGrid1.Rows = 2
        code()
        Call generateJV()
        maxjv = maxjv + 1
        Dim strjv = "jv" & maxjv
        Me.txtjvno.Text = maxjv
        txtjvno.Enabled = True
        jvdtp.Enabled = True

        gridpartynm.TextBox1.Text = ""
        txtdebit.Text = ""
        txtcredit.Text = ""
        txtdiscription.Text = ""
        txttotalcredit.Text = ""
        txttotaldebit.Text = ""
        txtjvno.Focus()
    End Sub

    Private Sub panelsearch_Paint_1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelsearch.Paint
        GropboxRePaint(panelsearch)
    End Sub

    Private Sub txtdebit_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdebit.KeyPress
        ' After the onlynum filter, Enter on an empty debit moves to the credit box. An entered
        ' debit skips credit and goes straight to the description, so a line normally carries only
        ' one side.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            If txtdebit.Text = "" Then
                txtcredit.Focus()
            Else
                txtdiscription.Focus()
            End If

        End If

    End Sub

    Private Sub chkamt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkamt.Click
        txtsearchamt.Focus()
    End Sub

    Private Sub chkpartynm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartynm.Click
        gridsearchpartynm.Focus()
    End Sub

    Private Sub chkvono_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkvono.Click
        Me.txtfindvono.Focus()
    End Sub
    ''' <summary>
    ''' Computes the next entry number for the branch as the branch number times 1,000,000 plus a
    ''' sequence, taking the highest Entno whose quotient by 1,000,000 equals branch. Example: for
    ''' branch 3 with highest stored 3000041, the next is 3000042; with none stored it is 3000001.
    ''' </summary>
    Public Sub code()
        Try
            cn.Close()
            cmd = New SqlCommand("select top 1 Entno from TrnPayRec where Entno/1000000='" + Convert.ToString(branch) + "' order by Entno desc ", cn)
            cn.Open()
            Dim a As String = Convert.ToString(cmd.ExecuteScalar())
            If a = "" Then
                txtcode.Text = Convert.ToString(branch) + "000001"
            Else
                ' Beyond sequence 999999 the increment reaches the next branch's range: 3999999
                ' becomes 4000000.
                txtcode.Text = Convert.ToString(Convert.ToInt64(a) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure txtcode is emptied so an earlier number is not reused.
            txtcode.Text = ""
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a search hit reads the voucher number from column 0 and the party from
    ''' column 2 of the current row, then loads that voucher. A blank voucher number does nothing.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        If DGV.CurrentRow Is Nothing Then Exit Sub
        Dim a As String = DGV.CurrentRow.Index
        a = Convert.ToString(Convert.ToInt16(a))
        entjvno = DGV.Rows(a).Cells(0).Value.ToString
        ptynm = DGV.Rows(a).Cells(2).Value
        If entjvno = "" Then
            Exit Sub
        End If
        Call filltextbox(entjvno, ptynm)
        txtcode.Enabled = False

    End Sub

    ''' <summary>
    ''' Loads every current row of voucher ent into the grid in jv1 order and switches the form to
    ''' edit mode. Each row is placed in the entry boxes, then copied into the grid's current row,
    ''' which advances per row as in fillgrid. The grid is therefore expected to be empty, as
    ''' cleartext left it when the search panel opened, and txtcode ends with the entno of the last
    ''' row read.
    ''' </summary>
    Public Sub filltextbox(ByVal ent As String, ByVal pty As String)
        entnocd = ent
        ptnm = pty
        lblmode.Text = "EDIT MODE"
        lbltitle.Text = "Journal Voucher FORM"
        txtjvno.Enabled = False
        panelsearch.Visible = False
        sql = "SELECT MstLedger.LedNmE, TrnPayRec.jv, TrnPayRec.TrnDt, TrnPayRec.Amt, TrnPayRec.Descr, TrnPayrec.etyp, TrnPayrec.entno  FROM TrnPayRec INNER JOIN MstLedger ON TrnPayRec.CdPty = MstLedger.CdLed  WHERE (TrnPayrec.jv='" & entnocd.ToString & "') AND (TrnPayRec.TrnType = 'jv') AND (TrnPayRec.IsEditDel = 'c') ORDER BY TrnPayrec.jv1"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            txtcode.Text = ""
            txtjvno.Text = dr.Item(1)
            gridpartynm.TextBox1.Text = dr.Item(0)
            jvdtp.Value = Format(dr.GetDateTime(2).Date, "dd/mm/yyyy")
            txtdiscription.Text = dr.Item(4)
            Dim ETYPE As String = dr.Item(5)
            txtcode.Text = IIf(IsDBNull(dr.Item(6)), "", dr.Item(6))

            ' Rec rows fill the credit column and all others the debit column, mirroring how
            ' insertproc chose Pay and Rec.
            If ETYPE = "Rec" Then
                txtcredit.Text = dr.Item(3)
                MSFGrid1.TextMatrix(MSFGrid1.Row, 3) = txtcredit.Text
            Else
                txtdebit.Text = dr.Item(3)
                MSFGrid1.TextMatrix(MSFGrid1.Row, 2) = txtdebit.Text
            End If
            MSFGrid1.TextMatrix(MSFGrid1.Row, 0) = MSFGrid1.Row
            MSFGrid1.TextMatrix(MSFGrid1.Row, 1) = gridpartynm.TextBox1.Text
            MSFGrid1.TextMatrix(MSFGrid1.Row, 4) = txtdiscription.Text
            MSFGrid1.Rows = MSFGrid1.Rows + 1
            MSFGrid1.Row = MSFGrid1.Row + 1


            gridpartynm.TextBox1.Text = ""
            txtcredit.Text = ""
            txtdebit.Text = ""
            txtdiscription.Text = ""
            gridpartynm.gridvis()

        End While
        ' Totals are rebuilt from the grid so the balance check in UpdateProc sees the loaded
        ' amounts.
        Call TotalCrDr()
    End Sub

    ''' <summary>
    ''' Deletes the loaded voucher by its entry number: its TrnPayRec rows are marked D with user,
    ''' time and host. Only when at least one row was marked are its JV postings removed from
    ''' TrnLedger and the form reset.
    ''' </summary>
    Private Sub btndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete.Click
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then
                If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
                ' If Trans is set, it has to belong to ConCommit, or ExecuteNonQuery throws.
                CmdCommit.Transaction = Trans

                CmdCommit.CommandText = "update TrnPayrec set TrnPayrec.IsEditDel='D' ,TrnPayrec.DelCdUser='" & UserCode.ToString & "',TrnPayrec.DelUserDt=GetDate(),TrnPayrec.DelHost='" & host1.ToString & "' Where TrnPayrec.entno='" & txtcode.Text & "'"

                CmdCommit.Connection = ConCommit
                del = CmdCommit.ExecuteNonQuery()
                If del > 0 Then
                    CmdCommit.CommandText = "delete from trnledger where entno=@entno and etyp='JV'"
                    ' CmdCommit is shared, so parameters left from another statement are cleared
                    ' before @entno is added.
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@entno", txtcode.Text)
                    CmdCommit.ExecuteNonQuery()
                    MsgBox("Data Is Deleted Sucessfully", , MsgTitle)
                    Call cleartext()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicking a line takes it back out for editing: its values return to the entry boxes, the row
    ''' is removed, and the totals drop by its amounts. Enter in the description later appends it
    ''' again at the end with a new serial.
    ''' </summary>
    Private Sub MSFGrid1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSFGrid1.ClickEvent
        gridpartynm.TextBox1.Text = MSFGrid1.TextMatrix(MSFGrid1.Row, 1)
        txtdebit.Text = MSFGrid1.TextMatrix(MSFGrid1.Row, 2)
        txtcredit.Text = MSFGrid1.TextMatrix(MSFGrid1.Row, 3)
        txtdiscription.Text = MSFGrid1.TextMatrix(MSFGrid1.Row, 4)
        MSFGrid1.RemoveItem(MSFGrid1.Row)
        TotalCrDr()

    End Sub

    ''' <summary>
    ''' Sums column 3 as credit and column 2 as debit over rows 1 to Rows-1; the trailing blank row
    ''' adds 0 through Val. Example: a debit of 300 and credits of 200 and 100 give 300 on both
    ''' sides.
    ''' </summary>
    Public Sub TotalCrDr()

        credit = 0 : debit = 0
        Dim m As Integer
        For m = 1 To MSFGrid1.Rows - 1
            credit = credit + Val(MSFGrid1.TextMatrix(m, 3))
            debit = debit + Val(MSFGrid1.TextMatrix(m, 2))
        Next
        txttotalcredit.Text = credit
        txttotaldebit.Text = debit

    End Sub

    ''' <summary>
    ''' Reads the highest voucher number among jv transactions into maxjv and returns it; with no
    ''' such rows, maxjv keeps whatever it held. It reuses the form's cmd, so code() must have
    ''' created it first.
    ''' </summary>
    Private Function generateJV()
        sql = "SELECT TOP 1 isnull(TrnPayRec.jv,0) as cheno  FROM TrnPayRec WHERE  TrnPayRec.trntype = 'jv' order by TrnPayRec.jv desc "

        cn.Close()
        cn.Open()

        cmd.CommandText = sql
        cmd.Connection = cn
        dr = cmd.ExecuteReader
        If dr.Read() Then
            maxjv = dr("cheno")
        End If
        Return maxjv
    End Function

End Class
End Namespace
