' Drives a physical dispatch entry screen: loading restores a saved checkbox, connects, proposes
' the next entry number, series and document number, hides grid columns, picks the print format,
' wires the lookup boxes to their queries and applies user rights. The query methods all reuse the
' shared cn, cmd and dr, and each one closes cn and opens it again itself. The grid MSF is edited
' through the floating textbox Txtset placed over the current cell. On Enter, Txtset writes the
' quantity to column 13, checks it against the pending quantity in column 11, marks column 15 and
' moves down a row, while every text change recomputes the total weight.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_PhysicalDispatchMachine
    Inherits System.Windows.Forms.Form

    Dim dset As New DataSet
    Dim ds As New DataSet
    Dim dsCname As New DataSet
    Dim adp As New SqlClient.SqlDataAdapter
    Dim Pline As Integer = 0
    ''' <summary>
    ''' INI file that holds the save-and-print checkbox setting read during Load.
    ''' </summary>
    Dim sPath As String = "C:\Windows\X.ini"
    Dim f As Integer = 0, k As Integer = 0, j As Integer = 0
    ''' <summary>
    ''' Running total of quantity times unit weight over all grid rows, rebuilt from scratch on each
    ''' Txtset change.
    ''' </summary>
    Dim totweight1 As Double = 0

    ''' <summary>
    ''' Lays Txtset exactly over MSF's current cell. The grid reports cell geometry in twips, and
    ''' dividing by 15 turns that into pixels at 96 DPI.
    ''' </summary>
    Private Sub SetTextBox()
        Txtset.Left = MSF.Left + MSF.CellLeft / 15
        Txtset.Top = MSF.Top + MSF.CellTop / 15
        Txtset.Height = MSF.CellHeight / 15
        Txtset.Width = MSF.CellWidth / 15
        Txtset.Visible = True
        Txtset.Text = MSF.Text
        ' Home then Shift+End selects the copied text, so the first keystroke replaces the old
        ' value instead of appending to it.
        SendKeys.Send("{Home}+{End}")
        Txtset.Focus()
    End Sub


    Private Sub Frm_PhysicalDispatchMachine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        '================================Controling Check  Box ==================================
        sValue = INIRead(sPath, "PDMchk", "PDM_chk", "False")
        ' The stored text is converted to Boolean; "False" is passed as the fallback value for the
        ' key.
        If sValue Then
            chksaveprint.Checked = True
        Else
            chksaveprint.Checked = False
        End If
        ' The connection must be set up before codegenerate, fillseries and fillcomboprint, which
        ' all run queries on cn.
        Call condb()
        CenterForm(Me)
        Call ServerDate()

        Call codegenerate()
        Call fillseries()
        Call DispGrid()
        Call fillcomboprint("Print_Format")

        Panel2.visible = False
        GridtxtdispatchPartyNm.DbQuery = "SELECT LedNmE FROM MstLedger WHERE AccTy = 'SD' and Approve='1' order by LedNmE"
        GridtxtdispatchPartyNm.fieldnm = "LedNmE"
        GridtxtdispatchPartyNm.TabNm = "MstLedger"

        GridtxtParty.DbQuery = "SELECT LedNmE FROM MstLedger WHERE AccTy = 'SD' and Approve='1' order by LedNmE"
        GridtxtParty.fieldnm = "LedNmE"
        GridtxtParty.TabNm = "MstLedger"

        ' The list shows values such as "A-12" built from Series and DocNo of rows with IsEditDel
        ' = 'C'; fieldnm repeats the same expression rather than a column name.
        Gridtxtdispatchno.DbQuery = "SELECT LTRIM(RTRIM(Series)) + '-' + LTRIM(RTRIM(STR(DocNo))) AS Series FROM  TrnEQP WHERE IsEditDel = 'C' ORDER BY DocNo"
        Gridtxtdispatchno.fieldnm = "LTRIM(RTRIM(Series)) + '-' + LTRIM(RTRIM(STR(DocNo)))"
        Gridtxtdispatchno.TabNm = "TrnEqp"

        ' Both dispatch searches are limited to the current branch and to rows whose Data is
        ' 'PDP'.
        Gridtxtpdpnosearch.DbQuery = "SELECT DISTINCT Series " & _
                              "FROM TrnPhysicalDispatch  " & _
                              "WHERE BranchNo = '" & branchno.ToString() & "' " & _
                              "AND Data = 'PDP' ORDER BY Series"
        Gridtxtpdpnosearch.fieldnm = "Series"
        Gridtxtpdpnosearch.TabNm = "TrnPhysicalDispatch"


        Gridtxtdspno.DbQuery = "SELECT DISTINCT DispatchNo " & _
                              "FROM TrnPhysicalDispatch " & _
                              "WHERE TrnPhysicalDispatch.Data = 'PDP' " & _
                              "AND TrnPhysicalDispatch.BranchNo = '" & branchno.ToString() & "'  ORDER BY TrnPhysicalDispatch.DispatchNo"
        Gridtxtdspno.fieldnm = "DispatchNo"
        Gridtxtdspno.TabNm = "TrnPhysicalDispatch"

        mtbphysicaldispdate.Text = ServerDateTime

        Call UserRights()

        ' Non-admin users cannot change the generated date, series or number; only admins may
        ' override them.
        If ADminlog = False Then
            mtbphysicaldispdate.ReadOnly = True
            Gridtxtphysicaldispseries.TextBox1.ReadOnly = True
            txtphysicaldispno.ReadOnly = True
        Else
            mtbphysicaldispdate.ReadOnly = False
            Gridtxtphysicaldispseries.TextBox1.ReadOnly = False
            txtphysicaldispno.ReadOnly = False
        End If

        ' The PDP date range filter starts switched on, with its from/to pickers enabled.
        chkpdpdate.Checked = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True
    End Sub


    ''' <summary>
    ''' frmset runs after InitializeComponent because it works on the controls that call creates.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub
    Sub UserRights()
        ' Fills URights for this user, branch and menu item; the form reads only the flags below.
        Call Get_Right(UserCode, MDIParent1.PhysicalDispatchMachineToolStripMenuItem.Tag, branch, 1, URights)
        Dim get_rights As String = ""
        '....if the user is allwed to Add...
        If (URights.Add = 1) Then get_rights = get_rights & "A"
        '....if the user is allwed to Edit...
        If (URights.Edit = 1) Then get_rights = get_rights & "E"
        '....if the user is allwed to Delete...
        If (URights.Del = 1) Then get_rights = get_rights & "D"
        '....if the user is allwed to See All...
        If (URights.Fshow = 1) Then get_rights = get_rights & "F"
        '....if the user is allwed to View...
        If (URights.VEIW = 1) Then get_rights = get_rights & "V"
        '....if the user is allwed to Print...
        If (URights.Printing = 1) Then get_rights = get_rights & "P"
        ' Shows the granted rights as letters in the order A, E, D, F, V, P, e.g. add plus print
        ' gives "AP".
        LblRight.Text = get_rights

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Saving covers both new entries and edits, so the button stays enabled if either right is
        ' granted.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub


    Sub codegenerate()
        Try
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnPhysicalDispatch where EntNo/1000000=@Branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", branch)
            ' Closing first makes Open succeed even if an earlier method left cn open.
            cn.Close()
            cn.Open()
            Dim lastNo As String = cmd.ExecuteScalar
            ' ExecuteScalar returns Nothing when the branch has no rows, and in VB a Nothing
            ' string compares equal to "", so that case starts the sequence.
            If lastNo = "" Then
                txtcodeno.Text = branch & "000001"
            Else
                txtcodeno.Text = CInt(lastNo) + 1

            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure txtcodeno is emptied so an earlier number is not reused.
            txtcodeno.Text = ""
            MsgBox(ex.Message)
        End Try
        cn.Close()

    End Sub

    Sub fillseries()
        cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='Physical_Disp_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            ' A single space or NULL stored as the series is treated as no default series.
            If Not CStr(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                Gridtxtphysicaldispseries.TextBox1.Text = dr.GetString(0)
                Gridtxtphysicaldispseries.gridvis()
            Else
                Gridtxtphysicaldispseries.TextBox1.Text = ""
                Gridtxtphysicaldispseries.gridvis()
            End If
        End If
        cn.Close()


        Dim No As Double
        ' Only rows with IsEditDel = 'C' in this branch count. A maximum of 57 gives 58, and no
        ' matching rows makes MAX return NULL, which gives 1.
        sql = "select Max(PhysicalDispNo) from TrnPhysicalDispatch where Series = @Series and IsEditDel='C' And TrnPhysicalDispatch.BranchNo=@BranchNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", Gridtxtphysicaldispseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                ' The column is read as a 64-bit integer.
                No = dr.GetInt64(0)
                No = No + 1
                txtphysicaldispno.Text = CStr(No)
            Else
                txtphysicaldispno.Text = CStr(1)
            End If
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' FUCUNTION FOR FILL COMBOBOX OF PRINT REPORT
    ''' </summary>
    ''' <param name="check"></param>
    ''' <remarks></remarks>
    Sub fillcomboprint(ByVal check As String)
        ' check selects the property by ProNm. The value is upper-cased into cmbprint, and if no
        ' row matches the combo text stays as it was.
        sql = "select ProValT from MstProperty where ProNm=@ProNm and ProForm='PhyDisp' and ProDsp='FT' "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ProNm", check)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cmbprint.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Zero width hides these columns, which keep data without showing it; columns 9, 11, 13, 14,
    ''' 15 and 17 used by the editing code stay visible.
    ''' </summary>
    Private Sub DispGrid()
        MSF.set_ColWidth(1, 0)
        MSF.set_ColWidth(2, 0)
        MSF.set_ColWidth(4, 0)
        MSF.set_ColWidth(6, 0)
        MSF.set_ColWidth(8, 0)
        MSF.set_ColWidth(12, 0)
        MSF.set_ColWidth(16, 0)
    End Sub
    Private Sub Txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtset.KeyPress
        ' Each keystroke goes through onlynumber, and the character code it returns replaces the
        ' typed key.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), Txtset))

        ' Enter commits the editor text to the current cell before any checks run.
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = Txtset.Text
            ' Only a non-zero quantity in column 13 is checked against the pending quantity in
            ' column 11. With 10 pending, entering 12 clears the cell and reopens the editor on
            ' it.
            If MSF.Col = 13 And Val(MSF.get_TextMatrix(MSF.Row, 13)) <> 0 Then
                If lblmode.Text = "INSERT MODE" Then
                    ' In insert mode the quantity is compared with the raw cell text of column 11;
                    ' the other branch converts both sides with Val.
                    If Val(MSF.get_TextMatrix(MSF.Row, 13)) <= MSF.get_TextMatrix(MSF.Row, 11) Then
                        If MSF.get_TextMatrix(MSF.Row, 13) = "" Then MSF.set_TextMatrix(MSF.Row, 13, "0.00")
                        MSF.set_TextMatrix(MSF.Row, 13, VB6.Format(MSF.get_TextMatrix(MSF.Row, 13), "0.00"))
                    Else
                        MsgBox("Qty Must Be Less Then The Pending Qty.", MsgBoxStyle.Information, MsgTitle)
                        MSF.Row = MSF.Row
                        MSF.Col = 13
                        MSF.set_TextMatrix(MSF.Row, 13, "")
                        Call SetTextBox()
                        Exit Sub
                    End If
                Else
                    If Val(MSF.get_TextMatrix(MSF.Row, 13)) <> 0 Then
                        If Val(MSF.get_TextMatrix(MSF.Row, 13)) <= Val(MSF.get_TextMatrix(MSF.Row, 11)) Then
                            If MSF.get_TextMatrix(MSF.Row, 13) = "" Then MSF.set_TextMatrix(MSF.Row, 13, "0.00")
                            MSF.set_TextMatrix(MSF.Row, 13, VB6.Format(MSF.get_TextMatrix(MSF.Row, 13), "0.00"))
                        Else
                            MsgBox("Qty Must Be Less Then The Pending Qty.", MsgBoxStyle.Information, MsgTitle)
                            MSF.Row = MSF.Row
                            MSF.Col = 13
                            MSF.set_TextMatrix(MSF.Row, 13, "")
                            Call SetTextBox()
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Column 15 shows whether column 13 plus column 14 reaches the total in column 9. With
            ' 20 in column 9 and 15 in column 14, entering 5 gives YES on yellow and 3 gives NO on
            ' pink. A sum above 20 leaves the marker unchanged.
            If Val(MSF.get_TextMatrix(MSF.Row, 13)) + Val(MSF.get_TextMatrix(MSF.Row, 14)) = Val(MSF.get_TextMatrix(MSF.Row, 9)) Then
                MSF.set_TextMatrix(MSF.Row, 15, "YES")
                ' CellBackColor colours the current cell, so Col is moved to 15 to colour it and
                ' then back to 13.
                MSF.Col = 15
                MSF.CellBackColor = Color.Yellow
                MSF.Col = 13
            ElseIf Val(MSF.get_TextMatrix(MSF.Row, 13)) + Val(MSF.get_TextMatrix(MSF.Row, 14)) < Val(MSF.get_TextMatrix(MSF.Row, 9)) Then
                MSF.set_TextMatrix(MSF.Row, 15, "NO")
                MSF.Col = 15
                MSF.CellBackColor = Color.Pink
                MSF.Col = 13
            End If
            ' The second-to-last row is the last one edited; after it the editor hides and focus
            ' goes to Save, otherwise editing goes on at column 13 of the next row.
            If MSF.Row = MSF.Rows - 2 Then
                Txtset.Visible = False
                btnsave1.Focus()
            Else
                MSF.Row = MSF.Row + 1
                MSF.Col = 13
                Call SetTextBox()
            End If
        End If
    End Sub

    Private Sub Txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.Leave
        Txtset.Visible = False
    End Sub

    ''' <summary>
    ''' The total reads the grid cells, not Txtset, so the row being typed into counts with its
    ''' committed value until Enter copies the text. For example, rows 2 × 1.5 and 4 × 0.25 give
    ''' "Total Weight : 4.00".
    ''' </summary>
    Private Sub Txtset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.TextChanged
        If MSF.Col = 13 Then
            totweight1 = 0
            For i As Integer = 1 To MSF.Rows - 1
                totweight1 = totweight1 + Val(MSF.get_TextMatrix(i, 13)) * Val(MSF.get_TextMatrix(i, 17))
                LBLEFTtotweight.Text = "Total Weight : " & VB6.Format(totweight1, "0.00")
            Next
        End If
    End Sub

    Private Sub Frm_PhysicalDispatchMachine_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub


    ''' <summary>
    ''' Each panel restyles itself through GropboxRePaint whenever it repaints.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub


    ''' <summary>
    ''' Enter moves focus through the header fields in a fixed order: series, number, date, party.
    ''' </summary>
    Private Sub Gridtxtphysicaldispseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtphysicaldispseries.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            txtphysicaldispno.Focus()
        End If
    End Sub

    Private Sub txtphysicaldispno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtphysicaldispno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            mtbphysicaldispdate.Focus()
        End If
    End Sub

    Private Sub mtbphysicaldispdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbphysicaldispdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' An empty masked date shows only its separators, and in that case the server date is
            ' filled back in before moving on.
            If mtbphysicaldispdate.Text.Trim = "/  /" Then
                mtbphysicaldispdate.Text = ServerDateTime
            End If
            GridtxtdispatchPartyNm.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the dispatch number moves focus to the transporter name.
    ''' </summary>
    Private Sub Gridtxtdispatchno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtdispatchno.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            txttranspoternm.Focus()
        End If
    End Sub

End Class
End Namespace
