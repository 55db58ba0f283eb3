' Double-clicking a grid row loads that purchase order: the row index selects the entry id in cell
' 4, and a nonzero id fills the form.
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick

        Dim srno As String
        Dim arr() As String
        If DGV.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' DataGridViewRow.ToString gives text like "DataGridViewRow { Index=7 }", 27 characters
        ' for a one-digit index, with the digits starting at position 24.
        If Convert.ToString(DGV.SelectedRows(0)).Length = 27 Then
            srno = Convert.ToString(DGV.SelectedRows(0)).Substring(24, 1)

        ElseIf Convert.ToString(DGV.SelectedRows(0)).Length = 28 Then
            srno = Convert.ToString(DGV.SelectedRows(0)).Substring(24, 3)
        Else
            srno = Convert.ToString(DGV.SelectedRows(0).Index)
        End If

        ' Parsing drops the trailing space that Substring(24, 3) picks up for a two-digit index.
        srno = Convert.ToString(Convert.ToInt32(srno))

        entpodo = DGV.Rows.Item(srno).Cells(4).Value


        If entpodo <> 0 Then

            Dim data As String = DGV.Rows.Item(srno).Cells(0).Value.ToString
            ' Cell 0 text splits on spaces: word one becomes retseries, word three podno.
            arr = data.Split(" ")

            retseries = arr(0)
            podno = arr(2)

        End If
        If entpodo = 0 Then
            Exit Sub
        End If

        filltextbox(entpodo)
        If cmbpotype.Text = "Indent" Then
            txtrefno.Focus()
        Else

            mktextboxdt.Focus()
        End If

    End Sub

End Class

End Namespace
