' Records a proposed new minimum and maximum rate for an item as a pending ('P') row in
' TrnItemRate, and can optionally queue an SMS about it for an approver. Load reads a property
' flag that decides whether the SMS checkbox is shown and whether the approver row is fetched into
' SMSApproval. Load also sets up the item lookup grid and the user's rights. Picking an item fills
' its code and current rates, and Enter moves focus through the fields. Save validates the input
' and offers to cancel any pending entry for the item. It then gets the next entry number through
' the shared CdEntNo field, inserts the row, runs gen_sms_string, and finally clears the form.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_ItemRate
    ''' <summary>
    ''' Set by codegenerate and read by btnsave1_Click; an empty value means no entry number could
    ''' be produced.
    ''' </summary>
    Dim CdEntNo As String = ""
    Dim cmd As New SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim URights As URR
    Dim AppRate_sms As String
    Dim sms_string As String
    Dim SMSApprovalName As String = ""
    ''' <summary>
    ''' Filled once at load, and only when SMS approval is enabled; gen_sms_string reads just its
    ''' first row.
    ''' </summary>
    Dim SMSApproval As New DataSet
    Dim i As Integer
    Dim SMSMobileNumber As String = ""
    Dim SName As String = ""
    Dim EntTyp As String = ""

    Private Sub Frm_ItemRate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppRate_sms = Get_Property("AppRate_Through_SMS", "Item", "0")
        ' When the flag is off, the checkbox is hidden and unchecked, so gen_sms_string exits
        ' early and never touches the unfilled SMSApproval.
        If AppRate_sms = 1 Then
            chksendsms.Visible = True
            cn.Close()
            ' Takes one user with add and show rights on menu ID 116, ordered by POAppLim
            ' ascending, so the lowest limit comes first.
            sql = "SELECT  TOP 1 U.UserID, M.UserNm, U.POAppLim, M.Mobile FROM  URights U INNER JOIN MstAddUser M ON U.UserID = M.CdUser WHERE (U.MenuID = 116) AND (U.UAdd = 1) AND (U.Fshow = 1) ORDER BY U.POAppLim"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            Dim da As New SqlDataAdapter(sql, cn)
            da.Fill(SMSApproval)
        Else
            chksendsms.Visible = False
            chksendsms.Checked = False
        End If
        ' Shown as dd/MM/yyyy; the save step later re-formats this text for the insert.
        txtDate.Text = VB6.Format(ServerDateTime, "dd/MM/yyyy")
        ' Lists only approved items not marked inactive; the Reorderlvl and Rate columns feed the
        ' current min and max boxes in TTextChanged.
        gridtxtItemName.DbQuery = "Select ItemNme,CdItem,Reorderlvl,Rate from MstItm where approve='1' and ChkActInact<>'1' Order By ItemNme"
        gridtxtItemName.fieldnm = "ItemNme"
        gridtxtItemName.TabNm = "MstItm"
        gridtxtItemName.CheckValue = True
        Get_Right(UserCode, MenuItm.Tag, branch, 1, URights)
        Dim tmpstring As String = ""
        ' Builds a letter per granted right, e.g. Add, Edit and View give "AEV".
        If URights.Add = 1 Then tmpstring = tmpstring + "A"
        If URights.Edit = 1 Then tmpstring = tmpstring + "E"
        If URights.Del = 1 Then tmpstring = tmpstring + "D"
        If URights.Fshow = 1 Then tmpstring = tmpstring + "F"
        If URights.VEIW = 1 Then tmpstring = tmpstring + "V"
        If URights.Printing = 1 Then tmpstring = tmpstring + "P"
        LblRight.Text = tmpstring
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Saving needs either Add or Edit; deleting needs Del.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so the designer controls already exist.
        frmset(Me)
    End Sub


    Private Sub Frm_ItemRate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Frm_ItemRate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        gridtxtItemName.TextBox1.Focus()
    End Sub

    Private Sub gridtxtItemName_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtItemName.TKeyPress
        Dim ItCat As String
        ' On Enter, the category is looked up by exact item name, and a missing item leaves the
        ' label blank. Focus moves to the new minimum even when no name was typed.
        If e.KeyChar = Chr(13) Then
            If gridtxtItemName.TextBox1.Text <> "" Then
                sql = "Select MstItm.ItCate from MstItm where MstItm.ItemNme =@ItemNme "
                cn.Close()
                cn.Open()
                cmd.CommandText = sql
                cmd.Connection = cn
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ItemNme", gridtxtItemName.TextBox1.Text)
                dr = cmd.ExecuteReader()
                ItCat = ""
                If dr.Read() Then
                    ItCat = NullStr(dr.Item(0))
                End If
                lblcatagory.Text = ItCat.ToString
            End If
            txtNewMinRate.Focus()
        End If
    End Sub

    Private Sub gridtxtItemName_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridtxtItemName.TTextChanged
        If gridtxtItemName.TextBox1.Text <> "" Then
            ' Reads the grid's current row: Reorderlvl is shown as the current minimum rate and
            ' Rate as the current maximum.
            txtItemCode.Text = NullStr(gridtxtItemName.DataGridView1.Item("CdItem", gridtxtItemName.DataGridView1.CurrentRow.Index).Value)
            txtCurMinRate.Text = NullNum(gridtxtItemName.DataGridView1.Item("Reorderlvl", gridtxtItemName.DataGridView1.CurrentRow.Index).Value)
            txtCurMaxRate.Text = NullNum(gridtxtItemName.DataGridView1.Item("Rate", gridtxtItemName.DataGridView1.CurrentRow.Index).Value)
        Else
            txtCurMinRate.Text = ""
            txtCurMaxRate.Text = ""
        End If
    End Sub

    Private Sub txtNewMinRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewMinRate.KeyPress
        ' Each keystroke is replaced by the character whose code onlynum returns, so the Enter
        ' test below sees the replaced key.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If e.KeyChar = Chr(13) Then
            txtNewMaxRate.Focus()
        End If
    End Sub

    Private Sub txtNewMaxRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewMaxRate.KeyPress
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
        If e.KeyChar = Chr(13) Then
            ' Val turns an empty box into 0, so min 50 with max 40 shows the message and keeps
            ' focus, while equal values pass.
            If Val(txtNewMinRate.Text) <= Val(txtNewMaxRate.Text) Then
                btnsave1.Focus()
            Else
                MsgBox("Enter Maximum Rate >= Minimum Rate ")
                txtNewMaxRate.Focus()
            End If
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub


    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        'Check whether Item Name is Entered or not
        If gridtxtItemName.TextBox1.Text = "" Then
            MsgBox("Enter Item Name")
            Exit Sub
        End If
        If txtNewMinRate.Text.Trim = "" Then
            MsgBox("Enter MinRate ")
            Exit Sub
        End If
        If txtNewMaxRate.Text.Trim = "" Then
            MsgBox("Enter MaxRate ")
            Exit Sub
        End If

        ' A minimum of 0, or non-numeric text that Val reads as 0, is refused; a zero maximum with
        ' a positive minimum is caught by the next check.
        If Val(txtNewMinRate.Text) = 0 Then
            MsgBox("Enter New Minimum Rate ", , MsgTitle)
            txtNewMinRate.Focus()
            Exit Sub
        End If
        If Val(txtNewMinRate.Text) > Val(txtNewMaxRate.Text) Then
            MsgBox("Enter Maximum Rate >= Minimum Rate ", , MsgTitle)
            txtNewMaxRate.Focus()
            Exit Sub
        End If
        ' Allows one pending entry per item: the user either marks every pending row for the item
        ' as 'C', or stops without inserting.
        sql = "Select CdItem From TrnItemRate Where CdItem=@CdItem and Approve='P' "
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CdItem", txtItemCode.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If MsgBox("Entry Exist for Same Item Name !!! Clear It ? ", vbYesNo, MsgTitle) = vbYes Then
                sql = "Update TrnItemRate Set Approve = 'C' Where CdItem = @CdItem and Approve='P'"
                cmd = New SqlClient.SqlCommand(sql, cn)
                ' The item code is taken from the reader before cn.Close on the next line ends the
                ' reader.
                cmd.Parameters.AddWithValue("@CdItem", dr("CdItem"))
                cn.Close()
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
                MsgBox("Entry Cleared for Same Item Name ", , MsgTitle)
            Else
                MsgBox("Data Not Inserted ", , MsgTitle)
                Exit Sub
            End If
        End If
        cn.Close()
        ' Fills CdEntNo; codegenerate opens and closes cn itself.
        codegenerate()
        If CdEntNo = "" Then
            MsgBox("Data Not Inserted ", , MsgTitle)
            Exit Sub
        End If
        ' The entry number, user code and host are placed into the SQL text directly, while date,
        ' item and rates go as parameters; 'P' marks the row pending.
        sql = "Insert Into TrnItemRate (Entno,ItDate,CdItem,MinRate,MaxRate,Approve,CdUser,Host) Values (" & CdEntNo & ",@ItDate,@CdItem,@MinRate,@MaxRate,'P'," & UserCode & "," & host1 & ")"
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Re-formats the displayed date into a day/abbreviated-month/year string.
        cmd.Parameters.AddWithValue("@ItDate", VB6.Format(txtDate.Text, "dd/MMM/yyyy"))
        cmd.Parameters.AddWithValue("@CdItem", txtItemCode.Text)
        cmd.Parameters.AddWithValue("@MinRate", Val(txtNewMinRate.Text))
        cmd.Parameters.AddWithValue("@MaxRate", Val(txtNewMaxRate.Text))
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()
        cn.Close()
        MsgBox("Data Inserted Succesfully ", , MsgTitle)
        ' Must run before clear, because the message text is built from the text boxes that clear
        ' empties.
        gen_sms_string()
        clear()
    End Sub

    Sub codegenerate()
        Try
            ' Entry numbers carry the branch in their leading digits. For branch 3 under integer
            ' division, 3000007/1000000 = 3, so the row matches and the next number is 3000008.
            ' Read Uncommitted also lets the query see rows other sessions have not yet committed.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnItemRate where EntNo/1000000=@Branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim clcd As String = Convert.ToString(cmd.ExecuteScalar)
            If clcd = "" Then
                ' The first number for a branch is the branch followed by six digits, e.g. branch
                ' 3 gives "3000001".
                CdEntNo = branch & "000001"
            Else
                ' A value above Int32.MaxValue makes Convert.ToInt32 throw, which leaves CdEntNo
                ' empty in the Catch.
                CdEntNo = (Convert.ToInt32(clcd) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any error CdEntNo is left empty, and the caller then skips the insert.
            CdEntNo = ""
            ex.ToString()
        End Try
        cn.Close()
    End Sub

    Sub clear()
        gridtxtItemName.TextBox1.Text = ""
        gridtxtItemName.gridvis()
        txtNewMinRate.Text = ""
        txtNewMaxRate.Text = ""
        txtCurMinRate.Text = ""
        txtCurMaxRate.Text = ""
        txtItemCode.Text = ""
        gridtxtItemName.TextBox1.Focus()
    End Sub

    Private Sub btnnew1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clear()
    End Sub

    Sub gen_sms_string()
        ' The checkbox can only be checked when SMS approval was enabled at load.
        If chksendsms.Checked = False Then Exit Sub

        Dim scmd1 As SqlCommand
        scmd1 = New SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
        scmd1.Parameters.AddWithValue("@CmpNo", branchno)
        cn.Close()
        cn.Open()
        SName = NullStr(scmd1.ExecuteScalar)
        cn.Close()
        Dim str As String
        str = ""
        ' Produces text like {ABC:AR:101:Sugar,Min Prize:10,Max Prize:12}, with the company short
        ' name, the code "AR", the item code, the item name and the new rates.
        str = str & "{"
        str = str & SName
        str = str & ":"
        str = str & "AR"
        str = str & ":"
        str = str & txtItemCode.Text
        str = str & ":" & gridtxtItemName.TextBox1.Text.Trim()
        str = str & ","
        str = str & "Min Prize"
        str = str & ":" & txtNewMinRate.Text.Trim()
        str = str & ","
        str = str & "Max Prize"
        str = str & ":" & txtNewMaxRate.Text.Trim()
        str = str & "}"

        ' Stops after the first row. An empty table leaves the name and number holding their
        ' earlier values, which start as "".
        For i = 0 To SMSApproval.Tables(0).Rows.Count - 1
            SMSApprovalName = NullStr(SMSApproval.Tables(0).Rows(i)("UserNm"))
            SMSMobileNumber = NullStr(SMSApproval.Tables(0).Rows(i)("Mobile"))
            Exit For
        Next

        MsgBox(str & vbCr & " Character : " & str.Length & vbCr & " Send To : " & SMSApprovalName & vbCr & " Mobile : " & SMSMobileNumber, , MsgTitle)
        ' Deletes any unsent row for the same company, EntNo and type, meaning Status is not 'Y'
        ' or is null, then inserts the new one in the same batch. EntNo here is given the item
        ' code, not the entry number.
        sql = "Delete From SMS001.DBO.SendSMS Where CmpShortName=@SName and EntNo=@EntNo and EntTyp='AR' and (Status<>'Y' or Status is Null)"
        sql = sql & vbCr & "Insert Into SMS001.DBO.SendSMS (CmpShortName,MobileNo,EntTyp,EntNo,SMSText,Rdt,Status) Values(@SName,@MobileNo,'AR',@EntNo,@SMSText,Getdate(),'')"
        CmdCommit.CommandText = sql
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@SName", SName)
        CmdCommit.Parameters.AddWithValue("@EntNo", txtItemCode.Text)
        CmdCommit.Parameters.AddWithValue("@MobileNo", SMSMobileNumber)
        CmdCommit.Parameters.AddWithValue("@SMSText", str)
        ' Runs through the separate ConCommit connection rather than cn.
        ConCommit.Close()
        ConCommit.Open()
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()
    End Sub

End Class
End Namespace
