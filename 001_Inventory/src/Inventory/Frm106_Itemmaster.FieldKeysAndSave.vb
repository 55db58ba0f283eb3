' Handles keystrokes and focus colours on the item master form, and saves and deletes item
' records. The lookup helpers each read one name column by code, closing and reopening the
' connection around the read. Enter-key handlers move focus along a fixed entry order, and the
' product group lookup fills the unit and weight. savedata checks the name, unit and location,
' then either updates the existing item or inserts under a code accepted by the NEw_entno
' procedure, giving up after three attempts. deletedata removes the item's rows in one transaction
' and logs the deletion.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Object
Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns LedNmE for a ledger code, or an empty string when no row matches or the value is
    ''' NULL. A Nothing code is sent as an empty string.
    ''' </summary>
    Private Function getPartyname(ByVal mstid As String) As String
        cmd = New SqlCommand("select LedNmE from MstLedger where CdLed=@CdLed", cn)
        cmd.Parameters.AddWithValue("@CdLed", If(mstid, ""))
        ' Closing first lets Open succeed even when an earlier caller left the connection open,
        ' because opening an already open SqlConnection throws.
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            ' The Or branch repeats the non-NULL check, so the whole test reduces to "not NULL".
            ' Any stored value is returned, including a lone space.
            If Not dr.IsDBNull(0) AndAlso (Not Convert.ToString((dr.GetString(0))) = " " Or Not dr.IsDBNull(0)) Then
                getPartyname = dr.GetString(0)
            Else
                getPartyname = ""
            End If
        Else
            getPartyname = ""
        End If
        ' Closing the connection also closes the reader opened on it, so the next query on this
        ' connection can run.
        cn.Close()
    End Function
    ''' <summary>
    ''' Looks up Name in MstGen by both MstName and MstID. It follows the same NULL and no-row rules
    ''' as getPartyname.
    ''' </summary>
    Private Function getname(ByVal mstnm As String, ByVal mstid As String) As String
        cmd = New SqlCommand("select Name from MstGen where MstName=@MstName and MstID=@MstID", cn)
        cmd.Parameters.AddWithValue("@MstName", If(mstnm, ""))
        cmd.Parameters.AddWithValue("@MstID", If(mstid, ""))
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            If Not dr.IsDBNull(0) AndAlso (Not Convert.ToString((dr.GetString(0))) = " " Or Not dr.IsDBNull(0)) Then
                getname = dr.GetString(0)
            Else
                getname = ""
            End If
        Else
            getname = ""
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Returns ItemNmE for an item code. Unlike the two helpers above, it opens the connection
    ''' without closing it first.
    ''' </summary>
    Private Function getitemname(ByVal mstid As String) As String
        cmd = New SqlCommand("select ItemNmE from MstItm where CdItem=@CdItem", cn)
        cmd.Parameters.AddWithValue("@CdItem", If(mstid, ""))
        cn.Open()
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            If Not dr.IsDBNull(0) AndAlso (Not Convert.ToString((dr.GetString(0))) = " " Or Not dr.IsDBNull(0)) Then
                getitemname = dr.GetString(0)
            Else
                getitemname = ""
            End If

        Else
            getitemname = ""
        End If
        cn.Close()
    End Function

