' Sets up the material inward note entry form and the editors that float over its grids. On load
' it reads the engineering flag, proposes the next entry number and MIN number, fills the
' print-format and commodity choices, and gives each lookup box its query. It then applies user
' rights, property flags and INI defaults. Each query opens the shared connection cn and closes it
' again before the next one. Form-level datasets and the Pline counter are filled and used by
' PrintPreview.
Option Explicit On


Imports System.Drawing.Printing
Imports AxMSFlexGridLib
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Item lines for the printed note; PrintPreview resets and refills this, and later reads its
    ''' columns by position.
    ''' </summary>
    Dim dset As New DataSet

    Dim dsetV As New DataSet
    Dim dsetVatDet As New DataSet
    Dim dsCname As New DataSet
    Dim adp As New SqlDataAdapter
    ''' <summary>
    ''' Count of printed rows, used by PrintPreview to decide page breaks.
    ''' </summary>
    Dim Pline As Integer = 0
    ''' <summary>
    ''' Script engine whose language is set to VBScript during load.
    ''' </summary>
    Dim SC1 As New MSScriptControl.ScriptControlClass
    Dim k As Integer = 0
    Dim j As Integer = 0
    Dim ds As New DataSet
    Dim cshamt As Double = 0
    Dim skiamt As Double = 0
    Dim vtamt As Double = 0
    Dim avtamt As Double = 0
    Dim StkFlg As Boolean
    Dim f As Integer = 0
    Dim g As Integer = 0
    Dim o As Integer = 0
    ''' <summary>
    ''' Grid row that SetATextBox copies an item code from when g is 1. It starts at 1 so the header
    ''' row is skipped.
    ''' </summary>
    Dim v As Integer = 1
    Dim x As Integer = 1
    Dim f1 As Integer = 0
    Dim ToolTip As ToolTip = New ToolTip()
    Dim c As Boolean = False
    ''' <summary>
    ''' INI file read on load for the default MIN type and the save-and-print choice.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim no1 As Integer = 0
    Dim IsExpenses As Boolean = False

    Public Sub New()
        InitializeComponent()
        MainMod.frmset(Me)
    End Sub

    ''' <summary>
    ''' Places Txtset exactly over the current MSF cell. Cell metrics are in twips, and dividing by
    ''' 15 converts them to pixels at 96 DPI.
    ''' </summary>
    Private Sub SetTextBox()
        Atxtset.Visible = False
        Txtset.Left = MSF.Left + MSF.CellLeft / 15
        Txtset.Top = MSF.Top + MSF.CellTop / 15
        Txtset.Height = MSF.CellHeight / 15
        Txtset.Width = MSF.CellWidth / 15
        Txtset.Visible = True
        Txtset.Text = MSF.Text
        ' Selects all of the editor's text so typing replaces it.
        SendKeys.Send("{Home}+{End}")
        Txtset.Focus()
        ' Columns 16 and 18 are skipped. From 16 the recursive call moves to 18, which moves on to
        ' 20, so the editor ends up editable over column 20.
        If MSF.Col = 16 Then
            Txtset.ReadOnly = True
            MSF.Row = MSF.Row
            MSF.Col = 18
            SetTextBox()
        Else
            Txtset.ReadOnly = False
        End If
        If MSF.Col = 18 Then
            Txtset.ReadOnly = True
            MSF.Row = MSF.Row
            MSF.Col = 20
            SetTextBox()
        Else
            Txtset.ReadOnly = False
        End If
    End Sub
    Dim MSFRowId(5) As Integer
    ''' <summary>
    ''' Places the item lookup box over the current MSF cell and seeds it with the cell text.
    ''' </summary>
    Private Sub SetATextBox()
        Atxtset.Left = MSF.Left + MSF.CellLeft / 15
        Atxtset.Top = MSF.Top + MSF.CellTop / 15
        Atxtset.Height = MSF.CellHeight / 15
        Atxtset.Width = MSF.CellWidth / 15
        Atxtset.Visible = True
        Atxtset.Focus()
        Atxtset.TextBox1.Text = MSF.Text
        If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
            ' For direct receipts with g = 1, each call takes the next code from column 2 starting
            ' at row v. An empty cell, or g not 1, clears the box, and the second case also resets
            ' g.
            If g = 1 Then
                If MSF.get_TextMatrix(v, 2) <> "" Then
                    Atxtset.TextBox1.Text = MSF.get_TextMatrix(v, 2)
                    v = v + 1
                Else
                    Atxtset.TextBox1.Text = ""
                End If
            Else
                Atxtset.TextBox1.Text = ""
                g = 0
            End If
        End If


        SendKeys.Send("{Home}+{End}")

    End Sub
    Private Sub SetATextBoxloc()
    End Sub
    Private index As Integer
    Dim ar As Integer = -1
    ''' <summary>
    ''' Places the unit combo over the current MSF cell and shows the cell's text in it.
    ''' </summary>
    Private Sub SetComboBox()
        cmbunit.Left = MSF.Left + MSF.CellLeft / 15
        cmbunit.Top = MSF.Top + MSF.CellTop / 15
        cmbunit.Height = MSF.CellHeight / 15
        cmbunit.Width = MSF.CellWidth / 15
        cmbunit.Visible = True
        cmbunit.Focus()
        SendKeys.Send("{Home}+{End}")
        cmbunit.Text = MSF.Text
    End Sub

    ''' <summary>
    ''' Same placement as SetTextBox, but over the tax grid MSFTax.
    ''' </summary>
    Private Sub SetTextBox1()
        TxtSet1.Left = MSFTax.Left + MSFTax.CellLeft / 15
        TxtSet1.Top = MSFTax.Top + MSFTax.CellTop / 15
        TxtSet1.Height = MSFTax.CellHeight / 15
        TxtSet1.Width = MSFTax.CellWidth / 15
        TxtSet1.Visible = True
        TxtSet1.Focus()
        TxtSet1.Text = MSFTax.Text
        SendKeys.Send("{home}+{end}")

    End Sub

    Private Sub TrnMRN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' EnggOff is read first because the rights block below uses it to unlock the date and
        ' number for non-admins.
        If dr.Read Then EnggOff = CShort(dr.GetDouble(0))
        cn.Close()
        AllHide()
        Panel1.Visible = True
        Panel3.Visible = False
        ' ServerDate must run before ServerDateTime is copied into the MIN date below.
        ServerDate()

        CenterForm(Me)

        codegenerate()
        fillcomboprint("Print_Format")
        mtbmindate.Text = ServerDateTime

        ' Needs to run before the series lookup is set up, because it fills gridtxtseries.TextBox1
        ' and uses that text to find the next MIN number.
        filldefaultseries()

        fillcommodity()
        rbitemname.Checked = True
        SC1.Language = "VBScript"

        changecommidity("COMMIDITY_TYPE")
        Flex_Data()
        Atxtset.DbQuery = "select cditem from MstItm where ChkActInact = 0 and cditem like '" & Atxtset.TextBox1.Text & "' and Data='ITM' order by cditem"
        Atxtset.fieldnm = "cditem"

        gridtxtentno.DbQuery = "select EntNo from TrnMIN order by EntNo"
        gridtxtentno.TabNm = "TrnMIN"
        gridtxtentno.fieldnm = "EntNo"

        gridtxtseries.DbQuery = "select Distinct series from TrnMIN where TrnMIN.BranchNo='" & branchno.ToString() & "' And Data='MIN' And IsEditDel='C' order by series"
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnMIN"

        gridtxtseriessearch.DbQuery = "select Distinct series from TrnMIN where TrnMIN.BranchNo='" & branchno.ToString() & "' And Data='MIN' order by series"
        gridtxtseriessearch.fieldnm = "Series"
        gridtxtseriessearch.TabNm = "TrnMIN"

        Gridtxtsupplier.DbQuery = "SELECT LedNmE FROM MstLedger where Approve='1' order by LedNmE"
        Gridtxtsupplier.fieldnm = "LedNmE"
        Gridtxtsupplier.TabNm = "MstLedger"

        gridtxtsrchsupplier.DbQuery = "Select Distinct MstLedger.LedNmE FROM TrnMIN INNER JOIN" & _
                 " MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed where TrnMIN.Data = 'MIN' And TrnMIN.BranchNo='" & branchno.ToString() & "' order by MstLedger.LedNmE"
        gridtxtsrchsupplier.fieldnm = "LedNmE"
        gridtxtsrchsupplier.TabNm = "TrnMIN"

        AtxtsetLoc.DbQuery = "select Name from MstGen where MstName='LOCATION' order by Name"
        AtxtsetLoc.fieldnm = "Name"
        AtxtsetLoc.TabNm = "MstGen"

        gridtxtrecevby.DbQuery = "select empnm from MstEmp where Status='Y' order by empnm"
        gridtxtrecevby.fieldnm = "empnm"
        gridtxtrecevby.TabNm = "MstEmp"

        ' rbitemname was checked above, so the item-name query is the one in effect once loading
        ' finishes.
        If rbitemname.Checked Then
            Atxtset.DbQuery = "Select ItemNmE FROM MstItm where ChkActInact=0 and MstItm.Approve='1' and Data = 'ITM' order by ItemNmE"
            Atxtset.fieldnm = "ItemNmE"
            Atxtset.TabNm = "MstItm"
        Else
            Atxtset.DbQuery = "Select ItemNo FROM MstItm where ChkActInact=0  and MstItm.Approve='1' and Data = 'ITM' order by ItemNo"
            Atxtset.fieldnm = "ItemNo"
            Atxtset.TabNm = "MstItm"
        End If

        ' Each load sets order statuses that are null to 'N'. ExecuteReader still runs the update.
        sql = "Update TrnPurchaseOrder set Status='N' where Status is Null"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then cn.Close()
        cn.Close()
        If CInt(changecheck("Check_Rate") = 1) Then
            chkrate.Checked = True
        Else
            chkrate.Checked = False

        End If
        flx_Gr()
        flx_Gr1()
        flx_Gr2()
        Dim Direct As String = Get_Property("Direct MIN", "MIN", "0")
        Dim DirectStock As String = Get_Property("Direct Stock", "MIN", "0")
        ' The "Direct Stock" type is removed from the list when its property is "0" and
        ' preselected otherwise.
        If DirectStock = "0" Then
            cmbtype.Items.Remove("Direct Stock")
        Else
            cmbtype.SelectedText = "Direct Stock"
        End If

        ' Non-admins can change the MIN date and number only when EnggOff is 1. They lose the
        ' "Direct" type when its property is "0", while admins keep it.
        If ADminlog = False Then
            txtminno.ReadOnly = True
            If EnggOff = 1 Then
                mtbmindate.ReadOnly = False
                dtp1.Enabled = True
                txtminno.Enabled = True

            Else
                mtbmindate.ReadOnly = True
                dtp1.Enabled = False
                txtminno.Enabled = False


            End If
            gridtxtentno.Visible = False
            If Direct = "0" Then
                cmbtype.Items.Remove("Direct")
            End If
        Else
            txtminno.ReadOnly = False
            mtbmindate.ReadOnly = False
            dtp1.Enabled = True
            txtminno.Enabled = True

        End If

        ' The INI value replaces the type chosen above, even when it is empty.
        sValue = INIRead(sPath, "MIN_Type", "Type", "")
        If sValue = "Direct" Then
            cmbtype.Text = "Direct"
        Else
            cmbtype.Text = sValue
        End If

        ' A missing key reads as "False", so save-and-print then stays unchecked.
        sValue = INIRead(sPath, "MINchk", "MIN_chk", "False")

        If sValue = True Then
            chksaveprint.Checked = True
        Else
            chksaveprint.Checked = False
        End If

        UserRights()

        MSFTax.Visible = False

        lblroundoff.Visible = False
        txtrndoff.Visible = False
        lblnetamt.Visible = False
        txtnetamt.Visible = False
        txtassval.Visible = False

        Dim RetVal As String
        RetVal = Get_Property("Expenses", "MIN", "0")
        ' Expenses fields appear only when the property returns 1.
        If RetVal = 1 Then
            IsExpenses = True
        End If
        If IsExpenses = True Then
            txtExpenses.Visible = True
            lblExpenses.Visible = True
        Else
            txtExpenses.Visible = False
            lblExpenses.Visible = False
        End If

        chkmindate.Checked = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True
    End Sub
    ''' <summary>
    ''' Hides the print and entry-code controls. The entry-number lookup is hidden for every user
    ''' here, while AllShow shows it only to admins.
    ''' </summary>
    Sub AllHide()
        chksaveprint.Hide()
        txtcode.Hide()
        Panel6.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        lblcode.Hide()
        If ADminlog = False Then
            gridtxtentno.Visible = False

        Else

            gridtxtentno.Visible = False
        End If
    End Sub

    Sub AllShow()
        chksaveprint.Show()
        txtcode.Show()
        Panel6.Show()
        lblprint.Show()
        cmbprint.Show()
        lblcode.Show()
        If ADminlog = False Then
            gridtxtentno.Visible = False

        Else

            gridtxtentno.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a letter code from the rights, for example Add and Print only gives "AP". Save stays
    ''' enabled if either Add or Edit is granted.
    ''' </summary>
    Public Sub UserRights()
        Get_Right(UserCode, MDIParent1.MaterialInwardNoteToolStripMenuItem.Tag, branch, 1, URights)
        Dim str As String = ""
        If URights.Add = 1 Then str = str + "A"
        If URights.Edit = 1 Then str = str + "E"
        If URights.Del = 1 Then str = str + "D"
        If URights.Fshow = 1 Then str = str + "F"
        If URights.VEIW = 1 Then str = str + "V"
        If URights.Printing = 1 Then str = str + "P"
        LblRight.Text = str
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Entry numbers are the branch number followed by six digits. With no match, ExecuteScalar
    ''' gives Nothing, which VB compares equal to "", so branch 3 starts at "3000001". After 3000041
    ''' the next is 3000042.
    ''' </summary>
    Sub codegenerate()
        Try
            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnMIN where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            Dim str As String
            cn.Close()
            cn.Open()
            str = cmd.ExecuteScalar
            If str = "" Then
                txtcode.Text = branch & "000001"
            Else
                txtcode.Text = CInt(str) + 1
            End If
            cn.Close()
        Catch ex As Exception
            ' On any error the code box is cleared and the message is shown.
            txtcode.Text = ""
            MsgBox(ex.Message)
        End Try
        cn.Close()
    End Sub
    ''' <summary>
    ''' Shows the saved print format for the given property name in upper case. If nothing matches,
    ''' cmbprint is left as it was.
    ''' </summary>
    Public Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@check and ProForm='MIN' and ProDsp='FT' "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@check", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then cmbprint.Text = dr.GetString(0).ToUpper()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Lists commodity names marked for MIN in Mstid order. PrintPreview later looks up the
    ''' commodity id by the chosen name.
    ''' </summary>
    Private Sub fillcommodity()

        cmd = New SqlClient.SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' and UPPER(Det2Eng) = 'MIN' Order by Mstid ", cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        While dr.Read
            cmbcomd.Items.Add(dr.GetString(1))
        End While
        cn.Close()


    End Sub
    ''' <summary>
    ''' Loads the default MIN series and then proposes the next MIN number within that series for
    ''' this branch.
    ''' </summary>
    Private Sub filldefaultseries()
        Dim no As Integer = 0
        cmd = New SqlClient.SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='MIN_SERIES'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then

            ' A single space or a null value counts as no default series.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridtxtseries.TextBox1.Text = dr.GetString(0)
            Else
                gridtxtseries.TextBox1.Text = ""
            End If

        End If
        cn.Close()
        sql = "select Max(CdMINNo) from TrnMIN where Series = @series and IsEditDel='C' And TrnMIN.BranchNo=@branchno And Data='MIN'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString())
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then

            ' The next number is the highest existing one plus 1, so a maximum of 41 gives 42. A
            ' null maximum (no MINs yet) starts at 1.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                no = dr.GetInt64(0)
                no = no + 1
                txtminno.Text = no
            Else
                txtminno.Text = 1

            End If
        End If

        cn.Close()


    End Sub
End Class
End Namespace
