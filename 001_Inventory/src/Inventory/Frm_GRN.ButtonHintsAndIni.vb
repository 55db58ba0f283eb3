' Code-behind for a goods-receipt form. It sets hover tooltips on the toolbar buttons and stores a
' grid column setting in an INI file through the Windows profile-string API. It also toggles list
' checks and refills the grid, checks the bill date, and sets a default date range from the
' accounting year. Pressing Enter in the entry box loads an entry. The print button writes the
' selected grid rows into one HTML file and shows it in a browser form.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form


    Private Sub btnexit1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnexit1.MouseEnter
        ' IsBalloon belongs to the whole ToolTip component, so balloon style applies to every
        ' button's tip, but only after the exit button has been hovered once.
        ToolTip.IsBalloon = True
        ToolTip.SetToolTip(btnexit1, "Close")
    End Sub

    Private Sub btnprint1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnprint1.MouseEnter
        ToolTip.SetToolTip(btnprint1, "Print")
    End Sub

    Private Sub btnsearch1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsearch1.MouseEnter
        ToolTip.SetToolTip(btnsearch1, "Search Data")
    End Sub

    Private Sub btndelete1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete1.MouseEnter
        ToolTip.SetToolTip(btndelete1, "Delete Data")
    End Sub
    Private Sub btnsave1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsave1.MouseEnter
        ToolTip.SetToolTip(btnsave1, "Save Data")
    End Sub

    Private Sub btnnew1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnnew1.MouseEnter
        ToolTip.SetToolTip(btnnew1, "New Data")
    End Sub


#Region " FOR INI FILE "
    'File handle variable
    'API functions to create/read data from an ini file
    Private Sub GridtxtRegCol_TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridtxtRegCol.TTextChanged
        ' A cleared box stores "FORM-16" rather than an empty value, so the key always holds a
        ' usable column setting.
        If GridtxtRegCol.TextBox1.Text = "" Then
            INIWrite(sPath, "Pur_Col", "Reg.Col", "FORM-16")
        Else
            INIWrite(sPath, "Pur_Col", "Reg.Col", GridtxtRegCol.TextBox1.Text)
        End If
    End Sub
    '-----------------------------------------------------------------
    'Read the value of a key from an INI file
    '-----------------------------------------------------------------
    Public Function INIRead(ByVal INIPath As String, _
    ByVal SectionName As String, _
    ByVal KeyName As String, _
    ByVal DefaultValue As String) As String
        'Purpose: read the value from the given key
        Dim RetVal As Integer
        ' The 1024-character buffer caps the value read; a longer value is truncated by the API.
        ' RetVal is the number of characters copied, without the terminating null.
        Dim Ret As String = Space$(1024)
        RetVal = GetPrivateProfileString(SectionName, _
        KeyName, _
        DefaultValue, _
        Ret, _
        Ret.Length, _
      INIPath)

        ' When the key is missing, the API copies DefaultValue, so RetVal is zero only if both the
        ' key and the default are empty. In that case "" is returned instead of the space-filled
        ' buffer.
        If RetVal > 0 Then
            Return Ret.Substring(0, RetVal)
        Else
            Return ""
        End If
    End Function
    '-----------------------------------------------------------------
    'Write Data to the INI File
    '-----------------------------------------------------------------
    Public Sub INIWrite(ByVal INIPath As String, _
    ByVal SectionName As String, _
    ByVal KeyName As String, _
    ByVal TheValue As String)

        WritePrivateProfileString(SectionName, _
        KeyName, _
        TheValue, _
     INIPath)

    End Sub

