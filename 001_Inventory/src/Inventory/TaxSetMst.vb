' Maintains the tax lines attached to each commodity, editing them in an MSFlexGrid and storing
' them in MstComTax (one header per commodity entry) and MstTaxFeild (one row per tax line).
' Picking a commodity in the combo calls Flex_Data, which finds the latest entry number and fills
' the grid. Two floating editors, AtxtSet for column 1 and TxtSet for columns 2 to 5, are placed
' over the current cell and chain from column to column as Enter is pressed. Saving either creates
' a new header or clears the old lines, then reinserts every grid row that has a tax field number.
' The shared fields cmd, sql and dr are reused by each query, and the shared connection cn is
' opened and closed around each one.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class TaxSetMst
    Dim cmd As SqlClient.SqlCommand
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader

    Public Sub New()
        InitializeComponent()

        MainMod.frmset(Me)
    End Sub

    Private Sub TaxSetMst_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ServerDate()
        Cmb_fill()
        ' Defaults to the first commodity so the grid is tied to a commodity before anything is
        ' typed.
        cmbcomd.Text = cmbcomd.Items(0)


        ' Tells the lookup box which column of its DbQuery result to use, matching the TaxName1
        ' query set in AtxtSet_TGotFocus.
        AtxtSet.fieldnm = "TaxName1"


        ' Columns 6, 7 and 9 get zero width because they only hold values loaded from the
        ' database; column 8, the tax field number, stays visible.
        MSF.set_ColWidth(6, 0)
        MSF.set_ColWidth(7, 0)
        MSF.set_ColWidth(9, 0)


    End Sub


    Private Sub Cmb_fill()
        ' Only rows whose MStName is COMMODITY are listed, in Mstid order.
        cmd = New SqlClient.SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' Order by Mstid ", cn)
        cn.Open()
        dr = cmd.ExecuteReader

        Do While dr.Read

            ' Each item is the name, 25 spaces, then the id, so Right(text, 8) can recover the id
            ' later: a name "ABC" with id 12 ends in six spaces plus "12", and Val turns that into
            ' 12.
            cmbcomd.Items.Add(dr.GetString(1) & "" & Space(25) & "" & Convert.ToString(dr.GetInt32(0)))
        Loop
        cn.Close()
    End Sub


    ''' <summary>
    ''' The prompt text depends on which grid column the editor is covering; any column other than
    ''' 2, 3 or 4 is treated as display order.
    ''' </summary>
    Private Sub TxtSet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet.GotFocus

        If MSF.Col = 2 Then
            LbMass.Text = "Please Enter + or - "
        ElseIf MSF.Col = 3 Then
            LbMass.Text = "Please Enter Percantge "
        ElseIf MSF.Col = 4 Then
            LbMass.Text = "Please Enter Exption "
        Else
            LbMass.Text = "Please Enter Display Order "
        End If
        LbMass.Text = StrConv(LbMass.Text, VbStrConv.ProperCase)
        ' Home then Shift+End selects the whole text, so typing replaces the old cell value.
        SendKeys.Send("{home}+{end}")
    End Sub

    ''' <summary>
    ''' Enter commits the text to the current cell and steps through columns 2, 3, 4 and 5; after
    ''' column 5 the cursor moves to column 1 of the next row.
    ''' </summary>
    Private Sub TxtSet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet.KeyPress

        If Asc(e.KeyChar) = 13 Then
            MSF.Text = TxtSet.Text

            If MSF.Col = 2 Then
                MSF.Col = 3
            ElseIf MSF.Col = 3 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 5
            ElseIf MSF.Col = 5 Then
                ' On the last row, its serial number (Rows - 1) is written into column 0 and a
                ' blank row is added, so the grid always ends with an empty row to type in. For
                ' example, with Rows = 4 and Row = 3, column 0 becomes 3, Rows becomes 5 and
                ' editing moves to row 4.
                If MSF.Row = MSF.Rows - 1 Then
                    Dim ROW As Integer
                    ROW = MSF.Rows - 1
                    MSF.set_TextMatrix(MSF.Rows - 1, 0, ROW)
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
                MSF.Col = 1
            End If
            ' Column 1 needs the lookup editor, and the other columns need the plain text box.
            If MSF.Col = 1 Then
                SetATextBox()
            Else
                SetTextBox()
            End If

        End If
    End Sub

    Private Sub SetTextBox()
        ' MSFlexGrid gives cell positions and sizes in twips; dividing by 15 turns them into form
        ' pixels so the editor sits exactly over the cell.
        TxtSet.Left = MSF.Left + MSF.CellLeft / 15
        TxtSet.Top = MSF.Top + MSF.CellTop / 15
        TxtSet.Height = MSF.CellHeight / 15
        TxtSet.Width = MSF.CellWidth / 15
        TxtSet.Visible = True
        If MSF.Col = 2 Then
            LbMass.Text = "Please Enter + or - "
        ElseIf MSF.Col = 3 Then
            LbMass.Text = "Please Enter Percentage "

        ElseIf MSF.Col = 4 Then
            LbMass.Text = "Please Enter Exption "
        Else
            LbMass.Text = "Please Enter Display Order "
        End If
        LbMass.Text = StrConv(LbMass.Text, VbStrConv.ProperCase)
        TxtSet.Focus()
        ' The cell's current value is loaded after Focus, and then the GotFocus handler's
        ' selection is applied again.
        TxtSet.Text = MSF.Text
        SendKeys.Send("{home}+{end}")
    End Sub

    Private Sub SetATextBox()
        AtxtSet.Left = MSF.Left + MSF.CellLeft / 15
        AtxtSet.Top = MSF.Top + MSF.CellTop / 15
        AtxtSet.Height = MSF.CellHeight / 15
        AtxtSet.Width = MSF.CellWidth / 15
        AtxtSet.Visible = True
        AtxtSet.Focus()
        AtxtSet.TextBox1.Text = MSF.Text
        SendKeys.Send("{home}+{end}")
    End Sub

    Private Sub AtxtSet_TGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtSet.TGotFocus
        LbMass.Text = "Please Enter Tax Feild Name "
        LbMass.Text = StrConv(LbMass.Text, VbStrConv.ProperCase)
        ' The lookup offers every TaxName1 in MstTaxFeildM, the same table that is checked when
        ' Enter is pressed.
        AtxtSet.DbQuery = " select TaxName1 from MstTaxFeildM order by TaxName1"
        AtxtSet.BackColor = go_txt

        SendKeys.Send("{home}+{end}")
    End Sub

    Private Sub AtxtSet_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtSet.TKeyPress

        ' An empty name on the trailing blank row, when at least one data row exists, ends entry
        ' and moves focus to the save button. An empty name anywhere else is refused.
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = AtxtSet.TextBox1.Text

            If AtxtSet.TextBox1.Text = "" And MSF.Rows > 2 And MSF.Row = MSF.Rows - 1 Then
                btnsave1.Focus()
                Exit Sub

            ElseIf AtxtSet.TextBox1.Text = "" Then

                MsgBox("Please Enter Tax Feild Name !....", MsgBoxStyle.Information, MsgTitle)
                AtxtSet.Focus()
                Exit Sub

            End If
            ' The name must exist in MstTaxFeildM. Its first column becomes column 8 of the row,
            ' which btnsave_Click uses both as SOrder and as the test for whether a row is saved.
            sql = " select * from MstTaxFeildM where TaxName1 = @TaxName1 "

            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@TaxName1", AtxtSet.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then

                Dim taxFieldNo As Integer
                taxFieldNo = dr.GetInt32(0)
                MSF.set_TextMatrix(MSF.Row, 8, taxFieldNo)

            Else
                ' An unknown name leaves the cursor in column 1, and column 8 keeps whatever value
                ' it had before.
                cn.Close()
                MsgBox("Please Checked The TaxFeild Name !....", MsgBoxStyle.Information, MsgTitle)
                AtxtSet.Focus()
                Exit Sub

            End If
            MSF.Text = AtxtSet.TextBox1.Text
            MSF.Col = 2
            SetTextBox()
            cn.Close()
        End If
    End Sub

    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        ' While chkrvrow is checked, clicking a cell opens no editor.
        If chkrvrow.Checked = True Then
            Exit Sub
        End If
        If MSF.Col = 1 Then
            SetATextBox()
        End If
        If MSF.Col = 2 Or MSF.Col = 3 Or MSF.Col = 4 Or MSF.Col = 5 Then
            SetTextBox()
        End If
    End Sub

    Private Sub MSF_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles MSF.KeyDownEvent
        ' Key code 46 asks before removing the current row. If only one data row exists, the grid
        ' is shrunk to the header and regrown, which clears that row instead of removing it.
        If e.keyCode = 46 Then
            If MsgBox("Delete This Row !.....", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                If MSF.Rows = 2 Then
                    MSF.Rows = 1
                    MSF.Rows = 2
                Else
                    MSF.RemoveItem(MSF.Row)
                End If
            End If
        End If

    End Sub

    Private Sub AtxtSet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtSet.Leave
        ' Both editors hide when they lose focus, so only one overlay is visible at a time.
        LbMass.Text = ""
        AtxtSet.Visible = False
    End Sub

    Private Sub TxtSet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet.LostFocus

        LbMass.Text = ""
        TxtSet.Visible = False
    End Sub

    Private Sub cmbcomd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbcomd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Row = 1
            MSF.Col = 1
            SetATextBox()
        End If
    End Sub

    Private Sub cmbcomd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcomd.Click
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for one commodity. It first takes the newest MstComTax entry whose EffDt
    ''' is not after the first ten characters of DT1, formatted as dd/mmm/yyyy, and stores its Entno
    ''' in txtcode, or 0 when there is none. It then loads that entry's tax lines joined to their
    ''' field names, in DOrder order.
    ''' </summary>
    Private Sub Flex_Data(ByVal MstId As Long, ByVal DT1 As String)
        ' Shrinking to the header row and regrowing by one clears any previous lines and leaves a
        ' single blank row.
        MSF.Rows = 1
        MSF.Rows = 2
        Dim H_Date As String

        H_Date = VB6.Format(DT1.Substring(0, 10), "dd/mmm/yyyy")
        sql = " Select Top 1 Entno FROM MstComTax " & _
        " Where Mstid = " & MstId & _
        " And Effdt <=  '" & H_Date & "'" & _
        " Order By EffDt Desc "

        MSF.Visible = False
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            txtcode.Text = dr.GetInt32(0)
        Else
            txtcode.Text = "0"
            cn.Close()
        End If
        cn.Close()


        sql = "select * from Msttaxfeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno WHERE MstTaxFeild.EntNo =" & txtcode.Text & " Order by DOrder "
        MSF.Visible = False
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        ' Each record fills the current last row and then appends a new one, so the grid keeps its
        ' trailing blank row. Null values fall back to "", "+" or 0.00 depending on the column.
        Do While dr.Read
            Dim serialNo As Integer
            serialNo = MSF.Rows - 1
            Dim Find_Txt As String

            MSF.set_TextMatrix(MSF.Rows - 1, 0, serialNo.ToString())
            Find_Txt = If(dr.IsDBNull(11), "", dr.GetString(11))
            MSF.set_TextMatrix(MSF.Rows - 1, 1, Find_Txt.ToString())
            Find_Txt = If(dr.IsDBNull(3), "+", dr.GetString(3))
            MSF.set_TextMatrix(MSF.Rows - 1, 2, Find_Txt.ToString)
            Dim Find_Val As Double
            Find_Val = If(dr.IsDBNull(4), "0.00", Format(dr.GetDouble(4), "0.00"))
            MSF.set_TextMatrix(MSF.Rows - 1, 3, Find_Val)
            Find_Txt = If(dr.IsDBNull(5), "", dr.GetString(5))
            MSF.set_TextMatrix(MSF.Rows - 1, 4, Find_Txt.ToString)
            Find_Txt = If(dr.IsDBNull(8), "", dr.GetByte(8).ToString())
            MSF.set_TextMatrix(MSF.Rows - 1, 5, Find_Txt.ToString)
            Dim Find_Int As Integer
            Find_Int = If(dr.IsDBNull(7), 0, CInt(dr.GetByte(7)))
            MSF.set_TextMatrix(MSF.Rows - 1, 6, Find_Int)
            Find_Int = If(dr.IsDBNull(9), 0, CInt(dr.GetByte(9)))
            MSF.set_TextMatrix(MSF.Rows - 1, 7, Find_Int)

            ' Column 8 receives the tax field number and column 9 the record's second column; both
            ' are hidden or internal values that btnsave_Click and AtxtSet_TKeyPress depend on.
            Find_Int = dr.GetByte(6)
            MSF.set_TextMatrix(MSF.Rows - 1, 8, Find_Int)
            Find_Int = dr.GetInt32(1)
            MSF.set_TextMatrix(MSF.Rows - 1, 9, Find_Int)
            MSF.Rows = MSF.Rows + 1

        Loop
        MSF.Visible = True
        cn.Close()
    End Sub

    Private Sub cmbcomd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcomd.SelectedIndexChanged
        Dim mk_id As Long
        ' The id is recovered from the padded combo text built by Cmb_fill.
        mk_id = Val(Microsoft.VisualBasic.Right(cmbcomd.Text, 8))

        ' A fixed date literal is passed, so the effective entry is always resolved against the
        ' same date.
        Flex_Data(mk_id, "01/04/2009")
    End Sub

    Private Sub btnexit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub btndelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        btndelete1.Enabled = True
        If btndelete1.Enabled = False Then Exit Sub

        ' A txtcode of 0 means Flex_Data found no entry, so there is nothing to delete.
        If Val(txtcode.Text) = 0 Then Exit Sub

        If MsgBox("Do You Want To Delete This Entry", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

            ' Only the MstTaxFeild lines of this entry are removed. The form then reloads the same
            ' commodity so the grid reflects the database.
            sql = "delete From MstTaxFeild where Entno = @Entno"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Entno", txtcode.Text)
            cn.Open()

            cmd.ExecuteNonQuery()
            cn.Close()
            MsgBox("Record Is Deleted !....", MsgBoxStyle.OkOnly, MsgTitle)
            cmbcomd_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub btnsave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

            If Me.Tag = "ADD" Then
                btnsave1.Enabled = True
                If btnsave1.Enabled = False Then Exit Sub
            Else
                btnsave1.Enabled = True
                If btnsave1.Enabled = False Then Exit Sub
            End If
            If MsgBox("SAVE THIS ENTRY !....", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                ' With no current entry, the new Entno is the largest MstComTax entno plus one, or
                ' 1 when the table is empty (MAX returns NULL). For example, a maximum of 7 gives
                ' 8. The header row is then inserted with that number.
                If Val(txtcode.Text) = 0 Then
                    sql = "select max(entno) as Entno From MstComTax "
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If IsDBNull(dr.Item(0)) Then
                            txtcode.Text = 1
                        Else
                            txtcode.Text = Val(dr.GetInt32(0)) + 1
                        End If
                    Else

                        txtcode.Text = 1

                    End If
                    cn.Close()
                    sql = "insert into MstComTax(Entno,MstId,comname,EffDt) values(@Entno,@MstId,@comname,@EffDt)"


                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Entno", txtcode.Text)
                    ' MstId comes from the last 8 characters of the combo text, and comname comes
                    ' from its first 50 characters with the outer spaces trimmed.
                    cmd.Parameters.AddWithValue("@MstId", Val(Microsoft.VisualBasic.Right(cmbcomd.Text, 8)).ToString)
                    cmd.Parameters.AddWithValue("@comname", Trim(Microsoft.VisualBasic.Left(cmbcomd.Text, 50)))
                    cmd.Parameters.AddWithValue("@EffDt", Convert.ToDateTime("01/04/2008").Date)
                    cn.Close()
                    cn.Open()
                    Dim count As Integer
                    count = cmd.ExecuteNonQuery

                    If count > 0 Then
                        MsgBox("Execute Successfully !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    Else
                        MsgBox("Execute Not Successfully !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                    cn.Close()
                Else
                    ' For an existing entry, its old lines are deleted first, so the loop below
                    ' fully replaces them rather than adding duplicates.
                    sql = " delete From MstTaxFeild Where Entno = @Entno"
                    cn.Close()
                    cn.Open()

                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Entno", txtcode.Text)
                    Dim count As Integer
                    count = cmd.ExecuteNonQuery
                    If count > 0 Then
                        MsgBox("Execute Successfully !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    Else
                        MsgBox("Execute Not Successfully !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                    cn.Close()
                End If
                Dim col As Long
                ' Every row from 1 to Rows - 1 is considered. Rows whose column 8 is 0 or empty
                ' are skipped, and this includes the trailing blank row, so only looked-up tax
                ' fields are stored, all with Display and ReVCal set to 1.
                For col = 1 To MSF.Rows - 1
                    If Val(MSF.get_TextMatrix(col, 8)) = 0 Then
                        GoTo NEXT1
                    End If
                    sql = "insert into msttaxfeild(taxname,addless,per,TString,DOrder,Display,ReVCal,SOrder,EntNo) values(@taxname,@addless,@per,@TString,@DOrder,1,1,@SOrder,@EntNo)"
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@taxname", MSF.get_TextMatrix(col, 1))
                    cmd.Parameters.AddWithValue("@addless", MSF.get_TextMatrix(col, 2))
                    cmd.Parameters.AddWithValue("@per", MSF.get_TextMatrix(col, 3))
                    cmd.Parameters.AddWithValue("@TString", MSF.get_TextMatrix(col, 4))
                    cmd.Parameters.AddWithValue("@DOrder", MSF.get_TextMatrix(col, 5))
                    cmd.Parameters.AddWithValue("@SOrder", MSF.get_TextMatrix(col, 8))
                    cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
                    cn.Open()

                    Dim count As Integer
                    count = cmd.ExecuteNonQuery

' The label sits before Close, so skipped rows also close the connection; closing a SqlConnection
' that is already closed does nothing.
NEXT1:
                    cn.Close()
                Next
                MsgBox(" Record Insert Succeessfully !!!", MsgBoxStyle.Information, MsgTitle)
            End If

        End If
    End Sub

    Private Sub btnnew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        ' Resets the combo to its first commodity and reloads its data, and then the grid is
        ' cleared to a single blank row.
        btnsave1.Enabled = True
        btndelete1.Enabled = True
        cmbcomd.Text = cmbcomd.Items(0)

        cmbcomd_SelectedIndexChanged(sender, e)
        cmbcomd.Focus()
        MSF.Rows = 1
        MSF.Rows = 2

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Both panels and the form are drawn by shared repaint helpers on every Paint event.
        GropboxRePaint(Panel1)
    End Sub

    Private Sub TaxSetMst_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
End Class
End Namespace
