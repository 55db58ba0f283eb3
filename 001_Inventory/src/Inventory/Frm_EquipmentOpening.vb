' Maintains opening-stock equipment entries for the current branch, stored as TrnEQPL rows whose
' Data is 'OPN'. On load the form picks the next entry number, lists the branch's existing entries
' in the MSF grid, and applies the user's rights to the Save and Delete buttons. An entry is typed
' through the item lookups and the quantity and amount boxes; pressing Enter in the amount box
' copies it into the current grid row, and Insertproc or Updateproc then save from that row, keyed
' by txtcode. Choosing a grid row loads that entry in EDIT MODE, and the mode label decides
' whether Save inserts or updates. Every database step uses the shared connection cn, closing and
' reopening it around each command.
Imports System.Data.SqlClient

Namespace Inventory
Public Class Frm_EquipmentOpening
  Dim cmd, cmd1 As SqlCommand
  Dim cn1 As SqlConnection
  Dim dr As SqlDataReader
  ''' <summary>
  ''' Entry number from grid column 7, taken when a grid row is chosen; the delete button deletes by
  ''' this value rather than by txtcode.
  ''' </summary>
  Dim oldcode As String
  Dim entno, k, row As Integer
  ''' <summary>
  ''' Filled by Get_Right during Load and read again by the New and Save buttons.
  ''' </summary>
  Dim URights As URR

  Private Sub Frm_EquipmentOpening_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    CenterForm(Me)
    dispgrid()
    ServerDate()
    Me.gridtxtitemno.DbQuery = "Select ItemNo FROM MstItm where data='EQP' order by ItemNo"
    Me.gridtxtitemno.fieldnm = "ItemNo"
    Me.gridtxtitemno.TabNm = "MstItm"
    Me.gridtxtitemname.DbQuery = "Select ItemNmE FROM MstItm where data='EQP' order by ItemNmE"
    Me.gridtxtitemname.fieldnm = "ItemNmE"
    Me.gridtxtitemname.TabNm = "MstItm"
    codegenerate()
    fillmsf()

    ' Builds a letter summary of the rights, e.g. Add and Edit only gives "AE". Save stays enabled
    ' if either Add or Edit is granted, and Delete is enabled only with Del.
    Get_Right(UserCode, MDIParent1.EquipmentOpeningToolStripMenuItem.Tag, Branch, 1, URights)
    Dim rgt As String = ""
    If URights.Add = 1 Then rgt = rgt & "A"
    If URights.Edit = 1 Then rgt = rgt & "E"
    If URights.Del = 1 Then rgt = rgt & "D"
    If URights.Fshow = 1 Then rgt = rgt & "F"
    If URights.VEIW = 1 Then rgt = rgt & "V"
    If URights.Printing = 1 Then rgt = rgt & "P"
    Me.LblRight.Text = rgt
    Me.btndelete1.Enabled = IIf(URights.Del = 0, False, True)
    If URights.Edit = 0 And URights.Add = 0 Then Me.btnsave1.Enabled = False Else Me.btnsave1.Enabled = True

  End Sub

  Sub New()
    InitializeComponent()
    frmset(Me)
  End Sub

  Sub codegenerate()
    Try
      ' Opening entry numbers are negative and carry the branch: branch 3 starts at -3000001, and
      ' -3000001/1000000 * (-1) gives 3, which matches @branch. Ascending order puts the most
      ' negative, newest number first.
      cmd = New SqlCommand("select top 1 EntNo from TrnEQPL where EntNo/1000000 * (-1) =@branch and Data='OPN' order by EntNo  ", cn)
      cmd.Parameters.AddWithValue("@branch", Convert.ToString(Branch))
      cn.Close()
      cn.Open()
      Dim str As String
      str = Convert.ToString(cmd.ExecuteScalar)
      ' With no existing entry, str is empty and the first number for the branch is built;
      ' otherwise the next number is one lower, e.g. -3000002 after -3000001.
      If str = "" Then
        txtcode.Text = "-" & Branch & "000001"
      Else
        txtcode.Text = Convert.ToInt32(str) - 1
      End If

      cn.Close()
    Catch ex As Exception
      MsgBox(ex.Message, 0, MsgTitle)
    End Try
    cn.Close()
  End Sub
  Sub dispgrid()

    ' Columns 4 to 7 are hidden. Column 6 holds the item's CdItem and column 7 the EntNo; saving
    ' and reloading an entry read them.
    MSF.set_ColWidth(4, 0)
    MSF.set_ColWidth(5, 0)
    MSF.set_ColWidth(6, 0)
    MSF.set_ColWidth(7, 0)
  End Sub
  Private Sub fillmsf()
    ' Lists every opening entry of the branch using the same EntNo-to-branch rule as codegenerate,
    ' joining items on CdItem.
    sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, TrnEQPL.UQty, MstItm.CdItem, TrnEQPL.Data,TrnEQPL.EntNo,TrnEQPL.Amount FROM MstItm INNER JOIN TrnEQPL ON MstItm.CdItem = TrnEQPL.ItemCode where TrnEQPL.Data = 'OPN' and EntNo/1000000 * (-1) =@branch"
    cmd = New SqlCommand(sql, cn)
    cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
    cn.Close()
    cn.Open()
    dr = cmd.ExecuteReader
    While dr.Read
      ' Writes each record into the current row and then appends a new row, so the grid always
      ' ends with one empty row where the next typed entry is placed.
      MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
      If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then MSF.set_TextMatrix(MSF.Row, 1, dr.GetString(0))
      If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then MSF.set_TextMatrix(MSF.Row, 2, dr.GetString(1))
      If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then MSF.set_TextMatrix(MSF.Row, 3, dr.GetDouble(2))
      If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then MSF.set_TextMatrix(MSF.Row, 6, dr.GetInt64(3))
      If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then MSF.set_TextMatrix(MSF.Row, 7, dr.GetInt64(5))
      If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then MSF.set_TextMatrix(MSF.Row, 8, dr.GetDouble(6))
      MSF.Rows = MSF.Rows + 1
      MSF.Row = MSF.Row + 1
    End While
    dr.Close()
    cn.Close()
  End Sub

  Private Sub Frm_EquipmentOpening_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    FormRePaint(Me)
  End Sub

  Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
    GropboxRePaint(Panel1)
  End Sub

  Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
    GropboxRePaint(PanBtn)
  End Sub

  Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
    GropboxRePaint(Panel6)
  End Sub

  Private Sub gridtxtitemno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemno.TKeyPress
    ' On Enter, first checks the typed item number exists; if it does not, focus stays in the
    ' lookup and nothing is filled.
    If Asc(e.KeyChar) = Keys.Enter Then
      sql = "select ItemNo from MstItm where ItemNo=@ItemNo"
      cn.Close()
      cn.Open()
      cmd = New SqlCommand(sql, cn)
      cmd.Parameters.AddWithValue("@ItemNo", Me.gridtxtitemno.TextBox1.Text)
      dr = cmd.ExecuteReader
      If dr.Read Then
      Else
        MsgBox("This Item No Not in The Database !!", 0, MsgTitle)
        Me.gridtxtitemno.TextBox1.Focus()
        cn.Close()
        Exit Sub
      End If
      cn.Close()
      ' Fills the matching name and internal item code, so both lookups and txtitemcode describe
      ' the same item before the quantity is typed.
      sql = "SELECT ItemNmE, CdItem FROM MstItm WHERE ItemNo = @ItemNo"
      cmd = New SqlCommand(sql, cn)
      cmd.Parameters.AddWithValue("@ItemNo", Me.gridtxtitemno.TextBox1.Text)
      cn.Close()
      cn.Open()
      dr = cmd.ExecuteReader
      If dr.Read Then
        gridtxtitemname.TextBox1.Text = dr.GetString(0)
        gridtxtitemname.gridvis()
        txtitemcode.Text = dr.GetInt64(1)
      End If
      cn.Close()
      txtqty.Focus()
    End If
  End Sub

  Private Sub gridtxtitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemname.TKeyPress
    If Asc(e.KeyChar) = Keys.Enter Then
      ' Mirror of the item-number handler: checks the name exists, then fills the item number and
      ' internal code.
      sql = "select ItemNmE from MstItm where ItemNmE=@ItemNmE"
      cn.Close()
      cn.Open()
      cmd = New SqlCommand(sql, cn)
      cmd.Parameters.AddWithValue("@ItemNmE", Me.gridtxtitemname.TextBox1.Text)
      dr = cmd.ExecuteReader
      If dr.Read Then
      Else
        MsgBox("This Item Name Not in The Database !!", 0, MsgTitle)
        Me.gridtxtitemname.TextBox1.Focus()
        cn.Close()
        Exit Sub
      End If
      cn.Close()
      sql = "SELECT ItemNo, CdItem FROM MstItm WHERE MstItm.ItemNmE = @ItemNmE"

      cmd = New SqlCommand(sql, cn)
      cmd.Parameters.AddWithValue("@ItemNmE", Me.gridtxtitemname.TextBox1.Text)
      cn.Close()
      cn.Open()
      dr = cmd.ExecuteReader
      If dr.Read Then
        gridtxtitemno.TextBox1.Text = dr.GetString(0)
        gridtxtitemno.gridvis()
        txtitemcode.Text = dr.GetInt64(1)
      End If
      cn.Close()
      txtqty.Focus()
    End If
  End Sub

  Private Sub txtqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtqty.KeyPress
    ' Each keystroke is replaced by the result of onlynumber; Enter moves on to the amount box.
    e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtqty))
    If Asc(e.KeyChar) = 13 Then txtamt.Focus()
  End Sub

  Private Sub txtamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtamt.KeyPress
    e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtamt))
    ' Enter here is what copies the typed entry into the current grid row; Insertproc and
    ' Updateproc read their values from that row, so saving before this step saves whatever the
    ' row already holds.
    If Asc(e.KeyChar) = 13 Then
      MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
      MSF.set_TextMatrix(MSF.Row, 1, Me.gridtxtitemno.TextBox1.Text)
      MSF.set_TextMatrix(MSF.Row, 2, Me.gridtxtitemname.TextBox1.Text)
      MSF.set_TextMatrix(MSF.Row, 3, Me.txtqty.Text)
      ' Hidden columns 4 and 5 are zeroed only for new entries; in edit mode they keep their
      ' existing contents.
      If Me.lblmode.Text = "INSERT MODE" Then
        MSF.set_TextMatrix(MSF.Row, 4, "0")
        MSF.set_TextMatrix(MSF.Row, 5, "0")
      End If
      MSF.set_TextMatrix(MSF.Row, 6, Me.txtitemcode.Text)
      MSF.set_TextMatrix(MSF.Row, 7, Me.txtcode.Text)
      MSF.set_TextMatrix(MSF.Row, 8, Me.txtamt.Text)
      Me.btnsave1.Focus()
    End If
  End Sub

  Private Sub rbitemcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemcode.CheckedChanged
    If rbitemcode.Checked = True Then
      gridtxtitemno.TextBox1.Focus()
    Else
      gridtxtitemname.TextBox1.Focus()
    End If
  End Sub

  Private Sub rbitemname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemname.CheckedChanged
    If rbitemname.Checked = True Then
      gridtxtitemname.TextBox1.Focus()
    Else
      gridtxtitemno.TextBox1.Focus()
    End If
  End Sub

  ''' <summary>
  ''' Resets the form to a fresh INSERT MODE entry. Rows is set to 1 and then 2 so old rows are
  ''' dropped and one empty row remains for fillmsf, which then reloads the grid after codegenerate
  ''' picks a new number.
  ''' </summary>
  Sub cleartextbox()
    txtcode.Text = ""
    txtitemcode.Text = ""
    Me.gridtxtitemno.TextBox1.Text = ""
    gridtxtitemno.gridvis()
    Me.gridtxtitemname.TextBox1.Text = ""
    gridtxtitemname.gridvis()
    txtqty.Text = ""
    txtamt.Text = ""
    MSF.Rows = 1
    MSF.Rows = 2
    codegenerate()
    fillmsf()
    Me.lblmode.Text = "INSERT MODE"
    If rbitemcode.Checked = True Then
      gridtxtitemno.TextBox1.Focus()
    Else
      gridtxtitemname.TextBox1.Focus()
    End If
  End Sub

  Private Sub Insertproc()
    Dim k As Integer
    ' EntNo comes from txtcode, the other values from the current grid row; Data is always written
    ' as 'OPN' so the row shows up in fillmsf and codegenerate.
    sql = "Insert into TrnEQPL(EntNo,PartNo,UQty,data,ItemCode,Amount) " & _
          "values(@EntNo,@PartNo,@UQty,'OPN',@ItemCode,@Amount) "
    cmd = New SqlCommand(sql, cn)
    cmd.Parameters.AddWithValue("@EntNo", Me.txtcode.Text)
    cmd.Parameters.AddWithValue("@PartNo", MSF.get_TextMatrix(MSF.Row, 1))
    cmd.Parameters.AddWithValue("@UQty", MSF.get_TextMatrix(MSF.Row, 3))
    cmd.Parameters.AddWithValue("@ItemCode", MSF.get_TextMatrix(MSF.Row, 6))
    cmd.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(MSF.Row, 8))
    cn.Close()
    cn.Open()
    k = cmd.ExecuteNonQuery
    cn.Close()
    ' Only a successful insert clears the form; otherwise the typed values stay for another try.
    If k > 0 Then
      MsgBox("Record Is Successfully Inserted !!", 0, MsgTitle)
      cleartextbox()
    End If
    cn.Close()
  End Sub
  Private Sub Updateproc()
    Dim k As Integer
    ' Targets the entry by txtcode, which builddata set from the chosen row's EntNo.
    sql = "Update TrnEQPL set ItemCode=@ItemCode,PartNo=@PartNo,UQty=@UQty,Data='OPN',Amount=@Amount where EntNo=@EntNo"
    cmd = New SqlCommand(sql, cn)
    cmd.Parameters.AddWithValue("@ItemCode", MSF.get_TextMatrix(MSF.Row, 6))
    cmd.Parameters.AddWithValue("@PartNo", MSF.get_TextMatrix(MSF.Row, 1))
    cmd.Parameters.AddWithValue("@UQty", MSF.get_TextMatrix(MSF.Row, 3))
    cmd.Parameters.AddWithValue("@Amount", MSF.get_TextMatrix(MSF.Row, 8))
    cmd.Parameters.AddWithValue("@EntNo", Me.txtcode.Text)
    cn.Close()
    cn.Open()
    k = cmd.ExecuteNonQuery
    cn.Close()
    If k > 0 Then
      MsgBox("Record Is Successfully Updated !!", 0, MsgTitle)
      cleartextbox()
    End If
    cn.Close()

  End Sub
  Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
    cleartextbox()
    btnsave1.Enabled = IIf(URights.Add = 0, False, True)
  End Sub

  Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click

    ' Rights are checked again for the current mode, so a user with Edit but not Add cannot insert
    ' after switching back to INSERT MODE.
    If Me.lblmode.Text.ToUpper = "INSERT MODE" Then
      btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    Else
      btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
    End If

    If btnsave1.Enabled = False Then cleartextbox()
    If btnsave1.Enabled = False Then Exit Sub
    ' A quantity that is empty or exactly "0" is refused before any confirmation is asked.
    If txtqty.Text = "" Or txtqty.Text = "0" Then
      MsgBox("Please Enter The unitQty !", 0, MsgTitle)
      txtqty.Focus()
      Exit Sub
    End If
    If Me.lblmode.Text = "INSERT MODE" Then
      If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Insertproc() Else Exit Sub
    Else
      If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Updateproc() Else Exit Sub
    End If
  End Sub

  Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
    ' Deleting is possible only after an entry was loaded from the grid, which is what sets EDIT
    ' MODE and oldcode.
    If Me.lblmode.Text = "EDIT MODE" Then
      If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        sql = "Delete from TrnEQPL where EntNo=@EntNo and data='OPN'"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", Me.oldcode)
        cn.Close()
        cn.Open()
        k = cmd.ExecuteNonQuery
        cn.Close()
        ' k is the class field here; zero rows affected means no 'OPN' row had that number.
        If k > 0 Then
          MsgBox("Record Is Deleted !!", 0, MsgTitle)
          cleartextbox()
        Else
          MsgBox("Record Is Not Deleted !!", 0, MsgTitle)
        End If
      Else
        Exit Sub
      End If
    Else
      Exit Sub
    End If
  End Sub

  Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
    Me.Close()
  End Sub

  Private Sub MSF_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.DblClick
    ' Column 7 is empty on the trailing blank row, so choosing it loads nothing.
    oldcode = MSF.get_TextMatrix(MSF.Row, 7)
    row = MSF.Row
    If MSF.get_TextMatrix(MSF.Row, 7) <> "" Then builddata(MSF.get_TextMatrix(MSF.Row, 7)) Else Exit Sub
  End Sub

  Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
    If e.keyAscii = Keys.Enter Then
      oldcode = MSF.get_TextMatrix(MSF.Row, 7)
      row = MSF.Row
      If MSF.get_TextMatrix(MSF.Row, 7) <> "" Then builddata(MSF.get_TextMatrix(MSF.Row, 7)) Else Exit Sub
    End If
  End Sub

  ''' <summary>
  ''' Sets EDIT MODE first, then fills the input boxes from the entry's first matching row; items
  ''' are joined through PartNo to ItemNo here. txtcode receives the EntNo so a later save updates
  ''' this same entry.
  ''' </summary>
  Private Sub builddata(ByVal autono As Integer)
    lblmode.Text = "EDIT MODE"

    sql = "SELECT TrnEQPL.ItemCode, MstItm.ItemNo, MstItm.ItemNmE, TrnEQPL.UQty, TrnEQPL.EntNo,TrnEQPL.Amount FROM TrnEQPL INNER JOIN MstItm ON TrnEQPL.PartNo = MstItm.ItemNo " & _
          "WHERE TrnEQPL.Data = 'OPN' AND TrnEQPL.EntNo = @EntNo"
    cmd = New SqlCommand(sql, cn)
    cmd.Parameters.AddWithValue("@EntNo", autono.ToString)
    cn.Close()
    cn.Open()
    dr = cmd.ExecuteReader
    If dr.Read Then

      ' Each field is filled only when the column is not null; otherwise the box keeps its
      ' previous text.
      If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then txtitemcode.Text = dr.GetInt64(0)
      If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
        Me.gridtxtitemno.TextBox1.Text = dr.GetString(1)
        Me.gridtxtitemno.gridvis()
      End If
      If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
        Me.gridtxtitemname.TextBox1.Text = dr.GetString(2)
        Me.gridtxtitemname.gridvis()
      End If
      If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then txtqty.Text = dr.GetDouble(3)
      If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then txtcode.Text = dr.GetInt64(4)
      If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then txtamt.Text = dr.GetDouble(5)

    End If
    dr.Close()
    cn.Close()
    ' Focus returns to whichever lookup the radio buttons select, as in cleartextbox.
    If Me.rbitemcode.Checked = True Then
      gridtxtitemno.TextBox1.Focus()
    Else
      gridtxtitemname.TextBox1.Focus()
    End If
  End Sub
End Class
End Namespace
