' Loads the sale list into the grid from the query text held in sql. findrecords adds one grid row
' per reader row, turns code letters into words and adds each row's column 8 value to the total in
' lblassval. Pressing Enter in the grid loads one listed entry through FillBuildData. cn, cmd, dr,
' k, j and sql are declared outside these methods and shared with them, so sql must be set before
' findrecords runs.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

Public Sub findrecords()
        Dim subtotal, taxamt As Double
        ' Closing first keeps Open from failing when an earlier call left the connection open.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        k = 0
        dr = cmd.ExecuteReader()
        ' Clearing the rows keeps k, reset above, equal to the index of each row added.
        DGV.Rows.Clear()
        DGV.RowHeadersWidth = 50
        DGV.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        While dr.Read()
            ' j is the grid column: fields 0 to 8 land in columns 0, 2, 4, 6, 8, 10, 11, 12 and
            ' 14.
            j = 0
            subtotal = 0
            DGV.Rows.Add()
            DGV.Rows(k).HeaderCell.Value = (k + 1).ToString
            ' A null field converts to an empty string, so the IsDBNull test is what skips it.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then DGV.Rows(k).Cells(j).Value = dr.GetInt64(0)
            j += 2
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                ' Any code other than T, R or C leaves the cell empty.
                If dr.GetString(1) = "T" Then
                    DGV.Rows(k).Cells(j).Value = "TAX"
                ElseIf dr.GetString(1) = "R" Then
                    DGV.Rows(k).Cells(j).Value = "RETAIL"
                ElseIf dr.GetString(1) = "C" Then
                    DGV.Rows(k).Cells(j).Value = "CST"
                End If
            End If
            j += 2
            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then DGV.Rows(k).Cells(j).Value = dr.GetString(2)
            j += 2
            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then DGV.Rows(k).Cells(j).Value = dr.GetDateTime(3).ToShortDateString()
            j += 2
            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then DGV.Rows(k).Cells(j).Value = dr.GetString(4)
            j += 2
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                If dr.GetString(5) = "R" Then
                    DGV.Rows(k).Cells(j).Value = "CREDIT"
                ElseIf dr.GetString(5) = "C" Then
                    DGV.Rows(k).Cells(j).Value = "CASH"
                End If
            End If
            j += 1
            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then DGV.Rows(k).Cells(j).Value = dr.GetString(6)
            j += 1
            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then DGV.Rows(k).Cells(j).Value = dr.GetDouble(7)
            j += 2
            If Convert.ToString(dr.GetValue(8)) <> " " And dr.IsDBNull(8) = False Then
                DGV.Rows(k).Cells(j).Value = dr.GetDouble(8)
                subtotal = dr.GetDouble(8)
            End If

            j += 2

            If Convert.ToString(dr.GetValue(9)) <> " " And dr.IsDBNull(9) = False Then
                taxamt = dr.GetDouble(9)
            End If

            ' The label must hold a number before the call, and it is not reset here: from "0",
            ' rows of 100 and 250.5 give "350.5".
            lblassval.Text = Convert.ToString(Convert.ToDouble(lblassval.Text) + subtotal)

            k += 1
        End While
        cn.Close()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub DGV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DGV.KeyPress
        Dim a As String
        If Asc(e.KeyChar) = 13 Then
            ' The selected row's index (its ToString text differs between runtimes).
            a = DGV.SelectedRows(0).Index.ToString
            ' Selected index 3 reads row 2, and index 0 gives -1, which is outside the grid.
            a = Convert.ToString(Convert.ToInt16(a) - 1)
            CdNo = CInt(DGV.Rows(CInt(a)).Cells(0).Value)
            bno = CStr(DGV.Rows(CInt(a)).Cells(4).Value)
            gridtxtJVAc.TextBox1.Text = ""
            txtJVRemark.Text = ""
            ' An empty first cell converts to 0 and stops before any loading.
            If CdNo = 0 Then Exit Sub
            FillBuildData(CdNo)
            txtinvoiceno.Text = ""
            Gridtxtparty.TextBox1.Text = ""
            chkinvno.Checked = False
            chkparty.Checked = False
            chkdate.Checked = False
            ' Filters are reset only after the entry is loaded.
            cmbEntryType.Enabled = False
        End If
    End Sub

End Class
End Namespace
