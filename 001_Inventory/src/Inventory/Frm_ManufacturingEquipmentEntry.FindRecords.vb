' Fills the MSFSrch flex grid with search results and turns a chosen result row into a loaded
' record. findrecords runs the query already held in cmd on cn, writing one grid row per record
' with a serial number in column 0 and the nine fields in columns 1 to 9. Double-clicking a row,
' or pressing Enter on it, reads column 9 into oldcode and passes it to builddata. btnclose1
' switches the form back from Panel2 to Panel1. Each of these paths sets chkdeleterow's visibility
' by the same end-date and tab rule.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

#Region "FINDRECORDS"
    Private Sub findrecords()
        ' Closing first lets Open succeed even if an earlier call left cn open.
        cn.Close()
        cn.Open()
        Try
        dr = cmd.ExecuteReader
        ' Shrinking to 1 clears old results. Then 2 leaves the header plus one blank row. Each
        ' read adds a row, so n records give n+2 rows and row n+1 stays blank.
        MSFSrch.Rows = 1
        MSFSrch.Rows = 2
        Dim i As Integer = 1
        Dim J As Integer = 0
        While (dr.Read = True)
            MSFSrch.Rows = MSFSrch.Rows + 1
            J = 0
            ' Record i gets serial i in column 0. Field k always lands in column k+1.
            MSFSrch.TextMatrix(i, J) = i
            J = J + 1
            ' A DBNull field skips the assignment, so that cell stays empty.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                MSFSrch.TextMatrix(i, J) = dr.GetString(0)
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then
                MSFSrch.TextMatrix(i, J) = dr.GetInt64(1)
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                MSFSrch.TextMatrix(i, J) = dr.GetString(2)
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                MSFSrch.TextMatrix(i, J) = dr.GetString(3)
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(4)) <> " " And dr.IsDBNull(4) = False Then
                MSFSrch.TextMatrix(i, J) = dr.GetDouble(4)
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(5)) <> " " And dr.IsDBNull(5) = False Then
                ' Fields 5 to 7 are shown as date-only text.
                MSFSrch.TextMatrix(i, J) = VB6.Format(dr.GetDateTime(5).Date, "dd/mm/yyyy")
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(6)) <> " " And dr.IsDBNull(6) = False Then
                MSFSrch.TextMatrix(i, J) = VB6.Format(dr.GetDateTime(6).Date, "dd/mm/yyyy")
            End If
            J = J + 1
            If Convert.ToString(dr.GetValue(7)) <> " " And dr.IsDBNull(7) = False Then
                MSFSrch.TextMatrix(i, J) = VB6.Format(dr.GetDateTime(7).Date, "dd/mm/yyyy")
            End If
            J = J + 1
            ' Column 9 holds field 8, which the double-click and Enter handlers read as the record
            ' code.
            If Convert.ToString(dr.GetValue(8)) <> " " And dr.IsDBNull(8) = False Then
                MSFSrch.TextMatrix(i, J) = dr.GetInt64(8)
            End If
            i = i + 1
        End While
        Finally
            ' Runs on success or exception, so the reader and connection are both released.
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try
    End Sub
#End Region

#Region "form close"

    Private Sub btnclose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        ' Delete-row is offered only when no end date is entered and the Consumable Item tab is
        ' selected.
        If mtbmeenddate.Text.Trim = "/  /" Then
            If tc1.SelectedTab.Text.Trim = "Consumable Item" Then
                chkdeleterow.Visible = True
            Else
                chkdeleterow.Visible = False
            End If
        Else
            chkdeleterow.Visible = False
        End If
        ' The admin branch is empty, so scrapper controls that are already hidden stay hidden for
        ' admins.
        If Module1.ADminlog = False Then
            txtscrapper.Hide()
            lblscrapper.Hide()
        Else

        End If

    End Sub

#End Region

#Region "MSFSRCH"
    Private Sub MSFSrch_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSFSrch.DblClick
        ' oldcode is set even when the row is blank, leaving it as an empty string.
        oldcode = MSFSrch.TextMatrix(MSFSrch.Row, 9)
        If mtbmeenddate.Text.Trim = "/  /" Then
            If tc1.SelectedTab.Text.Trim = "Consumable Item" Then
                chkdeleterow.Visible = True
            Else
                chkdeleterow.Visible = False
            End If
        Else
            chkdeleterow.Visible = False
        End If
        ' A blank code, such as on the trailing empty row, skips builddata and the focus change.
        If MSFSrch.TextMatrix(MSFSrch.Row, 9) = "" Then
        Else
            builddata(MSFSrch.TextMatrix(MSFSrch.Row, 9))
            gridtxtseries.TextBox1.Focus()
        End If
        If Module1.ADminlog = False Then
            txtscrapper.Hide()
            lblscrapper.Hide()
        Else

        End If


    End Sub

    Private Sub MSFSrch_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFSrch.KeyPressEvent
        ' Does the same as a double-click on Enter, but leaves the scrapper controls as they are.
        If e.keyAscii = Keys.Enter Then
            oldcode = MSFSrch.TextMatrix(MSFSrch.Row, 9)
            If mtbmeenddate.Text.Trim = "/  /" Then
                If tc1.SelectedTab.Text.Trim = "Consumable Item" Then
                    chkdeleterow.Visible = True
                Else
                    chkdeleterow.Visible = False
                End If
            Else
                chkdeleterow.Visible = False
            End If
            If MSFSrch.TextMatrix(MSFSrch.Row, 9) = "" Then
            Else
                builddata(MSFSrch.TextMatrix(MSFSrch.Row, 9))
                gridtxtseries.TextBox1.Focus()
            End If
        End If
    End Sub
#End Region
End Class
End Namespace
