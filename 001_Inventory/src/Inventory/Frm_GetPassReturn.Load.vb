' Sets up a gate pass return form when it loads and supplies its helper routines. On load the form
' reads an engineering flag from MstProperty, gives each lookup textbox its table, field and
' query, proposes the next entry number and gate pass number, and then applies admin and
' user-rights limits. The shared fields cn, cmd, dr and sql are reused by each query routine,
' which closes cn before reopening it. fillseries reads cmbgatepass, so the gate pass type must be
' set before it runs. The SetGTextBox routines place an editor over the current MSF cell.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the entry-number lookup, Panel6 and the print controls; Load calls it first.
    ''' </summary>
    Public Sub AllHide()
        gridtxtentno.Hide()
        Panel6.Hide()
        chksaveprint.Hide()
        cmbprint.Hide()
        lblprint.Hide()
        gridtxtentno.Visible = False

    End Sub
    ''' <summary>
    ''' Undoes AllHide and also shows txtgatecode, but the entry-number lookup becomes visible only
    ''' for an admin login.
    ''' </summary>
    Public Sub AllShow()
        txtgatecode.Show()
        gridtxtentno.Show()
        Panel6.Show()
        chksaveprint.Show()
        cmbprint.Show()
        lblprint.Show()
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else : gridtxtentno.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' condb and ServerDate run before any query, and before ServerDateTime is copied into
    ''' msktextbox further down.
    ''' </summary>
    Private Sub TrnGetPassReturn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AllHide()
        Call condb()
        Call ServerDate()
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlCommand(sql, cn)
        ' Closing first lets the shared connection be reopened whether or not an earlier routine
        ' left it open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            ' The stored double becomes a whole number; a value of 1 later locks the date fields
            ' for users who are not admins.
            EnggOff = Convert.ToInt16(dr.GetDouble(0))
        End If

        fillcomboprint("Print_Format")
        Panel1.Visible = True
        Panel2.Visible = False
        ' Both combos need at least two items; the gate pass type chosen here decides which series
        ' property fillseries reads.
        cmbgatepass.Text = cmbgatepass.Items(0).ToString
        cmbdirectic.Text = cmbdirectic.Items(1).ToString
        lblclearanceseries.Visible = True
        gridtxtclearanceseries.Visible = True
        lblclearanceno.Visible = True
        gridtxtclearanceno.Visible = True
        msktextbox.Text = Convert.ToString(ServerDateTime)
        CenterForm(Me)

        rbitemname.Checked = True
        lblmode.BackColor = lbltitle.BackColor
        lblissseries.Visible = False
        Gridtxtissseries.Visible = False
        lblissno.Visible = False
        Gridtxtissno.Visible = False
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnGPR"
        ' The series list is limited to gate pass returns of the current branch.
        gridtxtseries.DbQuery = "select Distinct Series from TrnGPR where branchno='" & branchno & "' order by Series"
        gridtxtentno.DbQuery = "select EntNo from TrnGPR order by EntNo"
        gridtxtentno.TabNm = "TrnGPR"
        gridtxtentno.fieldnm = "EntNo"
        gridtxtitemname.fieldnm = "ItemNmE"
        gridtxtitemname.TabNm = "MstItm"
        gridtxtitemname.DbQuery = "select ItemNme from MstItm where ChkActInact=0  and MstItm.Approve='1' and dbo.MstItm.Data='ITM' order by ItemNme"
        gridtxtitemcode.fieldnm = "ItemNo"
        gridtxtitemcode.TabNm = "MstItm"
        ' The prefix filter is fixed when this query is built and uses the item-code text at load
        ' time, with single quotes doubled.
        gridtxtitemcode.DbQuery = "select ItemNo from MstItm where ChkActInact=0  and MstItm.Approve='1' and ItemNo like '" & Convert.ToString(gridtxtitemcode.TextBox1.Text).Replace("'", "''") & "%' and dbo.MstItm.Data='ITM' order by ItemNo"
        gridtxtclearanceseries.fieldnm = "ICSeries"
        gridtxtclearanceseries.TabNm = "TrnInspection"
        ' Lists clearance series from completed inspections whose MIN line still has unapproved
        ' quantity and that no gate pass return has used yet. For example, RecdQty 10 and
        ' Approvedqty 8 leave 2, so the series qualifies.
        gridtxtclearanceseries.DbQuery = "SELECT DISTINCT TrnInspection.ICSeries " & _
                                                   "FROM TrnMINL INNER JOIN " & _
                                                   "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo WHERE " & _
                                                  "TrnInspection.IsEditDel='C' And (CONVERT(decimal, TrnMINL.RecdQty - TrnMINL.Approvedqty) > 0) AND ((TrnInspection.ICSeries + STR(TrnInspection.CdICNo)) " & _
                                                   "NOT IN (SELECT ICSeries + str(ICNo) FROM trngpr WHERE trngpr.ICSeries IS NOT NULL))"
        gridtxtclearanceno.fieldnm = "CdICNo"
        gridtxtclearanceno.TabNm = "TrnInspection"
        gridtxtclearanceno.DbQuery = "SELECT DISTINCT TrnInspection.CdICNo " & _
                                                  "FROM TrnMINL INNER JOIN " & _
                                                 "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo WHERE " & _
                                                  "TrnInspection.IsEditDel='C' And (CONVERT(decimal, TrnMINL.RecdQty - TrnMINL.Approvedqty) > 0) AND ((TrnInspection.ICSeries + STR(TrnInspection.CdICNo)) " & _
                                                "NOT IN (SELECT ICSeries + str(ICNo) FROM trngpr WHERE trngpr.ICSeries IS NOT NULL))"
        Gridtxtissseries.DbQuery = "SELECT DISTINCT Series FROM  TrnIssue WHERE Branchno = '" & branchno & "' AND IsEditDel = 'C' And IssueTyp='GTPS' ORDER BY Series"
        Gridtxtissseries.fieldnm = "Series"
        Gridtxtissseries.TabNm = "TrnIssue"
        ' Offers issue numbers from completed GTPS issues of this branch that no completed gate
        ' pass return already references.
        Gridtxtissno.DbQuery = "SELECT DISTINCT CdIssueNo FROM TrnIssue WHERE (Branchno = '" & branchno & "') AND (IsEditDel = 'C') AND (IssueTyp = 'GTPS') AND (CdIssueNo NOT IN" & _
                       " (SELECT ISSNo FROM TrnGPR WHERE trngpr.ISSNo IS NOT NULL and iseditdel='C'))"
        Gridtxtissno.fieldnm = "CdIssueNo"
        Gridtxtissno.TabNm = "TrnIssue"
        gridtxtpartyname.fieldnm = "LedNmE"
        gridtxtpartyname.TabNm = "MstLedger"
        gridtxtpartyname.DbQuery = "select Distinct LedNmE from MstLedger Where approve='1' order by LedNmE"
        gridtxtsrchpartyname.DbQuery = "select Distinct LedNmE from MstLedger Where approve='1' order by LedNmE"
        gridtxtsrchpartyname.fieldnm = "LedNmE"
        gridtxtsrchpartyname.TabNm = "MstLedger"
        fillseries()
        codegenerate()
        LBMessage.Text = "Enter The GatePass Type"
        flx_Gr()
        gridtxtitemcode.Visible = False
        gridtxtitemname.Visible = False
        MSFtextbox.Visible = False
        txtsrchgpno.Enabled = False
        txtsrchserise.Enabled = False
        gridtxtsrchpartyname.Enabled = False
        dtpickerto.Enabled = False
        dtprickerfrom.Enabled = False
        MaximizeBox = False
        MinimizeBox = False
        msktextbox.Enabled = True
        DateTimePicker1.Enabled = True
        ' For users who are not admins, the gate pass number is read-only, and the date can be
        ' edited only when EnggOff is not 1.
        If ADminlog = False Then
            txtgetpassno.ReadOnly = True
            If EnggOff = 1 Then
                msktextbox.ReadOnly = True
                DateTimePicker1.Enabled = False
            Else
                msktextbox.ReadOnly = False
                DateTimePicker1.Enabled = True
            End If
            gridtxtentno.Visible = False
        Else : txtgetpassno.ReadOnly = False
            msktextbox.ReadOnly = False
            DateTimePicker1.Enabled = True
        End If
        chkdatewise.Checked = True
        dtpickerto.Enabled = True
        dtprickerfrom.Enabled = True
        btnsave1.Enabled = True
        btndelete1.Enabled = True
        gridtxtseries.Enabled = True
        txtgetpassno.Enabled = True
        ' UserRights runs last, so its button states override the Enabled values set just above.
        UserRights()

    End Sub

    ''' <summary>
    ''' Gets the rights for this menu item's Tag and shows one letter for each allowed right. For
    ''' example, rights for add and print give "AP".
    ''' </summary>
    Public Sub UserRights()
        Call Get_Right(UserCode, MDIParent1.GetPassReturnToolStripMenuItem1.Tag, branch, 1, URights)
        Dim str As String = ""
        If URights.Add = UR.Allowed Then str += "A"
        If URights.Edit = UR.Allowed Then str += "E"
        If URights.Del = UR.Allowed Then str += "D"
        If URights.Fshow = UR.Allowed Then str += "F"
        If URights.VEIW = UR.Allowed Then str += "V"
        If URights.Printing = UR.Allowed Then str += "P"

        LblRight.Text = str
        ' Delete and print are disabled only when the right is exactly NotAllowed.
        btndelete1.Enabled = IIf(URights.Del = UR.NotAllowed, False, True)
        btnprint1.Enabled = IIf(URights.Printing = UR.NotAllowed, False, True)
        ' Save stays enabled while either add or edit is allowed.
        If URights.Edit = UR.NotAllowed And URights.Add = UR.NotAllowed Then
            btnsave1.Enabled = False
        Else : btnsave1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The branch is stored in the digits above the last six of EntNo. With branch 3, the first
    ''' entry is 3000001, and if the last entry is 3000045 the next is 3000046.
    ''' </summary>
    Public Sub codegenerate()

        Try

            ' Reading uncommitted rows means the lookup does not wait on locks held by other
            ' sessions.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnGPR where EntNo/1000000=@Branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", If(Convert.ToString(branch), ""))
            cn.Close()
            cn.Open()
            Dim lastEntNo As String = Convert.ToString(cmd.ExecuteScalar())
            If lastEntNo = "" Then
                txtgatecode.Text = Convert.ToString(branch) & "000001"
            Else
                txtgatecode.Text = Convert.ToString(Convert.ToInt32(lastEntNo) + 1)
            End If

            cn.Close()
        Catch ex As Exception
            ' On any failure the code box is left empty, so no stale number is kept.
            txtgatecode.Text = ""
            MessageBox.Show(ex.Message)
        End Try
        cn.Close()

    End Sub


    ''' <summary>
    ''' The gate pass type picks the property name. Any other text leaves the name empty, and the
    ''' property query then finds nothing to match.
    ''' </summary>
    Public Sub fillseries()

        Dim str As String
        str = ""
        If cmbgatepass.Text = "Returnable" Then
            str = "GETPASS_SERIES"
        ElseIf cmbgatepass.Text = "Non Returnable" Then
            str = "NRGETPASS_SERIES"
        End If
        cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='" & str.ToString() & "'", cn)
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A single space or a NULL counts as having no default series, and the series box is
            ' cleared.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
                Call gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""
                Call gridtxtseries.gridvis()
            End If
        End If
        cn.Close()

        ' The next gate pass number is the highest completed GPNo for the series and branch plus
        ' one. For example, 57 gives 58, and with no rows it starts at 1. The value is read as
        ' Int64.
        cmd = New SqlClient.SqlCommand("select max(GPNo) from TrnGPR where series=@Series AND TrnGPR.IsEditDel = 'C'  and TrnGPR.branchno=@BranchNo", cn)
        cmd.Parameters.AddWithValue("@Series", If(gridtxtseries.TextBox1.Text, ""))
        cmd.Parameters.AddWithValue("@BranchNo", If(branchno, ""))
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                txtgetpassno.Text = dr.GetInt64(0) + 1
            Else
                txtgetpassno.Text = "1"
            End If
        End If
        dr.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Puts the stored print format name into cmbprint in upper case. If no property row matches,
    ''' the combo is left unchanged.
    ''' </summary>
    Public Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@ProNm and ProForm='GETPASS' and ProDsp='FT' "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ProNm", If(check, ""))
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbprint.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Returns the form to insert mode. The gate pass number is cleared rather than recomputed.
    ''' </summary>
    Public Sub clear()
        txtgetpassno.Text = ""
        msktextbox.Text = Convert.ToString(ServerDateTime)
        gridtxtpartyname.TextBox1.Text = ""
        gridtxtpartyname.gridvis()
        ' Setting Rows to 1 and then 2 drops every data row and leaves the header plus one empty
        ' row.
        MSF.Rows = 1
        MSF.Rows = 2
        txtvehicleno.Text = ""
        txtpurpose.Text = ""
        txtremarks.Text = ""

        lblmode.Text = "INSERT MODE"
        gridtxtseries.TextBox1.Enabled = True
        txtgetpassno.Enabled = True
        gridtxtitemcode.TextBox1.Text = ""
        gridtxtitemcode.gridvis()
        gridtxtitemname.gridvis()
        gridtxtitemname.TextBox1.Text = ""
        gridtxtitemcode.Visible = False
        gridtxtitemname.Visible = False
        MSFtextbox.Visible = False
        cmbgatepass.Enabled = True
        gridtxtseries.TextBox1.Enabled = True
        gridtxtclearanceseries.TextBox1.Text = ""
        gridtxtclearanceseries.gridvis()
        gridtxtclearanceno.TextBox1.Text = ""
        gridtxtclearanceno.gridvis()

        Gridtxtissseries.TextBox1.Text = ""
        Gridtxtissseries.gridvis()
        Gridtxtissno.TextBox1.Text = ""
        Gridtxtissno.gridvis()

    End Sub
    Private Sub SetGTextBox()
        ' Flex grid cell positions are in twips; dividing by 15 turns them into pixels at 96 dpi.
        MSFtextbox.Left = MSF.Left + MSF.CellLeft / 15
        MSFtextbox.Top = MSF.Top + MSF.CellTop / 15
        MSFtextbox.Height = MSF.CellHeight / 15
        MSFtextbox.Width = MSF.CellWidth / 15
        MSFtextbox.Visible = True
        MSFtextbox.Enabled = True
        MSFtextbox.Text = MSF.Text
        MSFtextbox.BackColor = Color.FromArgb(255, 192, 255)
        ' Selects all of the text so that typing replaces the copied cell value.
        SendKeys.Send("{Home}+{End}")
        MSFtextbox.Focus()
    End Sub
    ''' <summary>
    ''' When g is 1, each call prefills the item name from column 6 of row v and moves v on. Once v
    ''' reaches MSF.Rows the box is cleared and g is reset to 0, which ends the sweep.
    ''' </summary>
    Private Sub SetGTextBox1()
        gridtxtitemname.Left = MSF.Left + MSF.CellLeft / 15
        gridtxtitemname.Top = MSF.Top + MSF.CellTop / 15
        gridtxtitemname.Height = MSF.CellHeight / 15
        gridtxtitemname.Width = MSF.CellWidth / 15
        gridtxtitemname.Visible = True
        If g = 1 Then
            If MSF.Rows <> v Then
                If MSF.get_TextMatrix(v, 6) <> "" Then
                    gridtxtitemname.TextBox1.Text = MSF.get_TextMatrix(v, 6)
                    v = v + 1
                Else
                    gridtxtitemname.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                gridtxtitemname.TextBox1.Text = ""
                g = 0
            End If
        Else
            gridtxtitemname.TextBox1.Text = ""
        End If
        gridtxtitemname.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        gridtxtitemname.Focus()
    End Sub
    ''' <summary>
    ''' Same overlay as SetGTextBox, but it does not change Enabled or the background colour.
    ''' </summary>
    Private Sub SetTextBox1()
        MSFtextbox.Left = MSF.Left + MSF.CellLeft / 15
        MSFtextbox.Top = MSF.Top + MSF.CellTop / 15
        MSFtextbox.Height = MSF.CellHeight / 15
        MSFtextbox.Width = MSF.CellWidth / 15
        MSFtextbox.Visible = True
        MSFtextbox.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        MSFtextbox.Focus()
    End Sub

End Class
End Namespace
