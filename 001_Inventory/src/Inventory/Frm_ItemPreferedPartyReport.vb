' Builds a report of the parties linked to each item in a user-chosen set of active items, and
' outputs it as HTML, plain text or Excel according to a format remembered in an INI file. The
' user fills a sorted checked list in one of two ways: by typing exact item names, which are
' checked against MstItm, or by loading every active item at once. Printing turns the checked
' names into item codes and joins the item rows to their party links and ledger details. It then
' records the report's column layout in R_Set1 and passes the result to the export routine for the
' chosen format. The user's rights, read on load, decide whether printing is allowed.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_ItemPreferedPartyReport
    ''' <summary>
    ''' Comma-separated list of item codes built by the print handler and placed inside the SQL IN
    ''' clause; it is reset to empty on every print.
    ''' </summary>
    Dim hfqry As String
    ''' <summary>
    ''' Heading lines passed to the export routines: t1 is the company name, t2 the report title and
    ''' t3 the print time; t4 and t5 are passed as they stand.
    ''' </summary>
    Dim t1 As String, t2 As String, t3 As String, t4 As String, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim dt As String
    Dim type(1000) As String
    Dim nm(1000) As String
    Dim bal(1000) As Double
    Dim tempbal As Double = 0
    Dim DRCR As String = ""
    Dim DRC As String
    Dim temno As Integer
    Dim hfqry1 As String
    ''' <summary>
    ''' INI file that keeps the chosen output format between sessions, under the
    ''' ItemPrefered_RPT_Type section.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim CdOpn As String = ""
    ''' <summary>
    ''' Filled by Get_Right on load and read again by the print handler.
    ''' </summary>
    Dim URights As URR

    Private Sub ItemPreferedPartyReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        condb()

        CenterForm(Me)
        ServerDate()
        gridtxtItem.TabNm = "MstItm"
        gridtxtItem.fieldnm = "ItemNme"
        gridtxtItem.DbQuery = "select distinct MstItm.ItemNme from MstItm WHERE MstItm.ChkActInact=0 order by MstItm.ItemNme"
        ChkSelectAll.Sorted = True

        ' An empty or missing setting falls back to WIN. Setting ComboBox1.Text can raise
        ' TextChanged, whose handler writes the value back to the same INI key.
        sValue = INIRead(sPath, "ItemPrefered_RPT_Type", "ItemPrefered RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        Get_Right(UserCode, MDIParent1.ItemPreferedPartyToolStripMenuItem.Tag, branch, 1, URights)
        Dim I As String = ""

        ' Builds a letter code of the granted rights for LblRight. For example, Add, View and
        ' Printing give "AVP".
        If URights.Add = 1 Then I = I & "A"
        If URights.Edit = 1 Then I = I & "E"
        If URights.Del = 1 Then I = I & "D"
        If URights.Fshow = 1 Then I = I & "F"
        If URights.VEIW = 1 Then I = I & "V"
        If URights.Printing = 1 Then I = I & "P"

        LblRight.Text = I

        ' Without the Printing right the print button is disabled; the click handler repeats this
        ' check.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If

    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Unchecking clears the typed item text and disables the entry control. It does not remove
    ''' names already in the checked list.
    ''' </summary>
    Private Sub chkledger_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItem.CheckedChanged
        If chkItem.Checked Then
            gridtxtItem.Enabled = True
            gridtxtItem.TextBox1.Focus()
        Else
            gridtxtItem.Enabled = False
            gridtxtItem.TextBox1.Text = ""
            gridtxtItem.gridvis()
        End If
        Exit Sub
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub gridtxtItem_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtItem.TKeyPress
        ' On Enter, an empty entry only returns focus. Otherwise the typed name is added only if
        ' it matches an active item in MstItm exactly.
        If Asc(e.KeyChar) = Keys.Enter Then
            If gridtxtItem.TextBox1.Text = "" Then
                gridtxtItem.Focus()
                Exit Sub
            End If
            ' FindStringExact matches a listed item with exactly the typed text, ignoring case.
            ' An item is therefore not added when an existing entry has the same text.
            If ChkSelectAll.FindStringExact((gridtxtItem.TextBox1.Text)) > -1 Then
                gridtxtItem.TextBox1.Text = ""
                gridtxtItem.Focus()
                Exit Sub
            End If
            sql = "select distinct MstItm.ItemNme from MstItm WHERE MstItm.ChkActInact=0 and ItemNme = @ItemNme order by MstItm.ItemNme "
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNme", gridtxtItem.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' When no active item has this name, the handler leaves the text in place and adds
            ' nothing.
            If dr.HasRows = True Then
            Else
                Exit Sub
            End If
            Dim I As Integer = ChkSelectAll.Items.Count
            ' Because Sorted is set on load, Add inserts the name in alphabetical position rather
            ' than at the end, so the new entry's index has to be found afterwards.
            ChkSelectAll.Items.Add(gridtxtItem.TextBox1.Text)
            Dim foundIndex As Integer = -1
            ' The check above guarantees no other entry has this text, so the match found
            ' here is the item just added.
            foundIndex = ChkSelectAll.FindStringExact(gridtxtItem.TextBox1.Text)
            If foundIndex > -1 Then
                ChkSelectAll.SetItemChecked(foundIndex, True)
            End If
            gridtxtItem.TextBox1.Text = ""
            gridtxtItem.Focus()
        End If
    End Sub

    Private Sub rbtLSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLSelectAll.CheckedChanged
        Dim I As Integer
        Dim J As Integer = ChkSelectAll.Items.Count
        If rbtLSelectAll.Checked = True Then
            ' The loop runs up to J only so it can exit there, which makes indices 0 to J-1 the
            ' ones changed. An empty list exits at once. For example, with 3 items, indices 0, 1
            ' and 2 are checked.
            For I = 0 To J
                If I = J Then
                    Exit Sub
                End If
                ChkSelectAll.SetItemChecked(I, True)
            Next
        End If
    End Sub

    Private Sub rbtLUnselectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLUnselectAll.CheckedChanged
        Dim I As Integer
        Dim J As Integer = ChkSelectAll.Items.Count
        If rbtLUnselectAll.Checked = True Then
            For I = 0 To J
                If I = J Then
                    Exit Sub
                End If
                ChkSelectAll.SetItemChecked(I, False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Each panel and the form repaint their borders through shared helpers on every Paint event.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub Panel16_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel16.Paint
        GropboxRePaint(Panel16)
    End Sub

    Private Sub ItemPreferedPartyReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' Stores the format as soon as it changes, writing WIN when the box is cleared.
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "ItemPrefered_RPT_Type", "ItemPrefered RPT Type", "WIN")
        Else
            INIWrite(sPath, "ItemPrefered_RPT_Type", "ItemPrefered RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again on click, so a print started by other means still needs the
        ' Printing right.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        Dim rsRs As New ADODB.Recordset
        Dim rPSet1 As New ADODB.Recordset
        Dim filter As String

        filter = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
        rsRs.Open(filter, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' The company name comes from the first MstCmp row; when the table is empty, t1 keeps any
        ' earlier value.
        If Not rsRs.EOF Then t1 = rsRs.Fields("CmpNme").Value
        t2 = "Item - Prefered Party Report "
        hfqry = ""
        rsRs.Close()
        ' At least one checked item is required before any codes are looked up.
        If ChkSelectAll.CheckedItems.Count <= 0 Then
            MsgBox("Item Not Selected ", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        Dim I As Integer

        ' Each checked name is turned into its CdItem and appended. For example, codes 12 and 15
        ' give "12,15". A name whose lookup gives an empty code is skipped, and if every lookup is
        ' empty the report stops with a message.
        For I = 0 To ChkSelectAll.CheckedItems.Count - 1
            filter = "select CdItem From MstItm Where ItemNme = @ItemNme"
            cmd = New SqlCommand(filter, cn)
            cmd.Parameters.AddWithValue("@ItemNme", ChkSelectAll.CheckedItems.Item(I).ToString)
            cn.Close()
            cn.Open()
            Dim code As String = Trim(cmd.ExecuteScalar)
            If code = "" Then
            ElseIf hfqry = "" Then
                hfqry = code
            Else
                hfqry = Trim(hfqry) & "," & code
            End If

            cn.Close()
        Next
        If hfqry = "" Then
            MsgBox(" Record Not Found ", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The right outer join keeps every selected item even when it has no link in MstItmL. For
        ' such items the missing ledger makes the Party column "***** No Party *****". Rows are
        ' ordered by ledger name, and in SQL Server ascending order the unlinked items, whose
        ' ledger name is NULL, come first.
        filter = "Select MstItmL.CdPartyNm,isnull(MstLedger.LedNme+ '   City:-' +MstLedger.City,'***** No Party *****') As Party,MstItm.CdItem,MstItm.ItemNme ,MstLedger.Address1,MstLedger.Address2,MstLedger.City,MstLedger.District,MstLedger.State from MstItmL right outer Join MstItm on MstItmL.CdItem =MstItm.CdItem left outer Join MstLedger On MstLedger.CdLed=MstItmL.CdPartyNm Where MstItm.CdItem in (" & hfqry & ") Order By MstLedger.LedNme,MstItm.ItemNme"
        rsRs.Open(filter, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rsRs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            rsRs.Close()
        Else
            ' Old layout rows for this report are deleted first, so each print inserts exactly the
            ' item code and item name columns before they are read back in AutoNo order.
            cn1.Execute("Delete From R_Set1 where reportname='ItmRefer'")
            Inst_RSet1("CdItem", "Item Code", 8, 1, "T", "L", 1, "", "count+Party", "", "", "", "", "", "", "ItmRefer", "N", "")
            Inst_RSet1("ItemNme", "Item Name", 50, 2, "T", "L", 1, "", "", "", "", "", "", "", "", "ItmRefer", "N", "")
            filter = ("select * from R_Set1 where reportname='ItmRefer' Order By AutoNo")
            rPSet1.Open(filter, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rPSet1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                rPSet1.Close()
                rsRs.Close()
                Exit Sub
            End If

            ' The layout must be applied before any of the export calls below use rsRs.
            ks002Lib.Set_Repot_Format(rPSet1)

            iERepoFileName = "C:\temp1\3.html"

            ServerDate()

            ' Only WIN, DOS and EXCEL produce output. Any other text skips the export, but both
            ' recordsets are still closed.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(rsRs, "C:\temp1\3.html", t1, t2, t3, t4, t5, 1, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")
                ' The HTML view opens in FrmBrowser with PL set to "L" after the export writes the
                ' file.
                FrmBrowser.PL = "L"
                FrmBrowser.Show()

            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(rsRs, "C:\temp1\3.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                ' The text file written just above is handed to dpnt.exe in the same folder.
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")

            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(rsRs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If
            rsRs.Close()
            rPSet1.Close()
        End If

    End Sub

    Private Sub Frm_ItemPreferedPartyReport_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Focus goes to the item entry once the form is shown, so names can be typed at once.
        gridtxtItem.Focus()
    End Sub

    Private Sub btnAllItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllItem.Click
        ' Replaces the current list with every active item, each one checked. If the query returns
        ' no rows, the list is left empty.
        ChkSelectAll.Items.Clear()
        sql = "select distinct MstItm.ItemNme from MstItm WHERE MstItm.ChkActInact=0 order by MstItm.ItemNme "
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
        Else
            Exit Sub
        End If
        While dr.Read = True
            ChkSelectAll.Items.Add(dr.Item(0))
            Dim foundIndex As Integer = -1
            ' FindString matches by prefix, ignoring case, and returns the first such entry; the
            ' returned index is the one that gets checked.
            foundIndex = ChkSelectAll.FindString(dr.Item(0))
            If foundIndex > -1 Then
                ChkSelectAll.SetItemChecked(foundIndex, True)
            End If
        End While
        btnprint1.Focus()
    End Sub

End Class
End Namespace