#Region "LeaveCode----------------------------------------------------------------------------"
    ''' <summary>
    ''' Focus handlers below paint the focused control with go_txt, and the LostFocus handlers
    ''' restore lo_txt.
    ''' </summary>
    Private Sub txtaliase_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaliase.GotFocus

        txtaliase.BackColor = go_txt
    End Sub

    Private Sub txtpcs_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcs.GotFocus

        txtpcs.BackColor = go_txt
    End Sub

    Private Sub txtdesc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesc.GotFocus

        txtdesc.BackColor = go_txt
    End Sub


    Private Sub txtitemnamee_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtitemnamee.KeyPress
        ' Replaces the single quote (code 39) with character code 0 so it is not typed. Pressing
        ' Enter then copies the English name into the alias box as a default before moving focus
        ' there.
        If e.KeyChar = Chr(39) Then e.KeyChar = Chr(0)
        If Asc(e.KeyChar) = 13 Then
            txtaliase.Text = txtitemnamee.Text
            txtaliase.Focus()
        End If
    End Sub

    Private Sub txthsncode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthsncode.GotFocus
        txthsncode.BackColor = go_txt

    End Sub

    Private Sub txtbarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbarcode.GotFocus

        txtbarcode.BackColor = go_txt
    End Sub


    ''' <summary>
    ''' Shared by the HSN code and item code boxes. key13 is called first with the raw key code,
    ''' then the typed character is replaced by whatever onlynum returns for that code.
    ''' </summary>
    Private Sub txtcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthsncode.KeyPress, txtcode.KeyPress
        Call key13(Asc(e.KeyChar))
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    Private Sub txtpurrate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpurrate.GotFocus
        txtpurrate.BackColor = go_txt
    End Sub

    Private Sub txtpurrate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpurrate.KeyPress
        Call key13(Asc(e.KeyChar))
        ' onlynumber also receives the target text box, so its result can depend on the text
        ' already in the box.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpurrate))
    End Sub



    Private Sub txtsalerate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsalerate.GotFocus
        txtsalerate.BackColor = go_txt

    End Sub

    Private Sub txtsalerate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsalerate.KeyPress
        Call key13(Asc(e.KeyChar))
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtsalerate))

    End Sub

    Private Sub txtminqty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtminqty.GotFocus
        txtminqty.BackColor = go_txt

    End Sub

    Private Sub txtminqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call key13(Asc(e.KeyChar))
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtminqty))
    End Sub

    Private Sub txtmaxqty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmaxqty.GotFocus
        txtmaxqty.BackColor = go_txt
    End Sub

    Private Sub txtmaxqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call key13(Asc(e.KeyChar))
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtmaxqty))
    End Sub

    Private Sub txtweight_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.GotFocus

        txtweight.BackColor = go_txt
    End Sub

    ''' <summary>
    ''' The Enter check runs on the character after onlynumber has filtered it. Focus moves to
    ''' cmbitemcategory only if onlynumber passes code 13 through unchanged.
    ''' </summary>
    Private Sub txtweight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtweight.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtweight))
        If Asc(e.KeyChar) = 13 Then
            cmbitemcategory.Focus()
        End If

    End Sub

    ''' <summary>
    ''' This handler, named for a discount amount, colours txtdisc.
    ''' </summary>
    Private Sub txtdiscamt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtdisc.BackColor = go_txt
    End Sub

    Private Sub txtdiscamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call key13(Asc(e.KeyChar))
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtdisc))
    End Sub

    Private Sub txtitemno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtitemno.LostFocus
        txtitemno.BackColor = lo_txt
    End Sub

    Private Sub txthsncode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthsncode.LostFocus
        txthsncode.BackColor = lo_txt
    End Sub

    Private Sub txtitemnamee_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtitemnamee.LostFocus
        txtitemnamee.BackColor = lo_txt
    End Sub

    Private Sub txtaliase_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaliase.LostFocus
        txtaliase.BackColor = lo_txt
    End Sub

    Private Sub combounit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles combounit.LostFocus
        combounit.BackColor = lo_txt

    End Sub

    Private Sub txtpcs_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpcs.LostFocus
        txtpcs.BackColor = lo_txt

    End Sub

    Private Sub txtbarcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbarcode.LostFocus
        txtbarcode.BackColor = lo_txt
    End Sub

    Private Sub txtweight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtweight.LostFocus
        txtweight.BackColor = lo_txt
    End Sub

    Private Sub txtpurrate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpurrate.LostFocus
        txtpurrate.BackColor = lo_txt
    End Sub

    Private Sub txtsalerate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsalerate.LostFocus
        txtsalerate.BackColor = lo_txt

    End Sub

    Private Sub txtmaxqty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmaxqty.LostFocus
        txtmaxqty.BackColor = lo_txt
    End Sub

    Private Sub txtminqty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtminqty.LostFocus
        txtminqty.BackColor = lo_txt
    End Sub

    Private Sub txtdiscamt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtdisc.BackColor = lo_txt
    End Sub

    Private Sub txtdesc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesc.LostFocus

        txtdesc.BackColor = lo_txt
    End Sub

    Private Sub txtreorderlvl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtreorderlvl.GotFocus
        txtreorderlvl.BackColor = go_txt
    End Sub

    Private Sub txtreorderlvl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtreorderlvl.LostFocus
        txtreorderlvl.BackColor = lo_txt
    End Sub

#End Region

#Region "EnterCode"

    ''' <summary>
    ''' Enter in a lookup grid box first calls gridvis on that grid, then moves on. Here the chain
    ''' runs location, then department, then minimum quantity.
    ''' </summary>
    Private Sub Gridtxtdept_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtdept.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Gridtxtdept.gridvis()
            txtminqty.Focus()

        End If
    End Sub

    Private Sub Gridtxtbrand_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtbrand.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Gridtxtbrand.gridvis()
            ' The PO quantity pair is visited only while cmbpoqty is enabled; otherwise focus
            ' jumps straight to the tax group box.
            If cmbpoqty.Enabled = True Then
                cmbpoqty.Focus()
            Else
                Me.Gridtxttaxgrp.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' PO and inward quantity fields chain in order: cmbpoqty, txtpoqty, cmbinwardqty,
    ''' txtinwardqty, then the tax group and the alternative item.
    ''' </summary>
    Private Sub cmbpoqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbpoqty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpoqty.Focus()
        End If
    End Sub
    Private Sub txtpoqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpoqty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cmbinwardqty.Focus()
        End If
    End Sub
    Private Sub cmbinwardqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbinwardqty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtinwardqty.Focus()
        End If
    End Sub
    Private Sub txtinwardqty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtinwardqty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Me.Gridtxttaxgrp.TextBox1.Focus()
        End If
    End Sub
    Private Sub Gridtxttaxgrp_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxttaxgrp.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Gridtxttaxgrp.gridvis()
            Me.gridtxtalternativeitem.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' After the product group is chosen, its detail columns fill the unit. The query and the next
    ''' control depend on whether the form is in INSERT MODE.
    ''' </summary>
    Private Sub Gridtxtprodgrp_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtprodgrp.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Gridtxtprodgrp.gridvis()
            If lblmode.Text = "INSERT MODE" Then

                ' Matches by prefix, since the typed text gets a trailing %. For example, typing
                ' AB matches a group named ABC, and only the first row returned is used.
                sql = "select Det1Eng, Det2Eng from MstGen where MstName='PRODUCT GROUP' and name like @name"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@name", Gridtxtprodgrp.TextBox1.Text & "%")
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then

                    txtprodunit.Text = dr.GetString(0)


                    ' In insert mode the group dictates both unit and weight, and the unit box is
                    ' locked so the group's unit is kept.
                    combounit.TextBox1.Text = dr.GetString(0)
                    txtweight.Text = dr.GetString(1)
                    combounit.Enabled = False
                End If
                cn.Close()
                txtpcs.Focus()

            Else

                sql = "select Det1Eng from MstGen where MstName='PRODUCT GROUP' and name like @name"
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@name", Gridtxtprodgrp.TextBox1.Text & "%")
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read Then


                    txtprodunit.Text = dr.GetString(0)

                    ' The empty Then branch leaves the unit box's Enabled state unchanged when
                    ' enggoff is 0, ADminlog is False and the form is in EDIT MODE. In every other
                    ' case the unit box is unlocked.
                    If enggoff = 0 And ADminlog = False And lblmode.Text = "EDIT MODE" Then
                    Else
                        combounit.Enabled = True

                    End If
                End If
                cn.Close()
                ' Insert mode moves focus on to pieces; otherwise focus goes to the unit box so it
                ' can be changed.
                combounit.Focus()
            End If
        End If


    End Sub

    Private Sub Gridtxtloc_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtloc.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Gridtxtloc.gridvis()
            Me.Gridtxtdept.TextBox1.Focus()
        End If
    End Sub

    Private Sub cbdisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            txtdisc.Focus()

        End If
    End Sub

    Private Sub cbstopsale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            cbmaintstock.Focus()
        End If
    End Sub

    Private Sub cbmaintstock_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            txtreorderlvl.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Enter in the reorder level box ends this chain without moving focus.
    ''' </summary>
    Private Sub txtreorderlvl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
        End If
    End Sub
    Private Sub txtbarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbarcode.KeyPress
        If Asc(e.KeyChar) = 13 Then

            Me.Gridtxt1.TextBox1.Focus()

        End If

    End Sub
    Private Sub txtitemno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtitemno.KeyPress
        If Asc(e.KeyChar) = 13 Then

            ' Sends a Tab keystroke, so focus follows the form's tab order rather than a named
            ' control.
            SendKeys.Send("{tab}")

        End If
    End Sub
    Private Sub txtitemno_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtitemno.Leave

    End Sub



