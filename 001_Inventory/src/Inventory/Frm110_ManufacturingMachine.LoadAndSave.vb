' Maintains manufacturing machine records: a header row in MstItm tagged Data='MAC', plus line
' rows in MstMACL taken from three flex grids and tagged 'PAK', 'EQP' and 'OTH' for MSF, MSF1 and
' MSF2. On load the form sets the lookup queries for the in-grid editors, hides grid columns,
' fills the machine list, proposes the next item code and applies user rights. The Set* methods
' float an editor over the current grid cell. savedata chooses between updateitem and insertitem
' by whether the code already exists, and newdata clears the form and proposes a fresh code.
' Database work shares the module-level cn and cmd, closing cn before each Open and after each
' call.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm110_ManufacturingMachine
    Inherits System.Windows.Forms.Form

    Dim g As Integer = 0
    Dim v As Integer = 1
    ''' <summary>
    ''' Holds the machine list; fillgrid resets and refills it, and dgvitem binds to its first
    ''' table.
    ''' </summary>
    Dim ds As New DataSet

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the form's controls already exist when frmset receives
        ' the form.
        MainMod.frmset(Me)
    End Sub

    Private Sub Frm110_ManufacturingMachine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CenterForm(Me)
        Call ServerDate()
        lblmode.BackColor = lbltitle.BackColor
        rbpartname.Checked = True
        ' Each lookup pair shares one filter: the plain control lists names and its PNo partner
        ' lists codes, each ordered by its own column, and fieldnm names the column read from the
        ' result.
        Atxtset.DbQuery = "Select name from MstGen where MstName='PRODUCT GROUP' order by name"
        AtxtsetPNo.DbQuery = "select MstId from MstGen where MstName='PRODUCT GROUP' order by MstId"
        Atxtset.fieldnm = "name"
        AtxtsetPNo.fieldnm = "MstId"

        ' This pair is limited to active (ChkActInact=0), approved items whose data is 'EQP'; the
        ' next pair uses the same filter without the data condition, since 1=1 adds nothing.
        Atxtset1.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0  and MstItm.Approve='1' and data='EQP' order by ItemNmE"
        AtxtsetPNo1.DbQuery = "Select CdItem from MstItm where ChkActInact=0  and MstItm.Approve='1' and data='EQP' order by CdItem"
        Atxtset1.fieldnm = "ItemNmE"
        AtxtsetPNo1.fieldnm = "CdItem"

        Atxtset2.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0  and MstItm.Approve='1'  and 1=1 order by ItemNmE"
        AtxtsetPNo2.DbQuery = "Select CdItem from MstItm where ChkActInact=0  and MstItm.Approve='1' and 1=1 order by CdItem"
        Atxtset2.fieldnm = "ItemNmE"
        AtxtsetPNo2.fieldnm = "CdItem"

        ' All nine editors start hidden; only the Set* methods show one, placed over a grid cell.
        txtset.Visible = False : Atxtset.Visible = False : AtxtsetPNo.Visible = False
        txtset1.Visible = False : Atxtset1.Visible = False : AtxtsetPNo1.Visible = False
        txtset2.Visible = False : Atxtset2.Visible = False : AtxtsetPNo2.Visible = False
        Call Grid_Disp()

        Call fillgrid()
        ' The proposed code is shown before any save; savedata later looks it up to choose insert
        ' or update.
        txtcdmachine.Text = getcode()

        'User Rights
        Call Get_Right(UserCode, MDIParent1.ManufacturingMachineToolStripMenuItem1.Tag, branch, 1, URights)
        ' One letter per granted right, in fixed order; for example, Add and Edit only give "AE".
        Dim RightStr As String = ""
        If URights.Add = 1 Then RightStr = RightStr & "A"
        If URights.Edit = 1 Then RightStr = RightStr & "E"
        If URights.Del = 1 Then RightStr = RightStr & "D"
        If URights.Fshow = 1 Then RightStr = RightStr & "F"
        If URights.VEIW = 1 Then RightStr = RightStr & "V"
        If URights.Printing = 1 Then RightStr = RightStr & "P"
        LblRight.Text = RightStr

        ' Delete needs the Del right; save stays enabled if either Add or Edit is granted, since
        ' savedata may insert or update.
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True

    End Sub

    ''' <summary>
    ''' Columns 1, 3, 6 and 7 get zero width on every grid; insertitem still reads columns 1, 3 and
    ''' 6, so those values are saved though not seen.
    ''' </summary>
    Private Sub Grid_Disp()
        MSF.ColWidth(1) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(6) = 0
        MSF.ColWidth(7) = 0

        MSF1.ColWidth(1) = 0
        MSF1.ColWidth(3) = 0
        MSF1.ColWidth(6) = 0
        MSF1.ColWidth(7) = 0

        MSF2.ColWidth(1) = 0
        MSF2.ColWidth(3) = 0
        MSF2.ColWidth(6) = 0
        MSF2.ColWidth(7) = 0

    End Sub
    ''' <summary>
    ''' Cell positions come in twips; dividing by 15 gives pixels at 96 DPI (1440 twips per inch /
    ''' 96), so CellLeft 1500 puts the box 100 pixels right of the grid's left edge.
    ''' </summary>
    Private Sub SetTextBox()
        txtset.Left = MSF.Left + (MSF.CellLeft / 15)
        txtset.Top = MSF.Top + (MSF.CellTop / 15)
        txtset.Height = MSF.CellHeight / 15
        txtset.Width = MSF.CellWidth / 15
        txtset.Visible = True
        txtset.Text = MSF.Text
        ' Home then Shift+End are queued and reach whichever control holds focus when they are
        ' processed, so the copied text ends up selected and is overwritten by typing.
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()
    End Sub
    Private Sub SetATextBox()
        ' Unlike SetTextBox, this variant sets TC1.Tag to 1 and loads the cell text into the
        ' control's inner TextBox1.
        TC1.Tag = 1
        Atxtset.Left = MSF.Left + (MSF.CellLeft / 15)
        Atxtset.Top = MSF.Top + (MSF.CellTop / 15)
        Atxtset.Height = MSF.CellHeight / 15
        Atxtset.Width = MSF.CellWidth / 15
        Atxtset.Visible = True
        Atxtset.Focus()
        Atxtset.TextBox1.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
    End Sub
    ''' <summary>
    ''' The PNo variant only positions, shows and focuses the control; it copies no cell text.
    ''' </summary>
    Private Sub SetATextBoxPNo()
        AtxtsetPNo.Left = MSF.Left + (MSF.CellLeft / 15)
        AtxtsetPNo.Top = MSF.Top + (MSF.CellTop / 15)
        AtxtsetPNo.Height = MSF.CellHeight / 15
        AtxtsetPNo.Width = MSF.CellWidth / 15
        AtxtsetPNo.Visible = True
        AtxtsetPNo.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub

    ''' <summary>
    ''' Same placement as SetTextBox, measured against MSF1.
    ''' </summary>
    Private Sub SetTextBox1()
        txtset1.Left = MSF1.Left + (MSF1.CellLeft / 15)
        txtset1.Top = MSF1.Top + (MSF1.CellTop / 15)
        txtset1.Height = MSF1.CellHeight / 15
        txtset1.Width = MSF1.CellWidth / 15
        txtset1.Visible = True
        txtset1.Text = MSF1.Text
        SendKeys.Send("{Home}+{End}")
        txtset1.Focus()
    End Sub
    ''' <summary>
    ''' Same as SetATextBox, measured against MSF1, and also sets TC1.Tag to 1.
    ''' </summary>
    Private Sub SetATextBox1()
        TC1.Tag = 1
        Atxtset1.Left = MSF1.Left + (MSF1.CellLeft / 15)
        Atxtset1.Top = MSF1.Top + (MSF1.CellTop / 15)
        Atxtset1.Height = MSF1.CellHeight / 15
        Atxtset1.Width = MSF1.CellWidth / 15
        Atxtset1.Visible = True
        Atxtset1.Focus()
        Atxtset1.TextBox1.Text = MSF1.Text
        SendKeys.Send("{Home}+{End}")
    End Sub
    Private Sub SetATextBoxPNo1()
        AtxtsetPNo1.Left = MSF1.Left + (MSF1.CellLeft / 15)
        AtxtsetPNo1.Top = MSF1.Top + (MSF1.CellTop / 15)
        AtxtsetPNo1.Height = MSF1.CellHeight / 15
        AtxtsetPNo1.Width = MSF1.CellWidth / 15
        AtxtsetPNo1.Visible = True
        AtxtsetPNo1.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub
    ''' <summary>
    ''' Same placement again, measured against MSF2.
    ''' </summary>
    Private Sub SetTextBox2()
        txtset2.Left = MSF2.Left + (MSF2.CellLeft / 15)
        txtset2.Top = MSF2.Top + (MSF2.CellTop / 15)
        txtset2.Height = MSF2.CellHeight / 15
        txtset2.Width = MSF2.CellWidth / 15
        txtset2.Visible = True
        txtset2.Text = MSF2.Text
        SendKeys.Send("{Home}+{End}")
        txtset2.Focus()
    End Sub
    Private Sub SetATextBox2()
        TC1.Tag = 1
        Atxtset2.Left = MSF2.Left + (MSF2.CellLeft / 15)
        Atxtset2.Top = MSF2.Top + (MSF2.CellTop / 15)
        Atxtset2.Height = MSF2.CellHeight / 15
        Atxtset2.Width = MSF2.CellWidth / 15
        Atxtset2.Visible = True
        Atxtset2.Focus()
        Atxtset2.TextBox1.Text = MSF2.Text
        SendKeys.Send("{Home}+{End}")
    End Sub
    Private Sub SetATextBoxPNo2()
        AtxtsetPNo2.Left = MSF2.Left + (MSF2.CellLeft / 15)
        AtxtsetPNo2.Top = MSF2.Top + (MSF2.CellTop / 15)
        AtxtsetPNo2.Height = MSF2.CellHeight / 15
        AtxtsetPNo2.Width = MSF2.CellWidth / 15
        AtxtsetPNo2.Visible = True
        AtxtsetPNo2.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub
    Private Function getcode() As Integer
        Dim ccode As String

        ' When CdItem is an integer column, CdItem/10000 is integer division, so branch 3 matches
        ' codes 30000 to 39999, and TOP 1 with descending order picks the highest.
        cmd = New SqlCommand("select TOP 1 CdItem as maxcd from MstItm where CdItem/10000=@branch order by CdItem desc", cn)
        cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
        cn.Open()
        Dim maxc As String = Convert.ToString(cmd.ExecuteScalar())
        ' With no match ExecuteScalar returns Nothing and Convert.ToString gives "", so the first
        ' code is the branch followed by "0001"; branch 3 gives 30001.
        If maxc.ToString = "" Then
            ccode = Convert.ToString(branch) & "0001"
        Else
            ' Adding 1 to the string converts it to a number, so "30012" becomes 30013.
            ccode = maxc + 1
        End If
        cn.Close()
        Return Convert.ToInt32(ccode)

    End Function
    Private Sub fillgrid()
        ' Reset drops tables and schema, so each Fill builds "MstItm" as Tables(0) from scratch
        ' instead of appending rows to the old list.
        ds.Reset()
        da = New SqlDataAdapter("select ItemNo,ItemNme,cditem from MstItm where Data='MAC' order by itemno,itemnme", cn)
        ' Closing first avoids the error raised when Open is called on a connection that is
        ' already open.
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = ds.Tables(0)
        ' Column 1 is ItemNme; column 2 is cditem, which stays in the table but is hidden.
        dgvitem.Columns(1).Width = 250
        cn.Close()
        dgvitem.Columns(2).Visible = False
    End Sub
    Private Sub newdata()
        txtcdmachine.Text = ""
        txtmachineno.Text = ""
        txtname.Text = ""
        txtsaledesc.Text = ""
        txtweight.Text = ""
        txtsize.Text = ""
        txtspec1.Text = ""
        txtspec2.Text = ""
        txtspec3.Text = ""
        txtspec4.Text = ""
        txtspec5.Text = ""
        ' Setting Rows to 1 drops every data row, and setting it back to 2 leaves one empty row
        ' for entry.
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        MSF2.Rows = 1
        MSF2.Rows = 2

        ' The new code is fetched after the fields are cleared, so the form lands in insert mode
        ' holding the next free code.
        txtcdmachine.Text = getcode()
        lblmode.Text = "INSERT MODE"
        Call fillgrid()
        txtmachineno.Focus()

    End Sub

    Private Sub savedata()
        Dim chk As Boolean
        Dim sdr As SqlDataReader
        ' A blank name only shows a message; no lookup or save runs.
        If txtname.Text <> "" Then
            Dim clcd As String = ""
            cmd = New SqlCommand("select cditem from MstItm where cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdmachine.Text)
            cn.Close()
            cn.Open()
            sdr = cmd.ExecuteReader
            ' An existing row means update; the loop keeps the last code read, and GetInt64 reads
            ' it as a 64-bit integer.
            If sdr.HasRows = True Then
                While sdr.Read
                    clcd = Convert.ToString(sdr.GetInt64(0))
                End While
                cn.Close()
                chk = updateitem(clcd)
            Else
                cn.Close()
                chk = insertitem()
            End If
            ' newdata resets the form only when the chosen routine returns True.
            If chk = True Then newdata()
        Else
            MsgBox("Insert Name(Eng)", , MsgTitle)
        End If
    End Sub

    Private Sub deletedata()
        If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

            ' Only the header tagged 'MAC' is deleted; the next command removes line rows for the
            ' same code under any tag.
            cmd = New SqlCommand("delete from MstItm where data='MAC' and cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdmachine.Text)
            cn.Close()
            cn.Open()
            Dim i As Integer = cmd.ExecuteNonQuery
            cn.Close()

            cmd = New SqlCommand("delete from MstMACL where cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdmachine.Text)
            cn.Open()
            Dim j As Integer = cmd.ExecuteNonQuery
            cn.Close()
            ' The message and the reset happen when the machine row was deleted, whether or not
            ' it had any line rows.
            If i <> 0 Then
                cn.Close()
                MsgBox("Record Deleted!", , MsgTitle)
                Call newdata()
                Call fillgrid()

            Else
                cn.Close()
            End If
        End If
    End Sub
    Private Sub exitform()
        Me.Close()
    End Sub
    Private Function insertitem() As Boolean
        Dim grid As Integer
        Dim grid1 As Integer
        Dim grid2 As Integer
        ' The shared insupd flag is set before the confirmation and stays "insert" even if the
        ' user answers No.
        insupd = "insert"
        If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            ' Nothing is written unless chkdupnme returns True.
            If chkdupnme() = True Then

                ' Unit is fixed to 'NOS' and Data to 'MAC'; every other value is passed as the
                ' text box string.
                sql = "Insert into MstItm(CdItem,ItemNo,ItemNmE,Unit,SaleDesc,ItWeight,ItSize,Spec1,Spec2,Spec3,Spec4,Spec5,Data) Values(@CdItem,@ItemNo,@ItemNmE,'NOS',@SaleDesc,@ItWeight,@ItSize,@Spec1,@Spec2,@Spec3,@Spec4,@Spec5,'MAC')"

                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                cmd.Parameters.AddWithValue("@ItemNo", txtmachineno.Text)
                cmd.Parameters.AddWithValue("@ItemNmE", txtname.Text)
                cmd.Parameters.AddWithValue("@SaleDesc", txtsaledesc.Text)
                cmd.Parameters.AddWithValue("@ItWeight", txtweight.Text)
                cmd.Parameters.AddWithValue("@ItSize", txtsize.Text)
                cmd.Parameters.AddWithValue("@Spec1", txtspec1.Text)
                cmd.Parameters.AddWithValue("@Spec2", txtspec2.Text)
                cmd.Parameters.AddWithValue("@Spec3", txtspec3.Text)
                cmd.Parameters.AddWithValue("@Spec4", txtspec4.Text)
                cmd.Parameters.AddWithValue("@Spec5", txtspec5.Text)
                cn.Close()
                cn.Open()
                ' i holds the number of header rows inserted and feeds the success check below.
                Dim i As Integer = cmd.ExecuteNonQuery
                cn.Close()
                Dim j As Integer
                ' The loop runs through Rows - 1, as updateitem does, so a last row that holds
                ' data is saved. A row whose column 1 is empty is skipped.
                For j = 1 To MSF.Rows - 1
                    If MSF.TextMatrix(j, 1) <> "" Then
                        ' Grid columns map to fields as 1 PartNo, 3 Type, 4 Unit, 5 Qty and 6
                        ' Amount; column 2 is not saved.
                        sql = "insert into MstMACL(CdItem,PartNo,Type,Unit,Qty,Amount,Data) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'PAK') "
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF.TextMatrix(j, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF.TextMatrix(j, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF.TextMatrix(j, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF.TextMatrix(j, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF.TextMatrix(j, 6))
                        cn.Close()
                        cn.Open()
                        grid = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next

                ' Same column mapping, stored with the 'EQP' tag.
                For j = 1 To MSF1.Rows - 1
                    If MSF1.TextMatrix(j, 1) <> "" Then
                        sql = "insert into MstMACL(CdItem,PartNo,Type,Unit,Qty,Amount,Data) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'EQP') "
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF1.TextMatrix(j, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF1.TextMatrix(j, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF1.TextMatrix(j, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF1.TextMatrix(j, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF1.TextMatrix(j, 6))
                        cn.Close()
                        cn.Open()
                        grid1 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next

                ' Same column mapping, stored with the 'OTH' tag.
                For j = 1 To MSF2.Rows - 1
                    If MSF2.TextMatrix(j, 1) <> "" Then
                        sql = "insert into MstMACL(CdItem,PartNo,Type,Unit,Qty,Amount,Data) Values(@CdItem,@PartNo,@Type,@Unit,@Qty,@Amount,'OTH') "
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@CdItem", txtcdmachine.Text)
                        cmd.Parameters.AddWithValue("@PartNo", MSF2.TextMatrix(j, 1))
                        cmd.Parameters.AddWithValue("@Type", MSF2.TextMatrix(j, 3))
                        cmd.Parameters.AddWithValue("@Unit", MSF2.TextMatrix(j, 4))
                        cmd.Parameters.AddWithValue("@Qty", MSF2.TextMatrix(j, 5))
                        cmd.Parameters.AddWithValue("@Amount", MSF2.TextMatrix(j, 6))
                        cn.Close()
                        cn.Open()
                        grid2 = cmd.ExecuteNonQuery()
                        cn.Close()
                    End If
                Next

                ' Each grid counter holds only the count from its last executed insert, and any
                ' nonzero count shows success and resets the form. Every row runs as its own
                ' command, so if one throws, rows already inserted stay in the tables.
                If i <> 0 Or grid <> 0 Or grid1 <> 0 Or grid2 <> 0 Then
                    MsgBox("Data is Successful Inserted !!!", , MsgTitle)
                    Call newdata()
                    Call fillgrid()
                End If
            End If
        End If
    End Function

End Class
End Namespace
