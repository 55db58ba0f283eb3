' Fills the form's grids from the database and controls how they display. fillpackinglistitem
' loads the equipment's PAK lines into MSF3, scaled by txtqty, and then calls fillitemlt.
' fillitemlt turns MSF3, the DI lines and past issues into per-item required, issued and
' difference totals in MSF. fillIssueDetail lists in MSF1 the issues recorded against the saved
' entry. The flx_Gr routines hide columns by setting their width to 0, which keeps values such as
' item codes in the grid without showing them, and the tab handlers route Enter and show or hide
' chkdeleterow.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
#End Region

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists issue lines whose TrnIssue.MachineId equals the saved entry's Series-DocNo text. The
    ''' list is limited to this branch, to IsEditDel 'C' and to the entered date range.
    ''' </summary>
    Private Sub fillIssueDetail()
        Dim cnt As Integer = 0
        Dim ser As String
        Dim docDate As String

        If Gridtxtequipmentname.TextBox1.Text = "" Then
            MsgBox("Please Enter The EquipmentName !!", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtequipmentname.TextBox1.Focus()
            Exit Sub
        End If

        ' ser is empty when no TrnEQP row has this series and document number; MSF1 is then left
        ' unchanged.
        sql = "SELECT TrnEQP.Qty, MstItm.ItemNmE,TrnEQP.Series,TrnEQP.DOCNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE Series = @Series AND DocNo = @DocNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@DocNo", txtdocno.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            ser = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
        Else
            ser = ""
        End If

        cn.Close()

        Dim Machineid As Integer = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)

        If ser.ToString <> "" Then
            sql = "SELECT MstItm_2.ItemNo, MstItm_2.ItemNmE, TrnIssue.IssueDt, MstItm_2.Unit, TrnIssueL.IssueQty AS unitqty, " _
            & "MstGen.Name AS PurUnit, TrnIssueL.Pqty AS pqty FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo " _
            & "INNER JOIN MstItm MstItm_2 ON TrnIssueL.CdItem = MstItm_2.CdItem INNER JOIN MstGen ON MstItm_2.PurchaseUnit = MstGen.MstID " _
            & "WHERE TrnIssue.MachineId = @MachineId AND TrnIssue.Branchno = '" & branchno.ToString & "' " _
            & "AND MstGen.MstName = 'UNIT' AND (TrnIssue.IsEditDel = 'C')"
            ' A blank end-date mask trims to "/  /", so only @StartDt is added. The parameter
            ' binding below uses the same test, so every placeholder gets a value.
            If mtbmeenddate.Text.Trim = "/  /" Then
                sql = sql & " And TrnIssueL.IssueDt >= @StartDt"
            Else
                sql = sql & " And TrnIssueL.IssueDt >= @StartDt And TrnIssueL.IssueDt <= @EndDt"
            End If
            sql = sql & " ORDER BY TrnIssue.AutoNo"

            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@MachineId", ser.ToString)
            cmd.Parameters.AddWithValue("@StartDt", VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy"))
            If mtbmeenddate.Text.Trim <> "/  /" Then
                cmd.Parameters.AddWithValue("@EndDt", VB6.Format(mtbmeenddate.Text, "dd/mmm/yyyy"))
            End If
            dr = cmd.ExecuteReader
            Try

            ' Setting Rows to 1 and then 2 drops the old rows and leaves one empty row under the
            ' header. Each read fills that row and then appends a new empty one.
            MSF1.Rows = 1
            MSF1.Rows = 2
            While dr.Read()
                cnt = cnt + 1
                ' Values go into even columns, and flx_Gr1 hides the odd ones.
                MSF1.set_TextMatrix(MSF1.Row, 0, cnt.ToString)
                ' A cell is written only when the value is neither a single space nor NULL;
                ' otherwise the cell stays blank.
                If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then MSF1.set_TextMatrix(MSF1.Row, 2, dr.GetString(0)) 'Item No

                If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then MSF1.set_TextMatrix(MSF1.Row, 4, dr.GetString(1)) 'Item Name

                If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                    ' Issue dates are shown as day/month/year with no time part.
                    docDate = VB6.Format(dr.GetDateTime(2).Date, "dd/mm/yyyy")
                    MSF1.set_TextMatrix(MSF1.Row, 6, docDate.ToString)
                End If

                If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then MSF1.set_TextMatrix(MSF1.Row, 8, dr.GetString(3)) 'Unit

                If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then MSF1.set_TextMatrix(MSF1.Row, 10, dr.GetDouble(4)) 'qty In Unit

                If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then MSF1.set_TextMatrix(MSF1.Row, 12, dr.GetString(5)) 'Pur Unit

                If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then MSF1.set_TextMatrix(MSF1.Row, 14, dr.GetDouble(6)) 'Qty In Pur Unit

                MSF1.Rows = MSF1.Rows + 1
                MSF1.Row = MSF1.Row + 1
            End While
            Finally
                ' The reader and connection are closed even if converting a cell throws.
                dr.Close()
                cn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reloads MSF3 for the equipment and then rebuilds the summary. MSF3 is cleared before the
    ''' name check, so a missing name leaves it empty and skips fillitemlt.
    ''' </summary>
    Private Sub fillpackinglistitem()

        MSF3.Rows = 1
        MSF3.Rows = 2
        Dim cnt As Integer = 0
        If Gridtxtequipmentname.TextBox1.Text = "" Then
            MsgBox("Please Enter The EquipmentName !!", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtequipmentname.TextBox1.Focus()
            Exit Sub
        End If

        Dim Machineid As Integer = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)

        ' Each PAK line's quantity is MstEQPL.Qty times @Qty: 3 per unit at quantity 4 gives 12.
        ' These lines join MstItm on part number rather than on item code.
        sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, (MstEQPL.Qty * @Qty), MstEQPL.Amount, " _
        & "MstEQPL.AutoNo, MstEQPL.ItemCode, MstItm.ChkWeeklyRpt As Packing, MstItm.ChkMonthlyRpt as Painting FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo " _
        & "WHERE MstEQPL.Data = 'PAK' AND MstEQPL.CdItem = '" & Machineid.ToString & "'"

        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Qty", txtqty.Text)
        dr = cmd.ExecuteReader

        While dr.Read()
            cnt = cnt + 1
            MSF3.set_TextMatrix(MSF3.Row, 0, cnt.ToString)
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then MSF3.set_TextMatrix(MSF3.Row, 1, dr.GetString(0))   'Item No
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then MSF3.set_TextMatrix(MSF3.Row, 2, dr.GetString(1))   'Item name
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then MSF3.set_TextMatrix(MSF3.Row, 3, dr.GetString(2))   'Type
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then MSF3.set_TextMatrix(MSF3.Row, 4, dr.GetString(3))   'Unit
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then MSF3.set_TextMatrix(MSF3.Row, 5, dr.GetDouble(4))   'Qty
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then MSF3.set_TextMatrix(MSF3.Row, 6, dr.GetDouble(5))   ' Amount
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then MSF3.set_TextMatrix(MSF3.Row, 7, dr.GetInt64(6))   'Autono
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then MSF3.set_TextMatrix(MSF3.Row, 8, dr.GetInt64(7))   ' ItemCode

            ' Packing (column 10) and Painting (column 9) show "-" when the MstItm flag is "0",
            ' and "NO" for any other value.
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                If dr.GetValue(8) = "0" Then MSF3.set_TextMatrix(MSF3.Row, 10, "-") Else MSF3.set_TextMatrix(MSF3.Row, 10, "NO")
            End If

            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                If dr.GetValue(9) = "0" Then MSF3.set_TextMatrix(MSF3.Row, 9, "-") Else MSF3.set_TextMatrix(MSF3.Row, 9, "NO")
            End If

            ' Columns 11 and 12 always start as "NO" with pink cells. Column 12 is the flag
            ' fillitemlt uses to expand a row into MstFGIL components. InsertProc saves column 11
            ' as Final and column 12 as YESORNO.
            MSF3.set_TextMatrix(MSF3.Row, 11, "NO")
            If MSF3.get_TextMatrix(MSF3.Row, 11) = "NO" Then
                MSF3.Col = 11
                MSF3.CellBackColor = Color.Pink
            End If
            MSF3.set_TextMatrix(MSF3.Row, 12, "NO")
            If MSF3.get_TextMatrix(MSF3.Row, 12) = "NO" Then
                MSF3.Col = 12
                MSF3.CellBackColor = Color.Pink
            End If

            MSF3.Rows = MSF3.Rows + 1
            MSF3.Row = MSF3.Row + 1
        End While
        ' The summary is built from the freshly loaded MSF3 rows, so it must be rebuilt after
        ' them.
        fillitemlt()
    End Sub

    ''' <summary>
    ''' Rebuilds TempDB.dbo.ME_ItemList and loads its grouped totals into MSF. Requirement rows come
    ''' from MSF3, as expanded RMI rows or whole PAK rows, and from DI lines. Issue rows come from
    ''' issues that match the saved entry. Unlike fillitemlt1, it always zeroes NULL quantities and
    ''' keeps groups whose requirement totals zero.
    ''' </summary>
    Public Sub fillitemlt()
        Dim i As Integer
        Dim r As Integer = 0

        Dim ser As String

        If Gridtxtequipmentname.TextBox1.Text = "" Then
            MsgBox("Please Enter The EquipmentName !!", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxtequipmentname.TextBox1.Focus()
            Exit Sub
        End If

        ' ser becomes Series-DocNo for a saved entry, or empty for a new one, in which case the
        ' issue rows are omitted.
        sql = "SELECT TrnEQP.Qty, MstItm.ItemNmE,TrnEQP.Series,TrnEQP.DOCNo FROM TrnEQP INNER JOIN MstItm ON TrnEQP.EQPNm = MstItm.CdItem WHERE Series = @Series AND DocNo = @DocNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@DocNo", txtdocno.Text)
        dr = cmd.ExecuteReader
        If dr.Read Then
            ser = dr.GetString(2) & "-" & dr.GetInt64(3).ToString
        Else
            ser = ""
        End If

        cn.Close()

        Dim Machineid As Integer = GetMachineCode(Gridtxtequipmentname.TextBox1.Text)

        sql = "Delete from TempDB.dbo.ME_ItemList"
        cn1.Execute(sql)

        MSF.Rows = 1
        MSF.Rows = 2

        For i = 1 To MSF3.Rows - 2

            If MSF3.get_TextMatrix(i, 12) = "NO" Then
                ' Str(Val()) writes the row quantity as a number literal: "5" gives " 5", and
                ' non-numeric text gives " 0".
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) " _
                & "SELECT MstFGIL.CdItem, MstItm_1.ItemNmE, MstGen.Name As Unit, MstFGIL.Qty * " & Str(Val(MSF3.get_TextMatrix(i, 5))) & " ,'RMI' As Data " _
                & "FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem INNER JOIN MstItm MstItm_1 ON MstFGIL.CdItem = MstItm_1.CdItem " _
                & "INNER JOIN MstGen ON MstItm_1.PurchaseUnit = MstGen.MstID WHERE MstItm.ItemNmE = '" & Replace(MSF3.get_TextMatrix(i, 2), "'", "''") & "' AND MstGen.MstName = 'UNIT' " _
                & "ORDER BY MstFGIL.AutoNo"
                cn1.Execute(sql)
            Else
                sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) values(" _
                & "'" & Replace(MSF3.get_TextMatrix(i, 8), "'", "''") & "','" & Replace(MSF3.get_TextMatrix(i, 2), "'", "''") & "','" & Replace(MSF3.get_TextMatrix(i, 4), "'", "''") & "','" & Replace(MSF3.get_TextMatrix(i, 5), "'", "''") & "','PAK')"
                cn1.Execute(sql)
            End If
        Next

        ' The Qty > 0 filter drops DI lines that would add nothing. This drops every DI line when
        ' txtqty is empty or not numeric.
        sql = "insert into TempDB.dbo.ME_ItemList(GroupId,GroupNmE,Unit,Req_Qty,Data) " _
        & "SELECT MstItm.CdItem AS GroupId, MstItm.ItemNmE AS GroupNmE, MstEQPL.Unit, MstEQPL.Qty * " & Str(Val(txtqty.Text)) & " AS ReqQty, 'DI' AS Data " _
        & "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem WHERE MstEQPL.Data = 'DI' AND MstEQPL.CdItem = '" & Machineid.ToString & "' " _
        & "and MstEQPL.Qty * " & Str(Val(txtqty.Text)) & ">0 ORDER BY MstEQPL.AutoNo"
        cn1.Execute(sql)

        If ser <> "" Then
            sql = " insert into TempDB.dbo.ME_ItemList(ItemNo,ItemNmE,GroupId,GroupNmE,Unit,Iss_Qty,Data) " _
            & "SELECT MstItm.CdItem, MstItm.ItemNmE, MstItm.CDItem, MstItm.ItemNmE, MstGen.NAME AS Unit, TrnIssueL.IssueQty, 'ISS' As Data " _
            & "FROM TrnIssue INNER JOIN TrnIssueL ON TrnIssue.EntNo = TrnIssueL.EntNo " _
            & "INNER JOIN MstItm ON TrnIssueL.CdItem = MstItm.CdItem INNER JOIN MstGen ON MstItm.PurchaseUnit = MstGen.MstID " _
            & "WHERE TrnIssue.MachineId = '" & ser.ToString & "' AND TrnIssue.IsEditDel = 'C' AND TrnIssue.Branchno = '" & branchno.ToString & "' AND MstGen.MstName = 'UNIT'"

            If mtbmeenddate.Text.Trim = "/  /" Then
                sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy") & "'"
            Else
                sql = sql & " And TrnIssueL.IssueDt >= '" & VB6.Format(mtbmestartdate.Text, "dd/mmm/yyyy") & "' And TrnIssueL.IssueDt <= '" & VB6.Format(mtbmeenddate.Text, "dd/mmm/yyyy") & "'"
            End If
            sql = sql & " ORDER BY TrnIssueL.AutoNo"
            cn1.Execute(sql)
        End If

        ' Zeroing NULLs before the SUM keeps Diff_Qty defined. Otherwise a group with only
        ' requirement rows would get a NULL issued total and a NULL difference.
        sql = "update TempDB.dbo.ME_ItemList set req_Qty=0 where req_qty is Null"
        cn1.Execute(sql)
        sql = "update TempDB.dbo.ME_ItemList set Iss_Qty=0 where Iss_qty is Null"
        cn1.Execute(sql)

        sql = "update TempDB.dbo.ME_ItemList set Diff_Qty=0 "
        cn1.Execute(sql)

        ' Rows with the same GroupId, name and unit merge into one. For example, requirements 6
        ' and 4 plus an issue of 3 show Req 10, Iss 3 and Diff "7.00".
        sql = "SELECT GroupId, GroupNmE, Unit, SUM((Req_Qty )) AS Req_Qty, SUM(Iss_Qty) AS Iss_Qty, SUM((Req_Qty )) - SUM(Iss_Qty) " _
        & "AS Diff_Qty FROM TempDB.dbo.ME_ItemList GROUP BY GroupId, GroupNmE, Unit"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader

        MSF.Rows = 1
        MSF.Rows = 2
        While dr.Read()
            ' Column 0 numbers each row with its grid row index. InsertProc later reads the
            ' required quantity from column 8.
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)

            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then MSF.set_TextMatrix(MSF.Row, 2, dr.GetInt32(0)) 'Id

            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then MSF.set_TextMatrix(MSF.Row, 4, dr.GetString(1)) 'Item Name

            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then MSF.set_TextMatrix(MSF.Row, 6, dr.GetString(2)) 'Unit

            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then MSF.set_TextMatrix(MSF.Row, 8, dr.GetDouble(3)) 'Req qty


            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then MSF.set_TextMatrix(MSF.Row, 10, dr.GetDouble(4)) 'Iss qty

            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then MSF.set_TextMatrix(MSF.Row, 12, VB6.Format(dr.GetDouble(5), "0.00")) 'Diff qty 
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While

        cn.Close()
    End Sub

    ''' <summary>
    ''' Hides MSF's odd columns 1 to 13 and column 14. fillitemlt writes only to the even columns 0
    ''' to 12.
    ''' </summary>
    Private Sub flx_Gr()
        MSF.set_ColWidth(1, 0)
        MSF.set_ColWidth(3, 0)
        MSF.set_ColWidth(5, 0)
        MSF.set_ColWidth(7, 0)
        MSF.set_ColWidth(9, 0)
        MSF.set_ColWidth(11, 0)
        MSF.set_ColWidth(13, 0)
        MSF.set_ColWidth(14, 0)
    End Sub

    ''' <summary>
    ''' Hides MSF1's odd columns 1 to 13 and columns 15 and 16. fillIssueDetail writes its fields to
    ''' the even columns 2 to 14.
    ''' </summary>
    Private Sub flx_Gr1()
        MSF1.set_ColWidth(1, 0)
        MSF1.set_ColWidth(3, 0)
        MSF1.set_ColWidth(5, 0)
        MSF1.set_ColWidth(7, 0)
        MSF1.set_ColWidth(9, 0)
        MSF1.set_ColWidth(11, 0)
        MSF1.set_ColWidth(13, 0)
        MSF1.set_ColWidth(15, 0)
        MSF1.set_ColWidth(16, 0)
    End Sub

    ''' <summary>
    ''' Hides MSF2's odd columns. InsertProc reads columns 2, 4, 6, 8 and 10.
    ''' </summary>
    Private Sub flx_Gr2()
        MSF2.set_ColWidth(1, 0)
        MSF2.set_ColWidth(3, 0)
        MSF2.set_ColWidth(5, 0)
        MSF2.set_ColWidth(7, 0)
        MSF2.set_ColWidth(9, 0)
        MSF2.set_ColWidth(11, 0)
        MSF2.set_ColWidth(13, 0)
    End Sub

    ''' <summary>
    ''' Hides columns 3, 6, 7 and 8 (type, amount, AutoNo and item code), which fillpackinglistitem
    ''' still fills. InsertProc reads columns 3 and 6, and fillitemlt reads column 8.
    ''' </summary>
    Private Sub flx_Gr3()
        MSF3.set_ColWidth(3, 0)
        MSF3.set_ColWidth(6, 0)
        MSF3.set_ColWidth(7, 0)
        MSF3.set_ColWidth(8, 0)
    End Sub

    ''' <summary>
    ''' The hidden MSF4 columns include 12, which InsertProc writes as TrnEQPL.ItemCode.
    ''' </summary>
    Private Sub flx_Gr5()
        MSF4.set_ColWidth(1, 0)
        MSF4.set_ColWidth(3, 0)
        MSF4.set_ColWidth(5, 0)
        MSF4.set_ColWidth(7, 0)
        MSF4.set_ColWidth(9, 0)
        MSF4.set_ColWidth(10, 0)
        MSF4.set_ColWidth(11, 0)
        MSF4.set_ColWidth(12, 0)
        MSF4.set_ColWidth(13, 0)
    End Sub

    Private Sub flx_Gr4()
        MSFSrch.set_ColWidth(9, 0)
        MSFSrch.set_ColWidth(10, 0)
    End Sub

