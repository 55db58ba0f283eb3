' Loads one gate pass return entry into the form in edit mode, then shows its item lines and who
' saved it. filltextbox runs three queries in turn against the shared connection, all keyed by the
' same entry number. The first query fills the header fields and lookup boxes, the second fills
' the MSF grid, and the third builds the window caption. Results pass through the fields cmd and
' dr, which are declared outside this method. A status value read from the item lines can lock
' saving and deleting, and the print handler picks a preview routine from the choice in cmbprint.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    Public Sub filltextbox(ByVal tkno As String)
        Dim cn As New SqlClient.SqlConnection
        ' The new connection object is dropped at once, so cn and Module1.cn are the same
        ' connection and closing either one closes both.
        cn = Module1.cn
        entnum1 = tkno
        Panel2.Visible = False
        lblmode.Text = "EDIT MODE"
        gridtxtseries.TextBox1.Enabled = False
        txtgetpassno.Enabled = False
        lbltitle.Text = "GatePass Return"
        Try
            cmd = New SqlClient.SqlCommand("SELECT distinct dbo.TrnGPR.EntNo, dbo.TrnGPR.Series, dbo.TrnGPR.GPNo, dbo.TrnGPR.GPDt, dbo.TrnGPR.GPTyp, dbo.MstLedger.LedNmE, dbo.TrnGPR.VehicleNo,dbo.TrnGPR.Purpose, dbo.TrnGPR.Remrks, dbo.TrnGPR.DirectIC, TrnGPR.ICSeries, TrnGPR.ICNo, TrnGPR.ISSSeries, TrnGPR.ISSNo FROM dbo.TrnGPR INNER JOIN dbo.MstLedger ON dbo.TrnGPR.CdPartyNm = dbo.MstLedger.CdLed where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", If(entnum1, ""))
            ' Closing first keeps Open from throwing when earlier code left the shared connection
            ' open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A DBNull value converts to an empty string, so it passes the single-space test
                ' and is caught by IsDBNull instead. Because And does not short-circuit, both
                ' tests always run. Columns read with GetInt64 must hold 64-bit integers or the
                ' cast throws.
                If Convert.ToString((dr.GetValue(0))) <> " " And Not (dr.IsDBNull(0)) Then
                    txtgatecode.Text = dr.GetInt64(0)
                Else
                    txtgatecode.Text = ""
                End If
                If Convert.ToString((dr.GetValue(1))) <> " " And Not (dr.IsDBNull(1)) Then
                    gridtxtseries.TextBox1.Text = dr.GetString(1)
                    ' gridvis runs in both branches after the text is set, so the lookup box stays
                    ' in step whether the value is present or blank.
                    gridtxtseries.gridvis()
                Else
                    gridtxtseries.TextBox1.Text = ""
                    gridtxtseries.gridvis()
                End If
                If Convert.ToString(dr.GetValue(2)) <> " " And Not (dr.IsDBNull(2)) Then
                    txtgetpassno.Text = dr.GetInt64(2)
                Else
                    txtgetpassno.Text = ""
                End If
                If Convert.ToString((dr.GetValue(3))) <> " " And Not (dr.IsDBNull(3)) Then
                    ' The date part is formatted day first, so 5 March 2024 shows as "05/03/2024".
                    msktextbox.Text = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
                Else
                    msktextbox.Text = ""
                End If
                If Convert.ToString((dr.GetValue(5))) <> " " And Not (dr.IsDBNull(5)) Then
                    gridtxtpartyname.TextBox1.Text = dr.GetString(5)
                    gridtxtpartyname.gridvis()
                Else
                    gridtxtpartyname.TextBox1.Text = ""
                    gridtxtpartyname.gridvis()
                End If
                If Convert.ToString((dr.GetValue(6))) <> " " And Not (dr.IsDBNull(6)) Then
                    txtvehicleno.Text = dr.GetString(6)
                Else
                    txtvehicleno.Text = ""
                End If
                If Convert.ToString((dr.GetValue(7))) <> " " And Not (dr.IsDBNull(7)) Then
                    txtpurpose.Text = dr.GetString(7)
                Else
                    txtpurpose.Text = ""
                End If
                If Convert.ToString((dr.GetValue(8))) <> " " And Not (dr.IsDBNull(8)) Then
                    txtremarks.Text = dr.GetString(8)
                Else
                    txtremarks.Text = ""
                End If

                ' Only the codes D, IC and IS are mapped. Any other non-null code leaves
                ' cmbdirectic holding its earlier text.
                If Convert.ToString((dr.GetValue(9))) <> " " And Not dr.IsDBNull(9) Then
                    If dr.GetString(9) = "D" Then
                        cmbdirectic.Text = "Direct"
                    ElseIf dr.GetString(9) = "IC" Then
                        cmbdirectic.Text = "Inspection Clearance"
                    ElseIf dr.GetString(9) = "IS" Then
                        cmbdirectic.Text = "Issue"
                    End If
                Else
                    cmbdirectic.Text = ""
                End If
                ' R maps to Returnable and N to Non Returnable. Any other code leaves cmbgatepass
                ' unchanged.
                If Convert.ToString((dr.GetValue(4))) <> " " And Not (dr.IsDBNull(4)) Then

                    If dr.GetString(4) = "R" Then
                        cmbgatepass.Text = "Returnable"
                    ElseIf dr.GetString(4) = "N" Then
                        cmbgatepass.Text = "Non Returnable"
                    End If
                Else
                    cmbgatepass.Text = ""
                End If
                ' This branch reads the combo texts set just above, so it must run after them.
                ' Clearance series and number are loaded only for non-returnable inspection
                ' clearance; every other case blanks them.
                If cmbdirectic.Text = "Inspection Clearance" Then

                    If cmbgatepass.Text = "Returnable" Then
                        gridtxtclearanceseries.TextBox1.Text = ""
                        gridtxtclearanceseries.gridvis()
                        gridtxtclearanceno.TextBox1.Text = ""
                        gridtxtclearanceno.gridvis()
                    Else

                        If Convert.ToString((dr.GetValue(10))) <> " " And Not dr.IsDBNull(10) Then
                            gridtxtclearanceseries.TextBox1.Text = dr.GetString(10)
                            gridtxtclearanceseries.gridvis()
                        Else
                            gridtxtclearanceseries.TextBox1.Text = ""
                            gridtxtclearanceseries.gridvis()
                        End If
                        If Convert.ToString((dr.GetValue(11))) <> " " And Not dr.IsDBNull(11) Then
                            gridtxtclearanceno.TextBox1.Text = dr.GetInt64(11)
                            gridtxtclearanceno.gridvis()
                        Else
                            gridtxtclearanceno.TextBox1.Text = ""
                            gridtxtclearanceno.gridvis()
                        End If
                    End If
                Else
                    gridtxtclearanceseries.TextBox1.Text = ""
                    gridtxtclearanceseries.gridvis()
                    gridtxtclearanceno.TextBox1.Text = ""
                    gridtxtclearanceno.gridvis()
                End If
                ' Issue series and number are loaded only when the mode is Issue; otherwise both
                ' boxes are blanked.
                If cmbdirectic.Text = "Issue" Then
                    If Convert.ToString((dr.GetValue(12))) <> " " And Not dr.IsDBNull(12) Then
                        Gridtxtissseries.TextBox1.Text = dr.GetString(12)
                        Gridtxtissseries.gridvis()
                    Else
                        Gridtxtissseries.TextBox1.Text = ""
                        Gridtxtissseries.gridvis()
                    End If
                    If Convert.ToString((dr.GetValue(13))) <> " " And Not dr.IsDBNull(13) Then
                        Gridtxtissno.TextBox1.Text = dr.GetInt64(13)
                        Gridtxtissno.gridvis()
                    Else
                        Gridtxtissno.TextBox1.Text = ""
                        Gridtxtissno.gridvis()
                    End If

                Else
                    Gridtxtissseries.TextBox1.Text = ""
                    Gridtxtissseries.gridvis()
                    Gridtxtissno.TextBox1.Text = ""
                    Gridtxtissno.gridvis()

                End If
            End If
            cn.Close()
            ' Shrinking the grid to 1 row and growing it to 2 drops lines from a previously shown
            ' entry and leaves one blank data row to fill.
            MSF.Rows = 1
            MSF.Rows = 2
            ' Closeflag keeps the first non-blank, non-zero MinStus value found among the lines.
            Dim Closeflag As Integer = 0
            cmd = New SqlClient.SqlCommand("SELECT distinct MstLedger.LedNmE, MstItm.ItemNo, MstItm.ItemNmE, TrnGPRL.Unit, TrnGPRL.Qty, TrnGPRL.MinStus FROM TrnGPRL INNER JOIN MstItm ON TrnGPRL.CdItem = MstItm.CdItem INNER JOIN TrnGPR ON TrnGPRL.EntNo = TrnGPR.EntNo INNER JOIN MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed where (TrnGPRL.EntNo=@EntNo) ", Module1.cn)
            cmd.Parameters.AddWithValue("@EntNo", If(entnum1, ""))
            Module1.cn.Close()
            Module1.cn.Open()
            dr = cmd.ExecuteReader
            Dim aStr As String
            Do While dr.Read
                ' Column 0 holds the grid row number. The data goes into columns 2, 4, 6, 8 and 10
                ' as party, item number, item name, unit and quantity.
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                If ((Convert.ToString(dr.GetValue(0)) <> " ") And (Not IsDBNull(dr.GetValue(0)))) Then
                    aStr = dr.GetString(0)
                    MSF.TextMatrix(MSF.Row, 2) = aStr.ToString
                Else
                    aStr = ""
                End If
                If ((Convert.ToString(dr.GetValue(1)) <> " ") And (Not IsDBNull(dr.GetValue(1)))) Then
                    aStr = dr.GetString(1)
                    MSF.TextMatrix(MSF.Row, 4) = aStr.ToString
                Else
                    aStr = ""
                End If
                If ((Convert.ToString(dr.GetValue(2)) <> " ") And (Not IsDBNull(dr.GetValue(2)))) Then
                    aStr = dr.GetString(2)
                    MSF.TextMatrix(MSF.Row, 6) = aStr.ToString
                Else
                    aStr = ""
                End If
                If ((Convert.ToString(dr.GetValue(3)) <> " ") And (Not IsDBNull(dr.GetValue(3)))) Then
                    aStr = dr.GetString(3)
                    MSF.TextMatrix(MSF.Row, 8) = aStr.ToString
                Else
                    aStr = ""
                End If
                If ((Convert.ToString(dr.GetValue(4)) <> " ") And (Not IsDBNull(dr.GetValue(4)))) Then
                    ' Qty is read with GetDouble, so a quantity of 2.5 is shown as "2.5".
                    aStr = dr.GetDouble(4)
                    MSF.TextMatrix(MSF.Row, 10) = aStr.ToString
                Else
                    aStr = ""
                End If
                If ((Convert.ToString(dr.GetValue(4)) <> " ") And (Not IsDBNull(dr.GetValue(4)))) Then
                    ' The same quantity is also written into column 1.
                    aStr = dr.GetDouble(4)
                    MSF.TextMatrix(MSF.Row, 1) = aStr.ToString
                Else
                    aStr = ""
                End If
                ' A DBNull item gives an empty string, so the length test screens out nulls. For
                ' lines with MinStus 0, 1, 0, Closeflag becomes 1 at the second line and later
                ' lines cannot change it.
                If (dr.Item(5).ToString.Trim.Length > 0) And (Not IsDBNull(dr.Item(5))) And (Closeflag = 0) Then
                    Closeflag = dr.Item(5)
                End If
                ' A row is added after each record, so a blank row is always ready at MSF.Row for
                ' the next record.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
            Loop

            ' cn is the same connection as Module1.cn, so this closes the one the line query used.
            cn.Close()

            ' The outer joins keep the entry even when its user or host record is missing. Those
            ' columns then come back as DBNull and are shown as "NONE".
            sql = "SELECT MstAddUser.UserNm, TrnGPR.Userdt, MstHost.HostNm FROM TrnGPR LEFT OUTER JOIN MstHost ON TrnGPR.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnGPR.CdUser = MstAddUser.CdUser WHERE TrnGPR.EntNo =  @EntNo"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EntNo", If(entnum1, ""))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                Me.Text = "TrnGetPassReturn"
                If Not IsDBNull(dr.GetValue(0)) Then
                    username = dr.GetString(0)
                Else
                    username = "NONE"
                End If
                If Not IsDBNull(dr.GetValue(2)) Then
                    hostname = dr.GetString(2)
                Else
                    hostname = "NONE"
                End If
                ' The caption is the form name, 10 spaces, the user, 5 spaces, the save date and
                ' time, 5 spaces, then the host.
                Me.Text = Me.Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
            End If
            cn.Close()
            ' Only a status of 1 disables save and delete. Other values leave both buttons as they
            ' were.
            If Closeflag = 1 Then
                btnsave1.Enabled = False
                btndelete1.Enabled = False
            End If
            ' In edit mode the entry date cannot be changed, either by typing or through the
            ' picker.
            msktextbox.Enabled = False
            DateTimePicker1.Enabled = False
        Catch ex As Exception
            ' Any failure shows the full exception text and skips the remaining steps, so the form
            ' may be left only partly filled.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub DateTimePicker1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.GotFocus
        ' When the picker gains focus, its current text is copied into the masked date box.
        msktextbox.Text = DateTimePicker1.Text
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' The printing right is checked again on every click. If printing is not allowed, the
        ' button is disabled and nothing prints.
        btnprint1.Enabled = IIf(URights.Printing = UR.NotAllowed, False, True)

        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        ' Choices 1 to 4 map to the HTML preview with 0, printpreview with 1, the HTML preview
        ' with 1 and printpreview with 0. Any other text does nothing.
        If cmbprint.Text = "1" Then
            PrintPreviewHtml(0)
            Exit Sub
        End If
        If cmbprint.Text = "2" Then
            printpreview(1)
            Exit Sub
        End If
        If cmbprint.Text = "3" Then
            PrintPreviewHtml(1)
            Exit Sub
        End If
        If cmbprint.Text = "4" Then
            printpreview(0)
            Exit Sub
        End If
    End Sub

End Class
End Namespace