#End Region

#Region " Buttons "

    ''' <summary>
    ''' Button handlers only delegate to newdata, savedata, deletedata and exitform.
    ''' </summary>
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
        exitform()

    End Sub

#End Region
    ''' <summary>
    ''' Saves the item on screen. Whether txtcode already exists in MstItm decides between update
    ''' and insert, and chkdirectsave can force an insert even when the code exists.
    ''' </summary>
    Private Sub savedata()
        Dim bresult As Boolean
        Dim lbcode As String
        Dim drcode As SqlDataReader
        Dim dritem As SqlDataReader
        ' Nothing is checked or saved without an English name; the else branch at the end reports
        ' it.
        If txtitemnamee.Text <> "" Then

            ' All further validation and saving happen only when chkmaster returns True. Otherwise
            ' the method falls through with bresult False, so newdata is not called.
            If chkmaster() = True Then

                If combounit.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Unit !", MsgBoxStyle.OkOnly, MsgTitle)

                    combounit.TextBox1.Focus()
                    Exit Sub
                End If
                'code to compare Unit with already available unit
                sql = " Select Name FROM MstGen WHERE MstName = 'UNIT' and  Name =@Name"


                ' The unit must match an existing MstGen row of type UNIT exactly, not by prefix.
                ' An unknown unit stops the save and returns focus to the unit box.
                cn.Close()
                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@Name", combounit.TextBox1.Text)
                dr = cmd.ExecuteReader()
                If dr.Read = False Then
                    MsgBox("Enter Proper Unit", vbInformation, MsgTitle)
                    cn.Close()
                    combounit.Focus()
                    Exit Sub
                End If
                cn.Close()


                If Gridtxtloc.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Default Location !", MsgBoxStyle.OkOnly, MsgTitle)

                    Gridtxtloc.TextBox1.Focus()
                    Exit Sub
                End If


                Dim mycnt As Integer
                mycnt = 0
                lbcode = ""
                ' Looks the current code up to choose the update path (row found) or the new-item
                ' path.
                cmd = New SqlCommand("select cditem from MstItm where cditem=@cditem ", cn)
                cmd.Parameters.AddWithValue("@cditem", txtcode.Text)
                cn.Close()

                cn.Open()
                drcode = cmd.ExecuteReader()

                If drcode.HasRows = True Then
                    While drcode.Read()
                        ' cditem is read as a 64-bit integer and kept as text. If several rows
                        ' came back, the last one read wins.
                        lbcode = Convert.ToString(drcode.GetInt64(0))
                    End While

                    cn.Close()

                    ' With direct save checked, the existing record is left alone, and the item is
                    ' inserted as a new record under a freshly generated code.
                    If chkdirectsave.Checked = True Then

                        Dim f As Integer

                a:
                        ' Label a is the retry point, and each attempt generates a new code
                        ' through getcode. The code is accepted only if NEw_entno, run in tempdb
                        ' with the code and the database name, returns that same code in the first
                        ' column.
                        txtcode.Text = Convert.ToString(getcode())
                        sql = "use tempdb " & vbCrLf & " " & _
                  "exec NEw_entno 'itm',@code,@db "
                        cmd.CommandText = sql
                        cmd.Connection = cn
                        ' The command object is reused, so the parameters are cleared to drop
                        ' @cditem from the earlier lookup.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@code", txtcode.Text)
                        cmd.Parameters.AddWithValue("@db", If(DbName, ""))
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader()
                        If dr.Read = True Then
                            ' The result is compared to txtcode as text. If the procedure returns
                            ' no row at all, nothing is saved and bresult stays False.
                            If dr(0) = txtcode.Text Then
                                bresult = insertitem()
                                ' Runs only after insertitem. It clears the ins_Entno_Dup_Cheking
                                ' rows for this database, type itm and the current host_name().
                                ' The three-part table name makes it independent of the database
                                ' selected by "use tempdb".
                                sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='itm' and host=host_name()"
                                cmd.CommandText = sql
                                cmd.Connection = cn
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@db", If(DbName, ""))
                                cn.Close()
                                cn.Open()
                                f = cmd.ExecuteNonQuery()
                            Else
                                mycnt = mycnt + 1
                                ' The counter starts at 0, so rejections raise it to 1, 2, then 3.
                                ' There are three attempts in all before the user is told to try
                                ' later.
                                If mycnt < 3 Then GoTo a
                                MsgBox("Please try after sometime")
                                Exit Sub
                            End If
                        End If
                    Else
                        ' Updates the existing record identified by the code read back from
                        ' MstItm.
                        bresult = updateitem(lbcode)
                    End If
                Else
                    cn.Close()
                    ' A new item must also have an ItemNo not already used in MstItm. Otherwise
                    ' the save stops and focus returns to the item number box.
                    cmd = New SqlCommand("select ItemNo from MstItm where ItemNo=@ItemNo", cn)
                    cmd.Parameters.AddWithValue("@ItemNo", txtitemno.Text)
                    cn.Open()
                    dritem = cmd.ExecuteReader()
                    If dritem.HasRows = True Then
                        MsgBox("Item No Already Exists, So Change The Item No !! ", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        txtitemno.Focus()

                        Exit Sub

                    End If
                    cn.Close()
                    Dim f As Integer
                    Dim mycnt2 As Integer
                    mycnt2 = 0
                ' Same reserve-then-insert loop as label a, with its own counter, so the new-item
                ' path also gets three attempts.
                a1:
                    txtcode.Text = Convert.ToString(getcode())
                    sql = "use tempdb " & vbCrLf & " " & _
                 "exec NEw_entno 'itm',@code,@db "
                    cmd.CommandText = sql
                    cmd.Connection = cn
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@code", txtcode.Text)
                    cmd.Parameters.AddWithValue("@db", If(DbName, ""))
                    cn.Close()
                    cn.Open()
                    dritem = cmd.ExecuteReader()
                    If dritem.Read = True Then
                        If dritem(0) = txtcode.Text Then
                            bresult = insertitem()
                            sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@db and typ='itm' and host=host_name()"
                            cmd.CommandText = sql
                            cmd.Connection = cn
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@db", If(DbName, ""))
                            cn.Close()
                            cn.Open()
                            f = cmd.ExecuteNonQuery()
                        Else
                            mycnt2 = mycnt2 + 1
                            If mycnt2 < 3 Then GoTo a1
                            MsgBox("Please try after sometime")
                            Exit Sub
                        End If
                    End If

                End If
            End If

            ' The form is reset through newdata only after insertitem or updateitem reports
            ' success.
            If bresult = True Then newdata()

        Else
            MsgBox("Insert Name(Eng)", MsgBoxStyle.OkOnly, MsgTitle)

        End If

    End Sub
    ''' <summary>
    ''' Deletes the item only after a Yes confirmation. Both deletes and the log call run inside one
    ''' transaction on ConCommit, so either all of it is committed or it is rolled back.
    ''' </summary>
    Private Sub deletedata()
        If MsgBox("Are You Sure Want To Delete", vbYesNo, MsgTitle) = MsgBoxResult.Yes Then
            Dim Tcou As Integer = 0
            Dim TcouL As Integer = 0
            Try
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans
                ' Parameters are cleared first, so @cditem is the only parameter. It serves both
                ' DELETE statements.
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@cditem", txtcode.Text)
                ' Only MstItm rows whose data column is ITM are removed. The MstItmL delete that
                ' follows matches on cditem alone.
                CmdCommit.CommandText = "delete from MstItm where data='ITM' and cditem=@cditem"
                CmdCommit.Connection = ConCommit
                Tcou = CmdCommit.ExecuteNonQuery
                CmdCommit.CommandText = "delete from MstItmL where cditem=@cditem"
                CmdCommit.Connection = ConCommit
                TcouL = CmdCommit.ExecuteNonQuery
                CmdCommit.Parameters.Clear()
                ' InsertLog is called with the D flag before Commit, so an exception from it sends
                ' control to the rollback path.
                Call InsertLog("Item Master", txtitemnamee.Text, txtcode.Text, 0, "D")
                Trans.Commit()
                MsgBox("Record Deleted!", vbOKOnly, MsgTitle)

                Call newdata()

            Catch ex As Exception
                Try
                    ' After a successful Commit, Trans.Connection is Nothing. An error raised
                    ' later, for example in newdata, therefore skips the rollback and only shows
                    ' the message.
                    If Not (Trans Is Nothing) AndAlso Not (Trans.Connection Is Nothing) Then
                        Trans.Rollback()
                    End If
                Catch exSQL As SqlException
                    If Not (Trans.Connection Is Nothing) Then
                        MsgBox("An exception of type " & exSQL.GetType().ToString() & _
                                     " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Deleted  " & Chr(13) & "An exception of type " & ex.GetType().ToString() & _
             " was encountered while Deleting the data.")
            Finally
                ' Runs whether the delete succeeded or failed. It disposes the command, closes
                ' ConCommit and disposes the transaction when one exists.
                CmdCommit.Dispose()
                ConCommit.Close()
                If Not Trans Is Nothing Then Trans.Dispose()

            End Try

        End If

    End Sub

End Class
End Namespace