#Region "Form Events"

#Region "  KeyPress Events of Control "
    ''' <summary>
    ''' Enter is ignored while tc1.Tag is 1. Otherwise Enter (character 13) calls SetATextBoxPNo or
    ''' SetATextBoxPINo, depending on the selected tab's caption.
    ''' </summary>
    Private Sub tc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tc1.KeyPress
        If tc1.Tag = 1 Then Exit Sub
        If Asc(e.KeyChar) = 13 Then
            If tc1.SelectedTab.Text.Trim = "Consumable Item" Then
                SetATextBoxPNo()
            ElseIf tc1.SelectedTab.Text.Trim = "Finish Goods Inward" Then
                SetATextBoxPINo()
            End If
        End If
    End Sub

#End Region

#Region "  SelectedIndexChanged Event of TabControl "
    ''' <summary>
    ''' chkdeleterow is shown only on the Consumable Item tab, and only while the end-date mask is
    ''' blank, that is, while it trims to "/  /".
    ''' </summary>
    Private Sub tc1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tc1.SelectedIndexChanged
        If mtbmeenddate.Text.Trim = "/  /" Then
            If tc1.SelectedTab.Text.Trim = "Consumable Item" Then
                chkdeleterow.Visible = True
            Else
                chkdeleterow.Visible = False
            End If
        Else
            chkdeleterow.Visible = False
        End If
    End Sub

#End Region

#End Region

End Class
End Namespace
