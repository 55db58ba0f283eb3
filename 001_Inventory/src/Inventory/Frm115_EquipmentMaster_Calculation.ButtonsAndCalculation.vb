' Loads an equipment item's DI and PAK parts lists from MstEQPL into grids, searches MQP items by
' number or name prefix, and builds a new equipment item from an existing one. For the new item,
' each part's stored CalculatingString is evaluated as a VBScript expression, with F set to the
' foot value and S set to the set value. The resulting grid is then saved as one MstItm row with
' Data 'EQP' plus one MstEQPL row per part. The methods share the form-level fields sql, cmd, cn,
' dr1, ds and da, so each query replaces the previous command and reader. The expected flow is
' Button2 (check foot and set, open Panel2), then Btnshow (calculate into MSFCAL), then Btnsave
' (insert MSFCAL). Btnshow and Btnsave must agree on MSFCAL's column layout.
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads msf1 with the DI parts of equipment CdEqp. Setting rows to 1 and then 2 drops all
    ''' earlier data rows and leaves one blank row for the loop to write into.
    ''' </summary>
    Private Sub fillgrid2(ByVal CdEqp As Integer)
        msf1.rows = 1
        msf1.rows = 2
        ' Grid columns here are 1 PartNo, 2 name, 3 CalculatingString, 4 Unit, 5 Qty, 6 Amount, 7
        ' AutoNo, 8 ItemCode and 9 Type. The join on CdItem only keeps parts whose equipment exists
        ' in MstItm. The name comes from MstItm_1 by PartNo.
        sql = "SELECT MstEQPL.PartNo, MstItm_1.ItemNmE, MstEQPL.Type, MstItm_1.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo, MstEQPL.CalculatingString, MstEQPL.ItemCode " & _
        "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.CdItem = MstItm.CdItem INNER JOIN MstItm MstItm_1 ON MstEQPL.PartNo = MstItm_1.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem='" & CdEqp.ToString & "'"
        ' cn is closed before it is opened because Open throws on an already open connection. The
        ' shared connection may still be open from an earlier call, such as this method's own
        ' reader, which is not closed here.
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader()
        Do While dr1.Read()
            Dim str3 As String
            Dim dbl As Double
            Dim n As Long
            msf1.TextMatrix(msf1.Row, 0) = msf1.Row.ToString
            ' Convert.ToString returns "" for DBNull, so the first test passes for nulls and
            ' IsDBNull decides. A value of exactly one space is skipped as well. VB's And
            ' evaluates both sides, so GetValue runs even for null cells. A skipped cell stays
            ' blank.
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                str3 = dr1.GetString(0)
                msf1.TextMatrix(msf1.Row, 1) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                str3 = dr1.GetString(1)
                msf1.TextMatrix(msf1.Row, 2) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                str3 = dr1.GetString(2)
                msf1.TextMatrix(msf1.Row, 9) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                str3 = dr1.GetString(3)
                msf1.TextMatrix(msf1.Row, 4) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                ' GetDouble needs the SQL column to be float, and GetInt64 below needs bigint. Any
                ' other column type throws InvalidCastException.
                dbl = dr1.GetDouble(4)
                msf1.TextMatrix(msf1.Row, 5) = dbl.ToString
            End If
            If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                dbl = dr1.GetDouble(5)
                msf1.TextMatrix(msf1.Row, 6) = dbl.ToString
            End If
            If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                n = dr1.GetInt64(6)
                str3 = n.ToString
                msf1.TextMatrix(msf1.Row, 7) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                str3 = dr1.GetString(7).ToString
                msf1.TextMatrix(msf1.Row, 3) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(8)) <> " " And Not dr1.IsDBNull(8) Then
                n = dr1.GetInt64(8)
                str3 = n.ToString
                msf1.TextMatrix(msf1.Row, 8) = str3.ToString
            End If
            ' Adding a row and then moving to it makes the next record land below this one. After
            ' n records, Rows is n + 2, and the last row is always blank.
            msf1.rows = msf1.rows + 1
            msf1.Row = msf1.Row + 1
        Loop
    End Sub

    ''' <summary>
    ''' Does the same for msf2 with PAK parts, using the same grid column layout as fillgrid2. Here
    ''' the only join is on PartNo, so the equipment itself need not exist in MstItm, and Unit comes
    ''' from MstEQPL rather than from the part's item.
    ''' </summary>
    Private Sub fillgrid3(ByVal CdEqp As Integer)
        msf2.rows = 1
        msf2.rows = 2
        ' CdEqp is an Integer, so the text joined into the query can only be digits with an
        ' optional minus sign.
        sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo, MstEQPL.CalculatingString, MstEQPL.ItemCode " & _
        "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK' and MstEQPL.CdItem='" & CdEqp.ToString & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader()
        Do While dr1.Read()
            Dim str3 As String
            Dim dbl As Double
            Dim n As Long
            msf2.TextMatrix(msf2.Row, 0) = msf2.Row.ToString
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                str3 = dr1.GetString(0)
                msf2.TextMatrix(msf2.Row, 1) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                str3 = dr1.GetString(1)
                msf2.TextMatrix(msf2.Row, 2) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                str3 = dr1.GetString(2)
                msf2.TextMatrix(msf2.Row, 9) = str3.ToString
            End If

            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                str3 = dr1.GetString(3)
                msf2.TextMatrix(msf2.Row, 4) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(4)) <> " " And Not dr1.IsDBNull(4) Then
                dbl = dr1.GetDouble(4)
                msf2.TextMatrix(msf2.Row, 5) = dbl.ToString
            End If

            If Convert.ToString(dr1.GetValue(5)) <> " " And Not dr1.IsDBNull(5) Then
                dbl = dr1.GetDouble(5)
                msf2.TextMatrix(msf2.Row, 6) = dbl.ToString
            End If

            If Convert.ToString(dr1.GetValue(6)) <> " " And Not dr1.IsDBNull(6) Then
                n = dr1.GetInt64(6)
                str3 = n.ToString
                msf2.TextMatrix(msf2.Row, 7) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                str3 = dr1.GetString(7).ToString
                msf2.TextMatrix(msf2.Row, 3) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(8)) <> " " And Not dr1.IsDBNull(8) Then
                n = dr1.GetInt64(8)
                str3 = n.ToString
                msf2.TextMatrix(msf2.Row, 8) = str3.ToString
            End If

            msf2.rows = msf2.rows + 1
            msf2.Row = msf2.Row + 1
        Loop
    End Sub

    ''' <summary>
    ''' FormRePaint runs on every paint of the form, and the panel and tab handlers below do the
    ''' same for their own containers.
    ''' </summary>
    Private Sub Frm115_EquipmentMaster_Calculation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    ''' <summary>
    ''' Tab pages also run frmset on each paint, not just once at load.
    ''' </summary>
    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
        frmset(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
        frmset(TabPage2)
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        GropboxRePaint(TabPage3)
        frmset(TabPage3)
    End Sub

    Private Sub txtsize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsize.KeyPress
        ' Enter arrives as a carriage return, character 13, which equals the value of Keys.Enter,
        ' so the Asc comparison detects it.
        If Asc(e.KeyChar) = Keys.Enter Then
            TC1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lifts small codes in MstEQPL into a higher range for both ItemCode and CdItem.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim cnt, cnt2 As Integer
        ' For example, ItemCode 1234 becomes 991234. Shifted values are at least 990000, so they
        ' no longer meet the < 99999 test and a second click leaves them alone.
        sql = "Update MstEQPL set ItemCode=ItemCode + 990000 where ItemCode < 99999"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        cnt2 = cmd.ExecuteNonQuery()
        cn.Close()
        ' The two updates run as separate statements with no transaction. If the first succeeds
        ' and the second throws, the ItemCode shift remains.
        sql = "Update MstEQPL set CdItem=CdItem + 990000 where CdItem < 99999"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        cnt = cmd.ExecuteNonQuery()
        cn.Close()
        ' The message appears when either update touched rows. Nothing is shown when both counts
        ' are zero.
        If cnt > 0 Or cnt2 > 0 Then
            MsgBox("Update Successfully !!", , MsgTitle)
        Else

        End If
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newdata()
        ' A nonzero Add right enables saving, and zero disables it.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The mode label is compared in upper case. "Insert Mode" in any casing checks the Add
        ' right, and every other label checks the Edit right.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        ' Without the needed right, the form is reset through newdata and savedata never runs.
        If Not btnsave1.Enabled Then
            newdata()
        End If
        If Not btnsave1.Enabled Then
        Else
            savedata()
        End If
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        deletedata()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        exitform()
    End Sub

    Private Sub txtequipmentno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtequipmentno.TextChanged
        ' Prefix search over MQP items. Empty text becomes "%" and lists every MQP item. A typed %
        ' or _ keeps its LIKE wildcard meaning.
        sql = "select ItemNo,ItemNme,cditem from MstItm where Data='MQP' And ItemNo Like @ItemNo order by itemno,itemnme "
        ' Reset drops the previous search's tables, so Tables(0) below is always this result.
        ds.Reset()
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.SelectCommand.Parameters.AddWithValue("@ItemNo", txtequipmentno.Text & "%")
        cn.Close()
        cn.Open()
        ' Fill leaves the connection in the state it found it, which is open here, so cn is closed
        ' explicitly afterwards.
        da.Fill(ds, "MstItm")
        ' Columns exist only after DataSource is set. Their indexes follow the select order
        ' ItemNo, ItemNme, cditem, so index 2 hides cditem while keeping it in the bound rows.
        dgvitem.DataSource = ds.Tables(0)
        dgvitem.Columns(1).Width = 250
        cn.Close()
        dgvitem.Columns(2).Visible = False
    End Sub

    Private Sub txtname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtname.TextChanged
        ' Does the same search as txtequipmentno_TextChanged, but matches on the item name prefix.
        sql = "select ItemNo,ItemNme,cditem from MstItm where Data='MQP' And ItemNme Like @ItemNme order by itemno,itemnme "
        ds.Reset()
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.SelectCommand.Parameters.AddWithValue("@ItemNme", txtname.Text & "%")
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = ds.Tables(0)
        dgvitem.Columns(1).Width = 250
        cn.Close()
        dgvitem.Columns(2).Visible = False
    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        ' An empty combo stores "WIN", so the saved report type is never blank.
        If ComboBox2.Text = "" Then
            INIWrite(sPath, "EQP_RPT_Type", "EQP RPT Type", "WIN")
        Else
            INIWrite(sPath, "EQP_RPT_Type", "EQP RPT Type", ComboBox2.Text)
        End If
    End Sub
    ''' <summary>
    ''' Fills MSFCAL with the DI parts and then the PAK parts of equipment txtcdequipment. Each
    ''' part's quantity is computed from its CalculatingString rather than read from the stored Qty.
    ''' Stored Qty, Amount and AutoNo are read but not shown.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnshow.Click
        Dim str3, str4 As String
        ' For example, name "Pump", foot "10" and set "2" give "Pump X 10 X 2". This is the name
        ' Btnsave inserts and chkdupnme1 checks.
        lblEqpName.Text = txtname.Text + " X " + TxtFoot.Text + " X " + txts.Text
        ' The language must be set before any ExecuteStatement or Eval call on the script control.
        SC1.Language = "VBScript"
        MSFCAL.rows = 1
        MSFCAL.rows = 2
        sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode,MstEQPL.CalculatingString " & _
        "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'DI' and MstEQPL.CdItem=@CdItem"
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' The code is passed as the textbox text, and SQL Server converts it to CdItem's type when
        ' comparing.
        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader()
        ' F and S become script variables that the part formulas can use. With F=10 and S=2, a
        ' CalculatingString of "F*2+S" evaluates to 22.
        SC1.ExecuteStatement("F=" & ScriptNumber(TxtFoot.Text))
        SC1.ExecuteStatement("S=" & ScriptNumber(txts.Text))
        Do While dr1.Read()
            MSFCAL.TextMatrix(MSFCAL.Row, 0) = MSFCAL.Row.ToString
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                str3 = dr1.GetString(0)
                MSFCAL.TextMatrix(MSFCAL.Row, 1) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                str3 = dr1.GetString(1)
                MSFCAL.TextMatrix(MSFCAL.Row, 2) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                str3 = dr1.GetString(2)
                MSFCAL.TextMatrix(MSFCAL.Row, 8) = str3.ToString
            End If

            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                str3 = dr1.GetString(3)
                MSFCAL.TextMatrix(MSFCAL.Row, 3) = str3.ToString
            End If
            ' Column 6 carries the list kind. Btnsave writes it to MstEQPL.Data, which keeps DI
            ' and PAK parts apart in the new item.
            str3 = "DI"
            MSFCAL.TextMatrix(MSFCAL.Row, 6) = str3.ToString
            If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                ' GetInt64 needs ItemCode to be bigint, and its Long result is implicitly
                ' converted to String.
                str3 = dr1.GetInt64(7)
                MSFCAL.TextMatrix(MSFCAL.Row, 7) = str3.ToString
            End If
            If Convert.ToString(dr1.GetValue(8)) <> " " And Not dr1.IsDBNull(8) Then
                ' Eval returns an Object, converted here to String. An invalid formula or an
                ' unknown name raises an error from the script control.
                str3 = SC1.Eval(dr1.GetString(8))
                ' VB's String = Nothing is also true for "", so an empty result leaves both
                ' quantity columns blank.
                If str3 = Nothing Then
                Else
                    ' The calculated value goes into both columns 4 and 5, and Btnsave reads
                    ' column 5 as the part's Qty.
                    MSFCAL.TextMatrix(MSFCAL.Row, 4) = str3.ToString
                    MSFCAL.TextMatrix(MSFCAL.Row, 5) = str3.ToString
                End If
            End If
            ' Rows grows by one for each part, so after the DI loop MSFCAL.Row points at the blank
            ' row where the PAK rows start.
            MSFCAL.rows = MSFCAL.rows + 1
            MSFCAL.Row = MSFCAL.Row + 1
        Loop
        ' This query selects Type at index 2 and CalculatingString at index 8, and only index 8 is
        ' evaluated. Grid column 8 (Type) is filled from index 2 for PAK rows as well.
        sql = "SELECT MstEQPL.PartNo, MstItm.ItemNmE, MstEQPL.Type, MstEQPL.Unit, MstEQPL.Qty, MstEQPL.Amount,MstEQPL.AutoNo,MstEQPL.ItemCode,MstEQPL.CalculatingString " & _
            "FROM MstEQPL INNER JOIN MstItm ON MstEQPL.PartNo = MstItm.ItemNo where MstEQPL.Data = 'PAK' and MstEQPL.CdItem=@CdItem"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", txtcdequipment.Text)
        cn.Close()
        cn.Open()
        dr1 = cmd.ExecuteReader()
        ' F and S are set again with the same values before the PAK formulas run. The PAK loop
        ' keeps writing from the current row, so DI and PAK parts share one grid in that order.
        SC1.ExecuteStatement("F=" & ScriptNumber(TxtFoot.Text))
        SC1.ExecuteStatement("S=" & ScriptNumber(txts.Text))
        Do While dr1.Read()
            MSFCAL.TextMatrix(MSFCAL.Row, 0) = MSFCAL.Row.ToString
            If Convert.ToString(dr1.GetValue(0)) <> " " And Not dr1.IsDBNull(0) Then
                str4 = dr1.GetString(0)
                MSFCAL.TextMatrix(MSFCAL.Row, 1) = str4.ToString
            End If
            If Convert.ToString(dr1.GetValue(1)) <> " " And Not dr1.IsDBNull(1) Then
                str4 = dr1.GetString(1)
                MSFCAL.TextMatrix(MSFCAL.Row, 2) = str4.ToString
            End If
            If Convert.ToString(dr1.GetValue(2)) <> " " And Not dr1.IsDBNull(2) Then
                str4 = dr1.GetString(2)
                MSFCAL.TextMatrix(MSFCAL.Row, 8) = str4.ToString
            End If
            If Convert.ToString(dr1.GetValue(3)) <> " " And Not dr1.IsDBNull(3) Then
                str4 = dr1.GetString(3)
                MSFCAL.TextMatrix(MSFCAL.Row, 3) = str4.ToString
            End If
            str4 = "PAK"
            MSFCAL.TextMatrix(MSFCAL.Row, 6) = str4.ToString
            If Convert.ToString(dr1.GetValue(7)) <> " " And Not dr1.IsDBNull(7) Then
                str4 = dr1.GetInt64(7)
                MSFCAL.TextMatrix(MSFCAL.Row, 7) = str4.ToString
            End If
            If Convert.ToString(dr1.GetValue(8)) <> " " And Not dr1.IsDBNull(8) Then
                str4 = SC1.Eval(dr1.GetString(8))
                If str4 = Nothing Then
                Else
                    MSFCAL.TextMatrix(MSFCAL.Row, 4) = str4.ToString
                    MSFCAL.TextMatrix(MSFCAL.Row, 5) = str4.ToString
                End If
            End If
            MSFCAL.rows = MSFCAL.rows + 1
            MSFCAL.Row = MSFCAL.Row + 1
        Loop
        ' The current cell is placed on the first calculated quantity before SetTextBox3 runs.
        MSFCAL.Row = 1
        MSFCAL.Col = 5
        SetTextBox3()
    End Sub

    ''' <summary>
    ''' Turns user text into a numeric literal that can be joined safely into the "F=" and "S="
    ''' script statements.
    ''' </summary>
    Private Shared Function ScriptNumber(ByVal value As String) As String
        ' Parsing uses the invariant culture with Float style, which allows surrounding spaces, a
        ' sign, a "." decimal and an exponent, but not thousands separators. "1.5" gives 1.5 and "
        ' 2e3" gives 2000. "", "abc" or "1,5" throw FormatException, so no non-numeric text
        ' reaches the script.
        Dim number As Double = Double.Parse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
        ' "R" keeps enough digits to round-trip the double, and the invariant culture always
        ' writes "." as the decimal point, which VBScript accepts.
        Return number.ToString("R", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Only emptiness is checked here. Numeric form is enforced later by ScriptNumber when Btnshow
    ''' calculates.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TxtFoot.Text = "" Then
            MsgBox("Please Enter the Foot Value!!", MsgBoxStyle.Information, MsgTitle)
            TxtFoot.Focus()
        ElseIf txts.Text = "" Then
            MsgBox("Please Enter the Set Value!!", MsgBoxStyle.Information, MsgTitle)
            txts.Focus()
        Else
            ' Panel2 is placed at a fixed position over the form and starts with an empty grid,
            ' name and EQP number.
            Panel2.Top = 147
            Panel2.Left = -1
            Panel2.Visible = True
            MSFCAL.Rows = 1
            MSFCAL.Rows = 2
            lblEqpName.Text = ""
            txteqpno.Text = ""
            txteqpno.Focus()
        End If

    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' Inserts the calculated equipment as a new MstItm 'EQP' item, then inserts each filled MSFCAL
    ''' row as one of its MstEQPL parts.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnsave.Click
        Dim n, n1, i As Integer
        Dim code As Integer
        Dim strphydis As String
        ' getcode runs before any validation, and its value becomes CdItem in both tables.
        code = getcode()
        If txteqpno.Text = "" Then
            MsgBox("Please Enter the EQP No Value!!", MsgBoxStyle.Information, MsgTitle)
            txteqpno.Focus()
        Else
            If chkdupno1() = False Then
                Exit Sub
            End If
            ' strphydis is a String, so the integers 1 and 0 are stored as "1" and "0".
            If chkphydis.Checked = True Then
                strphydis = 1
            Else
                strphydis = 0
            End If
            If lblEqpName.Text = "" Then
                MsgBox("EQP Name Is Blank, so EQP Name Write!!", MsgBoxStyle.Information, MsgTitle)
            Else
                If chkdupnme1() = False Then
                    Exit Sub
                End If
                If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' The name is checked again after the confirmation dialog. If it now exists,
                    ' the message shows again and nothing is inserted.
                    If chkdupnme1() = True Then
                        ' Unit is fixed as 'NOS' and Data as 'EQP' for the new equipment row.
                        sql = "Insert into MstItm(CdItem,ItemNo,ItemNmE,Unit,Data, phydisp) Values(@CdItem,@ItemNo,@ItemNmE,'NOS','EQP',@phydisp)"
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", code)
                        cmd.Parameters.AddWithValue("@ItemNo", txteqpno.Text)
                        cmd.Parameters.AddWithValue("@ItemNmE", lblEqpName.Text)
                        cmd.Parameters.AddWithValue("@phydisp", strphydis.ToString)
                        cn.Close()
                        cn.Open()
                        n = cmd.ExecuteNonQuery
                        cn.Close()
                        ' The last row is always blank, so with 3 parts Rows is 5 and i runs from
                        ' 1 to 3.
                        For i = 1 To MSFCAL.Rows - 2
                            ' Rows without a PartNo are skipped.
                            If MSFCAL.TextMatrix(i, 1) <> "" Then
                                sql = "insert into MstEQPL(CdItem,PartNo,Unit,Qty,Data,ItemCode,Type) Values(@CdItem,@PartNo,@Unit,@Qty,@Data,@ItemCode,@Type) "
                                cmd = New SqlClient.SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@CdItem", code)
                                cmd.Parameters.AddWithValue("@PartNo", MSFCAL.TextMatrix(i, 1))
                                cmd.Parameters.AddWithValue("@Unit", MSFCAL.TextMatrix(i, 3))
                                ' Qty is the calculated value from column 5, not the quantity
                                ' stored on the source equipment.
                                cmd.Parameters.AddWithValue("@Qty", MSFCAL.TextMatrix(i, 5))
                                cmd.Parameters.AddWithValue("@Data", MSFCAL.TextMatrix(i, 6))
                                cmd.Parameters.AddWithValue("@ItemCode", MSFCAL.TextMatrix(i, 7))
                                cmd.Parameters.AddWithValue("@Type", MSFCAL.TextMatrix(i, 8))
                                cn.Close()
                                cn.Open()
                                n1 = cmd.ExecuteNonQuery
                                cn.Close()
                            End If
                        Next i
                        ' n1 holds only the count of the last part insert. Each insert runs on its
                        ' own, so rows written before a failure stay in the database.
                        If n <> 0 Or n1 <> 0 Then
                            MsgBox("Data is Successful Inserted !!!", , MsgTitle)
                            MSFCAL.Rows = 1
                            MSFCAL.Rows = 2
                            lblEqpName.Text = ""
                            txteqpno.Text = ""
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when no MstItm row of any Data kind already has lblEqpName as its name. On a duplicate,
    ''' focus moves to txtname because the name is built from it.
    ''' </summary>
    Private Function chkdupnme1() As Boolean
        Dim dr As SqlDataReader
        cmd = New SqlClient.SqlCommand("select ItemNme from MstItm where ItemNme=@ItemNme", cn)
        cmd.Parameters.AddWithValue("@ItemNme", lblEqpName.Text)
        ' Open throws if cn is already open, so this requires cn to be closed on entry.
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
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
    ''' True when no MstItm row of any Data kind already uses txteqpno as its ItemNo. On a
    ''' duplicate, focus moves back to txteqpno. Like chkdupnme1, it requires cn to be closed on
    ''' entry.
    ''' </summary>
    Private Function chkdupno1() As Boolean
        Dim dr As SqlDataReader
        cmd = New SqlClient.SqlCommand("select ItemNo from MstItm where ItemNo=@ItemNo", cn)
        cmd.Parameters.AddWithValue("@ItemNo", txteqpno.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            cn.Close()
            MsgBox("EQP No Alrady Exists", MsgBoxStyle.Information, MsgTitle)
            txteqpno.Focus()
            Return False
        Else
            cn.Close()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Enter moves from TxtFoot to txts, and from txts to Button2, so the foot and set values can
    ''' be entered from the keyboard.
    ''' </summary>
    Private Sub TxtFoot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFoot.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txts.Focus()
        End If
    End Sub

    Private Sub txts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txts.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Button2.Focus()
        End If
    End Sub
End Class
End Namespace
