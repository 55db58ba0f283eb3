' Loads purchase records from the shared command into the grid and lets the user open one of them
' by pressing Enter. findrecords reads each row of cmd's result and writes its fields into
' spaced-out grid cells. It turns one-letter codes into words and adds each row's opening stock to
' lblassval. The key handler reads cells 0 and 4 back from the grid and passes the first to
' FillBuildData.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' cmd must already hold its query before this runs. k tracks the grid row being filled and j
    ''' the target cell, so reader columns 0 to 8 land in cells 0, 2, 4, 6, 8, 10, 11, 12 and 14.
    ''' </summary>
    Public Sub findrecords()
        Dim opnstock, closestock As Double
        ' Closing before opening lets the call start whether or not the connection was left open.
        cn.Close()
        cn.Open()
        k = 0
        dr = cmd.ExecuteReader()
        DGV.Rows.Clear()

        While dr.Read
            j = 0
            ' Reset for each row, so a row with a null opening stock adds nothing to the total.
            opnstock = 0
            DGV.Rows.Add()

            ' A cell is set only when the value is neither null nor a single space.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then

                DGV.Rows(k).Cells(j).Value = dr.GetInt32(0)
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                If dr.GetString(1) = "T" Then
                    DGV.Rows(k).Cells(j).Value = "TAX"
                ElseIf dr.GetString(1) = "R" Then
                    DGV.Rows(k).Cells(j).Value = "RETAIL"
                ElseIf dr.GetString(1) = "C" Then
                    DGV.Rows(k).Cells(j).Value = "CST"
                End If
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                DGV.Rows(k).Cells(j).Value = dr.GetString(2)
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                ' Keeps the date part, written in the current culture's short date format.
                DGV.Rows(k).Cells(j).Value = dr.GetDateTime(3).ToShortDateString()
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                DGV.Rows(k).Cells(j).Value = dr.GetString(4)
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                If dr.GetString(5) = "R" Then
                    DGV.Rows(k).Cells(j).Value = "CREDIT"
                ElseIf dr.GetString(5) = "C" Then
                    DGV.Rows(k).Cells(j).Value = "CASH"
                End If
            End If
            j = j + 1
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                DGV.Rows(k).Cells(j).Value = dr.GetString(6)
            End If
            j = j + 1
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                DGV.Rows(k).Cells(j).Value = dr.GetDouble(7)
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                DGV.Rows(k).Cells(j).Value = dr.GetDouble(8)
                opnstock = dr.GetDouble(8)
            End If
            j = j + 2
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                closestock = dr.GetDouble(9)
            End If
            ' lblassval must hold numeric text beforehand; starting at 0 with opening stocks 5 and
            ' 3, it ends as 8.
            lblassval.Text = Convert.ToString(Convert.ToDouble(lblassval.Text) + opnstock)
            k = k + 1



        End While
        cn.Close()
    End Sub


    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub DGV_KeyPress( sender As Object,  e As KeyPressEventArgs) Handles DGV.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Dim rowno As String

            ' Values come from the row above the current one: with the current row at index 3,
            ' cells of row 2 are read.
            rowno = DGV.CurrentRow.Index
            rowno = Convert.ToString(Convert.ToInt16(rowno) - 1)
            CdNo = DGV.Rows(rowno).Cells(0).Value
            bno = DGV.Rows(rowno).Cells(4).Value

            gridtxtJVAc.TextBox1.Text = ""
            txtJVRemark.Text = ""
            ' A zero number skips loading and leaves the filter fields as they are.
            If CdNo = 0 Then
                Exit Sub
            End If
            FillBuildData(CdNo)

            ' After loading, the search filter fields and their check boxes are cleared.
            txtinvoiceno.Text = ""
            Gridtxtparty.TextBox1.Text = ""
            chkinvno.Checked = False
            chkparty.Checked = False
            chkdate.Checked = False
        End If
    End Sub
End Class
End Namespace