#End Region

    Private Sub CheckedListBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListBox1.MouseClick
        Dim Rows As Integer
        Dim str As Boolean
        ' SelectedIndex is -1 when no item is selected, which the next line guards against.
        Rows = CheckedListBox1.SelectedIndex
        If Rows < 0 Then Exit Sub
        str = CheckedListBox1.GetItemChecked(Rows)

        ' Each click flips the item's check state by hand, then the grid is rebuilt from the new
        ' set of checks.
        If str = True Then
            CheckedListBox1.SetItemChecked(Rows, False)
        Else
            CheckedListBox1.SetItemChecked(Rows, True)
        End If
        ' The combo's mode picks the refill routine: the work-order grid or the normal grid.
        If cmbcomd.Text = "WORK ORDER" Then
            FilMSF_Wo()
        Else
            FillMSF()
        End If
    End Sub
    Private Sub mtbbilldate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbbilldate.Leave
        ' A blank masked box trims to its literal "/  /", so an empty date is accepted without
        ' checks.
        If mtbbilldate.Text.Trim <> "/  /" Then
            If IsDate(mtbbilldate.Text) = True Then
                ' The year test runs only on text IsDate accepts. Focus goes back to the box so
                ' the user must correct it.
                If Year(mtbbilldate.Text) < 1940 Then
                    MsgBox("Year Must Be Greter then 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbbilldate.Focus()
                    Exit Sub
                End If
            Else
                MsgBox("Enter Date Is Right Format !!!     ""format is DD/MM/YYYY""")
                mtbbilldate.Focus()
            End If

        Else
            Exit Sub
        End If
    End Sub


    Sub SetFromToDate()
        Dim s As String
        Dim sdate As String
        Dim valid As Boolean
        sdate = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        s = accountye
        ' accountye is split on single spaces, and tokens 0 and 5 are used as the year's start and
        ' end dates. Token 5 exists only if the text has at least six space-separated parts.
        Dim words As String() = s.Split(New Char() {" "c})
        If CDate(sdate) < CDate(words(0)) OrElse CDate(sdate) > CDate(words(5)) Then
            valid = False
        Else
            valid = True
        End If
        ' If today's server date falls inside the accounting year, the range runs from the 1st of
        ' the sermon/seryear month to today. Otherwise it covers the whole accounting year.
        If valid = True Then
            dtpfrom.Text = "01/" + sermon + "/" + seryear
            dtpto.Text = sdate
        Else
            dtpfrom.Text = words(0)
            dtpto.Text = words(5)
        End If

    End Sub

    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Only Enter (13) loads the entry, and an empty or non-numeric box is ignored.
        If Asc(e.KeyChar) = 13 Then
            If Not IsNumeric(gridtxtentno.TextBox1.Text) Then
                Exit Sub
            End If
            ' Loading an existing entry disables save and delete, so the loaded record can't be
            ' changed from here straight away.
            builddata(CInt(gridtxtentno.TextBox1.Text))
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub


    Private Sub Pri1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pri1.Click

        ' VB array bounds are upper indexes, so each array has Count+1 slots. The last slot stays
        ' spare, which is why the loops below stop at Length-2.
        Dim re(DGV.SelectedRows.Count) As Integer
        Dim ii, j, k As Integer

        Dim SEntNo(DGV.SelectedRows.Count) As Integer
        Dim SPartyName(DGV.SelectedRows.Count) As String
        Dim SGrnDate(DGV.SelectedRows.Count) As String
        j = 1

        For i = 0 To DGV.SelectedRows.Count - 1

            ' A row's text form is "DataGridViewRow { Index=N }", with N starting at character 24.
            ' The total length chooses how many characters to take: length 27 means a one-digit
            ' index.
            If Convert.ToString(DGV.SelectedRows.Item(i)).Length = 27 Then
                re(i) = CInt(Convert.ToString(DGV.SelectedRows.Item(i)).Substring(24, 1))
            ElseIf Convert.ToString(DGV.SelectedRows.Item(i)).Length = 28 Then
                re(i) = CInt(Convert.ToString(DGV.SelectedRows.Item(i)).Substring(24, 3))
            Else
                re(i) = CInt(Convert.ToString(DGV.SelectedRows.Item(i)).Substring(24, 4))
            End If
        Next
        ReDim Preserve re(i)
        For j = 0 To re.Length - 2
            re(j) = CInt(Convert.ToString(Convert.ToInt16(re(j))))
            ' Entry number, party name and GRN date are read from cells 5, 2 and 1 of each
            ' selected row, in that order.
            SEntNo(j) = CInt(DGV.Rows.Item(re(j)).Cells(5).Value)
            SPartyName(j) = CStr(DGV.Rows.Item(re(j)).Cells(2).Value)
            SGrnDate(j) = CStr(DGV.Rows.Item(re(j)).Cells(1).Value)
        Next
        ReDim Preserve SEntNo(j)
        ReDim Preserve SPartyName(j)
        ReDim Preserve SGrnDate(j)

        ' Both connections are closed if either is open, then both are reopened, so printing
        ' starts with two freshly opened connections.
        If cn.State = ConnectionState.Open Or cn1.State = ConnectionState.Open Then
            cn.Close()
            cn1.Close()
        End If
        cn.Open()
        cn1.Open()

        ' The file is overwritten here and closed only after the loop, so every printed entry
        ' lands in one HTML document.
        f2 = New IO.StreamWriter("C:\Temp1\GRN1.html")
        ' ii, j and k count down from the last filled slot, so entries are printed in reverse of
        ' their order in SelectedRows.
        For i = 0 To SEntNo.Length - 2
            ii = SEntNo.Length - 2 - i
            j = SPartyName.Length - 2 - i
            k = SGrnDate.Length - 2 - i
            PrintPreviewHtml1(SEntNo(ii), SPartyName(j), SGrnDate(k))
            ' A page break follows every entry except the last, so each entry prints on its own
            ' page.
            If i <> SEntNo.Length - 2 Then
                f2.WriteLine(" <p style = page-break-after:always> </p> ")
            End If
        Next

        f2.Close()
        ' The file name is set before the browser form is shown, so it is in place when that form
        ' appears.
        iERepoFileName = "C:\Temp1\GRN1.html"
        FrmBrowser.Show()

    End Sub
End Class
End Namespace
