' Validates a MIN entry when the save button is clicked, then inserts or updates it and can print
' it. The checks run in a fixed order, each one showing a message and leaving on the first
' failure: date and closed month, user rights, date sequence, item approval, duplicate PO and item
' pairs, purchase unit, rate range, received-by, and bill and challan details. Grid rows from 1 to
' MSF.Rows - 2 supply the item data, and every query shares the cn, cmd, dr and sql objects
' declared outside this file. Only after all checks pass does the user confirm, after which
' insertproc, updateproc or updateproc1 writes the data.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "  Variables  "

#End Region

#Region "  Save  "

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' An empty date mask reads "/  /" and is refused before any date conversion.
        If mtbmindate.Text.Trim = "/  /" Then
            MsgBox("Enter the MIN Date !!!") : mtbmindate.Focus() : Exit Sub
        End If
        ' A closed month blocks the save before the other checks.
        If ChkMonthEnd("MIN", mtbmindate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If

        ' Both bounds are inclusive: a date equal to stdate or enddate passes the two checks
        ' below.
        If CDate(mtbmindate.Text) < stdate Then
            MsgBox("MIN Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mtbmindate.Focus() : Exit Sub
        End If
        If CDate(mtbmindate.Text) > enddate Then
            MsgBox("MIN Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mtbmindate.Focus() : Exit Sub
        End If

        ' In insert mode the Add right decides whether the button stays enabled, otherwise the
        ' Edit right does. A zero right disables the button, clears the form and exits, so the
        ' button stays disabled after that.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then
            clearform()
        End If
        If btnsave1.Enabled = False Then
            Me.cmbtype.Focus()
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        End If

        ' MIN_date_check sets datestate and lastdate. Values 2, 0 and any negative value let the
        ' save go on, and every other value, such as 1, is refused with lastdate in the message.
        MIN_date_check()
        If datestate = 2 Then
        ElseIf datestate = 0 Then
        ElseIf datestate < 0 Then
        Else
            Me.mtbmindate.Focus()
            MsgBox("Enter Date is Less Then '" & lastdate & "' MIN Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
            Exit Sub
        End If


        ' Blank rows, where column 4 (the item name) is empty, are skipped. Each filled row needs
        ' Approve = 1 in MstItm.
        For i = 1 To MSF.Rows - 2
            If MSF.get_TextMatrix(i, 4) <> "" Then
                sql = "SELECT Approve FROM MstItm where MstItm.ItemNme = @ItemNme "
                ' app starts at 0 on each row, so if an item name is not found the check fails.
                cn.Close() : cn.Open() : Dim app As Integer = 0
                cmd.CommandText = sql
                cmd.Connection = cn
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ItemNme", MSF.get_TextMatrix(i, 4))
                dr = cmd.ExecuteReader()
                If dr.Read = True Then
                    app = NullStr(dr.Item(0))
                End If
                If app <> 1 Then
                    MsgBox("Please Approve The Item Before Inward") : Exit Sub
                End If

            End If
        Next

        ' Dropping and recopying the structure means the insert loop below and the grouping query
        ' both work on a fresh tempdb.dbo.trnminl table for this save.
        DropTempdb("TrnMinl")
        CopyStructure("TempDb", "TrnMINL", "", "TrnMINL")

        For i = 1 To MSF.Rows - 2
            If MSF.get_TextMatrix(i, 4) <> "" Then
                Dim cditem As Integer = 0
                cmd = New SqlCommand("select CdItem from MstItm where ItemNme = @ItemNme", cn)
                cmd.Parameters.AddWithValue("@ItemNme", MSF.get_TextMatrix(i, 4))
                cn.Close() : cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' GetInt64 needs CdItem to be stored as a 64-bit integer. A name with no
                    ' MstItm match adds no row, so it is never counted as a duplicate.
                    cditem = dr.GetInt64(0)
                    sql = "Insert Into tempdb.dbo.trnminl (cdpono,cditem) Values(@cdpono,@cditem)" : cn.Close() : cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    ' Column 16 holds the PO number, and If(...,"") turns Nothing into an empty
                    ' string.
                    cmd.Parameters.AddWithValue("@cdpono", If(MSF.get_TextMatrix(i, 16), ""))
                    cmd.Parameters.AddWithValue("@cditem", CStr(cditem))
                    cmd.ExecuteNonQuery() : cn.Close()
                End If
                cn.Close()
            End If
        Next

        ' Rows are grouped by PO and item. For example, two rows with PO P1 and item 5 form one
        ' group with count 2 and the save is refused, while the same item on two different POs
        ' passes. Only the first duplicate group read decides the message.
        sql = "select cdpono as PONO,count(cditem) [Item Code] from tempdb.dbo.trnminl group by cdpono,cditem having count(cditem)>1"
        cn.Close() : cn.Open() : cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' An empty PO means the duplicate came from rows without a PO, so a shorter message is
            ' shown.
            If dr.Item("PONO").ToString = "" Then
                MsgBox("Can't Save, Multiple Item Exist !!", , MsgTitle)
            Else
                MsgBox("Can't Save, Multiple Item For Same PO & Item !!", , MsgTitle)
            End If
            btnsave1.Focus()
            Exit Sub
        End If
        cn.Close()

        ' Gate Pass entries skip the purchase unit check. Otherwise the first row with an empty
        ' column 6 moves the grid cursor to that row's column 4 before exiting.
        For i = 1 To MSF.Rows - 2
            If cmbtype.Text = "Gate Pass" Then
                Exit For
            End If
            If MSF.get_TextMatrix(i, 6) = "" Then
                MsgBox("Please Enter The Purchase Unit !!", , MsgTitle)
                Me.MSF.Row = i
                Me.MSF.Col = 4
                SetATextBox()
                Exit Sub
            End If
        Next

        ' The MinMax_Check_Rate property is read again for every row, but the check runs only for
        ' Direct and Direct Stock types and only when ProValN is 1.
        For i = 1 To MSF.Rows - 2
            If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                sql = "SELECT ProValN FROM MstProperty WHERE ProNm = 'MinMax_Check_Rate' AND ProForm = 'MIN' AND ProDsp = 'LN'"
                cn.Close() : cn.Open()
                cmd = New SqlCommand(sql, cn) : dr = cmd.ExecuteReader
                If dr.Read = True Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                        If dr.GetDouble(0) = 1 Then
                            cn.Close()
                            sql = "SELECT Reorderlvl, Rate FROM MstItm WHERE ItemNmE = @ItemNme" : cn.Close() : cn.Open() : cmd = New SqlCommand(sql, cn)
                            cmd.Parameters.AddWithValue("@ItemNme", If(MSF.get_TextMatrix(i, 4), ""))
                            dr = cmd.ExecuteReader
                            If dr.Read = True Then
                                If (Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False) And (Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False) Then
                                    ' Reorderlvl serves as the lowest allowed rate and Rate as the
                                    ' highest, and both bounds are inclusive. With 10 and 20, an
                                    ' entered 20 in column 24 passes and 21 is refused.
                                    ' Convert.ToInt64 rounds, so stored values of 0.3 and 0.4 both
                                    ' count as unset.
                                    If Convert.ToInt64(dr.GetDouble(0)) = 0 And Convert.ToInt64(dr.GetDouble(1)) = 0 Then
                                        MsgBox("Please Enter the MinRate & MaxRate In Item Master !!", MsgBoxStyle.Information, MsgTitle) : Exit Sub
                                    ElseIf Val(MSF.get_TextMatrix(i, 24)) >= dr.GetDouble(0) And Val(MSF.get_TextMatrix(i, 24)) <= dr.GetDouble(1) Then
                                    Else
                                        MsgBox("Rate Must Be Between Then " & dr.GetDouble(0).ToString & " And " & dr.GetDouble(1).ToString & " Or Equal To " & dr.GetDouble(0).ToString & " Or " & dr.GetDouble(1).ToString & "", MsgBoxStyle.Information, MsgTitle)
                                        Me.MSF.Row = i
                                        Me.MSF.Col = 24
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' The received-by text comes from the inner TextBox1 of the gridtxtrecevby control.
        If gridtxtrecevby.TextBox1.Text = "" Then
            MsgBox("Please Enter The Received By !!", , MsgTitle)
            gridtxtrecevby.TextBox1.Focus() : Exit Sub
        End If

        ' At least one of bill number and challan number is required. Below, each number and its
        ' date must be either both given or both empty.
        If txtbillno.Text = "" And txtchlnno.Text = "" Then
            MsgBox("Enter the Bill No or Challan No !!!") : txtbillno.Focus() : Exit Sub
        End If

        If mtbbilldate.Text.Trim = "/  /" Then
            If txtbillno.Text <> "" Then
                MsgBox("Enter the Bill Date !!!") : mtbbilldate.Focus() : Exit Sub
            End If
        Else
            If txtbillno.Text = "" Then
                MsgBox("Enter Bill No !!", , MsgTitle) : txtbillno.Focus() : Exit Sub
            End If
        End If

        If mtbchlndate.Text.Trim = "/  /" Then
            If txtchlnno.Text <> "" Then
                MsgBox("Enter the Challan Date !!!") : mtbchlndate.Focus() : Exit Sub
            End If
        Else
            If txtchlnno.Text = "" Then
                MsgBox("Enter Challan No !!", , MsgTitle) : txtchlnno.Focus() : Exit Sub
            End If
        End If

        If mtbmindate.Text.Trim = "/  /" Then
            MsgBox("Enter the MIN Date !!!") : mtbmindate.Focus()
        Else
            Dim rt As Boolean, res As Integer
            ' This comparison does not use ToUpper, so only the exact text "INSERT MODE" takes the
            ' insert path, and any other text updates.
            If lblmode.Text = "INSERT MODE" Then
                rt = checkrate()

                If rt = False Then
                    Exit Sub
                End If

                ' No data is written until the user answers Yes. Answering No leaves the form as
                ' it is.
                If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    insertproc()
                Else
                    Exit Sub
                End If
            Else
                ' In update mode a checkrate result of 1 stops the save. If the grid cursor is on
                ' column 32, avat is first written into column 34 of the current row.
                res = checkrate()
                If res = 1 Then
                    If MSF.Col = 32 Then
                        MSF.set_TextMatrix(MSF.Row, 34, avat)
                    End If
                    Exit Sub
                End If
                If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' When the loaded number and series (bno, ser) still match the form,
                    ' updateproc1 runs, otherwise updateproc.
                    If bno = txtminno.Text And ser = gridtxtseries.TextBox1.Text Then
                        updateproc1()
                    Else
                        updateproc()
                    End If
                Else
                    Exit Sub
                End If
            End If

            ' A print error is only shown in a message, so the code goes on to clear the form.
            ' cmbprint "1" opens the HTML preview, "2" the other preview, and any other value
            ' prints nothing.
            Try
                If chksaveprint.Checked = True Then
                    If cmbprint.Text = "1" Then
                        PrintPreviewHtml()
                    ElseIf cmbprint.Text = "2" Then
                        PrintPreview()
                    End If
                End If
            Catch ex As Exception
                MsgBox("Error While Generating Document " & Chr(13) & ex.ToString)
            End Try
            ' The form is cleared only after a confirmed save, ready for the next entry.
            clearform()
            Me.cmbtype.Focus()
        End If
    End Sub

#End Region

End Class
End Namespace
