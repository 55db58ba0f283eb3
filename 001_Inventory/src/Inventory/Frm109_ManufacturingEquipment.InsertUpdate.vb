' Saves, deletes and prints an equipment record. The record is an 'EQP' row in MstItm plus its
' part rows in MstEQPL, which come from three grids tagged 'RMI', 'DI' and 'PAK'. Insert writes
' the MstItm row first and then one MstEQPL row per filled grid row. Update rewrites the MstItm
' row, deletes every MstEQPL row for the code and inserts the grids again. All writes share the
' form's cn connection and are followed by newdata and fillgrid when any count is nonzero.
' PrintData reads through cn1 with ADODB recordsets and builds an 'EQPMLRPT' column layout in
' R_Set1 before exporting in the format chosen in ComboBox2.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the equipment selected in txtcdequipment after a Yes/No prompt. The MstItm row goes
    ''' first, limited to Data='EQP' so a non-equipment item sharing the code is left alone. Then
    ''' every MstEQPL part row for that code is removed.
    ''' </summary>
    Private Sub deletedata()
        ' SqlConnection.Open throws if the connection is already open, while Close on a closed
        ' connection does nothing. That is why the code here and in the other methods closes cn
        ' before each Open.
        cn.Close()
        Dim deletecnt, deletecnt1 As Integer
        If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            cmd = New SqlClient.SqlCommand("delete from MstItm where data='EQP' and cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdequipment.Text)
            cn.Close()
            cn.Open()
            ' deletecnt is the number of MstItm rows removed; it decides below whether the form is
            ' cleared.
            deletecnt = cmd.ExecuteNonQuery
            cn.Close()
            cmd = New SqlClient.SqlCommand("delete from MstEQPL where cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdequipment.Text)
            cn.Open()
            deletecnt1 = cmd.ExecuteNonQuery
            ' Only the MstItm delete must hit a row, so equipment that has no part rows is also
            ' confirmed and cleared from the form.
            If deletecnt <> 0 Then
                cn.Close()
                MsgBox("Record Deleted!", , MsgTitle)
                newdata()
            Else
                cn.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exits at once unless URights.Printing is nonzero, and the print button's Enabled state is
    ''' set from the same value. After that, the steps run in order: company name, equipment rows,
    ''' report layout, then export. Each step exits early if its query finds nothing.
    ''' </summary>
    Private Sub PrintData()
        btnprint1.Enabled = CBool(IIf(URights.Printing = 0, False, True))
        If btnprint1.Enabled = False Then Exit Sub
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        ' Only the first MstCmp row is read; its CmpNme becomes t1, passed to every export call as
        ' a header value.
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
        End If

        t5 = txtname.Text & " Material List"

        ' Joins MstEQPL to MstItm twice. The join on ItemCode gives each part's name, and the
        ' alias MstItm_1 on CdItem gives the equipment name. The filter is on the equipment name
        ' typed in txtname, not on the code, with single quotes doubled so a name like O'Neil
        ' stays inside the SQL string.
        hfqry = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Unit, MstEQPL.Qty, MstItm_1.ItemNmE AS Expr1 FROM MstEQPL INNER JOIN MstItm ON MstEQPL.ItemCode = MstItm.CdItem INNER JOIN MstItm MstItm_1 ON MstEQPL.CdItem = MstItm_1.CdItem WHERE MstItm_1.ItemNmE = '" & Replace(Me.txtname.Text, "'", "''") & "' ORDER BY MstItm.ItemNmE"

        rs.Open(hfqry, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        ' On no matching parts the method leaves before R_Set1 is touched, so any earlier
        ' 'EQPMLRPT' layout rows stay in place.
        If rs.EOF Then
            MsgBox("Record Not Found ", MsgBoxStyle.Critical, MsgTitle)
            rs.Close()
            Exit Sub
        End If
        ' The layout rows for this report are cleared and written again on each print, so four
        ' column rows exist after the inserts below. Among them, only Qty is given "N", "R" and
        ' the "0.000" pattern.
        cn1.Execute("Delete From R_Set1 where reportName='EQPMLRPT'")
        Inst_RSet1("PartNo", "Item NO", 10, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        Inst_RSet1("ItemNmE", "ITEM NAME", 35, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        Inst_RSet1("Unit", "UNIT", 5, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")
        Inst_RSet1("Qty", "QTY", 10, 1, "N", "R", 1, "0.000", "", "", "", "", "", "", "", "EQPMLRPT", "N", "")

        ' Reads the layout back in AutoNo order, the order the Inst_RSet1 calls above created it,
        ' and hands it to Set_Repot_Format before any export.
        sql = "select * from R_set1 where reportname='EQPMLRPT' Order by AutoNo"
        rs1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If rs1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close()
            rs.Close()
            Exit Sub
        End If

        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\Temp1\2.html"

        ' ServerDate is called before any branch reads ServerDateTime, so t3 prints the value set
        ' by this call.
        ServerDate()
        ' ComboBox2 picks the output. "WIN" writes HTML to C:\temp1\2.html and shows FrmBrowser
        ' with PL set to "L". "DOS" writes C:\temp1\2.txt and starts dpnt.exe with that path.
        ' "EXCEL" calls Excel_Export with an empty file name. Any other text produces no output,
        ' but both recordsets are still closed below.
        If ComboBox2.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""

            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox2.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""

            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox2.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""


            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)


        End If


        ' Both recordsets are closed only here on the success path; each early exit above closes
        ' the ones it had opened.
        rs1.Close()
        rs.Close()
    End Sub

    Private Sub exitform()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only after a Yes on the prompt and when chkdupnme finds no item of any kind with the
    ''' same English name. Unit is fixed at 'NOS' and Data at 'EQP', the same tag deletedata filters
    ''' on. The two check boxes are stored as "1" or "0".
    ''' </summary>
    Private Function insertitem() As Boolean
        insupd = "insert"

        Dim rows1, rows2, rows3 As Integer
        Dim instcnt, instcnt1, instcnt2, instcnt3 As Integer
        Dim actinact, phydisp As Integer
        If chkactinact.Checked = True Then
            actinact = 1
        Else
            actinact = 0
        End If
        If chkphyDisp.Checked = True Then
            phydisp = 1
        Else
            phydisp = 0
        End If
        If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

            ' The name check runs after the confirmation, so a duplicate name shows its own
            ' message and nothing is written.
            If chkdupnme() = True Then

                sql = "Insert into MstItm(CdItem,ItemNo,ItemNmE,Unit,SaleDesc,ItWeight,ItSize,Spec1,Spec2,Spec3,Spec4,Spec5,Data,ChkActInact,phydisp) Values(@CdItem,@ItemNo,@ItemNmE,'NOS',@SaleDesc,@ItWeight,@ItSize,@Spec1,@Spec2,@Spec3,@Spec4,@Spec5,'EQP',@ChkActInact,@phydisp)"

                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                cmd.Parameters.AddWithValue("@ItemNo", txtequipmentno.Text)
                cmd.Parameters.AddWithValue("@ItemNmE", txtname.Text)
                cmd.Parameters.AddWithValue("@SaleDesc", txtsaledesc.Text)
                cmd.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                cmd.Parameters.AddWithValue("@ItSize", txtsize.Text)
                cmd.Parameters.AddWithValue("@Spec1", txtspec1.Text)
                cmd.Parameters.AddWithValue("@Spec2", txtspec2.Text)
                cmd.Parameters.AddWithValue("@Spec3", txtspec3.Text)
                cmd.Parameters.AddWithValue("@Spec4", txtspec4.Text)
                cmd.Parameters.AddWithValue("@Spec5", txtspec5.Text)
                cmd.Parameters.AddWithValue("@ChkActInact", actinact.ToString)
                cmd.Parameters.AddWithValue("@phydisp", phydisp.ToString)
                cn.Close()
                cn.Open()
                ' The MstItm row is written before any part row. Each part row below stores the
                ' same txtcdequipment code as its CdItem, which is what deletedata and updateitem
                ' later delete by.
                instcnt = cmd.ExecuteNonQuery
                cn.Close()


                Dim startrow As Integer = 1
                ' Row 0 is the header, and this loop runs through Rows - 1, so the last grid row is
                ' saved on insert. For example, with 5 rows, rows 1 to 4 are written.
                For rows1 = startrow To MSF.Rows - 1 Step 1

                    ' A grid row counts as filled only when column 1 (PartNo) has text. Columns 3,
                    ' 4, 5, 6 and 8 become Type, Unit, Qty, Amount and ItemCode. Columns 2 and 7
                    ' are not stored, and the grid text is passed as it stands to every column.
                    If MSF.get_TextMatrix(rows1, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'RMI',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF.get_TextMatrix(rows1, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF.get_TextMatrix(rows1, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF.get_TextMatrix(rows1, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF.get_TextMatrix(rows1, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(rows1, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF.get_TextMatrix(rows1, 8))
                        cn.Close()
                        cn.Open()
                        instcnt1 = cmd.ExecuteNonQuery
                        cn.Close()
                    End If

                Next

                Dim startrow1 As Integer = 1
                ' Same as the loop above but for MSF1, whose rows are tagged 'DI'. Its count goes
                ' to instcnt3.
                For rows2 = startrow1 To MSF1.Rows - 1 Step 1

                    If MSF1.get_TextMatrix(rows2, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'DI',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF1.get_TextMatrix(rows2, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF1.get_TextMatrix(rows2, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF1.get_TextMatrix(rows2, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF1.get_TextMatrix(rows2, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF1.get_TextMatrix(rows2, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF1.get_TextMatrix(rows2, 8))
                        cn.Close()
                        cn.Open()
                        instcnt3 = cmd.ExecuteNonQuery
                        cn.Close()
                    End If

                Next

                Dim startrow2 As Integer = 1
                ' Same again for MSF2, tagged 'PAK'. Its count goes to instcnt2.
                For rows3 = startrow2 To MSF2.Rows - 1 Step 1

                    If MSF2.get_TextMatrix(rows3, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'PAK',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF2.get_TextMatrix(rows3, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF2.get_TextMatrix(rows3, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF2.get_TextMatrix(rows3, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF2.get_TextMatrix(rows3, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF2.get_TextMatrix(rows3, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF2.get_TextMatrix(rows3, 8))
                        cn.Close()
                        cn.Open()
                        instcnt2 = cmd.ExecuteNonQuery
                        cn.Close()
                    End If

                Next



                ' Each counter keeps only the count of its last executed insert, and the test is
                ' an Or over all four. For example, if the MstItm insert affects 1 row and every
                ' grid is empty, the success message still shows. A grid row alone can also
                ' trigger it.
                If instcnt <> 0 Or instcnt1 <> 0 Or instcnt2 <> 0 Or instcnt3 <> 0 Then
                    MsgBox("Data is Successful Inserted !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    newdata()
                    fillgrid()
                End If

            End If
        End If
    End Function

    ''' <summary>
    ''' str is the code used only for the unchanged-name check. The MstItm update and the part-row
    ''' delete and inserts all use txtcdequipment.Text, so both should name the same equipment for
    ''' the check to apply to the record being written.
    ''' </summary>
    Private Function updateitem(ByVal str As String) As Boolean
        insupd = "update"

        Dim deletecnt As Integer
        Dim rows1, rows2, rows3, recCount As Integer
        Dim actinact, phydisp As Integer
        Dim dupnme As Boolean
        Dim instcnt, instcnt1, instcnt2, instcnt3 As Integer
        If chkactinact.Checked = True Then
            actinact = 1
        Else
            actinact = 0
        End If
        If chkphyDisp.Checked = True Then
            phydisp = 1
        Else
            phydisp = 0
        End If
        ' Counts rows where this code already has this exact name. A count of 1 means the name was
        ' not changed, so the duplicate test is skipped, because it would otherwise find the
        ' record's own name.
        cmd = New SqlClient.SqlCommand("select count(ItemNme) from MstItm where CdItem=@CdItem and ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@CdItem", str)
        cmd.Parameters.AddWithValue("@ItemNme", txtname.Text)
        cn.Open()
        recCount = Convert.ToInt32(cmd.ExecuteScalar())
        cn.Close()
        If recCount = 1 Then
            dupnme = True
        Else
            ' For a renamed record chkdupnme runs before the confirmation prompt. For example,
            ' renaming equipment to a name held by any other MstItm row shows "Alrady Exists" and
            ' then, after Yes, writes nothing because dupnme is False.
            dupnme = chkdupnme()
        End If
        If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            If dupnme = True Then
                ' Unit is forced back to 'NOS' and the row is matched by CdItem only. Data is not
                ' in the WHERE clause here, unlike deletedata.
                sql = "update MstItm set ItemNo=@ItemNo,ItemNmE=@ItemNmE,Unit='NOS',SaleDesc=@SaleDesc,ItWeight=@ItWeight,ItSize=@ItSize,Spec1=@Spec1,Spec2=@Spec2,Spec3=@Spec3,Spec4=@Spec4,Spec5=@Spec5, ChkActInact=@ChkActInact, Phydisp=@Phydisp where CdItem=@CdItem"

                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNo", txtequipmentno.Text)
                cmd.Parameters.AddWithValue("@ItemNmE", txtname.Text)
                cmd.Parameters.AddWithValue("@SaleDesc", txtsaledesc.Text)
                cmd.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                cmd.Parameters.AddWithValue("@ItSize", txtsize.Text)
                cmd.Parameters.AddWithValue("@Spec1", txtspec1.Text)
                cmd.Parameters.AddWithValue("@Spec2", txtspec2.Text)
                cmd.Parameters.AddWithValue("@Spec3", txtspec3.Text)
                cmd.Parameters.AddWithValue("@Spec4", txtspec4.Text)
                cmd.Parameters.AddWithValue("@Spec5", txtspec5.Text)
                cmd.Parameters.AddWithValue("@ChkActInact", actinact.ToString)
                cmd.Parameters.AddWithValue("@Phydisp", phydisp.ToString)
                cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                cn.Close()
                cn.Open()
                instcnt = cmd.ExecuteNonQuery
                cn.Close()


                ' Part rows are replaced rather than merged. Every MstEQPL row for the code is
                ' deleted, whatever its Data tag, and the three grids are written again. A grid
                ' row cleared on the form is therefore gone from the table after saving.
                cmd = New SqlClient.SqlCommand("delete from MstEQPL where CdItem=@CdItem", cn)
                cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                cn.Close()
                cn.Open()
                deletecnt = cmd.ExecuteNonQuery
                cn.Close()

                Dim startrow As Integer = 1
                ' Like insertitem, this loop runs through the last grid row (Rows - 1).
                For rows3 = startrow To MSF.Rows - 1 Step 1
                    ' Same filled-row test and column mapping as insertitem. MSF rows are tagged
                    ' 'RMI', MSF1 'DI' and MSF2 'PAK', so a record loaded and saved again keeps
                    ' each part under the same tag.
                    If MSF.get_TextMatrix(rows3, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'RMI',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF.get_TextMatrix(rows3, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF.get_TextMatrix(rows3, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF.get_TextMatrix(rows3, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF.get_TextMatrix(rows3, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(rows3, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF.get_TextMatrix(rows3, 8))
                        cn.Close()
                        cn.Open()
                        instcnt1 = cmd.ExecuteNonQuery
                        cn.Close()

                    End If
                Next


                Dim startrow1 As Integer = 1
                For rows1 = startrow1 To MSF1.Rows - 1 Step 1
                    If MSF1.get_TextMatrix(rows1, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'DI',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF1.get_TextMatrix(rows1, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF1.get_TextMatrix(rows1, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF1.get_TextMatrix(rows1, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF1.get_TextMatrix(rows1, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF1.get_TextMatrix(rows1, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF1.get_TextMatrix(rows1, 8))
                        cn.Close()
                        cn.Open()
                        instcnt2 = cmd.ExecuteNonQuery
                        cn.Close()

                    End If
                Next


                Dim startrow2 As Integer = 1
                For rows2 = startrow2 To MSF2.Rows - 1 Step 1
                    If MSF2.get_TextMatrix(rows2, 1) <> "" Then
                        sql = "insert into MstEQPL(CdItem,PartNo,Type,Unit,Qty,Amount,Data,ItemCode) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'PAK',@ItemCode) "
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF2.get_TextMatrix(rows2, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF2.get_TextMatrix(rows2, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF2.get_TextMatrix(rows2, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF2.get_TextMatrix(rows2, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF2.get_TextMatrix(rows2, 6))
                        cmd.Parameters.AddWithValue("@ItemCode", MSF2.get_TextMatrix(rows2, 8))
                        cn.Close()
                        cn.Open()
                        instcnt3 = cmd.ExecuteNonQuery
                        cn.Close()
                    End If
                Next
                ' instcnt here is the MstItm update count, and the others hold only the last
                ' insert from each grid. If the code matches no MstItm row but any part row is
                ' inserted, the success message still shows.
                If instcnt <> 0 Or instcnt1 <> 0 Or instcnt2 <> 0 Or instcnt3 <> 0 Then
                    MsgBox("Data is Successful Updated !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    newdata()
                    fillgrid()
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True when no MstItm row of any Data tag has the English name in txtname. On a match
    ''' it warns, moves focus back to the name box and returns False. Both callers treat True as
    ''' "may save".
    ''' </summary>
    Private Function chkdupnme() As Boolean
        cmd = New SqlClient.SqlCommand("select ItemNme from MstItm where ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@ItemNme", txtname.Text)
        cn.Open()
        Dim sdr As SqlDataReader = cmd.ExecuteReader()
        ' Only whether a first row exists matters; the connection is closed on both branches
        ' before returning, which also ends the reader's use of it.
        If sdr.Read() Then
            cn.Close()
            MsgBox("Name(Eng) Alrady Exists", MsgBoxStyle.OkOnly, MsgTitle)
            txtname.Focus()
            Return False
        Else
            cn.Close()
            Return True
        End If
    End Function

    ''' <summary>
    ''' One handler for several text boxes: Enter (character 13) is turned into a Tab keystroke, so
    ''' the focus moves to the next control in tab order.
    ''' </summary>
    Private Sub txtname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtsaledesc.KeyPress, txtspec1.KeyPress, txtspec4.KeyPress, txtspec3.KeyPress, txtspec2.KeyPress

        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{tab}")
        End If

    End Sub

    Private Sub txtequipmentno_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtequipmentno.Enter
        ' go_txt and lo_txt are the shared colours for a focused and an unfocused box. Each box
        ' below sets go_txt on Enter and lo_txt on Leave.
        Me.txtequipmentno.BackColor = go_txt
    End Sub

    Private Sub txtequipmentno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtequipmentno.Leave
        Me.txtequipmentno.BackColor = lo_txt
    End Sub

    Private Sub txtname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.Enter
        Me.txtname.BackColor = go_txt
    End Sub

    Private Sub txtname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.Leave
        Me.txtname.BackColor = lo_txt
    End Sub

    Private Sub txtsaledesc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsaledesc.Enter
        Me.txtsaledesc.BackColor = go_txt
    End Sub

    Private Sub txtsaledesc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsaledesc.Leave
        Me.txtsaledesc.BackColor = lo_txt
    End Sub

    Private Sub txtweight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.Enter
        Me.txtweight.BackColor = go_txt
    End Sub

    Private Sub txtweight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.Leave
        Me.txtweight.BackColor = lo_txt
    End Sub

    Private Sub txtsize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Enter
        Me.txtsize.BackColor = go_txt
    End Sub

    Private Sub txtsize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsize.Leave
        Me.txtsize.BackColor = lo_txt
    End Sub

    Private Sub txtspec1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec1.Enter
        Me.txtspec1.BackColor = go_txt
    End Sub

    Private Sub txtspec1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec1.Leave
        Me.txtspec1.BackColor = lo_txt
    End Sub

    Private Sub txtspec2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec2.Enter
        Me.txtspec2.BackColor = go_txt
    End Sub

    Private Sub txtspec2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec2.Leave
        Me.txtspec2.BackColor = lo_txt
    End Sub

    Private Sub txtspec3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec3.Enter
        Me.txtspec3.BackColor = go_txt
    End Sub

    Private Sub txtspec3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec3.Leave
        Me.txtspec3.BackColor = lo_txt
    End Sub

    Private Sub txtspec4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec4.Enter
        Me.txtspec4.BackColor = go_txt
    End Sub

    Private Sub txtspec4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec4.Leave
        Me.txtspec4.BackColor = lo_txt
    End Sub

    Private Sub txtspec5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec5.Enter
        Me.txtspec5.BackColor = go_txt
    End Sub

    Private Sub txtspec5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtspec5.Leave
        Me.txtspec5.BackColor = lo_txt
    End Sub

    ''' <summary>
    ''' txtspec5 has its own Enter handler instead of sharing the Tab one. Enter here jumps straight
    ''' to txtkgperrate, whatever the tab order.
    ''' </summary>
    Private Sub txtspec5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtspec5.KeyPress

        If e.KeyChar = Chr(13) Then
            txtkgperrate.Focus()
        End If

    End Sub

End Class
End Namespace
