' Drives the option controls of the issue report form: it turns filter lookups on and off, saves a
' few choices to an INI file as they change, repaints containers and keeps the moving-analysis
' thresholds in order. Each filter check box or radio button works the same way. Turning it on
' enables its lookup grid and focuses the grid's text box. Turning it off disables the grid,
' clears its text and calls gridvis. The non-moving, slow and fast boxes form a chain in which
' each lower bound follows the previous upper bound. Enter moves the user through the inputs and
' on to btnprint1.
Namespace Inventory
Partial Public Class Frm_IssueReport
    Inherits System.Windows.Forms.Form

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every edit or selection, so the INI value always matches the box; an empty box is
    ''' saved as "WIN" so the ISS_RPT_Type / ISSUE RPT Type entry is never blank.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "ISS_RPT_Type", "ISSUE RPT Type", "WIN")
        Else
            INIWrite(sPath, "ISS_RPT_Type", "ISSUE RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_IssueReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    ''' <summary>
    ''' Each container's Paint handler passes only that container to GropboxRePaint, so every redraw
    ''' goes through the same routine.
    ''' </summary>
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    ''' <summary>
    ''' Besides toggling GridtxtcostHead, this shows chkBasicRate only while RadioButton1 is on. It
    ''' also unticks chkBasicRate when hiding it, so a hidden box cannot stay checked.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            GridtxtcostHead.Enabled = True
            GridtxtcostHead.TextBox1.Focus()
            chkBasicRate.Visible = True
        Else
            GridtxtcostHead.Enabled = False
            GridtxtcostHead.TextBox1.Text = ""
            GridtxtcostHead.gridvis()
            chkBasicRate.Visible = False
            chkBasicRate.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Asc 13 is Enter, which ends cost-head entry and moves on to printing.
    ''' </summary>
    Private Sub GridtxtcostHead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtcostHead.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            btnprint1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When the filter is turned off, the grid's text is cleared as well as disabled, so an old
    ''' value cannot still narrow the report.
    ''' </summary>
    Private Sub chkitemNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemNm.CheckedChanged
        If chkitemNm.Checked = True Then
            gridtxtitemnm.Enabled = True
            gridtxtitemnm.TextBox1.Focus()
        Else
            gridtxtitemnm.Enabled = False
            gridtxtitemnm.TextBox1.Text = ""
            gridtxtitemnm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' GridtxtitemGroup is also driven by RbItemGroup. Whichever control changes last sets its
    ''' state, so clearing either one disables and empties the grid even if the other is still on.
    ''' </summary>
    Private Sub chkitemgroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemgroup.CheckedChanged
        If chkitemgroup.Checked = True Then
            GridtxtitemGroup.Enabled = True
            GridtxtitemGroup.TextBox1.Focus()
        Else
            GridtxtitemGroup.Enabled = False
            GridtxtitemGroup.TextBox1.Text = ""
            GridtxtitemGroup.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Shares GridtxtitemCate with RbItemCategory; the last handler to run decides whether the grid
    ''' is enabled.
    ''' </summary>
    Private Sub chkitemcate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemcate.CheckedChanged
        If chkitemcate.Checked = True Then
            GridtxtitemCate.Enabled = True
            GridtxtitemCate.TextBox1.Focus()
        Else
            GridtxtitemCate.Enabled = False
            GridtxtitemCate.TextBox1.Text = ""
            GridtxtitemCate.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Shares GridtxtCostHd with RbCostHead, so the most recent change wins.
    ''' </summary>
    Private Sub ChkCostHd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCostHd.CheckedChanged
        If ChkCostHd.Checked = True Then
            GridtxtCostHd.Enabled = True
            GridtxtCostHd.TextBox1.Focus()
        Else
            GridtxtCostHd.Enabled = False
            GridtxtCostHd.TextBox1.Text = ""
            GridtxtCostHd.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Shares GridtxtIssHd with RbIssueHead, so the most recent change wins.
    ''' </summary>
    Private Sub ChkIssHd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIssHd.CheckedChanged
        If ChkIssHd.Checked = True Then
            GridtxtIssHd.Enabled = True
            GridtxtIssHd.TextBox1.Focus()
        Else
            GridtxtIssHd.Enabled = False
            GridtxtIssHd.TextBox1.Text = ""
            GridtxtIssHd.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Shares GridtxtDept with RbDepartment, so the most recent change wins.
    ''' </summary>
    Private Sub ChkDept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDept.CheckedChanged
        If ChkDept.Checked = True Then
            GridtxtDept.Enabled = True
            GridtxtDept.TextBox1.Focus()
        Else
            GridtxtDept.Enabled = False
            GridtxtDept.TextBox1.Text = ""
            GridtxtDept.gridvis()
        End If
    End Sub

    Private Sub RbItemGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbItemGroup.CheckedChanged
        If RbItemGroup.Checked = True Then
            GridtxtitemGroup.Enabled = True
            GridtxtitemGroup.TextBox1.Focus()
        Else
            GridtxtitemGroup.Enabled = False
            GridtxtitemGroup.TextBox1.Text = ""
            GridtxtitemGroup.gridvis()
        End If
    End Sub

    Private Sub RbItemCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbItemCategory.CheckedChanged
        If RbItemCategory.Checked = True Then
            GridtxtitemCate.Enabled = True
            GridtxtitemCate.TextBox1.Focus()
        Else
            GridtxtitemCate.Enabled = False
            GridtxtitemCate.TextBox1.Text = ""
            GridtxtitemCate.gridvis()
        End If
    End Sub

    Private Sub RbCostHead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbCostHead.CheckedChanged
        If RbCostHead.Checked = True Then
            GridtxtCostHd.Enabled = True
            GridtxtCostHd.TextBox1.Focus()
        Else
            GridtxtCostHd.Enabled = False
            GridtxtCostHd.TextBox1.Text = ""
            GridtxtCostHd.gridvis()
        End If
    End Sub

    Private Sub RbIssueHead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbIssueHead.CheckedChanged
        If RbIssueHead.Checked = True Then
            GridtxtIssHd.Enabled = True
            GridtxtIssHd.TextBox1.Focus()
        Else
            GridtxtIssHd.Enabled = False
            GridtxtIssHd.TextBox1.Text = ""
            GridtxtIssHd.gridvis()
        End If
    End Sub

    Private Sub RbDepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDepartment.CheckedChanged
        If RbDepartment.Checked = True Then
            GridtxtDept.Enabled = True
            GridtxtDept.TextBox1.Focus()
        Else
            GridtxtDept.Enabled = False
            GridtxtDept.TextBox1.Text = ""
            GridtxtDept.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' ChkDisc always follows ChkAplDisc: both are enabled and ticked together, and both are
    ''' disabled and cleared together.
    ''' </summary>
    Private Sub ChkAplDisc_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAplDisc.CheckedChanged
        If ChkAplDisc.Checked = True Then
            ChkDisc.Enabled = True
            ChkDisc.Checked = True
        Else
            ChkDisc.Enabled = False
            ChkDisc.Checked = False
        End If
    End Sub

    Private Sub pnlMoving_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMoving.Paint
        GropboxRePaint(pnlMoving)
    End Sub

    ''' <summary>
    ''' The moving thresholds panel appears only for this report type, and focus starts at txtNon1,
    ''' the first link in the chain.
    ''' </summary>
    Private Sub rbtMovingIssue_CheckedChanged(sender As Object, e As EventArgs) Handles rbtMovingIssue.CheckedChanged
        If rbtMovingIssue.Checked = True Then
            pnlMoving.Visible = True
            txtNon1.Focus()
        Else
            pnlMoving.Visible = False
        End If
    End Sub

    Private Sub txtNon1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNon1.KeyPress
        If e.KeyChar = Chr(13) Then
            txtSlow2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Worked example: txtNon1 = 30 and txtSlow2 = 20. txtSlow1 becomes 30, and since 20 &lt;= 30,
    ''' txtSlow2 becomes 31, so txtFast1 also becomes 31. Val turns an empty box into 0, so clearing
    ''' txtNon1 pushes a txtSlow2 of 0 up to 1.
    ''' </summary>
    Private Sub txtNon1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNon1.TextChanged
        txtSlow1.Text = txtNon1.Text
        If Val(txtSlow2.Text) <= Val(txtSlow1.Text) Then
            ' Setting txtSlow2.Text here also runs txtSlow2_TextChanged, which saves Move_Slow and
            ' copies the new value to txtFast1.
            txtSlow2.Text = Val(txtSlow1.Text) + 1
        End If
        ' This copy also covers the case where txtSlow2 was left unchanged.
        txtFast1.Text = txtSlow2.Text

        ' The value is saved on every keystroke, so the INI entry holds whatever partial number is
        ' typed.
        INIWrite(sPath, "Move_Non", "Move Non", txtNon1.Text)
    End Sub

    ''' <summary>
    ''' Enter is accepted only if the slow upper bound is strictly greater than its lower bound.
    ''' Otherwise a message appears and focus stays here, for example when slow1 is 30 and slow2 is
    ''' 30.
    ''' </summary>
    Private Sub txtSlow2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSlow2.KeyPress
        If e.KeyChar = Chr(13) Then
            If Val(txtSlow2.Text) <= Val(txtSlow1.Text) Then
                MsgBox("Slow Moving Value Wrong ! ! ! ", MsgBoxStyle.OkOnly, MsgTitle)
                txtSlow2.Focus()
            Else
                btnprint1.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' The fast range starts where the slow range ends, so txtFast1 mirrors this box on every
    ''' change and is never typed into directly.
    ''' </summary>
    Private Sub txtSlow2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSlow2.TextChanged
        txtFast1.Text = txtSlow2.Text
        INIWrite(sPath, "Move_Slow", "Move Slow", txtSlow2.Text)
    End Sub

    ''' <summary>
    ''' The order-by label and both sort combos are shown only for the summary layout and are hidden
    ''' for every other choice.
    ''' </summary>
    Private Sub RbSummary_CheckedChanged(sender As Object, e As EventArgs) Handles RbSummary.CheckedChanged
        If RbSummary.Checked = True Then
            lblOrderBy.Visible = True
            cmbItems.Visible = True
            cmbAsc.Visible = True
        Else
            lblOrderBy.Visible = False
            cmbItems.Visible = False
            cmbAsc.Visible = False
        End If
    End Sub
End Class
End Namespace
