' Maintains sub-group records in the MstSub table of a SQL Server database through a Windows form.
' The form has a list box of sub-group names, text fields for code, name, alias and two order
' values, and a group picker whose typed group name is turned into a CdGrp code on save. Selecting
' a list entry loads that row and puts the form in edit mode. New, a successful save or a delete
' clears the fields and computes the next branch-based code for insert mode. The mode lives only
' in the text of lblmode, and every query runs on the shared connection cn, which each method
' closes before opening it again. The user's rights, read on load into URights, decide after each
' action whether Save and Delete are enabled.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm102_Subgroup
    ''' <summary>
    ''' Several methods reuse this reader and command, and each new query replaces them. Once a
    ''' method has read what it needs, it closes cn rather than the reader.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim cmd As SqlCommand
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dt As DataTable
    Dim col As AutoCompleteStringCollection
    ''' <summary>
    ''' Set to 1 when a list entry is selected, so the TextChanged raised by loading its name skips
    ''' one prefix search. TextChanged sets it back to 0.
    ''' </summary>
    Dim f1 As Integer = 0
    ''' <summary>
    ''' Permission flags filled by Get_Right in Load. Each is compared with 0 or 1 to decide whether
    ''' Save and Delete are enabled.
    ''' </summary>
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so frmset receives the form with its controls already
        ' created.
        frmset(Me)
    End Sub

    Private Sub Subgroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters here. codegenerate puts the next free code in txtcode and filllbox
        ' loads every name before the rights are read, so the form opens in insert mode with a
        ' fresh code.
        Call ServerDate() : CenterForm(Me) : lblmode.BackColor = lbltitle.BackColor
        lboxsubgroup.Items.Clear()
        Me.BackColor = bkgcolor

        Gridtxt1.fieldnm = "GrpNme"

        condb() : Call codegenerate() : Call filllbox() : LBMessage.Text = "Enter The Sub Group Name"
        Get_Right(UserCode, MDIParent1.SubGroupToolStripMenuItem1.Tag, branch, 1, URights)
        ' Builds a short rights summary from the flags set to 1, always in the order A, E, D, F,
        ' V, P. For example, Add=1, Edit=1 and the rest 0 gives "AE".
        Dim R As String = ""
        If URights.Add = 1 Then R = R & "A"
        If URights.Edit = 1 Then R = R & "E"
        If URights.Del = 1 Then R = R & "D"
        If URights.Fshow = 1 Then R = R & "F"
        If URights.VEIW = 1 Then R = R & "V"
        If URights.Printing = 1 Then R = R & "P"
        LblRight.Text = R
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays usable when either Add or Edit is granted, since the same button inserts or
        ' updates depending on the mode.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True
    End Sub
    Private Sub lboxsubgroup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxsubgroup.GotFocus
        Gridtxt1.DataGridView1.Visible = False
    End Sub
    Private Sub lboxsubgroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxsubgroup.SelectedIndexChanged
        ' Loads the chosen sub-group into the fields and switches to edit mode. The row is read by
        ' column position: 1 is the group code, 2 the sub-group code, 3 the name, 4 the alias, and
        ' 5 and 6 the two orders.
        Dim cmdtemp As SqlCommand, drtemp As SqlDataReader
        Dim grpid As String
        ' Tells txtsubgrpnm_TextChanged not to rebuild the list when the loaded name is written
        ' into the name box, which would otherwise clear the entries the user is choosing from.
        f1 = 1
        If lboxsubgroup.SelectedItem = "" Then
            btnsave1.Enabled = False : btndelete1.Enabled = False
        Else
            btnsave1.Enabled = True : btndelete1.Enabled = True
        End If
        condb()
        cmd = New SqlCommand("select * from MstSub where SubNme=@SubNme", cn)
        ' The If turns a Nothing selection, which can occur after the list is cleared, into an
        ' empty name to search for.
        cmd.Parameters.AddWithValue("@SubNme", If(lboxsubgroup.SelectedItem, ""))
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' A field is copied only when it is neither NULL nor a single space; otherwise its box
            ' is cleared, so no value from the previous selection remains.
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                txtcode.Text = dr.GetInt64(2)
            Else
                txtcode.Text = ""
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                txtsubgrpnm.Text = dr.GetString(3)
            Else
                txtsubgrpnm.Text = ""
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                txtale.Text = dr.GetString(4)
            Else
                txtale.Text = ""
            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                txtorder1.Text = dr.GetInt32(5)
            Else
                txtorder1.Text = ""
            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                txtorder2.Text = dr.GetInt32(6)
            Else
                txtorder2.Text = ""
            End If
            ' The group code in column 1 is read without a NULL check and is used to look up the
            ' group name shown in the picker.
            grpid = Convert.ToString(dr.GetInt64(1))
            cmdtemp = New SqlCommand("select GrpNme from MstGrp where CdGrp=@CdGrp", cn)
            cmdtemp.Parameters.AddWithValue("@CdGrp", grpid)
            ' Closing and reopening cn releases the reader from the first query, because by
            ' default a connection cannot run a second command while a reader on it is open.
            cn.Close()
            cn.Open()
            drtemp = cmdtemp.ExecuteReader()
            drtemp.Read()
            ' fieldnm gets the same field name that Load gives it before the picker text is filled
            ' in.
            Gridtxt1.fieldnm = "GrpNme"
            If Convert.ToString(drtemp.GetValue(0)) <> " " And Not drtemp.IsDBNull(0) Then
                Gridtxt1.TextBox1.Text = drtemp.GetString(0)
                Gridtxt1.gridvis()
                cn.Close()
            End If
        End If
        cn.Close()
        ' The mode follows the selection: an empty item means insert and any other means edit.
        ' savedata later branches on this label text.
        If lboxsubgroup.SelectedItem = "" Then
            lblmode.Text = "INSERT MODE"
        Else
            lblmode.Text = "EDIT MODE"
        End If

        txtsubgrpnm.Focus()
        ' These two lines set the buttons from the rights alone, replacing the enable state chosen
        ' from the selection above.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

    End Sub
    ''' <summary>
    ''' Appends every sub-group name in alphabetical order. It does not clear the list first, so
    ''' callers clear it beforehand, otherwise entries would appear twice.
    ''' </summary>
    Sub filllbox()
        condb()
        cmd = New SqlCommand("select SubNme from MstSub order by SubNme", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        While (dr.Read())
            lboxsubgroup.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub
    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Empties all input fields and returns the form to insert mode. txtcode is left blank, so
    ''' callers that need a new code call codegenerate afterwards.
    ''' </summary>
    Sub cleartextbox()
        txtale.Text = ""
        Gridtxt1.TextBox1.Text = ""
        txtorder1.Text = ""
        txtorder2.Text = ""
        txtsubgrpnm.Text = ""
        txtcode.Text = ""
        lblmode.Text = "INSERT MODE"
        txtsubgrpnm.Focus()
    End Sub
    ''' <summary>
    ''' Proposes the next sub-group code for the current branch. Codes are the branch number
    ''' followed by four digits, so integer division by 10000 selects the branch's codes, and the
    ''' highest one plus 1 is taken. With branch 12 and highest code 120007 the result is 120008;
    ''' with no code yet it is "12" &amp; "0001", giving 120001.
    ''' </summary>
    Sub codegenerate()
        Dim objcmd As SqlCommand
        Dim code As String
        Try
            objcmd = New SqlCommand("select top 1 CdSub from MstSub where CdSub/10000=@Branch order by CdSub desc ", cn)
            objcmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            code = Convert.ToString(objcmd.ExecuteScalar)
            If code = "" Then
                txtcode.Text = Convert.ToString(branch) & "0001"
            Else
                txtcode.Text = Convert.ToString(Convert.ToInt32(code) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ex.ToString()
        End Try
        cn.Close()
    End Sub
    Private Sub txtsubgrpnm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsubgrpnm.Enter
        txtsubgrpnm.BackColor = go_txt
    End Sub
    Private Sub txtsubgrpnm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsubgrpnm.KeyPress
        ' Enter moves focus on with a Tab and copies the name into the alias box as a default,
        ' which the user can then change.
        If Asc(e.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
            txtale.Text = txtsubgrpnm.Text
        End If
    End Sub
    Private Sub txtsubgrpnm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsubgrpnm.Leave
        txtsubgrpnm.BackColor = lo_txt
    End Sub
    Private Sub txtale_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtale.Enter
        txtale.BackColor = go_txt
    End Sub
    Private Sub txtale_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtale.Leave
        txtale.BackColor = lo_txt
    End Sub
    Private Sub txtorder1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder1.Enter
        txtorder1.BackColor = go_txt
    End Sub
    Private Sub txtorder1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtorder1.KeyPress
        ' The typed character is replaced by whatever onlynum returns for its code before Enter is
        ' tested, so the box accepts only what that filter lets through.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Balance Order - 2"
            txtorder2.Focus()
        End If
    End Sub
    Private Sub txtorder1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder1.Leave
        txtorder1.BackColor = lo_txt
    End Sub
    Private Sub txtorder2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder2.Enter
        txtorder2.BackColor = go_txt
    End Sub
    Private Sub txtorder2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder2.Leave
        txtorder2.BackColor = lo_txt
    End Sub
    Private Sub btnnew_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        btnnew1.BackColor = go_txt
    End Sub
    Private Sub btnnew_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        btnnew1.BackColor = Color.Lavender
    End Sub
    Private Sub btnsave_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        btnsave1.BackColor = go_txt
    End Sub
    Private Sub btnsave_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        btnsave1.BackColor = Color.Lavender
    End Sub
    Private Sub btndelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        btndelete1.BackColor = go_txt
    End Sub
    Private Sub btndelete_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        btndelete1.BackColor = Color.Lavender
    End Sub
    Private Sub btnexit_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        btnexit1.BackColor = go_txt
    End Sub
    Private Sub btnexit_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        btnexit1.BackColor = Color.Lavender
    End Sub
    Private Sub lboxsubgroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxsubgroup.Enter
    End Sub
    Private Sub lboxsubgroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxsubgroup.Leave
    End Sub
    Private Sub btndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub txtsubgrpnm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsubgrpnm.TextChanged
        ' Save is enabled only while a name is present. This runs before the f1 check, so it also
        ' applies to names loaded from the list.
        If txtsubgrpnm.Text = "" Then btnsave1.Enabled = False Else btnsave1.Enabled = True
        ' A change that came from loading a selected entry is skipped once and the flag is reset.
        If f1 = 1 Then f1 = 0 : Exit Sub
        cn.Close()
        lboxsubgroup.Items.Clear()
        ' Rebuilds the list with the names that begin with the typed text, so typing narrows the
        ' choices. An empty box matches every name.
        cmd = New SqlCommand("select SubNme from MstSub where SubNme LIKE @SubNme + '%' order by SubNme", cn)
        cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
        cn.Open()
        dr = cmd.ExecuteReader()
        While dr.Read
            lboxsubgroup.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub
    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub lboxsubgroup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxsubgroup.LostFocus
        ' Leaving the list hides or refreshes the picker grid through gridvis and hands focus back
        ' to the name box.
        Gridtxt1.gridvis()
        txtsubgrpnm.Focus()
    End Sub
    Private Sub Gridtxt1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxt1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub txtorder2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder2.LostFocus
        ' Leaving the second order box always moves focus to Save, whichever way focus left it.
        btnsave1.Focus()
    End Sub
    Private Sub Gridtxt1_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxt1.TKeyPress
        ' Enter in the group picker moves on to the first order box and prompts for it.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Enter The Balance Order - 1"
            txtorder1.Focus()
            Gridtxt1.gridvis()
        End If
    End Sub
    Private Sub lboxsubgroup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lboxsubgroup.KeyPress
        ' Any key in the list resets Save and Delete from the rights, and Enter moves to the name
        ' box for editing.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        If Asc(e.KeyChar) = 13 Then txtsubgrpnm.Focus()
    End Sub
    Private Sub btnnew_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        newdata()
    End Sub
    Private Sub btnsave_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        savedata()
    End Sub
    Private Sub btndelete_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        deletedata()
    End Sub
    Private Sub btnexit_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    ''' <summary>
    ''' Checks the group and name, then updates or inserts depending on lblmode. After a successful
    ''' write the list is reloaded, the fields are cleared and a new code is generated. After a
    ''' failed write only the list is reloaded. Empty order boxes are sent as "0".
    ''' </summary>
    Private Sub savedata()
        Dim groupid As Int64
        Dim i1 As Int32
        Dim strorder1 As String = "0"
        Dim strorder2 As String = "0"
        cn.Close()
        If txtorder1.Text = "" Then
            strorder1 = "0"
        Else
            strorder1 = txtorder1.Text
        End If
        If txtorder2.Text = "" Then
            strorder2 = "0"
        Else
            strorder2 = txtorder2.Text
        End If
        If Gridtxt1.TextBox1.Text = "" Then
            MsgBox("Please Enter The Group Name")
            Gridtxt1.TextBox1.Focus()
            Exit Sub
        End If
        ' The group must already exist. Its name is looked up to get CdGrp, and an unknown name
        ' stops the save with a message and puts focus back on the picker.
        cmd = New SqlCommand("select CdGrp from MstGrp Where GrpNme = @GrpNme", cn)
        cmd.Parameters.AddWithValue("@GrpNme", Gridtxt1.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            groupid = dr.GetInt64(0)
            cn.Close()
        Else
            cn.Close()
            MsgBox("Check The Group Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
            Gridtxt1.TextBox1.Focus()
            Exit Sub
        End If
        If Gridtxt1.TextBox1.Text = "" Then
            MsgBox("Entrer The Group Name !! ", MsgBoxStyle.OkOnly, MsgTitle)
        ElseIf txtsubgrpnm.Text = "" Then
            MsgBox("Enter The Sub Group Name !! ", MsgBoxStyle.OkOnly, MsgTitle)
        Else
            If lblmode.Text = "EDIT MODE" Then
                cn.Close()

                ' When the name matches the selected entry, no duplicate check is needed. The row
                ' is updated by the code in txtcode once the user confirms.
                If lboxsubgroup.SelectedItem = txtsubgrpnm.Text Then
                    cmd = New SqlCommand("update MstSub set CdGrp = @CdGrp,SubNme = @SubNme,SubAliase=@SubAliase,Order1=@Order1,Order2=@Order2 where CdSub=@CdSub ", cn)
                    cmd.Parameters.AddWithValue("@CdGrp", Convert.ToString(groupid))
                    cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
                    cmd.Parameters.AddWithValue("@SubAliase", txtale.Text)
                    cmd.Parameters.AddWithValue("@Order1", strorder1)
                    cmd.Parameters.AddWithValue("@Order2", strorder2)
                    cmd.Parameters.AddWithValue("@CdSub", txtcode.Text)
                    If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                        cn.Open()
                        i1 = cmd.ExecuteNonQuery
                        cn.Close()
                        If i1 > 0 Then
                            MsgBox("Record Is Updated Successfully !!", MsgBoxStyle.OkOnly, MsgTitle)
                            lboxsubgroup.Items.Clear()
                            Call filllbox()
                            Call cleartextbox()
                            codegenerate()
                            Gridtxt1.gridvis()
                        Else
                            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                            lboxsubgroup.Items.Clear()
                            Call filllbox()
                        End If
                    End If
                Else
                    ' A renamed entry must not collide with another sub-group, so rows with the
                    ' same name but a different code are searched. The returned name is compared
                    ' again ignoring case before the rename is refused.
                    cmd = New SqlCommand("select SubNme from MstSub where SubNme=@SubNme and CdSub<>@CdSub", cn)
                    cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
                    cmd.Parameters.AddWithValue("@CdSub", txtcode.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        If String.Equals(txtsubgrpnm.Text, dr.GetString(0), StringComparison.OrdinalIgnoreCase) Then
                            cn.Close()
                            MsgBox(txtsubgrpnm.Text & " Is Exist In The DataBase !! ", MsgBoxStyle.OkOnly, MsgTitle)
                            txtsubgrpnm.Focus()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                            cn.Close()
                            cmd = New SqlCommand("update MstSub set CdGrp = @CdGrp,SubNme = @SubNme,SubAliase=@SubAliase,Order1=@Order1,Order2=@Order2 where CdSub=@CdSub ", cn)
                            cmd.Parameters.AddWithValue("@CdGrp", Convert.ToString(groupid))
                            cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
                            cmd.Parameters.AddWithValue("@SubAliase", txtale.Text)
                            cmd.Parameters.AddWithValue("@Order1", txtorder1.Text)
                            cmd.Parameters.AddWithValue("@Order2", txtorder2.Text)
                            cmd.Parameters.AddWithValue("@CdSub", txtcode.Text)
                            cn.Open()
                            i1 = cmd.ExecuteNonQuery
                            cn.Close()
                            If i1 > 0 Then
                                MsgBox("Record Is Updated Successfully !!", MsgBoxStyle.OkOnly, MsgTitle)
                                lboxsubgroup.Items.Clear()
                                Call filllbox()
                                Call cleartextbox()
                                codegenerate()
                                Gridtxt1.gridvis()
                            Else
                                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                                lboxsubgroup.Items.Clear()
                                Call filllbox()
                            End If
                        End If
                    End If
                End If
            Else
                ' Insert mode refuses a name that already exists under any code. Otherwise it
                ' writes a new row with the code from codegenerate and the current user and host.
                cn.Close()
                cmd = New SqlCommand("select SubNme from MstSub where SubNme=@SubNme", cn)
                cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    If String.Equals(txtsubgrpnm.Text, dr.GetString(0), StringComparison.OrdinalIgnoreCase) Then
                        cn.Close()
                        MsgBox(txtsubgrpnm.Text & " Is Exist In The DataBase !! ", MsgBoxStyle.OkOnly, MsgTitle)
                        txtsubgrpnm.Focus()
                        Exit Sub
                    End If
                Else
                    cn.Close()
                    If txtorder1.Text = "" Then
                        strorder1 = "0"
                    Else
                        strorder1 = txtorder1.Text
                    End If
                    If txtorder2.Text = "" Then
                        strorder2 = "0"
                    Else
                        strorder2 = txtorder2.Text
                    End If
                    If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                        ' txtcode supplies CdSub, so it must hold the code computed by
                        ' codegenerate. A failed code query leaves whatever value was there
                        ' before.
                        cmd = New SqlCommand("insert into MstSub(CdGrp,CdSub,SubNme,SubAliase,Order1,Order2,CdUser,Host) values(@CdGrp,@CdSub,@SubNme,@SubAliase,@Order1,@Order2,@CdUser,@Host)", cn)
                        cmd.Parameters.AddWithValue("@CdGrp", Convert.ToString(groupid))
                        cmd.Parameters.AddWithValue("@CdSub", Convert.ToString(txtcode.Text))
                        cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
                        cmd.Parameters.AddWithValue("@SubAliase", txtale.Text)
                        cmd.Parameters.AddWithValue("@Order1", strorder1)
                        cmd.Parameters.AddWithValue("@Order2", strorder2)
                        cmd.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
                        cmd.Parameters.AddWithValue("@Host", Convert.ToString(host1))
                        cn.Close()
                        cn.Open()
                        i1 = cmd.ExecuteNonQuery
                        If i1 > 0 Then
                            MsgBox("Record Is Successfully Inserted !! ", MsgBoxStyle.OkOnly, MsgTitle)
                            lboxsubgroup.Items.Clear()
                            Call filllbox()
                            Call cleartextbox()
                            codegenerate()
                            Gridtxt1.gridvis()
                        Else
                            MsgBox("Record Is Not Inserted !! ", MsgBoxStyle.OkOnly, MsgTitle)
                            lboxsubgroup.Items.Clear()
                            Call filllbox()
                        End If
                    End If
                    cn.Close()
                End If
            End If
        End If
        ' Focus ends on New in every path that reaches this line, including a declined
        ' confirmation.
        btnnew1.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the sub-group whose name is in the name box, which is not necessarily the
    ''' highlighted list entry. The name is looked up to get CdSub, and that code is deleted after
    ''' confirmation. If no row has that name, the user is asked to select an entry first.
    ''' </summary>
    Private Sub deletedata()
        Dim i1, sct As Integer
        If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            cmd = New SqlCommand("select CdSub from MstSub where SubNme=@SubNme ", cn)
            cmd.Parameters.AddWithValue("@SubNme", txtsubgrpnm.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                sct = dr.GetInt64(0)
                cn.Close()
                cmd = New SqlCommand("delete from MstSub where CdSub=@CdSub", cn)
                cmd.Parameters.AddWithValue("@CdSub", Convert.ToString(sct))
                cn.Open()
                i1 = cmd.ExecuteNonQuery
                cn.Close()
                ' After a delete the form returns to insert mode with a new code. If no row was
                ' removed, only the list is reloaded and the method returns before focus moves to
                ' New.
                If i1 > 0 Then
                    MsgBox("Record Is Deleted Successfully !! ", MsgBoxStyle.OkOnly, MsgTitle)
                    lboxsubgroup.Items.Clear()
                    Call filllbox()
                    Call cleartextbox()
                    codegenerate()
                    Gridtxt1.gridvis()
                Else
                    MsgBox("Record Is Not Deleted !! ", MsgBoxStyle.OkOnly, MsgTitle)
                    lboxsubgroup.Items.Clear()
                    Call filllbox()
                    Exit Sub
                End If
            Else
                cn.Close()
                MsgBox("First Select The Listbox Items !! ", MsgBoxStyle.OkOnly, MsgTitle)
            End If
            btnnew1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Resets the form for a new entry: cleartextbox clears the fields and sets insert mode, then
    ''' codegenerate supplies a fresh code.
    ''' </summary>
    Private Sub newdata()
        condb()
        cleartextbox()
        codegenerate()
        txtsubgrpnm.Focus()
        Gridtxt1.gridvis()
        LBMessage.Text = "Enter The Sub Group Name"
    End Sub
    ''' <summary>
    ''' Each paint of the form, and of its two panels below, hands the drawing to FormRePaint or
    ''' GropboxRePaint.
    ''' </summary>
    Private Sub Frm102_Subgroup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        ' After New, Save depends only on the Add right, since the form is now in insert mode.
        Call newdata() : btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Rechecks the right that matches the current mode before saving. For example, in edit
        ' mode with Edit=0 the button is disabled, newdata resets the form and nothing is saved.
        If lblmode.Text.ToUpper = "INSERT MODE" Then btnsave1.Enabled = IIf(URights.Add = 0, False, True) Else btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        If btnsave1.Enabled = False Then Call newdata()
        If btnsave1.Enabled = False Then Exit Sub
        Call savedata()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Call deletedata()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Close()
    End Sub

    Private Sub txtale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtale.KeyPress
        ' Enter in the alias box moves to the group picker and prompts for a group.
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Select The Group Name"
            Gridtxt1.TextBox1.Focus()
        End If
    End Sub

    Private Sub txtorder2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtorder2.KeyPress
        ' Uses the same onlynum filter as the first order box. Enter clears the prompt and moves
        ' focus to Save.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = ""
            btnsave1.Focus()
        End If
    End Sub
End Class
End Namespace
