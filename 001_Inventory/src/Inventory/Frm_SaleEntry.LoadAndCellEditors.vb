' Places floating editors over cells of the MSF and MSF1 grids, checks what is typed into them,
' fills item rows from the item, unit and tax masters, and sets up the sale-entry form when it
' loads. The Set routines move an editor onto the current cell and give it focus. checkunit,
' vatcal and msfunit write their results back into fixed columns of the current row. Database work
' shares the form-level cn, cmd and dr, and the routines close and reopen cn around their queries
' so a reader left from an earlier query does not block a new one. Load reads settings from the
' database and an INI file, chooses a column layout through flx_Gr, and resolves the commodity and
' debit/credit ledger codes.
#Region "Imports"
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
''' <summary>
''' This Contact Sales Entry
''' </summary>
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

#End Region

#Region "Variable"

#End Region

#Region "Function"

    ''' <summary>
    ''' Overlays TxtSet on the current MSF cell so editing looks in-place. The grid's cell position
    ''' and size are divided by 15 to turn the grid's cell units into form pixels; for example a
    ''' CellLeft of 1500 puts the box 100 pixels right of the grid's left edge.
    ''' </summary>
    Private Sub SetTextBox()
        ''This Conatins - Setting MaskTextBox(TXTSET) And Grid & Validate The Properties 
        With TxtSet
            .Left = MSF.Left + MSF.CellLeft / 15
            .Top = MSF.Top + MSF.CellTop / 15
            .Height = MSF.CellHeight / 15
            .Width = MSF.CellWidth / 15
            .Visible = True
            .Text = MSF.Text
            ' Home then Shift+End selects all of the copied text, so the first keystroke replaces
            ' it. SendKeys only queues the keys, and they are handled after Focus below, so they
            ' reach TxtSet.
            SendKeys.Send("{Home}+{End}")
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Checks a month/year entry one character at a time. A bad character shows the message but the
    ''' loop goes on, so one entry can raise several messages. Only a non-digit in the year part
    ''' ends the check early. Nothing is returned: callers see only the messages and any padding
    ''' applied to TxtSet.Text.
    ''' </summary>
    Public Sub checkdate()
        ''This Validate Date
        Dim i As Integer = 0
        ' Taken once, before the loop. It is used only by the padding at position 1, where it
        ' counts the characters after the first two, so Substring(2, txtLen) takes the rest of the
        ' text.
        Dim txtLen As Integer = TxtSet.Text.Length - 2
        ' Length is read again on each pass, so after padding the loop also walks the character
        ' that padding added.
        Do Until i = TxtSet.Text.Length
            If i = 0 Then
                ' The first character must be the digit 0 or 1, since it is the tens digit of a
                ' month.
                If Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57 Then
                    If TxtSet.Text.Substring(i, 1) = 0 Or TxtSet.Text.Substring(i, 1) = 1 Then
                        'Do Nothing
                    Else
                        MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            ElseIf i = 1 Then
                ' A separator ('\' or '/') at position 1 means a one-digit month, which is padded
                ' to two digits: "1/2024" becomes "01/2024", and "0/2024" also becomes "01/2024".
                If Asc(TxtSet.Text.Substring(i, 1)) = 92 Or Asc(TxtSet.Text.Substring(i, 1)) = 47 Then
                    If TxtSet.Text.Substring(0, 1) = "0" Then
                        TxtSet.Text = "01" & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, txtLen)
                    Else
                        TxtSet.Text = "0" & TxtSet.Text.Substring(0, 1) & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, txtLen)
                    End If
                ElseIf Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57 Then
                    ' Second month digit: after 0 any digit but 0 (01 to 09), after 1 only 0 to 2
                    ' (10 to 12). These are string comparisons, so 13 fails because "3" sorts
                    ' after "2".
                    If (TxtSet.Text.Substring(0, 1) = "0" And TxtSet.Text.Substring(i, 1) <> "0") Or (TxtSet.Text.Substring(0, 1) = "1" And TxtSet.Text.Substring(i, 1) <= "2") Then
                        'Do Nothing
                    Else
                        MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            ElseIf i = 2 Then
                ' Position 2 must be a separator. Here '-' is accepted as well as '\' and '/'.
                If Asc(TxtSet.Text.Substring(i, 1)) = 92 Or Asc(TxtSet.Text.Substring(i, 1)) = 47 Or Asc(TxtSet.Text.Substring(i, 1)) = 45 Then
                    'Do Nothing
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            Else
                ' From position 3 on, the part after the first separator must be exactly four
                ' characters, as in "01/2024".
                Dim len() As String = TxtSet.Text.Split("/"c, "\"c, "-"c)
                ' len(1) is the text after the first separator. For "01/24" it is "24", which
                ' fails the length check and shows the message once for each of the two remaining
                ' positions.
                If len(1).Length = 4 Then
                    If Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57 Then
                        If TxtSet.Text.Substring(i, 1) >= 0 And TxtSet.Text.Substring(i, 1) <= 9 Then
                            'do nothing

                        Else
                            MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                        End If
                    Else
                        MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                        Exit Sub
                    End If
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Overlays the item lookup box AtxtSet on the current MSF cell and shows the item information
    ''' panel. When g is 1 the box is prefilled from column 4 of row v and v moves on one row, so
    ''' successive calls walk down the grid. Otherwise the box is cleared and g is reset to 0.
    ''' </summary>
    Private Sub SetATextBox()
        ''This Contains - Setting Masktextbox(ATXTSET) & Grid & Validate The Properties
        With AtxtSet
            .Left = MSF.Left + MSF.CellLeft / 15
            .Top = MSF.Top + MSF.CellTop / 15
            .Height = MSF.CellHeight / 15
            .Width = MSF.CellWidth / 15
            .Visible = True
            paniteminfo.Visible = True
            If g = 1 Then
                If MSF.TextMatrix(v, 4) <> "" Then
                    AtxtSet.TextBox1.Text = MSF.TextMatrix(v, 4)
                    v = v + 1
                Else
                    AtxtSet.TextBox1.Text = ""
                    v = v + 1
                End If
            Else
                AtxtSet.TextBox1.Text = ""
                g = 0
            End If
            SendKeys.Send("{Home}+{End}")
            AtxtSet.Focus()
        End With
    End Sub
    ''' <summary>
    ''' Same overlay for TxtSet1 on the MSF1 grid. Here Focus comes before the text is copied, and
    ''' the queued Home/Shift+End still selects the copied text.
    ''' </summary>
    Private Sub SetTextBox1()
        ''This Contains - Setting MaskTextBox(TXTSET) & MSF1 (MSFLEXGRID) And
        ''Validate The Properties.
        With TxtSet1
            .Left = MSF1.Left + MSF1.CellLeft / 15
            .Top = MSF1.Top + MSF1.CellTop / 15
            .Height = MSF1.CellHeight / 15
            .Width = MSF1.CellWidth / 15
            .Visible = True
            .Focus()
            .Text = MSF1.Text
            SendKeys.Send("{home}+{end}")
        End With
    End Sub
    ''' <summary>
    ''' Puts the unit combo cmbunit over the current MSF cell and shows the cell's text in it.
    ''' checkunit later checks the choice and writes it back to the cell.
    ''' </summary>
    Private Sub SetComboBox()
        ''This Conatins - Setting ComboBox(cmbCombo) & Grid & Validate The Properties
        With cmbunit
            .Left = MSF.Left + MSF.CellLeft / 15
            .Top = MSF.Top + MSF.CellTop / 15
            .Height = MSF.CellHeight / 15
            .Width = MSF.CellWidth / 15
            .Visible = True
            .Focus()
            SendKeys.Send("{Home}+{End}")
            .Text = MSF.Text
        End With
    End Sub
    ''' <summary>
    ''' Overlays the machine-number combo and reloads its list through fillcmbMcNo before selecting,
    ''' so the cell value is matched only against the freshly loaded list.
    ''' </summary>
    Private Sub SetComboMcNo()
        ''This Conatins - Setting ComboBox(cmbCombo) & Grid & Validate The Properties
        With cmbMcNo
            .Left = MSF.Left + MSF.CellLeft / 15
            .Top = MSF.Top + MSF.CellTop / 15
            .Height = MSF.CellHeight / 15
            .Width = MSF.CellWidth / 15
            .Visible = True
            .Focus()
            SendKeys.Send("{Home}+{End}")
            fillcmbMcNo()
            .SelectedItem = MSF.Text
        End With
    End Sub
    ''' <summary>
    ''' Fills the tax columns of the current MSF row, but only when chkimtoimvat is checked. It
    ''' finds the item's tax code from the name in AtxtSet. It then takes the rate row for that code
    ''' with the latest date on or before the bill date, and writes TaxRate to column 34 and cess to
    ''' column 39.
    ''' </summary>
    Public Sub vatcal()
        If chkimtoimvat.Checked = True Then
            Dim Date1 As String
            ' The bill date is passed to the query as text in day/abbreviated-month/year form, not
            ' as a date value.
            Date1 = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")
            cmd = New SqlCommand("select ItTxCd from MstItm where itemnme = @itemnme", cn)
            cmd.Parameters.AddWithValue("@itemnme", AtxtSet.TextBox1.Text)
            ' Closing before opening drops any reader still open on the shared connection, because
            ' a new ExecuteReader needs the connection free of open readers.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                ' A null, empty or "0" tax code is treated as having no tax code.
                If IsDBNull(dr.Item(0)) = True OrElse dr.Item(0).ToString = "" OrElse dr.Item(0).ToString = 0 Then
                    itcd = ""
                Else
                    itcd = dr.Item(0).ToString
                End If
            Else
                itcd = ""
            End If

            ' TOP 1 with ORDER BY date1 DESC picks the rate in force on the bill date. With rates
            ' starting on day 1 and day 100, a bill on day 50 gets the day-1 rate.
            cmd = New SqlCommand("select top 1 TaxRate,cess from msttaxl where cdtax = @cdtax and date1 <= @date1 order by date1 desc", cn)
            cmd.Parameters.AddWithValue("@cdtax", itcd)
            cmd.Parameters.AddWithValue("@date1", Date1)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                ' GetDouble does no conversion, so TaxRate and cess must be non-null float
                ' columns. When no rate row is found, columns 34 and 39 keep what they held.
                tr = dr.GetDouble(0)
                ce = dr.GetDouble(1)
                MSF.TextMatrix(MSF.Row, 34) = tr.ToString
                MSF.TextMatrix(MSF.Row, 39) = ce.ToString
            End If
            cn.Close()

        End If
        
    End Sub
    ''' <summary>
    ''' Copies the item's unit into column 8 and its company name into column 14 of the current MSF
    ''' row, using the item name typed in AtxtSet. The item's itsgrcd is used as the mstid of a
    ''' COMPANY NAME entry in mstgen.
    ''' </summary>
    Public Sub msfunit()
        Dim uni As String = ""
        Dim compcod As String = ""
       
        cmd = New SqlCommand("select unit,itsgrcd from mstitm where itemnme=@itemnme", cn)
        cmd.Parameters.AddWithValue("@itemnme", AtxtSet.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            ' GetString needs a non-null text unit. If the item is not found, column 8 keeps its
            ' old value.
            uni = dr.GetString(0)
            compcod = dr.Item(1).ToString
            MSF.TextMatrix(MSF.Row, 8) = uni.ToString
        End If
        cn.Close()

        cmd = New SqlCommand("select name from mstgen where mstid=@mstid and mstname='COMPANY NAME'", cn)
        cmd.Parameters.AddWithValue("@mstid", compcod)
        ' There is no Close first here because the connection was closed just above, after the
        ' item read.
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            ' A company name that is null or a single space writes a blank into column 14. If no
            ' company row is found, column 14 is left as it was.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                MSF.TextMatrix(MSF.Row, 14) = dr.GetString(0)
            Else
                MSF.TextMatrix(MSF.Row, 14) = "".ToString
            End If
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Checks the unit typed in cmbunit against the UNIT entries in MstGen. With no match it only
    ''' warns; with matches, each returned row is compared with the typed text.
    ''' </summary>
    Public Sub checkunit()
        Dim found As Boolean
        sql = "select Name from MstGen where Mstname='UNIT' and name=@name"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@name", cmbunit.Text)
        dr = cmd.ExecuteReader
        ' This first check only tells whether the unit exists. No row is consumed, so the loop
        ' starts from the first row.
        found = dr.HasRows
        If found = False Then
            MsgBox("Invalid Unit Name , Unit Name Not In Database Check It Out The Unit Name !!!", MsgBoxStyle.OkOnly, MsgTitle)

        Else
            found = dr.Read
            Do While found = True
                ' This comparison is exact, so a row that differs from the typed text in any
                ' character reopens the combo over the cell instead of writing the unit into MSF.
                ' Letter case is one such difference, where the database match ignores case.
                If dr.GetString(0) = cmbunit.Text Then
                    MSF.Text = cmbunit.Text
                Else
                    Call SetComboBox()
                End If

                found = dr.Read
            Loop
            cn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets MSF column widths for a sale type: CNo 1 is REGULAR, 2 is PESTISIDE and 3 is FOOD, as
    ''' chosen in Load. A width of 0 hides a column but keeps its data. A shared base layout comes
    ''' first. Each type then hides or shows further columns depending on chkimtoimvat. Any other
    ''' CNo keeps only the base layout.
    ''' </summary>
    Private Sub flx_Gr(ByVal CNo As Byte)

        ''This part Contains - Setting Width For MSF(MSFlexgrid)
        MSF.ColWidth(0) = 0
        MSF.ColWidth(2) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(6) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(13) = 0
        MSF.ColWidth(15) = 0
        MSF.ColWidth(17) = 0
        MSF.ColWidth(19) = 0
        MSF.ColWidth(23) = 0
        MSF.ColWidth(25) = 0
        MSF.ColWidth(27) = 0
        MSF.ColWidth(29) = 0
        MSF.ColWidth(31) = 0
        MSF.ColWidth(33) = 0
        MSF.ColWidth(35) = 0
        MSF.ColWidth(39) = 0
        MSF.ColWidth(40) = 0
        MSF.ColWidth(41) = 0
        MSF.ColWidth(42) = 0
        MSF.ColWidth(43) = 0
        MSF.ColWidth(10) = 0
        MSF.ColWidth(12) = 0
        MSF.ColWidth(14) = 900
        MSF.ColWidth(16) = 900
        MSF.ColWidth(18) = 900
        MSF.ColWidth(20) = 900
        MSF.ColWidth(22) = 900
        MSF.ColWidth(24) = 900
        MSF.ColWidth(26) = 725
        MSF.ColWidth(28) = 900
        MSF.ColWidth(30) = 725
        MSF.ColWidth(32) = 900
        MSF.ColWidth(34) = 725
        MSF.ColWidth(36) = 900
        MSF.ColWidth(37) = 900
        ' With chkimtoimvat unchecked, columns including 34 (where vatcal writes the tax rate) are
        ' hidden. Column 20 is shown at 900 only when changecheck returns 1 for the type's setting
        ' (REGU_, PEST_ or FOOD_FREEPICES).
        If CNo = 1 Then
            If chkimtoimvat.Checked = False Then
                MSF.ColWidth(10) = 0
                MSF.ColWidth(12) = 0
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                MSF.ColWidth(34) = 0
                MSF.ColWidth(36) = 0
                MSF.ColWidth(37) = 0
                MSF.ColWidth(26) = 0
                MSF.ColWidth(28) = 0
                MSF.ColWidth(30) = 0
                MSF.ColWidth(32) = 0
                If Convert.ToInt32(changecheck("REGU_FREEPICES") = 1) Then
                    MSF.ColWidth(20) = 900
                Else
                    MSF.ColWidth(20) = 0
                End If
            Else
                ' With chkimtoimvat checked, REGULAR and FOOD hide columns 14, 16 and 18 while
                ' PESTISIDE shows them, and DispGrid then runs. FOOD also runs DispGrid when
                ' unchecked; the other two types do not.
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                DispGrid()
            End If
        ElseIf CNo = 2 Then
            If chkimtoimvat.Checked = False Then
                MSF.ColWidth(10) = 0
                MSF.ColWidth(12) = 0
                MSF.ColWidth(34) = 0
                MSF.ColWidth(36) = 0
                MSF.ColWidth(37) = 0
                MSF.ColWidth(26) = 0
                MSF.ColWidth(28) = 0
                MSF.ColWidth(30) = 0
                MSF.ColWidth(32) = 0
                If Convert.ToInt32(changecheck("PEST_FREEPICES") = 1) Then
                    MSF.ColWidth(20) = 900
                Else
                    MSF.ColWidth(20) = 0
                End If
            Else
                MSF.ColWidth(14) = 900
                MSF.ColWidth(16) = 900
                MSF.ColWidth(18) = 900
                DispGrid()
            End If
        ElseIf CNo = 3 Then
            If chkimtoimvat.Checked = False Then
                MSF.ColWidth(10) = 0
                MSF.ColWidth(12) = 0
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                MSF.ColWidth(34) = 0
                MSF.ColWidth(36) = 0
                MSF.ColWidth(37) = 0
                MSF.ColWidth(26) = 0
                MSF.ColWidth(28) = 0
                MSF.ColWidth(30) = 0
                MSF.ColWidth(32) = 0
                If Convert.ToInt32(changecheck("FOOD_FREEPICES") = 1) Then
                    MSF.ColWidth(20) = 900
                Else
                    MSF.ColWidth(20) = 0
                End If
                DispGrid()
            Else
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                DispGrid()
            End If

        End If
    End Sub

    Private Sub Frm_SaleEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears AccessibleDescription as the form closes, so it holds nothing from this session
        ' afterward.
        Me.AccessibleDescription = ""
    End Sub

#End Region

#Region "Event"

    ''' <summary>
    ''' Sets up the form: grid look, lookup boxes and their queries, lists and defaults, column
    ''' layout, sort options saved in the INI file, and the commodity and debit/credit note ledger
    ''' codes. The sale-type branch sets Saletype before flx_Gr chooses the layout.
    ''' </summary>
    Private Sub Frm_SaleEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgvPendingOrder.Visible = False
        dgvPendingOrder.AllowUserToAddRows = False
        dgvPendingOrder.ReadOnly = True
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() Then
            ' The property value is read as a float and narrowed to Int16. If no property row
            ' exists, EnggOff keeps its earlier value.
            EnggOff = Convert.ToInt16(dr.GetDouble(0))
        End If

        If EnggOff = 0 Then
            ' Headers are set here only when EnggOff is 0. Each '|' starts a new column, the
            ' leading '<' or '>' aligns it left or right, and the header text follows.
            MSF.FormatString = ">Item Code       |<Sr |>Item No     | |<Item Name                                                | |<Description                                            | |>Unit           | |>Nos.    | |>Rate           | |<MFG. Comp.    | |>Bat.No.         | |<Exp. Dt.      |>Machine No|>Free Pieces      |>Pnd WO Qty |>Quantity    | |>Rate        | |>Disc. %| |>Disc. Amt.| |>Skim % | |>Skim Amt.| |>Vat % | |>Vat Amt.|>Add. Vat|>Amount               |>Add. Per    |>Old Stock      |>Curr. Stock         |>EntNo  |>CDEqpNo "
        End If

        Call UserRights()
        Me.BackColor = bkgcolor
        Me.lblmode.Text = "Insert Mode"

        DGV.BackgroundColor = lbox
        DGV.AllowUserToAddRows = False
        MSF1.BackColorBkg = lbox
        MSF.BackColorBkg = lbox
        GridtxtSalHead.TextBox1.Focus()
        Panel6.Visible = False
        paniteminfo.Visible = False
        CheckedListBox1.Enabled = False
        Gridtxtparty.DbQuery = "Select Distinct PartyNm from TrnSALe Order By PartyNm"
        Gridtxtparty.TabNm = "TrnSALe"
        Gridtxtparty.fieldnm = "PartyNm"
        Gridtxtparty.CheckValue = True
        gridtxtDepartment.DbQuery = "select DISTINCT name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by name"
        gridtxtDepartment.TabNm = "MstGen"
        gridtxtDepartment.fieldnm = "Name"
        gridtxtDepartment.CheckValue = True
        GridtxtRegCol.DbQuery = "select Name from mstgen where MStName = 'REGCOLOUM' Order By mstgen.Name"
        GridtxtRegCol.fieldnm = "Name"
        GridtxtRegCol.CheckValue = True
        GridtxtSalHead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger Where MstLedger.approve='1' and AccTy='SB' Order By MstLedger.LedNme"
        GridtxtSalHead.fieldnm = "LedNme"
        GridtxtSalHead.CheckValue = True
        ' The item lookup query is built once, from whatever TextBox1 holds at load. Single quotes
        ' are doubled so the text stays inside the SQL literal.
        AtxtSet.DbQuery = "Select ItemNme from MstItm where ChkActInact=0  and MstItm.Approve='1' and ItemNo like '" & AtxtSet.TextBox1.Text.Replace("'", "''") & "%' order by ItemNme"
        AtxtSet.fieldnm = "itemnme"
        AtxtSet.CheckValue = True
        gridtxtJVAc.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger Order By MstLedger.LedNme"
        gridtxtJVAc.fieldnm = "LedNme"
        gridtxtJVAc.CheckValue = True
        ''Close SOme Column
        MSF1.ColWidth(5) = 0
        MSF1.ColWidth(6) = 0
        MSF1.ColWidth(8) = 0
        MSF1.ColWidth(7) = 0


        Call CenterForm(Me)
        Call condb()
        Call codegenerate()
        Call fillcombobox()
        Call fillcommodity()
        Call fillbilltype()
        Call fillcmbunit()

        SC1.Language = "VBScript"

        Call changegridtype("GRID_TYPE")
        Call changecommidity("COMMIDITY_TYPE")
        Call changecashbook1("DEFAULT_CASH_BOOK")
        ' The bill date defaults to today. vatcal later uses it to choose the tax rate.
        dtpbilldt.Text = Convert.ToString(Date.Now.Date)
        Call DispGrid()
        Call newdata()
        GridtxtRegCol.TextBox1.Text = "REGULAR"
        cbSaletype.SelectedItem = "REGULAR"
        ' cbSaletype has just been set to REGULAR, so normally Saletype becomes RL with layout 1.
        ' The other branches map PESTISIDE to PD with layout 2, and FOOD to FD with layout 3.
        If cbSaletype.Text = "REGULAR" Then
            Saletype = "RL"
            flx_Gr(1)
        ElseIf cbSaletype.Text = "PESTISIDE" Then
            Saletype = "PD"
            flx_Gr(2)
        ElseIf cbSaletype.Text = "FOOD" Then
            Saletype = "FD"
            flx_Gr(3)
        End If
        rbbilldate.Checked = True
        sValue = INIRead(sPath, "SAL_Type", "Type", "")

        ' Both branches end with cmbEntryType showing the saved value.
        If sValue = "Direct" Then
            cmbEntryType.Text = "Direct"
        Else
            cmbEntryType.Text = sValue
        End If

        sValue = INIRead(sPath, "OrderBy", "Sal_Party", "False")
        If CBool(sValue) = True Then
            rbparty.Checked = True
        Else
            rbparty.Checked = False
        End If

        ' The bill-date default is the opposite of the party choice just read, so with no saved
        ' bill-date entry, bill date is checked exactly when party is not. The order options are
        ' applied as party, bill date, bill number, amount, so a later True is set last.
        sValue = INIRead(sPath, "OrderBy", "Sal_billdate", CStr(Not rbparty.Checked))
        If CBool(sValue) = True Then
            rbbilldate.Checked = True
        Else
            rbbilldate.Checked = False
        End If

        sValue = INIRead(sPath, "OrderBy", "Sal_billno", "False")
        If CBool(sValue) = True Then
            rbbillno.Checked = True
        Else
            rbbillno.Checked = False
        End If

        sValue = INIRead(sPath, "OrderBy", "Sal_Amount", "False")
        If CBool(sValue) = True Then
            rbamt.Checked = True
        Else
            rbamt.Checked = False
        End If

        sValue = INIRead(sPath, "DateWise", "Sal_CHDate", "False")
        If CBool(sValue) = True Then
            chkdate.Checked = True
        Else
            chkdate.Checked = False
        End If

        ' When nothing is saved, ascending defaults to True and descending to False.
        sValue = INIRead(sPath, "Asc/Desc", "Sal_ASC", "True")
        If CBool(sValue) = True Then
            rbasc.Checked = True
        Else
            rbasc.Checked = False
        End If

        sValue = INIRead(sPath, "Asc/Desc", "Sal_DESC", "False")
        If CBool(sValue) = True Then
            rbdes.Checked = True
        Else
            rbdes.Checked = False
        End If
        cmbbilltype.Text = "TAX"
        cmbtype.SelectedItem = "CREDIT"
        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = 'Sale' Order by Mstid ", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' CommId takes the lowest matching mstid because of the ORDER BY. Without a Sale
        ' commodity, loading stops after the message, which skips the debit/credit ledger codes,
        ' hiding Panel9 and the second UserRights call.
        If dr.Read = True Then
            CommId = dr.GetInt32(0)
        Else
            MsgBox("Enter Commodity For Sale", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        cn.Close()
        cmd = New SqlCommand("Select CdLed From MstLedger Where LedNme = 'DEBIT NOTE'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            ' Ledger code of DEBIT NOTE; it is left unchanged if that ledger does not exist. The
            ' same holds for CREDIT NOTE below.
            CdDebit = dr.Item("CdLed").ToString

        End If
        cn.Close()
        cmd = New SqlCommand("Select CdLed From MstLedger Where LedNme = 'CREDIT NOTE'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            CdCredit = dr.Item("CdLed").ToString

        End If
        cn.Close()
        Panel9.Visible = False
        Me.lblassval.RightToLeft = Windows.Forms.RightToLeft.No
        UserRights()
    End Sub
    ''' <summary>
    ''' Loads this user's rights for the sale-entry menu item and branch into URights, then shows
    ''' them as letters in LblRight in the order A, E, D, F, V, P. For example, Add, Edit and
    ''' Printing alone give "AEP". Delete is enabled unless Del is 0, and Save is disabled only when
    ''' both Add and Edit are 0.
    ''' </summary>
    Public Sub UserRights()
        Get_Right(UserCode, MDIParent1.SaleEntryToolStripMenuItem.Tag, branch, 1, URights)
        Dim Rlabel As String = ""
        If URights.Add = 1 Then Rlabel = Rlabel & "A"
        If URights.Edit = 1 Then Rlabel = Rlabel & "E"
        If URights.Del = 1 Then Rlabel = Rlabel & "D"
        If URights.Fshow = 1 Then Rlabel = Rlabel & "F"
        If URights.VEIW = 1 Then Rlabel = Rlabel & "V"
        If URights.Printing = 1 Then Rlabel = Rlabel & "P"
        LblRight.Text = Rlabel
        btndelete.Enabled = IIf(URights.Del = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then btnsave.Enabled = False Else btnsave.Enabled = True
    End Sub
#End Region
    ''' <summary>
    ''' Appends SALE TYPE names to cmbbilltype without clearing the list, so a second call adds the
    ''' names again.
    ''' </summary>
    Public Sub fillbilltype()
        sql = "select Name from MstGen Where MstName='SALE TYPE'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            cmbbilltype.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub
    ''' <summary>
    ''' Appends UNIT names to the cmbunit list used by SetComboBox. The list is not cleared first,
    ''' so a second call adds the names again.
    ''' </summary>
    Public Sub fillcmbunit()
        sql = "select Name from MstGen where Mstname='UNIT'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            cmbunit.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub
   
    
End Class
End Namespace
