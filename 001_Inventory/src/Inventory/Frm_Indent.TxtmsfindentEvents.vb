' Handles the indent form's in-grid editing, the series lookup and the New button. A text box
' placed over grid MSF writes its text into the current cell: column 18 holds a day offset that
' sets the date in column 20, and column 13 times column 14 gives column 15. In approve mode,
' column 16 is capped by column 13. The date picker dtpmsf writes its day difference back to
' column 18. The handlers share the class-level connection cn, command cmd1 and reader dr.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form



    Private Sub txtmsfindent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmsfindent.TextChanged

        Dim apprqty, q, indqty As Double

        If MSF.Col = 18 Then


            ' The offset counts days from dtpicker. A text of 10 gives that date plus ten days,
            ' and non-numeric text gives 0, so the date stays unchanged.
            var = DateAdd("d", Val(txtmsfindent.Text), dtpicker.Value)
            dtpmsf.Value = var


            MSF.TextMatrix(MSF.Row, 20) = Format(var, "dd/MMM/yyyy")

        End If

        If lbltitle.Text = "Approve Indent" Then

            ' The cell is updated before the check, so column 16 below already holds the new text.
            MSF.Text = txtmsfindent.Text

            If MSF.Col = 16 Then

                If MSF.TextMatrix(MSF.Row, 16) = "" Then

                End If

                indqty = Val(MSF.TextMatrix(MSF.Row, 13))
                apprqty = Val(MSF.TextMatrix(MSF.Row, 16))

                If apprqty > indqty Then

                    MsgBox("You Can't Enter More Than Indent Qty.", , MsgTitle)

                    ' Clearing the text raises TextChanged again, which writes the empty text into
                    ' column 16.
                    txtmsfindent.Text = ""
                    Exit Sub
                End If
            End If

        End If


        ' A text of 5 with 12.5 in column 14 stores 62.5 in column 15.
        If MSF.Col = 13 Then


            q = 0
            apprqty = 0
            indqty = 0

            q = Val(txtmsfindent.Text)

            apprqty = Val(MSF.TextMatrix(MSF.Row, 14))

            indqty = q * apprqty

            MSF.TextMatrix(MSF.Row, 15) = indqty

        End If

    End Sub

    Private Sub txtmsfindent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmsfindent.Click

        If (MSF.Col = 18) Or (MSF.Col = 16) Then

            dtpmsf.Visible = False

            griditemcode.Visible = False
            griditemname.Visible = False

        End If

    End Sub

    Private Sub txtmsfindent_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmsfindent.GotFocus
        If MSF.Col = 18 Then dtpmsf.Visible = False

    End Sub

    Private Sub dtpmsf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpmsf.KeyDown
        Dim diff As Integer
        If e.KeyCode = Keys.Down Then

            ' This reverses the offset in column 18 when the picker date is moved with the Down
            ' key. KeyUp does the same for the Up key.
            diff = DateDiff("d", dtpicker.Value, dtpmsf.Value)
            MSF.TextMatrix(MSF.Row, 18) = diff

        End If
    End Sub

    Private Sub dtpmsf_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpmsf.KeyUp

        Dim diff As Integer
        If e.KeyCode = Keys.Up Then

            diff = DateDiff("d", dtpicker.Value, dtpmsf.Value)
            MSF.TextMatrix(MSF.Row, 18) = diff

        End If
    End Sub

    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' A space is removed at once by a backspace.
        If Asc(e.KeyChar) = 32 Then SendKeys.Send("{backspace}")
        If Asc(e.KeyChar) = 13 Then 'enter key press

            cmd1 = New SqlCommand("select max(CdIndNo) from TrnIndent where Series=@Series and IsEditDel='C' AND Branchno=@Branchno", cn)
            cmd1.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            cmd1.Parameters.AddWithValue("@Branchno", If(branchno, ""))

            ' Closing first lets Open succeed even if an earlier handler left cn open.
            cn.Close()
            cn.Open()
            dr = cmd1.ExecuteReader
            If dr.Read Then
                ' A NULL maximum means the series has no indents yet, so numbering starts at 1.
                ' Otherwise the maximum of 41 gives 42.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    txtindentno.Text = dr.GetInt64(0) + 1
                Else
                    txtindentno.Text = 1
                End If


            End If
            cn.Close()


            gridtxtseries.gridvis()
            LBMessage.Text = "Enter The Indent No."
            txtindentno.Focus()

        End If

    End Sub

    Private Sub Frm_Indent_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click

        clear()

        '--------------------------------------------------------------------
        sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='indent' and host=host_name()"

        cmd1.CommandText = sql
        ' cmd1 is shared, so parameters left from earlier queries must be removed.
        cmd1.Parameters.Clear()
        cmd1.Parameters.AddWithValue("@db", If(DbName, ""))

        cmd1.Connection = cn
        cn.Close()
        cn.Open()
        Dim i As Integer = cmd1.ExecuteNonQuery
        '-----------------------------------------------------------------------------

        codegenerate()
        incrindentno()
        fillseries()
        gridtxtentno.Visible = False

        dtpicker.Value = CDate(ServerDateTime)

        ' Save is enabled only when the user's Add right is nonzero.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)

    End Sub

End Class
End Namespace
