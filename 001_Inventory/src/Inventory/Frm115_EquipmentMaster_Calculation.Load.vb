' Prepares an equipment calculation form with three editable grids, MSF, MSF1 and MSF2, each
' paired with a plain text editor, a lookup editor and a code lookup editor that float over the
' current cell. On load, the form hides all nine editors and gives each lookup its query: product
' groups for MSF, active approved items that are not finished goods for MSF1, and finished goods
' for MSF2. It then hides helper columns, fills the grid, proposes a code, reads the report type
' from an INI file and enables buttons from the user's rights. Each Set helper sizes one editor to
' the current cell, shows it and selects its text.
Imports ADODB
Imports Microsoft.VisualBasic.FileIO.FileSystem

Namespace Inventory
Partial Public Class Frm115_EquipmentMaster_Calculation
    Inherits System.Windows.Forms.Form

    Private Sub Frm115_EquipmentMaster_Calculation_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call CenterForm(Me)
        lblmode.BackColor = lbltitle.BackColor
        ServerDate()
        rbpartname.Checked = True

        Panel2.Visible = False


        ' Each name lookup and its code partner share one WHERE clause, so both list the same
        ' rows, one ordered by name and one by code; fieldnm names the column each lookup reads.
        Atxtset.DbQuery = "Select name from MstGen where MstName='PRODUCT GROUP' order by Name"
        AtxtsetPNo.DbQuery = "select MstId from MstGen where MstName='PRODUCT GROUP' order by MstId"

        Atxtset.fieldnm = "name"
        AtxtsetPNo.fieldnm = "MstId"

        Atxtset1.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0  and MstItm.Approve='1' AND 1=1 AND ItCate<>'FINISH GOODS' order by ItemNmE"
        AtxtsetPNo1.DbQuery = "Select CdItem from MstItm where ChkActInact=0  and MstItm.Approve='1' AND 1=1 AND ItCate<>'FINISH GOODS' order by CdItem"

        Atxtset1.fieldnm = "ItemNmE"
        AtxtsetPNo1.fieldnm = "CdItem"

        Atxtset2.DbQuery = "Select ItemNmE from MstItm where ChkActInact=0  and MstItm.Approve='1' AND 1=1 AND ItCate='FINISH GOODS' AND Data='ITM' order by ItemNmE"
        AtxtsetPNo2.DbQuery = "Select CdItem from MstItm where ChkActInact=0  and MstItm.Approve='1' AND 1=1 AND ItCate='FINISH GOODS' AND Data='ITM' order by CdItem"

        Atxtset2.fieldnm = "ItemNmE"
        AtxtsetPNo2.fieldnm = "CdItem"

        ' Every floating editor starts hidden, and a Set helper shows one only when a cell is
        ' edited.
        txtset.Visible = False
        Atxtset.Visible = False
        AtxtsetPNo.Visible = False

        txtset1.Visible = False
        Atxtset1.Visible = False
        AtxtsetPNo1.Visible = False

        txtset2.Visible = False
        Atxtset2.Visible = False
        AtxtsetPNo2.Visible = False


        Call Grid_Disp()
        Call fillgrid()
        txtcdequipment.Text = Convert.ToString(getcode())

        ' An empty value or "WIN" both give "WIN", and any other value is shown as it stands; for
        ' example "PDF" puts "PDF" in ComboBox2.
        sValue = INIRead(sPath, "EQP_RPT_Type", "EQP RPT Type", "")

        If sValue = "WIN" Then
            ComboBox2.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox2.Text = "WIN"
            Else
                ComboBox2.Text = sValue
            End If
        End If

        ' Fills URights with this user's flags for the menu item's tag and the current branch.
        Get_Right(UserCode, MDIParent1.EquipmentMasterCalculationToolStripMenuItem.Tag, branch, 1, URights)

        ' One letter is added per granted right, in the order A, E, D, F, V, P; a user with only
        ' Add and View sees "AV".
        Dim str As String = ""

        If URights.Add = 1 Then
            str = str & "A"
        End If

        If URights.Edit = 1 Then
            str = str & "E"
        End If

        If URights.Del = 1 Then
            str = str & "D"
        End If

        If URights.Fshow = 1 Then
            str = str & "F"
        End If

        If URights.VEIW = 1 Then
            str = str & "V"
        End If

        If URights.Printing = 1 Then
            str = str & "P"
        End If

        LblRight.Text = str

        ' Only a flag of exactly 0 disables a button; any other value enables it.
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        btnprint.Enabled = IIf(URights.Printing = 0, False, True)

        ' Saving stays possible if either Add or Edit is granted; only losing both disables the
        ' two save buttons.
        If (URights.Edit = 0) And (URights.Add = 0) Then
            btnsave1.Enabled = False
            Btnsave.Enabled = False
        Else
            btnsave1.Enabled = True
            Btnsave.Enabled = True
        End If


    End Sub


    Dim g As Integer = 0
    Dim v As Integer = 1
    Dim SC1 As New MSScriptControl.ScriptControl
    Dim ds As New DataSet
    Dim rs As New ADODB.Recordset
    Dim rs1 As New ADODB.Recordset
    Dim j As Integer = 0
    ''' <summary>
    ''' The INI path is fixed, so the report type setting is shared by every user of the machine.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    Public Sub New()
        InitializeComponent()

        frmset(Me)
    End Sub

    ''' <summary>
    ''' Zero widths hide these columns while they still hold cell values.
    ''' </summary>
    Private Sub Grid_Disp()
        MSF.set_ColWidth(1, 0)
        MSF.set_ColWidth(3, 0)

        MSF.set_ColWidth(6, 0)
        MSF.set_ColWidth(7, 0)
        MSF.set_ColWidth(8, 0)


        MSF1.set_ColWidth(5, 0)
        MSF1.set_ColWidth(6, 0)
        MSF1.set_ColWidth(7, 0)
        MSF1.set_ColWidth(8, 0)

        MSF2.set_ColWidth(5, 0)

    End Sub


    Private Sub SetTextBox()
        ' The grid's cell position and size are divided by 15 to convert them to the form's units,
        ' so the editor covers the cell exactly.
        txtset.Left = MSF.Left + MSF.CellLeft / 15
        txtset.Top = MSF.Top + MSF.CellTop / 15
        txtset.Height = MSF.CellHeight / 15
        txtset.Width = MSF.CellWidth / 15

        txtset.Visible = True
        txtset.Text = MSF.Text
        ' SendKeys queues Home then Shift+End, which are handled after Focus runs, selecting the
        ' whole copied text so typing replaces it.
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()

    End Sub

    Private Sub SetATextBox()
        ' Only the lookup helpers set TC1.Tag to 1; the plain and code helpers leave it unchanged.
        TC1.Tag = 1
        ' The offsets of TC1 and TabPage1 are added, unlike in SetTextBox, because this editor is
        ' placed relative to the container that holds TC1, not the tab page.
        Atxtset.Left = TC1.Left + TabPage1.Left + MSF.Left + MSF.CellLeft / 15
        Atxtset.Top = TC1.Top + TabPage1.Top + MSF.Top + MSF.CellTop / 15
        Atxtset.Height = MSF.CellHeight / 15
        Atxtset.Width = MSF.CellWidth / 15

        Atxtset.Visible = True

        Atxtset.Focus()

        ' The cell text goes into the lookup's inner text box after it has focus, so the queued
        ' keys select it.
        Atxtset.TextBox1.Text = MSF.Text

        SendKeys.Send("{Home}+{End}")
    End Sub


    ''' <summary>
    ''' The code lookup uses only the grid offset and copies no cell text, so it opens with whatever
    ''' it last held.
    ''' </summary>
    Private Sub SetATextBoxPNo()
        AtxtsetPNo.Left = MSF.Left + MSF.CellLeft / 15
        AtxtsetPNo.Top = MSF.Top + MSF.CellTop / 15
        AtxtsetPNo.Height = MSF.CellHeight / 15
        AtxtsetPNo.Width = MSF.CellWidth / 15

        AtxtsetPNo.Visible = True

        AtxtsetPNo.Focus()

        SendKeys.Send("{Home}+{End}")
    End Sub


    ''' <summary>
    ''' Same steps as SetTextBox, applied to MSF1.
    ''' </summary>
    Private Sub SetTextBox1()
        txtset1.Left = MSF1.Left + MSF1.CellLeft / 15
        txtset1.Top = MSF1.Top + MSF1.CellTop / 15
        txtset1.Height = MSF1.CellHeight / 15
        txtset1.Width = MSF1.CellWidth / 15

        txtset1.Visible = True
        txtset1.Text = MSF1.Text
        SendKeys.Send("{Home}+{End}")
        txtset1.Focus()

    End Sub

    Private Sub SetATextBox1()
        TC1.Tag = 1
        ' TabPage2 replaces TabPage1 in the offset because MSF1 lies on the second tab.
        Atxtset1.Left = TC1.Left + TabPage2.Left + MSF1.Left + MSF1.CellLeft / 15
        Atxtset1.Top = TC1.Top + TabPage2.Top + MSF1.Top + MSF1.CellTop / 15
        Atxtset1.Height = MSF1.CellHeight / 15
        Atxtset1.Width = MSF1.CellWidth / 15

        Atxtset1.Visible = True

        Atxtset1.Focus()

        Atxtset1.TextBox1.Text = MSF1.Text

        SendKeys.Send("{Home}+{End}")
    End Sub


    Private Sub SetATextBoxPNo1()
        AtxtsetPNo1.Left = MSF1.Left + MSF1.CellLeft / 15
        AtxtsetPNo1.Top = MSF1.Top + MSF1.CellTop / 15
        AtxtsetPNo1.Height = MSF1.CellHeight / 15
        AtxtsetPNo1.Width = MSF1.CellWidth / 15

        AtxtsetPNo1.Visible = True

        AtxtsetPNo1.Focus()

        SendKeys.Send("{Home}+{End}")
    End Sub


    ''' <summary>
    ''' Same steps as SetTextBox, applied to MSF2.
    ''' </summary>
    Private Sub SetTextBox2()
        txtset2.Left = MSF2.Left + MSF2.CellLeft / 15
        txtset2.Top = MSF2.Top + MSF2.CellTop / 15
        txtset2.Height = MSF2.CellHeight / 15
        txtset2.Width = MSF2.CellWidth / 15

        txtset2.Visible = True
        txtset2.Text = MSF2.Text
        SendKeys.Send("{Home}+{End}")
        txtset2.Focus()

    End Sub

    Private Sub SetATextBox2()
        TC1.Tag = 1
        ' TabPage3 supplies the offset because MSF2 lies on the third tab.
        Atxtset2.Left = TC1.Left + TabPage3.Left + MSF2.Left + MSF2.CellLeft / 15
        Atxtset2.Top = TC1.Top + TabPage3.Top + MSF2.Top + MSF2.CellTop / 15
        Atxtset2.Height = MSF2.CellHeight / 15
        Atxtset2.Width = MSF2.CellWidth / 15

        Atxtset2.Visible = True

        Atxtset2.Focus()

        Atxtset2.TextBox1.Text = MSF2.Text

        SendKeys.Send("{Home}+{End}")
    End Sub


    Private Sub SetATextBoxPNo2()
        AtxtsetPNo2.Left = MSF2.Left + MSF2.CellLeft / 15
        AtxtsetPNo2.Top = MSF2.Top + MSF2.CellTop / 15
        AtxtsetPNo2.Height = MSF2.CellHeight / 15
        AtxtsetPNo2.Width = MSF2.CellWidth / 15

        AtxtsetPNo2.Visible = True

        AtxtsetPNo2.Focus()

        SendKeys.Send("{Home}+{End}")
    End Sub


End Class
End Namespace
