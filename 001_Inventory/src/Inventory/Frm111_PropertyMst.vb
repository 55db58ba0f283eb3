' Maintains the MstProperty settings table one property group (proform) at a time. Cmb_Fill lists
' the groups in both CmbGrp and the Ts1 tabs. Choosing a group reloads two views: List_Fill puts
' rows whose prodsp starts with 'L' into the Clb checklist, and Flex_Fill puts all other rows into
' the MSF grid. Edits made in the checklist, the overlaid txtset box or the cmbset combo are not
' written at once; each one appends an UPDATE statement to updatequery, insert runs the queue on
' save, and cancel reloads the data and drops the queue. A further button recomputes physical
' dispatch status straight in the database.
Namespace Inventory
Public Class Frm111_PropertyMst

    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim ds As New DataSet
    ''' <summary>
    ''' i is a scratch counter reused by the fill methods. j is both the next free slot in
    ''' updatequery and the number of statements queued so far.
    ''' </summary>
    Dim i, j As Integer
    ''' <summary>
    ''' Pending UPDATE statements shared by the checklist, text box and combo handlers, insert and
    ''' cancel. Each append uses slot j and then grows the array by one, so slot j always exists for
    ''' the next append.
    ''' </summary>
    Dim updatequery(10) As String
    Dim SQL As String

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Loads the 'L' rows of the selected group into Clb. Each item's text is the name, padded with
    ''' 100 spaces, followed by the autono. Clb_SelectedIndexChanged recovers the autono from the
    ''' end of that text. An item is checked when provaln is nonzero.
    ''' </summary>
    Private Sub List_Fill()

        SQL = " select pronm,autono,provaln from MstProperty  where proform = @proform  and   left(prodsp,1) = 'L' order by autono "
        ' Closing first lets Open succeed whether or not the connection was left open by an
        ' earlier call.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(SQL, cn)
        cmd.Parameters.AddWithValue("@proform", CmbGrp.Text)
        dr = cmd.ExecuteReader
        Clb.Items.Clear()
        i = 0
        While dr.Read()

            Clb.Items.Add(dr.GetString(0) & Space(100) & Convert.ToString(dr.GetInt32(1)))
            ' i matches the index of the item just added, because the list was cleared before the
            ' loop.
            If dr.GetDouble(2) = 0 Then
                Clb.SetItemChecked(i, False)
            Else
                Clb.SetItemChecked(i, True)
            End If
            i = i + 1
        End While
        cn.Close()

    End Sub

    ''' <summary>
    ''' Fills CmbGrp and one tab page per group, in the same order, so tab i and combo item i name
    ''' the same group.
    ''' </summary>
    Private Sub Cmb_Fill()

        ' When Soft_Type is "ACC", the listed groups are left out of both the combo and the tabs.
        If Soft_Type = "ACC" Then
            SQL = " select distinct proform from MstProperty  where  proform <> ''  And Proform Not In ('BUDGET','GETPASS','GRN','GRNENC','INDENT','INSPECTION','INTIMATION','ISSRETURN','Issue','MAT.ISSUE','MIN','PACKING','PhyDisp','PO','PO_CONDITION') order by proform "
        Else

            SQL = " select distinct proform from MstProperty  where proform <> '' order by proform "
        End If

        cn.Open()
        cmd = New SqlClient.SqlCommand(SQL, cn)

        dr = cmd.ExecuteReader
        Ts1.TabPages.Clear()
        CmbGrp.Items.Clear()
        i = 0
        While dr.Read()

            CmbGrp.Items.Add(dr.GetString(0))
            Ts1.TabPages.Add(dr.GetString(0))
            ' The Tag keeps the group name; Tsff1_Click reads it back to choose the group.
            Ts1.TabPages(i).Tag = dr.GetString(0)
            i = i + 1

        End While

        cn.Close()

    End Sub

    ''' <summary>
    ''' Loads the non-'L' rows into MSF. The columns are: 0 name, 1 current value, 2 prodsp, 3
    ''' autono, 4 and 5 range start and end, 6 maxlenth, 7 option list. Columns 2 to 5 and 7 are
    ''' hidden after loading but still feed the editors.
    ''' </summary>
    Private Sub Flex_Fill()

        SQL = " select pronm,prodsp,provaln,provalt,autono,rangsta,rangend,maxlenth,remk from MstProperty  where proform = @proform  and   left(prodsp,1)<> 'L' order by autono "
        cn.Open()
        cmd = New SqlClient.SqlCommand(SQL, cn)
        cmd.Parameters.AddWithValue("@proform", CmbGrp.Text)

        dr = cmd.ExecuteReader

        ' The grid is reset to a header plus one empty row 1. Each record fills row i and then
        ' adds a row, so one trailing empty row is always left and removed after the loop. With 3
        ' records the row count goes 2, 3, 4, 5 and ends at 4. With none it ends at 1, the header
        ' only.
        i = 1
        MSF.Rows = 1
        MSF.Rows = 2


        While dr.Read()

            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                MSF.TextMatrix(i, 0) = dr.GetString(0)
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                ' When the second character of prodsp is "N", the numeric provaln is shown;
                ' otherwise the text provalt is shown.
                If dr.GetString(1).Substring(1, 1) = "N" Then
                    MSF.TextMatrix(i, 1) = dr.GetDouble(2)
                Else
                    MSF.TextMatrix(i, 1) = dr.GetString(3)
                End If
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                MSF.TextMatrix(i, 2) = dr.GetString(1)
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                MSF.TextMatrix(i, 3) = dr.GetInt32(4)
            End If

            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                MSF.TextMatrix(i, 4) = dr.GetInt32(5)
            End If

            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                MSF.TextMatrix(i, 5) = dr.GetString(6)
            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                MSF.TextMatrix(i, 6) = dr.GetByte(7)
            End If

            If Convert.ToString(dr.GetValue(8)) <> " " And dr.IsDBNull(8) = False Then
                MSF.TextMatrix(i, 7) = dr.GetString(8)
            End If

            MSF.Rows = MSF.Rows + 1


            i = i + 1


        End While
        MSF.Rows = MSF.Rows - 1
        cn.Close()

    End Sub


    Private Sub PropertyMst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.BackColor = bkgcolor
        Clb.BackColor = lbox
        CenterForm(Me)
        ServerDate()
        Ts1.Multiline = True
        condb()
        Cmb_Fill()
        CmbGrp.Text = CmbGrp.Items.Item(0)
        List_Fill()
        Flex_Fill()

        ' Under "ACC" the stock, rate, mismatch and dispatch buttons are hidden, in line with the
        ' groups excluded in Cmb_Fill.
        If Soft_Type = "ACC" Then
            btnChkData.Visible = False
            btnPhysicalDispatch.Visible = False
            btnstockcalculate.Visible = False
            btnupdateNewrate.Visible = False
        End If
        MSF.ColWidth(2) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(4) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0

    End Sub

    ''' <summary>
    ''' Reloads the groups and both views for cancel. Unlike the Load handler, it does not change
    ''' button visibility or the tab layout.
    ''' </summary>
    Sub loading()
        Me.BackColor = bkgcolor
        CenterForm(Me)
        condb()
        Cmb_Fill()

        CmbGrp.Text = CmbGrp.Items.Item(0)
        List_Fill()
        Flex_Fill()
        MSF.ColWidth(2) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(4) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
    End Sub

    Private Sub CmbGrp_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGrp.SelectedIndexChanged
        txtset.Visible = False
        List_Fill()
        Flex_Fill()
    End Sub
    ''' <summary>
    ''' Sets the group from the clicked tab's caption and refreshes both views by calling the combo
    ''' handler directly.
    ''' </summary>
    Private Sub Ts1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ts1.Click
        CmbGrp.Text = Ts1.SelectedTab.Text
        CmbGrp_SelectedIndexChanged_1(sender, e)
    End Sub

    ''' <summary>
    ''' Lays text1 over the bounds of the selected tab page and shows the group name held in the
    ''' page's Tag, then reloads that group.
    ''' </summary>
    Private Sub Tsff1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tsff1.Click
        Dim i As Integer = Ts1.SelectedIndex
        text1.Top = Ts1.TabPages(i).Top
        text1.Left = Ts1.TabPages(i).Left
        text1.Width = Ts1.TabPages(i).Width
        text1.Height = Ts1.TabPages(i).Height
        text1.Text = Ts1.TabPages(i).Tag
        CmbGrp.Text = Ts1.TabPages(i).Tag
        CmbGrp_SelectedIndexChanged_1(sender, e)
    End Sub



    ''' <summary>
    ''' Queues a ProValN update of 1 or 0 for the selected item, following its check state. The
    ''' autono is the last 5 characters of the item text with leading spaces trimmed. For example,
    ''' "Colour" plus 100 spaces plus "42" ends in "   42", giving 42. The 100-space padding means
    ''' the 5 characters always come from the padding and the number, for autono values of up to 5
    ''' digits.
    ''' </summary>
    Private Sub Clb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clb.SelectedIndexChanged

        If Clb.Text = "" Then Exit Sub
        Dim len As Integer = Convert.ToString(Clb.Items(Clb.SelectedIndex).Length)
        len = len - 5

        updatequery(j) = "Update MstProperty set ProValN= " & IIf(Clb.GetItemCheckState(Clb.SelectedIndex) = CheckState.Checked, "1", "0") & " where autono=" & Convert.ToString(Clb.Items(Clb.SelectedIndex)).Substring(len, 5).TrimStart

        j = j + 1
        ReDim Preserve updatequery(j)

    End Sub
    ''' <summary>
    ''' Overlays txtset on the current grid cell and preloads it with the row's value from column 1.
    ''' The cell geometry is divided by 15 to turn twips into pixels at 96 DPI.
    ''' </summary>
    Private Sub SetTextBox()
        txtset.Text = ""
        txtset.Left = MSF.Left + MSF.CellLeft / 15
        txtset.Top = MSF.Top + MSF.CellTop / 15
        txtset.Height = MSF.CellHeight / 15
        txtset.Width = MSF.CellWidth / 15
        cmbset.Visible = False
        txtset.Visible = True
        If MSF.TextMatrix(MSF.Row, 1).ToString.Trim = "" Then
            txtset.Text = ""
        Else

            txtset.Text = MSF.TextMatrix(MSF.Row, 1)
        End If

    End Sub

    ''' <summary>
    ''' Builds the cmbset choices for the current row. If column 7 is empty, the choices are the
    ''' integers from column 4 to column 5; for example, 1 and 3 give "1", "2" and "3", and a start
    ''' above the end gives no choices. Otherwise column 7 is split on "|" and empty pieces are
    ''' skipped, so "Yes|No|" gives Yes and No.
    ''' </summary>
    Private Sub SetCmbBox()

        cmbset.Items.Clear()
        Dim str() As String
        Dim j As Integer
        If MSF.TextMatrix(MSF.Row, 7) = "" Then

            Dim lowlmt As Integer = Val(MSF.TextMatrix(MSF.Row, 4))
            Dim highlmt As Integer = Val(MSF.TextMatrix(MSF.Row, 5))
            For j = lowlmt To highlmt
                cmbset.Items.Add(Trim(j))
            Next
        Else
            str = Split(MSF.TextMatrix(MSF.Row, 7), "|")
            For j = 0 To UBound(str)
                If str(j) <> "" Then cmbset.Items.Add(str(j))
            Next
        End If

        cmbset.Left = MSF.Left + MSF.CellLeft / 15
        cmbset.Top = MSF.Top + MSF.CellTop / 15
        cmbset.Width = MSF.CellWidth / 15
        cmbset.Visible = True
        txtset.Visible = False
        cmbset.Text = Trim(MSF.Text)
        cmbset.Focus()
    End Sub

    ''' <summary>
    ''' Rows with no name, such as the blank row of an empty group, are ignored. A prodsp starting
    ''' with "C" opens the combo editor; any other code opens the text box.
    ''' </summary>
    Private Sub MSF_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.DblClick

        If MSF.TextMatrix(MSF.Row, 0) = "" Then Exit Sub
        If MSF.TextMatrix(MSF.Row, 2).Substring(0, 1) = "C" Then
            SetCmbBox()
        End If
        If MSF.TextMatrix(MSF.Row, 2).Substring(0, 1) <> "C" Then
            SetTextBox()
        End If

    End Sub

    ''' <summary>
    ''' Enter commits the text box. The value goes into the grid and an UPDATE is queued, keyed by
    ''' the hidden autono in column 3. The database is not changed until save.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtset.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtset.BackColor = Color.White
            MSF.Text = txtset.Text

            Dim updatestr As String = " Update MstProperty Set "
            Dim len As Integer = MSF.TextMatrix(MSF.Row, 2).Length
            len = len - 1
            ' When the last character of prodsp is "N", Val converts the text for ProValN; for
            ' example, "12abc" gives 12 and "abc" gives 0. Otherwise the text goes to ProValT,
            ' with single quotes doubled so they stay inside the SQL string literal.
            If MSF.TextMatrix(MSF.Row, 2).Substring(len, 1).TrimStart = "N" Then
                updatestr = updatestr & " ProValN = " & Val(txtset.Text)
            Else
                updatestr = updatestr & " ProValT = '" + txtset.Text.Replace("'", "''") & "' "
            End If

            updatequery(j) = updatestr & " where autono = " & MSF.TextMatrix(MSF.Row, 3)
            j = j + 1
            ReDim Preserve updatequery(j)
            ' On the last row, focus moves to Save. Otherwise the editor moves down one row, so
            ' rows can be entered in sequence with Enter.
            If MSF.Row = MSF.Rows - 1 Then
                btnsave1.Focus()
            Else
                MSF.Row = MSF.Row + 1

                If MSF.TextMatrix(MSF.Row, 2).ToString.Substring(0, 1) = "C" Then
                    SetCmbBox()
                End If

                If MSF.TextMatrix(MSF.Row, 2).ToString.Substring(0, 1) <> "C" Then
                    SetTextBox()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same as txtset_KeyPress, but for a value chosen or typed in the combo.
    ''' </summary>
    Private Sub cmbset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbset.KeyPress

        If Asc(e.KeyChar) = 13 Then
            MSF.Text = cmbset.Text

            Dim updatestr As String = " Update MstProperty Set "
            Dim len As Integer = MSF.TextMatrix(MSF.Row, 2).Length
            len = len - 1
            If MSF.TextMatrix(MSF.Row, 2).Substring(len, 1).TrimStart = "N" Then
                updatestr = updatestr & " ProValN = " & Val(cmbset.Text)
            Else
                updatestr = updatestr & " ProValT = '" & cmbset.Text.Replace("'", "''") & "' "
            End If

            updatequery(j) = updatestr & " where autono = " & MSF.TextMatrix(MSF.Row, 3)
            j = j + 1
            ReDim Preserve updatequery(j)

            If MSF.Row = MSF.Rows - 1 Then
                btnsave1.Focus()
            Else
                MSF.Row = MSF.Row + 1
                If MSF.TextMatrix(MSF.Row, 2).ToString.Substring(0, 1) = "C" Then
                    SetCmbBox()
                End If

                If MSF.TextMatrix(MSF.Row, 2).ToString.Substring(0, 1) <> "C" Then
                    SetTextBox()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs the queued statements in order and asks for confirmation before each one. Because later
    ''' statements run later, a second edit to the same autono overrides the first. A count above 0
    ''' is reported as success. Declined statements are discarded too, because j is reset to 0
    ''' whether or not each one ran.
    ''' </summary>
    Sub insert()

        Dim i As Long
        Dim a(300) As Integer
        For i = 0 To j - 1
            cmd = New SqlClient.SqlCommand(updatequery(i), cn)

            If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                cn.Close()
                cn.Open()
                a(i) = cmd.ExecuteNonQuery
                If a(i) > 0 Then
                    MsgBox("Record Updated Successfully!!!", , MsgTitle)
                Else
                    MsgBox("Record Not Updated!!!", , MsgTitle)
                End If
                cn.Close()
            End If
        Next
        j = 0
    End Sub

    ''' <summary>
    ''' Discards unsaved edits. The views are reloaded from the database, the queue is shrunk, and j
    ''' is reset so the next edit starts at slot 0.
    ''' </summary>
    Sub cancel()
        loading()
        ReDim updatequery(4)
        j = 0
    End Sub
    ''' <summary>
    ''' Shows panproc in place of the tab strip; closexit hides it again.
    ''' </summary>
    Sub processing()
        panproc.Top = Ts1.Top
        panproc.Left = Ts1.Left
        panproc.Visible = True
    End Sub
    Sub closexit()
        panproc.Visible = False
    End Sub
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Frm111_PropertyMst_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub panproc_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panproc.Paint
        GropboxRePaint(panproc)
    End Sub


    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        insert()
    End Sub

    Private Sub btncancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel1.Click
        cancel()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click

        Me.Close()
    End Sub

    Private Sub btnexit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit2.Click
        closexit()
    End Sub

    Private Sub btnoptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnoptions.Click
        processing()
    End Sub

    Private Sub btntaxmaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntaxmaster.Click
        Tax_Field_Master.MdiParent = MDIParent1
        Tax_Field_Master.Show()
    End Sub

    Private Sub btntaxfield_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntaxfield.Click
        TaxSetMst.MdiParent = MDIParent1
        TaxSetMst.Show()
    End Sub

    ''' <summary>
    ''' The success message appears once GenerateItemStock returns.
    ''' </summary>
    Private Sub btnstockcalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnstockcalculate.Click
        GenerateItemStock()
        MsgBox("Stock Calculation Successfully Done !!", MsgBoxStyle.Information, MsgTitle)
    End Sub

    Private Sub btnupdateNewrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnupdateNewrate.Click
        Newrate()
        MsgBox("Data Is Successfully Updated !!", MsgBoxStyle.Information, MsgTitle)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub btnChkData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkData.Click
        Frm_MisMatchReport.MdiParent = MDIParent1
        Frm_MisMatchReport.Show()
    End Sub

    ''' <summary>
    ''' Recomputes DISPSTATUS on every dispatch line whose header has ISEDITDEL = 'C'. The view must
    ''' be dropped before it is recreated, because CREATE VIEW fails when the name already exists.
    ''' </summary>
    Private Sub btnPhysicalDispatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhysicalDispatch.Click
        SQL = "if exists (SELECT name, xtype FROM sysobjects WHERE xtype = 'v' AND name = 'VIEW_physicalDispatch') drop view VIEW_physicalDispatch"
        cn1.Execute(SQL)
        ' The view sums the dispatched Qty per dispatch number, equipment, item and required
        ' quantity. For example, lines of 6 and 4 against a ReqQty of 10 give a Qty of 10.
        SQL = "create view VIEW_physicalDispatch as " & _
        "SELECT TOP 100 PERCENT TrnPhysicalDispatch.DispatchNo,MstItm_1.ItemNo AS EqpNo, MstItm_1.ItemNmE AS EqpNM, MstItm.CdItem As ItemCode,MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnPhysicalDispatchL.ReqQty AS ReqQty, SUM(TrnPhysicalDispatchL.Qty) AS Qty " & _
        "FROM TrnPhysicalDispatch " & _
        " INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo " & _
        " INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem " & _
        " INNER JOIN MstItm MstItm_1 ON TrnPhysicalDispatch.CdDispatch = MstItm_1.CdItem " & _
        " WHERE TRNPHYSICALDISPATCH.ISEDITDEL='C' " & _
        " GROUP BY  TrnPhysicalDispatch.DispatchNo,MstItm_1.ItemNo, MstItm_1.ItemNmE, MstItm.Unit, MstItm.CdItem,MstItm.ItemNo, MstItm.ItemNmE, TrnPhysicalDispatchL.ReqQty"
        cn1.Execute(SQL)

        ' Lines where the required quantity exceeds the summed quantity become 'NO', for example
        ' ReqQty 10 against Qty 7. The WHERE clause tests view columns, so lines with no matching
        ' view row meet neither this condition nor the next one and keep their current status.
        SQL = "UPDATE TrnPhysicalDispatchl Set TrnPhysicalDispatchl.DISPSTATUS = 'NO' FROM TrnPhysicalDispatch " & _
        "INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo  INNER JOIN MstItm " & _
        "ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem  INNER JOIN MstItm MstItm_1 ON TrnPhysicalDispatch.CdDispatch = MstItm_1.CdItem " & _
        " LEFT OUTER JOIN vIEW_pHYSICALdISPATCH  V " & _
        " ON  MstItm_1.ItemNo=V.EqpNo AND MstItm_1.ItemNmE=V.eQPnM AND MstItm.CdItem =  V.ItemCode " & _
        " WHERE TRNPHYSICALDISPATCH.ISEDITDEL='C' AND V.REQQTY>V.QTY and trnphysicaldispatch.dispatchno=v.dispatchno"
        cn1.Execute(SQL)
        ' Lines where the summed quantity meets or exceeds the required quantity become 'YES'.
        ' Together with the previous statement, this covers every matched line.
        SQL = "UPDATE TrnPhysicalDispatchl Set TrnPhysicalDispatchl.DISPSTATUS = 'YES' FROM TrnPhysicalDispatch " & _
        "INNER JOIN TrnPhysicalDispatchL ON TrnPhysicalDispatch.EntNo = TrnPhysicalDispatchL.EntNo " & _
        " INNER JOIN MstItm ON TrnPhysicalDispatchL.CdItem = MstItm.CdItem " & _
        " INNER JOIN MstItm MstItm_1 ON TrnPhysicalDispatch.CdDispatch = MstItm_1.CdItem " & _
        " LEFT OUTER JOIN vIEW_pHYSICALdISPATCH  V " & _
        " ON  MstItm_1.ItemNo=V.EqpNo AND MstItm_1.ItemNmE=V.eQPnM and  MstItm.CdItem =  V.ItemCode " & _
        " WHERE TRNPHYSICALDISPATCH.ISEDITDEL='C' AND V.REQQTY<=V.QTY and trnphysicaldispatch.dispatchno=v.dispatchno"
        cn1.Execute(SQL)

        MsgBox("Physical Dispatch Detail Updation Successfully Done !!", MsgBoxStyle.Information, MsgTitle)

    End Sub
End Class
End Namespace
