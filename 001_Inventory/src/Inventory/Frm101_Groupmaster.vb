' Maintains account groups in the MstGrp table: it lists group names, proposes the next group code
' for the current branch, loads a picked group into the editors, and inserts, updates or deletes
' rows. On load the form fills the list, computes a code and reads the user's rights for this
' screen, and those rights decide whether Save and Delete are enabled. Every query shares the
' connection cn, closing and reopening it first, and several handlers reuse the class-level reader
' and command. The lblmode caption ("INSERT MODE" or "EDIT MODE") decides whether Save inserts or
' updates, and the fl flag stops name filtering while a picked group is being copied into the
' editors.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm101_Groupmaster
    ''' <summary>
    ''' Shared reader, reassigned by the list selection, the name filter, the duplicate checks,
    ''' getdata and delete, so each use replaces whatever reader was held before.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Class-level command used by delete and executed as-is by getdata, so it must hold a command
    ''' on cn before getdata runs.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Two-letter account type for the current combo choice ("TR", "PL" or "BL"). It keeps its
    ''' previous value when the choice matches none of the three captions, and insert copies it into
    ''' ty.
    ''' </summary>
    Dim ty2 As String
    ''' <summary>
    ''' Type code sent by insert; when it is still Nothing the parameter becomes an empty string.
    ''' </summary>
    Dim ty As String
    Dim id As Integer
    ''' <summary>
    ''' While False, txtnme_TextChanged skips its prefix query, so filling txtnme from a picked
    ''' group does not rebuild the list being picked from.
    ''' </summary>
    Dim fl As Boolean = True
    ''' <summary>
    ''' Rights for this screen, loaded by Get_Right; each flag is tested against 0 or 1 to enable
    ''' Save and Delete.
    ''' </summary>
    Dim URights As URR
    Private Sub Groupmaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' fill and code below both query through cn, so these setup calls run first.
        condb() : ServerDate() : CenterForm(Me)
        ' Setting SelectedItem raises combotype_SelectedIndexChanged, which sets ty2 to "TR", so a
        ' new group defaults to the trading type.
        lboxgrp.Items.Clear() : fill() : combotype.SelectedItem = "Trading A/c"
        Me.BackColor = bkgcolor
        ' Delete stays off until a group is picked from the list; code() puts the proposed next
        ' code in txtcode.
        btndelete1.Enabled = False : code() : txtnme.Focus()
        LBMessage.Text = "Enter The Group Name"


        ' The screen is identified by the Tag of its menu item, so rights are looked up per user,
        ' screen and branch.
        Get_Right(UserCode, CLng(My.Forms.MDIParent1.GroupToolStripMenuItem1.Tag), branch, 1, URights)

        ' Builds a letter for each granted right in a fixed order; for example Add and Print only
        ' gives "AP".
        Dim R1 As String = ""
        If URights.Add = 1 Then R1 = R1 & "A"
        If URights.Edit = 1 Then R1 = R1 & "E"
        If URights.Del = 1 Then R1 = R1 & "D"
        If URights.Fshow = 1 Then R1 = R1 & "F"
        If URights.VEIW = 1 Then R1 = R1 & "V"
        If URights.Printing = 1 Then R1 = R1 & "P"

        LblRight.Text = R1

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save is allowed if either Add or Edit is granted here; Button2_Click later checks the
        ' right that matches the current mode.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' frmset runs after InitializeComponent because the controls it works on exist only after
        ' that call.
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Reloads the whole list in name order; any exception is caught and discarded, leaving the
    ''' list as far as it was filled.
    ''' </summary>
    Public Sub fill()
        Try
            Dim cmd As New SqlCommand("select GrpNme from MstGrp order by GrpNme", cn)
            ' Closing before opening lets this work whether cn was left open or closed, since Open
            ' on an already open connection throws.
            cn.Close() : cn.Open() : lboxgrp.Items.Clear()
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            Do While dr.Read()
                lboxgrp.Items.Add(dr.GetString(0))
            Loop
            cn.Close()
        Catch ex As Exception
            ex.ToString()
        End Try
    End Sub
    ''' <summary>
    ''' Group codes are the branch number followed by four digits. The query takes the highest code
    ''' whose integer division by 10000 equals the branch. With branch 3 and highest code 30012 the
    ''' next code is 30013; with no code for branch 3 it is "3" &amp; "0001" = 30001.
    ''' </summary>
    Public Sub code()
        Try
            Dim cmd As New SqlCommand("select top 1 CdGrp from MstGrp where CdGrp/10000=@branch order by CdGrp desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Close() : cn.Open()
            ' ExecuteScalar gives Nothing when there is no row, and Convert.ToString turns that,
            ' or a DBNull, into "", which selects the first-code branch below.
            Dim idstring As String = Convert.ToString(cmd.ExecuteScalar())

            If idstring = "" Then

                txtcode.Text = Convert.ToString(branch) & "0001"
            Else
                txtcode.Text = Convert.ToString((Convert.ToInt64(idstring) + 1))
            End If
            cn.Close()
        Catch ex As Exception
            ex.ToString()
        End Try
    End Sub


    ''' <summary>
    ''' Each editor takes the go_txt colour while focused and lo_txt when left, so the active field
    ''' stands out.
    ''' </summary>
    Private Sub txtnme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnme.Enter
        txtnme.BackColor = go_txt
    End Sub
    Private Sub txtnme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnme.Leave
        txtnme.BackColor = lo_txt
    End Sub
    Private Sub txtale_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtale.Enter
        txtale.BackColor = go_txt
    End Sub
    Private Sub txtale_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtale.Leave
        txtale.BackColor = lo_txt
    End Sub
    Private Sub combotype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles combotype.Enter
        combotype.BackColor = go_txt
    End Sub
    Private Sub combotype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles combotype.Leave
        combotype.BackColor = lo_txt
    End Sub
    Private Sub txtorder1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder1.Enter
        txtorder1.BackColor = go_txt
    End Sub
    Private Sub txtorder1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder1.Leave
        txtorder1.BackColor = lo_txt
    End Sub
    Private Sub txtorder2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder2.Enter
        txtorder2.BackColor = go_txt
    End Sub

    Private Sub txtorder2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtorder2.KeyPress
        ' The typed character is replaced by what onlynum returns for its code, so this field
        ' keeps only the characters onlynum lets through.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = Keys.Enter Then : LBMessage.Text = "" : btnsave1.Focus()
        End If

    End Sub
    Private Sub txtorder2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtorder2.Leave
        ' Leaving the last field always sends focus to Save, ending the Enter-key chain name,
        ' type, order 1, order 2, Save.
        txtorder2.BackColor = lo_txt : btnsave1.Focus()
    End Sub

    ''' <summary>
    ''' txtcode is not reset here, so callers that start a new entry call code() afterwards.
    ''' </summary>
    Public Sub clear()
        txtnme.Text = "" : txtale.Text = "" : combotype.Text = "Select" : txtorder1.Text = ""
        txtorder2.Text = "" : lblmode.Text = "INSERT MODE" : txtnme.Focus()
    End Sub
    ''' <summary>
    ''' Runs the class-level cmd and copies its first row into the editors through filldata.
    ''' </summary>
    Public Sub getdata()
        cn.Close() : cn.Open()
        dr = cmd.ExecuteReader()
        filldata()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Reads only the first row, taking columns 2, 3, 5 and 6 as strings; GetString throws if one
    ''' of those columns is not a string or is null.
    ''' </summary>
    Public Sub filldata()
        Dim ty As String = ""
        If dr.Read Then
            txtnme.Text = dr.GetString(2)
            txtale.Text = dr.GetString(3)
            txtorder1.Text = dr.GetString(5)
            txtorder2.Text = dr.GetString(6)
        End If

    End Sub
    ''' <summary>
    ''' Maps the combo captions to the stored AccTyp codes; lboxgrp_SelectedIndexChanged does the
    ''' reverse mapping.
    ''' </summary>
    Private Sub combotype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles combotype.SelectedIndexChanged
        If combotype.SelectedItem = "Trading A/c" Then ty2 = "TR"
        If combotype.SelectedItem = "Profit & Loss A/c" Then ty2 = "PL"
        If combotype.SelectedItem = "Balance Sheet" Then ty2 = "BL"
    End Sub


    Private Sub lboxgrp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxgrp.SelectedIndexChanged
        ' An empty selection counts as a new entry; any picked name switches Save to updating.
        If lboxgrp.SelectedItem = "" Then
            lblmode.Text = "INSERT MODE"
        Else
            lblmode.Text = "EDIT MODE"
        End If

        Dim ty As String = ""

        ' Looked up by name, so the same name on several rows would leave the editors holding the
        ' last row read.
        Dim cmd As New SqlCommand("select CdGrp,GrpNme,GrpAliasee,AccTyp,Order1,Order2 from MstGrp where GrpNme = @nme", cn)
        cmd.Parameters.AddWithValue("@nme", Convert.ToString(lboxgrp.SelectedItem))
        cn.Close() : cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read = True
            ' Each column is used only when it is neither DBNull nor a single space. fl is cleared
            ' before txtnme is assigned so that TextChanged does not requery and clear this list
            ' during its own selection event.
            If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) = False Then
                txtcode.Text = Convert.ToString(dr.GetInt64(0))
                fl = False
            Else
                txtcode.Text = ""
                fl = True
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And IsDBNull(dr.GetValue(1)) = False Then
                txtnme.Text = dr.GetString(1)
            Else
                txtnme.Text = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And IsDBNull(dr.GetValue(2)) = False Then
                txtale.Text = dr.GetString(2)
            Else
                txtale.Text = ""
            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And IsDBNull(dr.GetValue(3)) = False Then
                ' Converts the stored code back to its combo caption; an unknown code leaves ty
                ' empty and so blanks the combo.
                If dr.GetString(3) = "TR" Then
                    ty = "Trading A/c"
                ElseIf dr.GetString(3) = "PL" Then
                    ty = "Profit & Loss A/c"
                ElseIf dr.GetString(3) = "BL" Then
                    ty = "Balance Sheet"
                End If
                combotype.Text = ty
            Else
                combotype.Text = ""
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And IsDBNull(dr.GetValue(4)) = False Then
                ' The integer is assigned to Text through implicit conversion, which Option Strict
                ' Off permits.
                txtorder1.Text = dr.GetInt32(4)
            Else
                txtorder1.Text = ""
            End If

            If Convert.ToString(dr.GetValue(5)) <> " " And IsDBNull(dr.GetValue(5)) = False Then
                txtorder2.Text = dr.GetInt32(5)
            Else
                txtorder2.Text = ""
            End If

        Loop
        ' Restores name filtering for typing that follows.
        fl = True
        cn.Close()
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        txtnme.Focus()
        ' Groups coded below 100 keep their name, alias and type locked and only the orders stay
        ' editable. Code 45 locks them, 30001 unlocks them, and an empty code gives Val 0, which
        ' also locks them.
        If Val(txtcode.Text) < 100 Then
            txtale.Enabled = False
            combotype.Enabled = False
            txtnme.Enabled = False
        Else
            txtale.Enabled = True
            combotype.Enabled = True
            txtnme.Enabled = True
        End If

    End Sub

    Private Sub txtnme_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnme.TextChanged
        Try
            If fl = True Then
                ' Prefix search: typing "Sa" lists every group whose name starts with "Sa", and
                ' the list is cleared before refilling.
                Dim cmd As New SqlCommand("select GrpNme from MstGrp where GrpNme LIKE @nme + '%' order by GrpNme", cn)
                cmd.Parameters.AddWithValue("@nme", txtnme.Text)
                cn.Close() : cn.Open()
                dr = cmd.ExecuteReader()
                lboxgrp.Items.Clear()
                Do While dr.Read()
                    lboxgrp.Items.Add(dr.GetString(0))
                Loop
                cn.Close()
            End If
        Catch ex As Exception
            ex.ToString()
        End Try
        ' Save is enabled on any text change; Button2_Click checks the rights for the current mode
        ' again before saving.
        btnsave1.Enabled = True
    End Sub

    Private Sub txtorder1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtorder1.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If Asc(e.KeyChar) = Keys.Enter Then : LBMessage.Text = "Enter The Balance Order-2"
            txtorder2.Focus()
        End If
    End Sub

    Private Sub txtnme_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnme.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = "Enter The Group Type"
            combotype.Focus()
            If lblmode.Text = "INSERT MODE" Then
                ' In insert mode the alias defaults to the name once Enter is pressed in the name
                ' field.
                txtale.Text = txtnme.Text
            End If
        End If
    End Sub
    Private Sub combotype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles combotype.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = "Enter The Balance Order-1"
            txtorder1.Focus()
        End If
    End Sub
    Private Sub lboxgrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lboxgrp.KeyPress
        ' A key press in the list re-applies the Edit and Delete rights to the buttons, as a mouse
        ' pick does.
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        If Asc(e.KeyChar) = Keys.Enter Then : txtnme.Focus()
        End If
    End Sub

    Private Sub buttonnew_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        newentry()

    End Sub
    Private Sub buttonsave_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        insert()
    End Sub
    Private Sub buttondelete_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        delete()
    End Sub
    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Requires a type and a name. In edit mode an unchanged name updates the row found by txtcode
    ''' straight away, while a new name is first checked against other groups. In insert mode the
    ''' name must not exist before a row is inserted with the code from code().
    ''' </summary>
    Public Sub insert()
        Dim rowsaffected As Integer
        ' Tests the combo's selection, not its text, so the "Select" placeholder written by
        ' clear() is caught only when "Select" is the item actually selected.
        If combotype.SelectedItem = "Select" Then
            MsgBox("Select the Type", , MsgTitle) : combotype.Focus()
        ElseIf txtnme.Text = "" Then
            MsgBox("Enter the Group Name", , MsgTitle) : txtnme.Focus()
        Else
            If lblmode.Text = "EDIT MODE" Then
                Dim cmd As SqlCommand
                ' A name equal to the picked list item needs no duplicate check because only this
                ' group holds it.
                If lboxgrp.SelectedItem = txtnme.Text Then
                    ty = ty2
                    cmd = New SqlCommand("Update MstGrp set GrpNme=@nme,GrpAliasee=@ale,AccTyp=@typ,Order1=@ord1,Order2=@ord2 where CdGrp=@code", cn)
                    cmd.Parameters.AddWithValue("@nme", txtnme.Text)
                    cmd.Parameters.AddWithValue("@ale", txtale.Text)
                    ' ty comes from ty2, so the type chosen in the combo is what gets stored;
                    ' Nothing is sent as an empty string.
                    cmd.Parameters.AddWithValue("@typ", If(ty, ""))
                    cmd.Parameters.AddWithValue("@ord1", txtorder1.Text)
                    cmd.Parameters.AddWithValue("@ord2", txtorder2.Text)
                    cmd.Parameters.AddWithValue("@code", Convert.ToString(txtcode.Text))
                    If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                        cn.Close() : cn.Open() : cmd.ExecuteReader()
                        MsgBox("Data Is Updated Sucessfully", , MsgTitle)
                        ' After the update the form resets, and code() proposes a fresh code for
                        ' the next new group.
                        clear() : code()
                        cn.Close()
                    End If
                Else
                    cn.Close()
                    ' Excluding the group's own code keeps a renamed group from matching itself.
                    Dim cmd2 As New SqlCommand("select GrpNme from MstGrp where GrpNme = @nme and CdGrp <> @code ", cn)
                    cmd2.Parameters.AddWithValue("@nme", txtnme.Text)
                    cmd2.Parameters.AddWithValue("@code", Convert.ToString(txtcode.Text))
                    cn.Open() : dr = cmd2.ExecuteReader
                    If dr.Read Then
                        ' The name match ignores case, so "Sales" and "SALES" count as the same
                        ' group.
                        If String.Compare(txtnme.Text, dr.GetString(0), True) = 0 Then
                            cn.Close()
                            MsgBox("This group name is already exists in database", , MsgTitle)
                            txtnme.Focus()
                            Exit Sub
                        End If
                    Else
                        cn.Close()
                        ty = ty2
                        cmd = New SqlCommand("Update MstGrp set GrpNme=@nme,GrpAliasee=@ale,AccTyp=@typ,Order1=@ord1,Order2=@ord2 where CdGrp=@code", cn)
                        cmd.Parameters.AddWithValue("@nme", txtnme.Text)
                        cmd.Parameters.AddWithValue("@ale", txtale.Text)
                        cmd.Parameters.AddWithValue("@typ", If(ty, ""))
                        cmd.Parameters.AddWithValue("@ord1", txtorder1.Text)
                        cmd.Parameters.AddWithValue("@ord2", txtorder2.Text)
                        cmd.Parameters.AddWithValue("@code", Convert.ToString(txtcode.Text))
                        If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                            cn.Open() : cmd.ExecuteReader()
                            MsgBox("Data Is Updated Sucessfully", , MsgTitle)
                            clear() : code()
                            cn.Close()
                        End If
                    End If
                End If
            Else
                cn.Close()
                Dim cmd2 As New SqlCommand("select GrpNme from MstGrp where GrpNme = @nme ", cn)
                cmd2.Parameters.AddWithValue("@nme", txtnme.Text)
                cn.Open() : dr = cmd2.ExecuteReader
                If dr.Read Then
                    If String.Compare(txtnme.Text, dr.GetString(0), True) = 0 Then
                        cn.Close()
                        MsgBox("This group name is already exists in database", , MsgTitle)
                        txtnme.Focus()
                        Exit Sub
                    End If
                Else
                    cn.Close()
                    ty = ty2
                    btnsave1.Enabled = True
                    Dim st As String = VB6.Format(Convert.ToString(Date.Now).Substring(0, 18), "dd-mmm-yyyy hh:mm:ss")
                    ' CdGrp is taken from txtcode, the value proposed by code(), and the row also
                    ' records the user code and host.
                    Dim cmd As New SqlCommand("insert into MstGrp(CdGrp,GrpNme,GrpAliaseE,AccTyp,Order1,Order2,CdUser,Host) values(@code,@nme,@ale,@typ,@ord1,@ord2,@user,@host)", cn)
                    cmd.Parameters.AddWithValue("@code", Convert.ToString(txtcode.Text))
                    cmd.Parameters.AddWithValue("@nme", txtnme.Text)
                    cmd.Parameters.AddWithValue("@ale", txtale.Text)
                    cmd.Parameters.AddWithValue("@typ", If(ty, ""))
                    cmd.Parameters.AddWithValue("@ord1", txtorder1.Text)
                    cmd.Parameters.AddWithValue("@ord2", txtorder2.Text)
                    cmd.Parameters.AddWithValue("@user", If(Convert.ToString(UserCode), ""))
                    cmd.Parameters.AddWithValue("@host", If(Convert.ToString(host1), ""))
                    If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                        cn.Open() : rowsaffected = cmd.ExecuteNonQuery()
                        ' The form resets only when the insert reports at least one affected row.
                        If rowsaffected > 0 Then
                            MsgBox("Data Is Inserted Sucessfully", , MsgTitle)
                            clear() : code()
                            cn.Close()
                        End If
                    End If
                End If
            End If
            ' Each path that reaches here reloads the list; the duplicate-name exits return
            ' earlier and leave it as it was.
            cn.Close() : fill()
        End If
    End Sub
    ''' <summary>
    ''' Refuses the delete when any MstLedger row uses this group's code. Otherwise, after
    ''' confirmation, it deletes by the name picked in the list, not by code, and reports "Select
    ''' The Group To Delete" when no row matched.
    ''' </summary>
    Public Sub delete()
        Try
            sql = "Select CdGrp from MstLedger Where CdGrp = @code"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@code", txtcode.Text)
            cn.Close() : cn.Open()
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                MsgBox("Can't Delete ! Entry Exist For This Group In Ledger Master", MsgBoxStyle.Critical, MsgTitle)
                ' This early exit also skips the list refresh at the end of the method.
                Exit Sub
            End If
            cn.Close()
            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                cmd = New SqlCommand("delete from MstGrp where GrpNme=@nme", cn)
                cmd.Parameters.AddWithValue("@nme", Convert.ToString(lboxgrp.SelectedItem))
                cn.Close() : cn.Open()
                If cmd.ExecuteNonQuery() > 0 Then
                    MsgBox("Data Is Deleted Sucessfully", , MsgTitle)
                Else
                    MsgBox("Select The Group To Delete", , MsgTitle)
                End If
                cn.Close() : clear()
            Else
                ' Declining the delete resets the form to a new entry with Delete turned off.
                cn.Close() : clear() : code() : btndelete1.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
        End Try
        cn.Close() : fill()
    End Sub
    ''' <summary>
    ''' Leaves Save disabled; Button1_Click then turns it on again only if the user holds the Add
    ''' right.
    ''' </summary>
    Public Sub newentry()
        clear() : code()
        btnsave1.Enabled = False : btndelete1.Enabled = False : lblmode.Text = "INSERT MODE" : txtnme.Focus()
        LBMessage.Text = "Enter The Group Name"
    End Sub


    Private Sub Frm101_Groupmaster_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' These paint handlers redraw the form and its panels through the shared repaint helpers.
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newentry()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Save checks the right matching the mode: Add in insert mode, Edit in edit mode. A user
        ' with Add but not Edit who is editing a group gets a reset form and nothing is saved.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If Not btnsave1.Enabled Then
            newentry()
        End If

        If Not btnsave1.Enabled Then

        Else
            insert()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        delete()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
End Class
End Namespace
