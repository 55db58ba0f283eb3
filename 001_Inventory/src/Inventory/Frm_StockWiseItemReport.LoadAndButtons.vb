' Prepares and runs a stock-wise item report. On load it sets the lookup queries for the item
' group, item name and item category boxes, replaces null POEntNo values with zero, picks the date
' range, restores two saved options from an INI file and builds a rights string. Load calls
' Get_Right before reading URights, and the print handler checks the same URights again. The
' checkboxes switch each lookup filter on or off. Printing first fills zero rates on sub-issue
' rows, then runs one of three report routines chosen by the radio buttons.
Namespace Inventory
Partial Public Class Frm_StockWiseItemReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' INI file that the report type and item size settings are read from on load.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    Private Sub Frm_StockWiseItemReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' The filter uses the text box contents at load time. Single quotes are doubled so a name
        ' containing an apostrophe does not end the SQL literal. TOP 100 limits the rows listed.
        Me.GridtxtitemGroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & Replace(Me.GridtxtitemGroup.TextBox1.Text, "'", "''") & "%' order by Name"
        Me.GridtxtitemGroup.fieldnm = "Name"
        Me.GridtxtitemGroup.TabNm = "MstGen"
        ' Unlike the group and category lookups, the item lookup has no text filter and lists
        ' every item whose Data is 'ITM'.
        Me.gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM'  order by ItemNmE"
        Me.gridtxtitemnm.fieldnm = "ItemNmE"
        Me.gridtxtitemnm.TabNm = "MstItm"

        Me.GridtxtitemCate.DbQuery = "select Name,MstID from MstGen Where MstName='ITEM CATEGORY' and Name like '" & Replace(Me.GridtxtitemCate.TextBox1.Text, "'", "''") & "%' order by Name"
        Me.GridtxtitemCate.fieldnm = "Name"
        Me.GridtxtitemCate.TabNm = "MstGen"

        ' Runs on every load and touches every null row in TrnMINL, not just this report's rows.
        sql = "update TrnMINL set  POEntNo = 0 where POEntNo is null"
        cn1.Execute(sql)
        rbPurUnitWise.Checked = True

        '' SET DATE TO DATETIMEPICKER
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            ' When the server date falls inside the from/to range, the end date becomes the server
            ' date. Otherwise the full range end is used.
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Text = CStr(todate)
        End If



        ' A missing value (empty string) and "WIN" both give "WIN". Any other stored text is shown
        ' unchanged.
        sValue = INIRead(sPath, "SWI_RPT_Type", "SWI RPT Type", "")
        If sValue = "WIN" Then
            Me.ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            Me.ComboBox1.Text = "WIN"
        Else
            Me.ComboBox1.Text = sValue
        End If

        ' Same defaulting as the report type: an empty value falls back to "25".
        sValue = INIRead(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "")
        If sValue = "25" Then
            Me.ItmSZ.Text = "25"
        ElseIf sValue = "" Then
            Me.ItmSZ.Text = "25"
        Else
            Me.ItmSZ.Text = sValue
        End If

        Call Get_Right(UserCode, MDIParent1.StockWiseItemReportToolStripMenuItem.Tag, branch, 1, URights)

        Dim str As String = ""

        ' Each granted right adds one letter, so a user with only Add and Printing sees "AP".
        If URights.Add = 1 Then str = str + "A"
        If URights.Edit = 1 Then str = str + "E"
        If URights.Del = 1 Then str = str + "D"
        If URights.Fshow = 1 Then str = str + "F"
        If URights.VEIW = 1 Then str = str + "V"
        If URights.Printing = 1 Then str = str + "P"

        LblRight.Text = str


        ' A user without the printing right cannot start the report from this button.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent so that the controls frmset works on already exist.
        Call frmset(Me)
    End Sub

    Private Sub Frm_StockWiseItemReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    Private Sub chkitemwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemwise.CheckedChanged
        If chkitemwise.Checked = True Then
            Me.gridtxtitemnm.Enabled = True
            Me.gridtxtitemnm.TextBox1.Focus()
        Else
            ' Unchecking disables the lookup, empties its text so no item filter remains, and
            ' calls gridvis on it. The group and category handlers below do the same.
            Me.gridtxtitemnm.Enabled = False
            Me.gridtxtitemnm.TextBox1.Text = ""
            Me.gridtxtitemnm.gridvis()
        End If
    End Sub
    Private Sub chkitemgroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemgroup.CheckedChanged
        If chkitemgroup.Checked = True Then
            Me.GridtxtitemGroup.Enabled = True
            Me.GridtxtitemGroup.TextBox1.Focus()
        Else
            Me.GridtxtitemGroup.Enabled = False
            Me.GridtxtitemGroup.TextBox1.Text = ""
            Me.GridtxtitemGroup.gridvis()
        End If
    End Sub

    Private Sub chkitemcate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemcate.CheckedChanged
        If chkitemcate.Checked = True Then
            Me.GridtxtitemCate.Enabled = True
            Me.GridtxtitemCate.TextBox1.Focus()
        Else
            Me.GridtxtitemCate.Enabled = False
            Me.GridtxtitemCate.TextBox1.Text = ""
            Me.GridtxtitemCate.gridvis()
        End If
    End Sub

    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again at click time, so the button alone does not decide whether
        ' printing runs.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        ' The order matters. Take a row with prate 0 and rate 0 whose matching TrnMINL row ('c',
        ' same autono and item) has newrate 12. The first update leaves prate at 0, the second
        ' sets rate to 12, and the third sets prate to 12. With no matching row, rate stays 0.
        sql = "update trnsubissuel set prate=rate where prate = 0"
        cn1.Execute(sql)
        sql = "update trnsubissuel set rate= "
        sql = sql + "isnull((select newrate from trnminl where iseditdel='c' and trnsubissuel.atonominl=trnminl.autono "
        sql = sql + " and trnminl.cditem=trnsubissuel.cditem),0) where trnsubissuel.rate=0 "
        cn1.Execute(sql)
        cn1.Execute("update trnsubissuel set prate=rate where prate = 0")
        ' Statement and daily options share itm_Sto_Stmt. Detail needs an item name. Any other
        ' choice runs Inw_Itm_Sum.
        If rbstatement.Checked = True Or RbDailyTrj.Checked = True Then
            itm_Sto_Stmt()
        ElseIf rbdetail.Checked = True Then
            ' The detail report is for one item, so it stops and returns focus to the lookup when
            ' no name is entered.
            If gridtxtitemnm.TextBox1.Text = "" Then
                MsgBox("Please Enter The Item Name !", , MsgTitle)
                gridtxtitemnm.TextBox1.Focus()
                Exit Sub
            End If
            Itm_Sto_Det(gridtxtitemnm.TextBox1.Text, dtpickerfrom.Text, dtpickerto.Text)
        Else
            Inw_Itm_Sum()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
End Class
End Namespace
