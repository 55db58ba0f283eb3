' Records a per-supplier, per-item "chips discount" against received goods lines and lets the user
' search, edit and delete those discounts. On save, the party, item and bill-date range pick
' matching TrnMINL lines. Their chips_disc and chips_disc_date are updated, and one header row is
' written to TrnChipsDisc, all inside one transaction on ConCommit. A search panel lists active
' TrnChipsDisc rows. Double-clicking a row loads it into the entry panel and switches the form to
' EDIT MODE. Edit and delete then flag the old row as 'E' or 'D' and reset or rewrite the line
' discounts. The lblmode text ("INSERT MODE" or "EDIT MODE") is the shared state that decides
' which path save and delete take.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Text

Namespace Inventory
Partial Public Class Frm_ChipsDisEntry

    ''' <summary>
    ''' Shared command and reader, reassigned by codegenerate, fillcomboprint and searching; each of
    ''' those opens and closes cn around its own use.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim ins As Integer
    ''' <summary>
    ''' Entry number shown in LblEntno1 and used for every TrnChipsDisc insert, including the
    ''' replacement row written by an edit; codegenerate sets it.
    ''' </summary>
    Dim NewEntNo As Integer
    ''' <summary>
    ''' In edit mode, holds the entry number read back from LblEntno1, which DGV_DoubleClick filled
    ''' from the grid's hidden EntNo column.
    ''' </summary>
    Dim OldEntNo As Integer
    Dim upd As Integer
    Dim del As Integer
    Dim cdir As String
    Dim st1series As String
    Dim st2no As String
    Dim entimi As String
    Dim cdinti As String
    Dim intimationcd As String
    Dim minentno As String
    ''' <summary>
    ''' Holds the search results bound to DGV; searching calls Reset before each Fill so columns
    ''' from an earlier query do not linger.
    ''' </summary>
    Dim dset As New DataSet
    Dim dsetM As New DataSet
    Dim adp As New SqlDataAdapter
    Dim dsCname As New DataSet
    Dim Pline As Integer = 0
    Private Const MaxLine As Integer = 34
    ''' <summary>
    ''' Filled by Get_Right in UserRights and read again by the search, new and save handlers to
    ''' re-enable or disable buttons.
    ''' </summary>
    Private URights As URR

    ''' <summary>
    ''' The order matters: UserRights enables buttons first, then clear runs and forces btnprint1
    ''' off, and codegenerate runs last so the entry number is computed after the form is reset.
    ''' </summary>
    Private Sub Frm_ChipsDisEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ServerDate()

        gridtxtPartnm.DbQuery = "Select LedNme from MstLedger where approve='1' order by LedNme"
        gridtxtPartnm.fieldnm = "LedNme"
        gridtxtPartnm.TabNm = "MstLedger"

        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        Gridtxtsrchpartyname.DbQuery = "Select LedNme from MstLedger where approve='1' order by LedNme"
        Gridtxtsrchpartyname.fieldnm = "LedNme"
        Gridtxtsrchpartyname.TabNm = "MstLedger"

        ' Example: with a range of fromdate..todate and a server date inside it, the range
        ' defaults to fromdate..today; if the server date falls outside, the full range
        ' fromdate..todate is used.
        If Convert.ToDateTime(ServerDateTime).Date >= fromdate And Convert.ToDateTime(ServerDateTime).Date <= todate Then
            DtTimeFrom.Text = fromdate
            DtTimeTo.Value = CDate(ServerDateTime)
        Else
            DtTimeFrom.Text = fromdate
            DtTimeTo.Text = todate
        End If

        Call AllHide()
        CenterForm(Me)
        Call UserRights()
        Call clear()
        Call codegenerate()
    End Sub

    ''' <summary>
    ''' Computes the next entry number for the current branch and shows it in LblEntno1. Entry
    ''' numbers carry the branch in the digits above the last six.
    ''' </summary>
    Sub codegenerate()
        Try
            ' EntNo/1000000 compares the branch prefix, and descending order with top 1 returns
            ' the highest existing number for that branch.
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnChipsDisc where EntNo/1000000='" & branch & "' order by EntNo desc ", cn)
            cn.Close()
            cn.Open()

            Dim str As String = Convert.ToString(cmd.ExecuteScalar)

            ' With no row, ExecuteScalar yields Nothing, which Convert.ToString turns into an
            ' empty string. Example for branch 3: no rows gives 3000001, and a top row of 3000041
            ' gives 3000042.
            If str = "" Then
                NewEntNo = (branch & "000001")
            Else
                NewEntNo = CStr(Convert.ToInt32(str) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On failure, saving is blocked and NewEntNo keeps its previous value, which is still
            ' written to the label below.
            btnsave1.Enabled = False
            MsgBox("Entry number could not be generated" & vbCr & ex.Message, MsgBoxStyle.Critical, devlop)
        End Try

        cn.Close()
        LblEntno1.Text = NewEntNo

    End Sub

    ''' <summary>
    ''' Hides the print controls and the entry-number labels; lblmode_DoubleClick toggles the two
    ''' labels back into view.
    ''' </summary>
    Sub AllHide()
        chksaveprint.Visible = False
        lblprint.Visible = False
        cmbprint.Visible = False
        LblEntno.Visible = False
        LblEntno1.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the user's rights for this menu item and branch into URights, shows them as letters,
    ''' and enables buttons to match.
    ''' </summary>
    Sub UserRights()

        Call Get_Right(UserCode, MDIParent1.IntimationToolStripMenuItem1.Tag, branch, 1, URights)
        Dim s As String = ""
        ' Example: with Add, Edit and Printing set to 1 and the rest 0, LblRight shows "AEP".
        If URights.Add = 1 Then s &= "A"
        If URights.Edit = 1 Then s &= "E"
        If URights.Del = 1 Then s &= "D"
        If URights.Fshow = 1 Then s &= "F"
        If URights.VEIW = 1 Then s &= "V"
        If URights.Printing = 1 Then s &= "P"
        LblRight.Text = s
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Save stays enabled when either Add or Edit is granted, because the same button serves
        ' both modes.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True

    End Sub

    ''' <summary>
    ''' Resets the entry panel to INSERT MODE with empty party, item, quantity and amount fields,
    ''' and restores the default date range and search options.
    ''' </summary>
    Sub clear()
        ComboBox1.SelectedIndex = 0

        ' Loads the configured print format into cmbprint on every reset.
        Call fillcomboprint("Print_Format")
        Panel1.Visible = True
        Panel3.Visible = False
        lblmode.BackColor = lbltitle.BackColor
        chkdatewise.Checked = True
        dtpickerfrom.Enabled = True
        dtpickerto.Enabled = True
        Gridtxtsrchpartyname.TextBox1.Enabled = False
        rbascending.Checked = True
        ' Print is switched off here on every reset, overriding what UserRights set during load.
        btnprint1.Enabled = False
        chkpartyname.Checked = False
        DtTimeDiscDt.Value = CDate(ServerDateTime)
        lblmode.Text = "INSERT MODE"
        gridtxtPartnm.TextBox1.Clear()
        gridtxtitemnm.TextBox1.Clear()
        gridtxtitemnm.gridvis()
        ' Same default date-range rule as in Load, repeated so a reset after save or delete
        ' restores it.
        If Convert.ToDateTime(ServerDateTime).Date >= fromdate And Convert.ToDateTime(ServerDateTime).Date <= todate Then
            DtTimeFrom.Text = fromdate
            DtTimeTo.Value = CDate(ServerDateTime)
        Else
            DtTimeFrom.Text = fromdate
            DtTimeTo.Text = todate
        End If
        TxtQty.Clear()
        TxtAmt.Clear()
        DtTimeDiscDt.Enabled = True
        gridtxtPartnm.Focus()

    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Reads the first ProValT for the given property name on the INTIMATION form and shows it
    ''' upper-cased in cmbprint. When no row matches, the combo text is left unchanged.
    ''' </summary>
    Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm='" & check & "' and ProForm='INTIMATION' and ProDsp='FT' "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            cmbprint.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Each panel's Paint handler hands that panel to GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    ''' <summary>
    ''' Opens the search panel at the top-left with an empty grid; save and delete follow the Edit
    ''' and Del rights, since a row picked here is edited.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Panel3.Show()
        DGV.DataSource = Nothing

        If DGV.Rows.Count > 0 Then
            DGV.Rows.Clear()
        End If
        lbltitle.Text = "CHIPS DISCOUNT SEARCH"
        Panel3.Left = 0
        Panel3.Top = 0
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Returns True when at least one TrnMINL line matches the chosen party, item and bill-date
    ''' range. The code reads dr5 after fillreder to decide.
    ''' </summary>
    Private Function Chk_Rcrd() As Boolean
        Dim Str As String = ""
        ' Line matches require that the header's IsEditDel is 'C', its supplier ledger name equals
        ' the party text, and its BillDt lies in the range. The line's item name must also equal
        ' the item text, and apostrophes are doubled before being placed in the literals.
        Str = "select distinct entno,Chips_Disc from trnminl where entno in " & _
              "(SELECT DISTINCT TrnMIN.EntNo " & _
              "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (TrnMIN.IsEditDel = 'C') " & _
              "AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & VB6.Format(DtTimeFrom.Text, "MM/dd/yyyy") & "' AND '" & VB6.Format(DtTimeTo.Text, "MM/dd/yyyy") & "')) " & _
              "and cditem in " & _
              "(SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE (MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "')) "
        fillreder(Str, "")
        If dr5.HasRows Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Validates the entry fields in a fixed order and stops at the first failure. It shows a
    ''' message, focuses the failing control and returns 1; it returns 0 when every check passes.
    ''' </summary>
    Private Function Chk_Blank() As Integer
        Dim val As Integer = 0
        Dim fdate As Date
        Dim tdate As Date
        ' Both range dates are converted up front, so unparseable text in either picker throws
        ' here, before any check runs.
        fdate = Convert.ToDateTime(DtTimeFrom.Text)
        tdate = Convert.ToDateTime(DtTimeTo.Text)

        If gridtxtPartnm.TextBox1.Text.Trim.Length <= 0 Then
            val = 1
            MsgBox("Please Enter Party Name", MsgBoxStyle.Information, devlop)
            gridtxtPartnm.Focus()
        ElseIf gridtxtitemnm.TextBox1.Text.Trim.Length <= 0 Then
            val = 1
            MsgBox("Please Enter Item Name", MsgBoxStyle.Information, devlop)
            gridtxtitemnm.Focus()
        ElseIf fdate < Convert.ToDateTime(fromdate) Or fdate > Convert.ToDateTime(ServerDateTime) Then
            val = 1
            MsgBox("Please Enter Valid From Date", MsgBoxStyle.Information, devlop)
            DtTimeFrom.Focus()
        ElseIf tdate < Convert.ToDateTime(fromdate) Or tdate > Convert.ToDateTime(ServerDateTime) Then
            val = 1
            MsgBox("Please Enter Valid To Date", MsgBoxStyle.Information, devlop)
            DtTimeTo.Focus()
        ElseIf Convert.ToDateTime(DtTimeFrom.Text) > Convert.ToDateTime(DtTimeTo.Text) Then
            val = 1
            MsgBox("From Date is must be less then To Date", MsgBoxStyle.Critical, devlop)
            DtTimeFrom.Focus()
        ElseIf Convert.ToDateTime(DtTimeTo.Text) < Convert.ToDateTime(DtTimeFrom.Text) Then
            val = 1
            MsgBox("To Date must be greter then From Date", MsgBoxStyle.Critical, devlop)
            DtTimeTo.Focus()
        ElseIf Convert.ToDateTime(DtTimeDiscDt.Text) < fromdate Or Convert.ToDateTime(DtTimeDiscDt.Text) > ServerDateTime Then
            val = 1
            MsgBox("Please Enter Valid Chips Disc Date", MsgBoxStyle.Critical, devlop)
            DtTimeDiscDt.Focus()
        End If
        Return val
    End Function

    ''' <summary>
    ''' Saves the discount in insert or edit mode. A transaction is opened on ConCommit before
    ''' validation, so every Exit Sub below still passes through Finally, which disposes the command
    ''' and transaction and closes the connection. Paths that exit before Commit commit nothing.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim cdsup As Integer = 0
        Dim cditm = 0
        Dim disdate As String
        Dim fdate As String
        Dim tdate As String
        Dim recdqty As Double = 0
        Dim str As String
        Dim itmstr As String
        Dim Chips_Disc As String = ""
        Dim pr As Integer

        ' Reuses the shared ConCommit connection and CmdCommit command; both are closed or
        ' disposed in Finally at the end of every run.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans

        fdate = VB6.Format(DtTimeFrom.Text, "MM/dd/yyyy")
        tdate = VB6.Format(DtTimeTo.Text, "MM/dd/yyyy")
        disdate = VB6.Format(DtTimeDiscDt.Text, "MM/dd/yyyy")

        Try
            ' Rights are checked again on each click: Add for inserts and Edit for edits.
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            ' Without the right for the current mode, the form is reset and the save stops.
            If btnsave1.Enabled = False Then Call clear()
            If btnsave1.Enabled = False Then Exit Sub
            If Chk_Blank() = 1 Then Exit Sub

            ' When no lines match, the save stops here without writing anything.
            If Chk_Rcrd() = False Then
                MsgBox("Recodr Not Found", MsgBoxStyle.Information, devlop)
                Exit Sub
            Else
                ' Totals RecdQty for the same matching lines, grouped by supplier and item. Only
                ' the first group's values are read into cdsup, cditm and recdqty.
                str = "Set Transaction Isolation Level Read Uncommitted SELECT TrnMIN.CdSupplier AS CdSupplier, TrnMINL.CdItem, SUM(TrnMINL.RecdQty) AS RecdQty " & _
                "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo WHERE TrnMINL.EntNo IN " & _
                "(SELECT DISTINCT TrnMIN.EntNo FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE " & _
                "(TrnMIN.IsEditDel = 'C') AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & fdate & "' AND '" & tdate & "')) " & _
                "AND TrnMINL.CdItem IN " & _
                "(SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE " & _
                "(MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "')) " & _
                "GROUP BY TrnMIN.CdSupplier, TrnMINL.CdItem "
                Call fillreder(str, "")

                ' When no group is returned, supplier, item and quantity stay 0 and are written
                ' that way.
                If dr5.HasRows Then
                    dr5.Read()
                    cdsup = dr5.Item(0)
                    cditm = dr5.Item(1)
                    recdqty = dr5.Item(2)
                End If

                If ComboBox1.SelectedIndex = 1 Then
                    Chips_Disc = Convert.ToString(ComboBox1.SelectedItem)
                    Chips_Disc &= Convert.ToString(TxtAmt.Text)
                Else
                    Chips_Disc = Convert.ToString(TxtAmt.Text)
                End If

                ' Insert path: first stamp the discount and its date on every matching line, then
                ' record the header row.
                If lblmode.Text = "INSERT MODE" Then
                    str = "UPDATE trnminl set chips_disc=" & Convert.ToDouble(Chips_Disc) & ", chips_disc_date='" & disdate & "' " & _
                          "Where entno in (SELECT DISTINCT TrnMIN.EntNo " & _
                          "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN " & _
                          "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (TrnMIN.IsEditDel = 'C') " & _
                          "AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & fdate & "' AND '" & tdate & "')) " & _
                          "and cditem in (SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE (MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "'))"
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ' ins receives the number of TrnMINL lines updated; it alone decides the
                    ' commit below.
                    ins = CmdCommit.ExecuteNonQuery

                    ' The header keeps the range, the summed quantity and the user and host, and
                    ' its IsEditDel is 'C'. Later edits and deletes rely on that range.
                    str = "insert into TrnChipsDisc (Entno,CdSupplier,CdItem,Qty,Dis_Amt,Disc_Date,IsEditDel,From_Date,To_Date,cdUser,Host) Values (" _
                    & NewEntNo & "," & cdsup & "," & cditm & "," & recdqty & ", " & Convert.ToDouble(Chips_Disc) & ",'" & disdate & "','C','" & fdate & "','" & tdate & "','" & UserCode & "','" & host1 & "')"
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    pr = CmdCommit.ExecuteNonQuery
                    ' Commit happens only when at least one line was updated. Otherwise the
                    ' transaction is left open, and closing the connection in Finally discards
                    ' both statements.
                    If ins > 0 Then
                        Trans.Commit()
                        MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                        Call clear()
                        Call codegenerate()

                    Else
                        MsgBox("Data Is Not Inserted, Please Enter Valid From Date or To Date", MsgBoxStyle.Information, devlop)
                    End If
                End If

                ' Edit path: clear the discount the old entry applied, retire the old header as
                ' 'E', apply the new discount and insert a replacement header under NewEntNo.
                If lblmode.Text = "EDIT MODE" Then
                    OldEntNo = 0
                    ' The old entry number comes from the label that DGV_DoubleClick filled from
                    ' the grid row.
                    OldEntNo = CInt(LblEntno1.Text)
                    If MsgBox("Are You Sure Want To Update Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    str = "select * from trnchipsdisc where iseditdel='C' and entno=" & OldEntNo & ""
                    fillreder(str, "")
                    ' The reset uses the old header's own item, supplier and stored
                    ' From_Date/To_Date, so lines covered by the old range are cleared even if the
                    ' range has now changed.
                    If dr5.HasRows Then
                        dr5.Read()
                        str = "update TrnMinl set Chips_Disc = 0 where cditem=" & Val(dr5.Item("CdItem")) & " AND entno in (select entno from trnmin where BillDt between '" & VB6.Format(dr5.Item("From_Date"), "dd/mmm/yyyy") & "' and '" & VB6.Format(dr5.Item("To_Date"), "dd/mmm/yyyy") & "' AND cdsupplier=" & Val(dr5.Item("cdsupplier")) & " AND iseditdel='C')"
                    End If
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery
                    ' The old header is kept but marked 'E', with the user, time and host recorded
                    ' in the Del columns.
                    str = "update trnchipsdisc set iseditdel='E' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where entno=" & OldEntNo & ""
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery

                    ' Applies the new discount with the same matching rules as the insert path,
                    ' using the range currently on screen.
                    str = "UPDATE trnminl set chips_disc=" & Convert.ToDouble(Chips_Disc) & ", chips_disc_date='" & disdate & "' " & _
                          "Where entno in (SELECT DISTINCT TrnMIN.EntNo " & _
                          "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN " & _
                          "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (TrnMIN.IsEditDel = 'C') " & _
                          "AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & VB6.Format(DtTimeFrom.Text, "MM/dd/yyyy") & "' AND '" & VB6.Format(DtTimeTo.Text, "MM/dd/yyyy") & "')) " & _
                          "and cditem in (SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE (MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "')) "
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery
                    ' The replacement header takes the fresh NewEntNo, so an edited entry's number
                    ' changes.
                    str = "insert into TrnChipsDisc (Entno,CdSupplier,CdItem,Qty,Dis_Amt,Disc_Date,IsEditDel,From_Date,To_Date,CdUser,Host) Values (" _
                    & NewEntNo & "," & cdsup & "," & cditm & "," & recdqty & ", " & Convert.ToDouble(Chips_Disc) & ",'" & disdate & "','C','" & fdate & "','" & tdate & "','" & UserCode & "', " & "'" & host1 & "')"
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery

                    ' In edit mode the commit is unconditional; ins here only reflects the final
                    ' insert and controls the success message and reset.
                    Trans.Commit()
                    If ins > 0 Then
                        MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                        Call clear()
                        Call codegenerate()

                    End If
                End If
            End If

        Catch Exp As Exception
            ' Any failure rolls back the transaction if it is still tied to a connection; a failed
            ' rollback is reported separately before the general message.
            Try
                If Not Trans.Connection Is Nothing Then
                    Trans.Rollback()
                End If
            Catch ExpRollback As SqlException
                If Not Trans.Connection Is Nothing Then
                    MsgBox("An exception of type " & ExpRollback.GetType().ToString() & _
                    " was encountered while attempting to roll back the transaction.")
                End If
            End Try

            MsgBox("Data Not Inserted " & vbCr & "An exception of type " & Exp.GetType().ToString() & _
            " was encountered while inserting the data.")

        Finally

            ' Runs on every exit from the Try, including the early Exit Sub paths, so ConCommit
            ' never stays open after a click.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Starts a fresh entry: re-applies the Add right, resets the form to INSERT MODE and fetches a
    ''' new entry number.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Call clear()
        Call codegenerate()
    End Sub


    ''' <summary>
    ''' Unchecking clears the search party text, and searching then adds no party filter because
    ''' that filter depends on the text being non-empty.
    ''' </summary>
    Private Sub chkpartyname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpartyname.CheckedChanged
        If chkpartyname.Checked = True Then
            Gridtxtsrchpartyname.TextBox1.Enabled = True
            Gridtxtsrchpartyname.TextBox1.Focus()
        Else
            Gridtxtsrchpartyname.TextBox1.Text = ""
            Gridtxtsrchpartyname.gridvis()
            Gridtxtsrchpartyname.TextBox1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Unchecking resets both pickers to the server date and disables them; searching then skips
    ''' the date filter, which depends on this checkbox.
    ''' </summary>
    Private Sub chkdatewise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdatewise.CheckedChanged
        If chkdatewise.Checked = True Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
            dtpickerfrom.Focus()
        Else
            dtpickerto.Value = CDate(ServerDateTime)
            dtpickerfrom.Value = CDate(ServerDateTime)
            dtpickerfrom.Enabled = False
            dtpickerto.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Lists active ('C') TrnChipsDisc rows with party and item names. The list is optionally
    ''' filtered by party name and by discount date, and it is ordered by party, amount and item.
    ''' </summary>
    Sub searching()
        Dim str As String = ""
        Dim WHERESTR As String = ""
        ' Each optional filter begins with AND, so it can be appended after the fixed IsEditDel
        ' condition.
        If Gridtxtsrchpartyname.TextBox1.Text.Trim.Length > 0 Then WHERESTR = "AND (MstLedger.LedNmE = '" & Gridtxtsrchpartyname.TextBox1.Text.Trim.Replace("'", "''") & "')"
        If chkdatewise.Checked = True Then
            WHERESTR = WHERESTR + "AND (TrnChipsDisc.Disc_Date BETWEEN '" & VB6.Format(dtpickerfrom.Text, "MM/dd/yyyy") & "' AND '" & VB6.Format(dtpickerto.Text, "MM/dd/yyyy") & "')"
        End If
        ' The column aliases here are the names DGV_DoubleClick reads back, so renaming one breaks
        ' loading a row for edit.
        str = "SELECT MstLedger.LedNmE AS LedNmE, MstItm.ItemNmE, round(TrnChipsDisc.Dis_Amt,2) as Dis_Amt, " & _
              "TrnChipsDisc.Disc_Date, TrnChipsDisc.Qty, TrnChipsDisc.EntNo,TrnChipsDisc.From_Date, TrnChipsDisc.To_Date " & _
              "FROM TrnChipsDisc INNER JOIN MstLedger ON TrnChipsDisc.CdSupplier = MstLedger.CdLed INNER JOIN " & _
              "MstItm ON TrnChipsDisc.CdItem = MstItm.CdItem  WHERE TrnChipsDisc.IsEditDel = 'C' " & _
              " " & WHERESTR & " ORDER BY MstLedger.LedNmE, TrnChipsDisc.Dis_Amt, MstItm.ItemNmE "
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(str, cn)
        adp = New SqlClient.SqlDataAdapter(cmd)
        dset.Reset()
        adp.Fill(dset)
        cn.Close()
        ' Qty, Disc_Date, EntNo and the range dates are hidden but must stay in the grid, because
        ' the edit load reads them from the current row.
        DGV.DataSource = dset.Tables(0)
        DGV.Columns("Qty").Visible = False
        DGV.Columns("Disc_Date").Visible = False
        DGV.Columns("EntNo").Visible = False
        DGV.Columns("From_Date").Visible = False
        DGV.Columns("To_Date").Visible = False
        DGV.Columns("LedNmE").HeaderText = "Party Name"
        DGV.Columns("LedNmE").Width = 250
        DGV.Columns("ItemNmE").HeaderText = "Item Name"
        DGV.Columns("ItemNmE").Width = 250
        DGV.Columns("Dis_Amt").HeaderText = "Dis Amt"
        DGV.Columns("Dis_Amt").Width = 40
    End Sub

    Private Sub btnfind1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        Call searching()
    End Sub


    ''' <summary>
    ''' Returns from the search panel to the entry panel without changing the loaded values or mode.
    ''' </summary>
    Private Sub btnclose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        lbltitle.Text = "CHIPS DISCOUNT ENTRY"
        Panel3.Visible = False
    End Sub

    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel7.Paint
        GropboxRePaint(Panel7)
    End Sub

    ''' <summary>
    ''' Copies the selected search row into the entry fields and switches to EDIT MODE. The discount
    ''' date is locked, and save and delete then work on that entry number.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Dim st As String
        gridtxtPartnm.TextBox1.Text = DGV.CurrentRow.Cells("LedNmE").Value
        gridtxtitemnm.TextBox1.Text = DGV.CurrentRow.Cells("ItemNmE").Value
        TxtQty.Text = DGV.CurrentRow.Cells("Qty").Value
        TxtAmt.Text = DGV.CurrentRow.Cells("Dis_Amt").Value
        DtTimeDiscDt.Text = DGV.CurrentRow.Cells("Disc_Date").Value
        LblEntno1.Text = DGV.CurrentRow.Cells("EntNo").Value
        DtTimeFrom.Text = DGV.CurrentRow.Cells("From_Date").Value
        DtTimeTo.Text = DGV.CurrentRow.Cells("To_Date").Value
        ' A negative amount is split into sign and magnitude. Example: -12.5 splits on "-" into ""
        ' and "12.5", so TxtAmt shows 12.5 and the combo moves to index 1.
        If DGV.CurrentRow.Cells("Dis_Amt").Value < 0 Then
            st = DGV.CurrentRow.Cells("Dis_Amt").Value.ToString
            Dim arr() As String = st.Split("-")
            TxtAmt.Text = arr(1)
            ComboBox1.SelectedIndex = 1
        Else
            ComboBox1.SelectedIndex = 0
        End If
        Panel3.Hide()
        ' The mode text is what btnsave1_Click and btndelete1_Click compare against, so it must
        ' match those strings exactly.
        lblmode.Text = "EDIT MODE"
        DtTimeDiscDt.Enabled = False
        gridtxtitemnm.Focus()
        gridtxtPartnm.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the loaded entry: marks its header 'D' and sets chips_disc to 0 on the matching
    ''' lines, inside the same kind of transaction that save uses. It does nothing outside EDIT
    ''' MODE.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Dim cdsup As Integer = 0
        Dim cditm = 0
        Dim disdate As String
        Dim fdate As String
        Dim tdate As String
        Dim recdqty As Double = 0
        Dim str As String
        Dim itmstr As String
        Dim Chips_Disc As String = ""

        ' The check runs before the transaction opens, so clicking in insert mode touches no
        ' connection.
        If lblmode.Text <> "EDIT MODE" Then Exit Sub
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans

        fdate = VB6.Format(DtTimeFrom.Text, "MM/dd/yyyy")
        tdate = VB6.Format(DtTimeTo.Text, "MM/dd/yyyy")
        disdate = VB6.Format(DtTimeDiscDt.Text, "MM/dd/yyyy")
        If lblmode.Text = "EDIT MODE" Then
            Try
                ' Answering No skips all statements; Finally still closes the connection and
                ' disposes the transaction.
                If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

                    str = "Set Transaction Isolation Level Read Uncommitted SELECT TrnMIN.CdSupplier AS CdSupplier, TrnMINL.CdItem, SUM(TrnMINL.RecdQty) AS RecdQty " & _
                    "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo WHERE TrnMINL.EntNo IN " & _
                    "(SELECT DISTINCT TrnMIN.EntNo FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE " & _
                    "(TrnMIN.IsEditDel = 'C') AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & fdate & "' AND '" & tdate & "')) " & _
                    "AND TrnMINL.CdItem IN " & _
                    "(SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE " & _
                    "(MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "')) " & _
                    "GROUP BY TrnMIN.CdSupplier, TrnMINL.CdItem "
                    Call fillreder(str, "")

                    If dr5.HasRows Then
                        dr5.Read()
                        cdsup = dr5.Item(0)
                        cditm = dr5.Item(1)
                        recdqty = dr5.Item(2)
                    End If
                    If ComboBox1.SelectedIndex = 1 Then
                        Chips_Disc = Convert.ToString(ComboBox1.SelectedItem)
                        Chips_Disc &= Convert.ToString(TxtAmt.Text)
                    Else
                        Chips_Disc = Convert.ToString(TxtAmt.Text)
                    End If

                    ' The header is marked by the entry number shown in LblEntno1.
                    str = "update trnchipsdisc set iseditdel='D' ,DelCdUser='" & UserCode.ToString & "',DelUserDt=GetDate(),DelHost='" & host1.ToString & "' where entno=" & LblEntno1.Text & ""
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery

                    ' Line matching uses the party, item and range currently on screen, not the
                    ' values stored in the header.
                    str = "UPDATE trnminl set chips_disc=0.0, chips_disc_date='" & disdate & "' " & _
                          "Where entno in (SELECT DISTINCT TrnMIN.EntNo " & _
                          "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN " & _
                          "MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (TrnMIN.IsEditDel = 'C') " & _
                          "AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & VB6.Format(DtTimeFrom.Text, "MM/dd/yyyy") & "' AND '" & VB6.Format(DtTimeTo.Text, "MM/dd/yyyy") & "')) " & _
                          "and cditem in (SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE (MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "')) "
                    CmdCommit.CommandText = str
                    CmdCommit.Connection = ConCommit
                    ins = CmdCommit.ExecuteNonQuery
                    ' The commit is unconditional once both statements run; ins only decides
                    ' whether the success message and reset follow.
                    Trans.Commit()
                    If ins > 0 Then
                        MsgBox("Data Is Delete Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                        Call clear()
                        Call codegenerate()

                    End If
                End If
            Catch Exp As Exception
                Try
                    If Not Trans.Connection Is Nothing Then
                        Trans.Rollback()
                    End If
                Catch ExpRollback As SqlException
                    If Not Trans.Connection Is Nothing Then
                        MsgBox("An exception of type " & ExpRollback.GetType().ToString() & _
                        " was encountered while attempting to roll back the transaction.")
                    End If
                End Try

                MsgBox("Data Not Inserted " & vbCr & "An exception of type " & Exp.GetType().ToString() & _
                " was encountered while inserting the data.")
            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                Trans.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter on these fields validates the whole entry first and moves to the next control only
    ''' when Chk_Blank returns 0.
    ''' </summary>
    Private Sub TxtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQty.KeyPress, DtTimeFrom.KeyPress, DtTimeDiscDt.KeyPress, ComboBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Chk_Blank() = 1 Then Exit Sub
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Enter in the party or item picker passes through the same full validation before tabbing on.
    ''' </summary>
    Private Sub gridtxtPartnm_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtPartnm.TKeyPress, gridtxtitemnm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            If Chk_Blank() = 1 Then Exit Sub
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub DtTimeTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DtTimeTo.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Enter in the amount field moves focus straight to the save button without validating.
    ''' </summary>
    Private Sub TxtAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On leaving the To date, validates the entry, confirms that matching lines exist, and fills
    ''' TxtQty with their total received quantity rounded to a whole number.
    ''' </summary>
    Private Sub DtTimeTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtTimeTo.LostFocus
        Dim str As String

        If Chk_Blank() = 1 Then Exit Sub
        If Chk_Rcrd() = False Then
            MsgBox("Record not Found")
            gridtxtPartnm.Focus()
            Exit Sub
        Else
            str = "select round(sum(RecdQty),0) as RecdQty from trnminl where entno in " & _
              "(SELECT DISTINCT TrnMIN.EntNo " & _
              "FROM TrnMINL INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (TrnMIN.IsEditDel = 'C') " & _
              "AND (MstLedger.LedNmE = '" & gridtxtPartnm.TextBox1.Text.Trim.Replace("'", "''") & "') AND (TrnMIN.BillDt BETWEEN '" & VB6.Format(DtTimeFrom.Text, "MM/dd/yyyy") & "' AND '" & VB6.Format(DtTimeTo.Text, "MM/dd/yyyy") & "')) " & _
              "and cditem in " & _
              "(SELECT DISTINCT TrnMINL.CdItem FROM TrnMINL INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem  WHERE (MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Trim.Replace("'", "''") & "'))"
            ' Val turns an empty or non-numeric scalar result into 0, so TxtQty never receives
            ' blank text.
            TxtQty.Text = Val(CmdExeScalar(str, ""))
            ComboBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the mode label toggles the entry-number labels that AllHide hides on load.
    ''' </summary>
    Private Sub lblmode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        If LblEntno.Visible = False And LblEntno1.Visible = False Then
            LblEntno.Visible = True
            LblEntno1.Visible = True
        Else
            LblEntno.Visible = False
            LblEntno1.Visible = False
        End If
    End Sub
End Class
End Namespace
