' Shared WinForms helpers for the Inventory forms. frmset walks a form's control tree and applies
' a fixed look chosen by control type and, for some controls, by exact name, recursing into
' containers. clsdata and cleartextbox blank the text of a GroupBox's direct children. dec spells
' an amount string in Indian-style words by handing digit groups to num, which calls numw for
' single digits and tnum for digit pairs. FormRePaint and GropboxRePaint paint lines spaced 3
' pixels apart, and FormStyle clips a form to a rounded outline.
Namespace Inventory
Module MainMod
     Private WithEvents HelpDbGrid As DataGridView
    ''' <summary>
    ''' Recursive styling pass. cont is the Form on the top call or a container reached through
    ''' recursion, and only the Form case sets the window properties. Each child is tested against
    ''' every If block below in turn, not an If/ElseIf chain, so a control matching several types
    ''' gets each block and later ones win.
    ''' </summary>
    Public Sub frmset(ByVal cont As Control)
        Try
            Dim cntrl As Control
            ' StartPosition only takes effect when the form is first shown, so frmset has to run
            ' before Show or ShowDialog for the centring to apply.
            If TypeOf cont Is Form Then
                CType(cont, Form).BackColor = Color.FromArgb(211, 230, 245)
 
                CType(cont, Form).MaximizeBox = False
                CType(cont, Form).StartPosition = FormStartPosition.CenterScreen
                CType(cont, Form).ShowInTaskbar = False
                CType(cont, Form).FormBorderStyle = FormBorderStyle.FixedDialog
            
            End If
            ' Only direct children are visited here; deeper levels are reached by the recursive
            ' calls for containers further down.
            For Each cntrl In cont.Controls
                If TypeOf cntrl Is TextBox Then
                    cntrl.Font = New Font("Arial", 9)
                    ' Read-only boxes get the pale blue fill. The other branches pick a colour
                    ' from the exact Name, compared case-sensitively, so "Text1" matches but
                    ' "text1" falls to the near-white default.
                    If CType(cntrl, TextBox).ReadOnly Then
                        CType(cntrl, TextBox).ReadOnly = True
                        cntrl.BackColor = Color.FromArgb(216, 240, 255)
                        cntrl.ForeColor = Color.Black
                        CType(cntrl, TextBox).BorderStyle = BorderStyle.FixedSingle
                    ElseIf CType(cntrl, TextBox).Name = "Text1" Then
                        cntrl.BackColor = Color.FromArgb(255, 192, 255)
                        cntrl.ForeColor = Color.Black
                        CType(cntrl, TextBox).BorderStyle = BorderStyle.FixedSingle
                    ElseIf CType(cntrl, TextBox).Name = "Text2" Then
                        cntrl.BackColor = Color.FromArgb(192, 192, 255)
                        cntrl.ForeColor = Color.Black
                        CType(cntrl, TextBox).BorderStyle = BorderStyle.FixedSingle
                    ElseIf CType(cntrl, TextBox).Name = "Txtset" Or CType(cntrl, TextBox).Name = "TxtSet1" Then
                        cntrl.BackColor = Color.FromArgb(255, 192, 255)
                        cntrl.ForeColor = Color.Black
                        CType(cntrl, TextBox).BorderStyle = BorderStyle.FixedSingle
                    Else
                        cntrl.BackColor = Color.FromArgb(250, 250, 250)
                        cntrl.ForeColor = Color.Black
                        CType(cntrl, TextBox).BorderStyle = BorderStyle.FixedSingle
                    End If
                End If
                ' MaskedTextBox derives from TextBoxBase, not TextBox, so it needs its own block.
                If TypeOf cntrl Is MaskedTextBox Then
                    cntrl.Font = New Font("Arial", 9)
                    cntrl.BackColor = Color.FromArgb(250, 250, 250)
                    cntrl.ForeColor = Color.Black
                    CType(cntrl, MaskedTextBox).BorderStyle = BorderStyle.FixedSingle
                End If
                If TypeOf cntrl Is ComboBox Then
                    cntrl.Font = New Font("Arial", 9)
                    If CType(cntrl, ComboBox).Name = "cmbunit" Then
                        cntrl.BackColor = Color.FromArgb(255, 192, 255)
                        cntrl.ForeColor = Color.Black
                    Else
                        cntrl.BackColor = Color.FromArgb(250, 250, 250)
                        cntrl.ForeColor = Color.Black
                    End If
                End If
                If TypeOf cntrl Is ListBox Then
                    cntrl.Font = New Font("Arial", 9)
                    cntrl.BackColor = Color.FromArgb(216, 240, 255)
                    cntrl.ForeColor = Color.Black
                    CType(cntrl, ListBox).BorderStyle = BorderStyle.FixedSingle
                End If
                


                ' Only true Button controls land here, because CheckBox and RadioButton derive
                ' from ButtonBase rather than Button. A listed name gets a resource icon on the
                ' right with its text on the left, while any other button keeps just the flat
                ' style and colours.
                If TypeOf cntrl Is Button Then
                    cntrl.Font = New Font("Arial", 8, FontStyle.Bold)
                    cntrl.ForeColor = Color.FromArgb(20, 50, 100)
                    cntrl.BackColor = Color.FromArgb(234, 234, 234)
                    CType(cntrl, Button).FlatStyle = FlatStyle.Flat
                    If CType(cntrl, Button).Name = "btnnew1" Then

                        CType(cntrl, Button).Image = My.Resources.Resources.NewDoc_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnsave1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Save_Ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "Btnsave" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Save_Ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btndelete1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.deletebtn
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnsearch1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Serch_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnprint1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Print_icon
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnprint" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Print_icon
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnexit1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Exit_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnexit2" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Exit_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnfind1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Serch_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft
                    ElseIf CType(cntrl, Button).Name = "btnclose1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Exit_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft

                    ElseIf CType(cntrl, Button).Name = "btnbackup1" Then
                        CType(cntrl, Button).Image = My.Resources.Resources.Serch_ico
                        CType(cntrl, Button).ImageAlign = ContentAlignment.MiddleRight
                        CType(cntrl, Button).TextAlign = ContentAlignment.MiddleLeft

                    End If

                End If
                ' Containers take the form's background colour and are styled recursively.
                ' TabControl children are TabPages and SplitContainer children are SplitterPanels,
                ' both Panel subclasses, so their contents are reached one level further down.
                ' Each recursive call has its own Try, so an exception inside a container is
                ' reported there and this loop goes on with the next sibling.
                If TypeOf cntrl Is GroupBox Or TypeOf cntrl Is Panel Or TypeOf cntrl Is SplitContainer _
                Or TypeOf cntrl Is TabControl Then
                    cntrl.BackColor = Color.FromArgb(211, 230, 245)
                    frmset(cntrl)
                End If
                ' The ActiveX grid host is recursed into without colour changes; cont is then not
                ' a Form, so the form-only settings are skipped.
                If TypeOf cntrl Is AxMSFlexGridLib.AxMSFlexGrid Then
                    frmset(cntrl)
                End If
                If TypeOf cntrl Is Label Then
                    ' lbltitle and lblsearch become a 30-pixel banner across the top of the
                    ' window. Their width comes from CType(cont, Form), so they must sit directly
                    ' on the form. Under a container, that cast throws and the Catch ends styling
                    ' of the rest of that container.
                    If cntrl.Name = "lbltitle" Then
                        cntrl.Font = New Font("Arial", 14)
                        cntrl.ForeColor = Color.White
                        CType(cntrl, Label).TextAlign = ContentAlignment.MiddleCenter
                        CType(cntrl, Label).Top = 0
                        CType(cntrl, Label).Width = CType(cont, Form).Width()
                        CType(cntrl, Label).Left = 0
                        CType(cntrl, Label).Image = My.Resources.Resources.titbar
                        CType(cntrl, Label).Height = 30
                    ElseIf cntrl.Name = "lbllastthreeratedisplay" Then
                        cntrl.Font = New Font("Courier New", 10)
                        cntrl.ForeColor = Color.Blue
                        CType(cntrl, Label).TextAlign = ContentAlignment.MiddleLeft
                        CType(cntrl, Label).Image = My.Resources.Resources.lb
                        ' Moves the label up to the nearest multiple of 3, the same pitch
                        ' FormRePaint and GropboxRePaint use for their lines. For example, Y = 50
                        ' gives 50 Mod 3 = 2, so Top becomes 48, while Y = 48 is left alone.
                        ' Debug.Print logs each moved control only in debug builds.
                        If Not CType(cntrl, Label).Location.Y Mod 3 = 0 Then
                            CType(cntrl, Label).Top = _
                                    CType(cntrl, Label).Top - (CType(cntrl, Label).Location.Y Mod 3)
                            Debug.Print(CType(cntrl, Label).Name)
                        End If
                    ElseIf cntrl.Name = "lblsearch" Then
                        cntrl.Font = New Font("Arial", 14)
                        cntrl.ForeColor = Color.White
                        CType(cntrl, Label).TextAlign = ContentAlignment.MiddleCenter
                        CType(cntrl, Label).Top = 0
                        CType(cntrl, Label).Width = CType(cont, Form).Width()
                        CType(cntrl, Label).Left = 0
                        CType(cntrl, Label).Image = My.Resources.Resources.titbar
                        CType(cntrl, Label).Height = 30
                    ElseIf cntrl.Name = "lblmode" Then
                        cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                        cntrl.ForeColor = Color.White
                        CType(cntrl, Label).TextAlign = ContentAlignment.MiddleCenter
                        CType(cntrl, Label).Top = 7
                        ' Right-aligns the mode label 15 pixels in from the form's right edge; for
                        ' example, form Width 600 and label Width 80 give Left = 505. Like
                        ' lbltitle, this needs cont to be the form.
                        CType(cntrl, Label).Left = CType(cont, Form).Width - CType(cntrl, Label).Width - 15
                        CType(cntrl, Label).Image = My.Resources.Resources.titbar

                    ElseIf cntrl.Name = "LblRight" Then

                        cntrl.Font = New Font("Arial", 10)
                        cntrl.ForeColor = Color.White
                        CType(cntrl, Label).TextAlign = ContentAlignment.MiddleCenter
                        CType(cntrl, Label).Top = 7
                        CType(cntrl, Label).Left = 5
                        CType(cntrl, Label).Image = My.Resources.Resources.titbar
                    ElseIf cntrl.Name = "lblline" Then
                        cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                        cntrl.ForeColor = Color.Black
                        CType(cntrl, Label).TextAlign = ContentAlignment.TopLeft
                        CType(cntrl, Label).Image = My.Resources.Resources.lb1
                        If Not CType(cntrl, Label).Location.Y Mod 3 = 0 Then
                            CType(cntrl, Label).Top = _
                                CType(cntrl, Label).Top - (CType(cntrl, Label).Location.Y Mod 3)
                            Debug.Print(CType(cntrl, Label).Name)
                        End If
                    ElseIf cntrl.Name = "LBMessage" Then
                        cntrl.Font = New Font("Arial", 10, FontStyle.Regular)
                        cntrl.ForeColor = Color.Maroon
                        CType(cntrl, Label).TextAlign = ContentAlignment.TopLeft
                        CType(cntrl, Label).Image = My.Resources.Resources.lb
                        If Not CType(cntrl, Label).Location.Y Mod 3 = 0 Then
                            CType(cntrl, Label).Top = _
                                CType(cntrl, Label).Top - (CType(cntrl, Label).Location.Y Mod 3)
                            Debug.Print(CType(cntrl, Label).Name)
                        End If
                    ElseIf UCase(Microsoft.VisualBasic.Left(cntrl.Name, 6)) = "LBLEFT" Then
                        cntrl.Font = New Font("Arial", 9)
                        cntrl.ForeColor = Color.DarkBlue
                        CType(cntrl, Label).TextAlign = ContentAlignment.MiddleLeft
                        CType(cntrl, Label).Image = My.Resources.Resources.lb
                        If Not CType(cntrl, Label).Location.Y Mod 3 = 0 Then
                            CType(cntrl, Label).Top = _
                                CType(cntrl, Label).Top - (CType(cntrl, Label).Location.Y Mod 3)
                            Debug.Print(CType(cntrl, Label).Name)
                        End If
                    ElseIf cntrl.Name = "lbltype" Then
                        cntrl.Font = New Font("Arial", 10, FontStyle.Regular)
                        cntrl.ForeColor = Color.Red
                        CType(cntrl, Label).Image = My.Resources.Resources.lb
                        If Not CType(cntrl, Label).Location.Y Mod 3 = 0 Then
                            CType(cntrl, Label).Top = _
                                CType(cntrl, Label).Top - (CType(cntrl, Label).Location.Y Mod 3)
                            Debug.Print(CType(cntrl, Label).Name)
                        End If
                    Else
                        ' Every other label gets right-to-left layout and the lb image. A label
                        ' whose parent is named paniteminfo keeps its designer font, and a label
                        ' whose AccessibleDescription is "A" keeps its own fore colour, so these
                        ' two properties act as per-control opt-outs.
                        If cntrl.Parent.Name = "paniteminfo" Then
                        Else
                            cntrl.Font = New Font("Arial", 9)
                        End If
                        If Not CType(cntrl, Label).AccessibleDescription = "A" Then
                            cntrl.ForeColor = Color.DarkBlue
                        End If
                        cntrl.RightToLeft = RightToLeft.Yes
                        CType(cntrl, Label).Image = My.Resources.Resources.lb
                        If Not CType(cntrl, Label).Location.Y Mod 3 = 0 Then
                            CType(cntrl, Label).Top = _
                                CType(cntrl, Label).Top - (CType(cntrl, Label).Location.Y Mod 3)
                            Debug.Print(CType(cntrl, Label).Name)
                        End If
                    End If
                End If
                ' RadioButton and CheckBox are not Labels, so each gets its own copy of the
                ' 3-pixel top snap.
                If TypeOf cntrl Is RadioButton Then
                    cntrl.Font = New Font("Arial", 9)
                    cntrl.ForeColor = Color.Black

                    CType(cntrl, RadioButton).Image = My.Resources.Resources.lb
                    If Not (CType(cntrl, RadioButton).Location.Y Mod 3) = 0 Then
                        CType(cntrl, RadioButton).Top = CType(cntrl, RadioButton).Top - (CType(cntrl, RadioButton).Location.Y Mod 3)
                        Debug.Print(CType(cntrl, RadioButton).Name)
                    End If
                End If
                ' Grids are made read-only and flat, with headers, rows and background in one
                ' light blue. Row headers are hidden, so the row header font only shows if they
                ' are turned back on.
                If TypeOf cntrl Is DataGridView Then

                    CType(cntrl, DataGridView).RowHeadersVisible = False
                    CType(cntrl, DataGridView).ReadOnly = True
                    CType(cntrl, DataGridView).ColumnHeadersBorderStyle = _
                           DataGridViewHeaderBorderStyle.None
                    CType(cntrl, DataGridView).ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(138, 219, 240)

                    CType(cntrl, DataGridView).ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                    CType(cntrl, DataGridView).CellBorderStyle = DataGridViewCellBorderStyle.None
                    CType(cntrl, DataGridView).ForeColor = Color.DarkBlue
                    CType(cntrl, DataGridView).Font = New Font("Arial", 9)
                    CType(cntrl, DataGridView).RowsDefaultCellStyle.BackColor = Color.FromArgb(138, 219, 240)
                    CType(cntrl, DataGridView).BackgroundColor = Color.FromArgb(138, 219, 240)
                    CType(cntrl, DataGridView).BackgroundColor = Color.FromArgb(138, 219, 240)
                    CType(cntrl, DataGridView).BorderStyle = BorderStyle.Fixed3D
                    CType(cntrl, DataGridView).RowHeadersDefaultCellStyle.Font = New Font("Times Roman", 6, FontStyle.Bold)
                    CType(cntrl, DataGridView).ColumnHeadersDefaultCellStyle.Font = New Font("Times Roman", 8, FontStyle.Bold)
                    CType(cntrl, DataGridView).ColumnHeadersHeight = 22
                End If
                If TypeOf cntrl Is ComboBox AndAlso cntrl.Name <> "cmbunit" Then
                    cntrl.BackColor = Color.FromArgb(250, 250, 250)
                    cntrl.ForeColor = Color.Black
                    cntrl.Font = New Font("Arial", 9)
                End If
                If TypeOf cntrl Is CheckBox Then
                    cntrl.ForeColor = Color.Navy
                    cntrl.Font = New Font("Arial", 9)
                    CType(cntrl, CheckBox).Image = My.Resources.Resources.lb
                    If Not CType(cntrl, CheckBox).Location.Y Mod 3 = 0 Then
                        CType(cntrl, CheckBox).Top = _
                                CType(cntrl, CheckBox).Top - (CType(cntrl, CheckBox).Location.Y Mod 3)
                        Debug.Print(CType(cntrl, CheckBox).Name)
                    End If
                End If
                ' LinkLabel derives from Label, so by this point it already has the lb image and
                ' right-to-left layout from the label block; only the font and link colour change
                ' here.
                If TypeOf cntrl Is LinkLabel Then
                    CType(cntrl, LinkLabel).LinkColor = Color.DarkBlue
                    cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                End If
                If TypeOf cntrl Is DateTimePicker Then
                    cntrl.BackColor = Color.FromArgb(250, 250, 250)
                    cntrl.ForeColor = Color.Black
                    cntrl.Font = New Font("Arial", 9)

                End If
                ' Any UserControl is styled as a whole but not recursed into, so its inner
                ' controls keep their own look.
                If TypeOf cntrl Is UserControl Then
                    cntrl.BackColor = Color.FromArgb(250, 250, 250)
                    cntrl.ForeColor = Color.Black
                    cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                End If
                If TypeOf cntrl Is gridtxt1 Then
                    cntrl.BackColor = Color.FromArgb(250, 250, 250)
                    cntrl.ForeColor = Color.Black
                    cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                End If

                If TypeOf cntrl Is MenuStrip Then
                    cntrl.BackColor = Color.FromArgb(34, 114, 160)
                    cntrl.ForeColor = Color.White
                    cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                    CType(cntrl, MenuStrip).ForeColor = Color.White
                    ' Clearing TabStop keeps keyboard tabbing from stopping on the menu strip.
                    cntrl.TabStop = False
                End If
                If TypeOf cntrl Is TreeView Then
                    cntrl.BackColor = Color.FromArgb(216, 240, 255)
                    cntrl.ForeColor = Color.Black
                    CType(cntrl, TreeView).BorderStyle = BorderStyle.None
                    cntrl.Font = New Font("Arial", 10, FontStyle.Bold)
                End If
            Next
        Catch ex As Exception
            ' Any exception stops the loop at this level and shows the full exception text. Outer
            ' levels carry on because each call has its own Try.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the Text of each direct child of f whose name's second character (string index 1)
    ''' equals one of the |-separated entries in argchar. For example, "x|m" clears "txtCode" and
    ''' "cmbUnit" but leaves "lblCode". Entries longer than one character never match, nested
    ''' controls are not visited, and a child whose Name is shorter than two characters makes
    ''' Name(1) throw.
    ''' </summary>
    Public Sub clsdata(ByRef f As GroupBox, ByVal argchar As String)
        Dim aArray() As String = Split(argchar, "|")
        Dim retcheck As Boolean = False
        For Each cntrl As Control In f.Controls
            ' Reset for each control so that a match on one child does not carry over to the next.
            retcheck = False
            For Each mystr As String In aArray
                If CStr(cntrl.Name(1)) = mystr Then
                    retcheck = True
                End If
            Next    ' mystr
            If retcheck Then cntrl.Text = ""
        Next    ' cntrol
    End Sub

    ''' <summary>
    ''' Spells an amount string as Rupees and Paise. The part before the first "." goes to num along
    ''' with its digit count, and so does the fraction. For example, "125.5" becomes "One Hundred
    ''' Twenty Five Rupees and Fifty Paise Only". Input is expected to be plain digits, since num
    ''' and tnum read it by position.
    ''' </summary>
    Public Function dec(ByVal str1 As String)
        Dim mystr As String
        Dim str As String
        If str1.IndexOf(".") <> -1 Then
            str = str1.Substring(0, str1.IndexOf("."))
            mystr = num(str1.Substring(0, str1.IndexOf(".")).Length, str)


            mystr = mystr & "Rupees and "
            ' PadRight only widens the fraction: ".5" becomes "50", ".05" stays "05" and reads "
            ' Five ", and a three-digit fraction is passed whole, so its length picks the num
            ' branch.
            str = str1.Substring(str1.IndexOf(".") + 1, str1.Length - str1.IndexOf(".") - 1).PadRight(2, "0"c)
            mystr += num(str.Length, str)
            mystr = mystr & "Paise "
        Else
            str = str1
            ' Without a decimal point the whole string is the rupee amount and no Paise part is
            ' added.
            mystr = num(str1.Length, str) + "Rupees "
        End If
        Return mystr + "Only"
    End Function


    ''' <summary>
    ''' Spells a digit string of length a in Indian grouping: Hundred, Thousand, then Lac for the
    ''' next two digits and Crore above that. Each branch slices str at fixed positions, so str must
    ''' hold exactly a digits. The Lac and Thousand words are appended whatever their digit pair
    ''' holds. More than nine digits matches no Case, and the final Return hands back a unchanged,
    ''' still holding the length as text.
    ''' </summary>
    Public Function num(ByVal a As String, ByVal str As String)

        Select Case CInt(a)
            ' From dec this sees lengths 1 and 2. A length of 0 (empty str) also lands in the tnum
            ' branch, where Substring(0, 1) throws.
            Case Is < 3
                If CInt(a) = 1 Then
                    a = numw(str)
                Else
                    a = tnum(str)
                End If
                Return a
            Case 3
                a = numw(str.Substring(0, 1))

                a &= " Hundred "
                a += tnum(str.Substring(1, 2))
                Return a
            ' For example, "1250" gives "One" & " Thousand " & "Two" & " Hundred " & "Fifty ",
            ' which reads "One Thousand Two Hundred Fifty ". A zero hundreds digit gives an empty
            ' word from numw and skips " Hundred ".
            Case 4
                a = numw(str.Substring(0, 1))
                a &= " Thousand "
                a += numw(str.Substring(1, 1))
                If str.Substring(1, 1) <> "0" Then
                    a &= " Hundred "
                Else
                    a &= ""
                End If
                a += tnum(str.Substring(2, 2))
                Return a
            Case 5
                ' tnum's result already ends in a space, so "Thousand " needs no leading one. For
                ' example, "45000" gives "Forty Five Thousand " followed by the lone space tnum
                ' returns for "00".
                a = tnum(str.Substring(0, 2))
                a &= "Thousand "
                a += numw(str.Substring(2, 1))
                If str.Substring(2, 1) <> "0" Then
                    a &= " Hundred "
                Else
                    a &= ""
                End If
                a += tnum(str.Substring(3, 2))
                Return a
            Case 6
                ' For example, "250000" gives "Two" & " Lac " & "Fifty " & "Thousand ", then only
                ' the trailing spaces from the zero hundreds digit and the zero pair.
                a = numw(str.Substring(0, 1))
                a &= " Lac "
                a += tnum(str.Substring(1, 2))
                a &= "Thousand "
                a += numw(str.Substring(3, 1))
                If str.Substring(3, 1) <> "0" Then
                    a &= " Hundred "
                Else
                    a &= ""
                End If
                a += tnum(str.Substring(4, 2))
                Return a
            Case 7
                a = tnum(str.Substring(0, 2))
                a &= "Lac "
                a += tnum(str.Substring(2, 2))
                a &= "Thousand "
                a += numw(str.Substring(4, 1))
                If str.Substring(4, 1) <> "0" Then
                    a &= " Hundred "
                Else
                    a &= ""
                End If
                a += tnum(str.Substring(5, 2))
                Return a
            Case 8
                ' Eight digits put a one-digit Crore in front of the seven-digit layout, while the
                ' nine-digit case below spells Crore from a tnum pair instead.
                a = numw(str.Substring(0, 1))
                a &= " Crore "
                a += tnum(str.Substring(1, 2))
                a &= "Lac "
                a += tnum(str.Substring(3, 2))
                a &= "Thousand "
                a += numw(str.Substring(5, 1))
                If str.Substring(5, 1) <> "0" Then
                    a &= " Hundred "
                Else
                    a &= ""
                End If
                a += tnum(str.Substring(6, 2))
                Return a
            Case 9
                a = tnum(str.Substring(0, 2))
                a &= "Crore "
                a += tnum(str.Substring(2, 2))

                a &= "Lac "
                a += tnum(str.Substring(4, 2))

                a &= "Thousand "
                a += numw(str.Substring(6, 1))
                If str.Substring(6, 1) <> "0" Then
                    a &= " Hundred "
                Else
                    a &= ""
                End If
                a += tnum(str.Substring(7, 2))
                Return a
        End Select
        Return a

    End Function


    ''' <summary>
    ''' Maps one digit to its word through Val: 1 to 9 give One to Nine, and 0 gives an empty string
    ''' so zero digits add nothing. Val reads only leading digits, so a non-numeric character also
    ''' counts as 0. Any other value, such as "12", is returned as passed.
    ''' </summary>
    Public Function numw(ByVal s As String)
        Dim v As Double
        v = Val(s)
        If v = 1 Then
            s = "One"
        ElseIf v = 2 Then
            s = "Two"
        ElseIf v = 3 Then
            s = "Three"
        ElseIf v = 4 Then
            s = "Four"
        ElseIf v = 5 Then
            s = "Five"
        ElseIf v = 6 Then
            s = "Six"
        ElseIf v = 7 Then
            s = "Seven"
        ElseIf v = 8 Then
            s = "Eight"
        ElseIf v = 9 Then
            s = "Nine"
        ElseIf v = 0 Then
            s = ""
        Else
        End If
        Return s
    End Function



    ''' <summary>
    ''' Spells a two-character digit pair and always ends the result with a space. A pair starting
    ''' with "1" is looked up as a teen by its whole value. Otherwise the first digit gives the tens
    ''' word and numw adds the units word, so "47" gives "Forty Seven ", "07" gives " Seven " and
    ''' "00" just " ". The non-teen path reads Substring(1, 1), so s needs two characters there.
    ''' </summary>
    Public Function tnum(ByVal s As String)
        Dim e2 As String = ""
        If s.Substring(0, 1) = "1" Then
            Dim v As Double

            v = Val(s)
            If v = 10 Then
                e2 = "Ten"
            ElseIf v = 11 Then
                e2 = "Eleven"
            ElseIf v = 12 Then
                e2 = "Twelve"
            ElseIf v = 13 Then

                e2 = "Thirteen"
            ElseIf v = 14 Then

                e2 = "Fourteen"
            ElseIf v = 15 Then

                e2 = "Fifteen"
            ElseIf v = 16 Then

                e2 = "Sixteen"
            ElseIf v = 17 Then

                e2 = "Seventeen"
            ElseIf v = 18 Then

                e2 = "Eighteen"
            ElseIf v = 19 Then

                e2 = "Nineteen"
            Else
            End If
            s = e2 & " "
            Return s
        Else
            Dim x As Double

            x = Val(s.Substring(0, 1))
            If x = 2 Then
                e2 = "Twenty"
            ElseIf x = 3 Then
                e2 = "Thirty"
            ElseIf x = 4 Then
                e2 = "Forty"
            ElseIf x = 5 Then
                e2 = "Fifty"
            ElseIf x = 6 Then
                e2 = "Sixty"
            ElseIf x = 7 Then
                e2 = "Seventy"
            ElseIf x = 8 Then
                e2 = "Eighty"
            ElseIf x = 9 Then
                e2 = "Ninety"
            ElseIf x = 0 Then
                e2 = ""
            Else
            End If

            ' The units character is converted to a number before comparing with 0, so a space
            ' separates tens and units only when the units digit is non-zero. Thus "40" gives
            ' "Forty " and not "Forty  ".
            If s.Substring(1, 1) <> 0 Then
                e2 &= " "
            End If

            s = e2 + numw(s.Substring(1, 1)) + " "
            Return s
        End If

    End Function

    Public Sub GropboxRePaint(ByRef Pan As Object)
        Dim g As Graphics
        Dim p As New Pen(Color.White)
        Dim i As Integer
        Dim r As Double = 33
        Dim gg As Double = 103
        Dim b As Double = 123

        g = Pan.CreateGraphics
        For i = 0 To Pan.Height Step 3
            p.Color = Color.FromArgb(r + 120, gg + 120, b + 120)
            g.DrawLine(p, 0, i, 4000, i)
        Next
        g.Dispose()
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Same lines as GropboxRePaint, but on a Form. frm.Height includes the title bar and borders
    ''' while CreateGraphics draws on the client area, so the last few lines fall past the visible
    ''' bottom and are clipped.
    ''' </summary>
    Public Sub FormRePaint(ByRef frm As Form)
        Dim g As Graphics
        Dim p As New Pen(Color.White)
        Dim i As Integer
        Dim r As Double = 33
        Dim gg As Double = 103
        Dim b As Double = 123

        g = frm.CreateGraphics
        For i = 0 To frm.Height Step 3
            p.Color = Color.FromArgb(r + 120, gg + 120, b + 120)
            g.DrawLine(p, 0, i, 4000, i)
        Next
        g.Dispose()
        p.Dispose()

    End Sub
    ''' <summary>
    ''' Clips the form to a rounded rectangle whose corners are 90-degree arcs in 40 x 40 boxes
    ''' (radius 20), traced clockwise from the top-left. The path itself joins each arc's end to the
    ''' next line's start. Width and Height are read once, so after a resize the region keeps the
    ''' old size until this is called again. Pixels outside the path are neither drawn nor receive
    ''' mouse input.
    ''' </summary>
    Public Sub FormStyle(ByRef frm As Form)
        Dim Region As New System.Drawing.Drawing2D.GraphicsPath
        Region.StartFigure()
        Region.AddArc(New Rectangle(0, 0, 40, 40), 180, 90)
        Region.AddLine(40, 0, frm.Width - 40, 0)
        Region.AddArc(New Rectangle(frm.Width - 40, 0, 40, 40), -90, 90)
        Region.AddLine(frm.Width, 40, frm.Width, frm.Height - 40)
        ' Bottom-right corner, sweeping from 0 to 90 degrees; the + before the line break is just
        ' a unary plus on 0.
        Region.AddArc(New Rectangle(frm.Width - 40, frm.Height - 40, 40, 40), + _
                        0, 90)
        Region.AddLine(frm.Width - 40, frm.Height, 40, frm.Height)
        Region.AddArc(New Rectangle(0, frm.Height - 40, 40, 40), 90, 90)
        Region.CloseFigure()
        frm.Region = New Region(Region)
    End Sub
    ''' <summary>
    ''' Empties only direct TextBox children of f. MaskedTextBox and RichTextBox derive from
    ''' TextBoxBase rather than TextBox, and nested containers are not visited, so all of those keep
    ''' their text.
    ''' </summary>
    Public Sub cleartextbox(ByRef f As GroupBox)

        For Each cntrl As Control In f.Controls
            If TypeOf cntrl Is TextBox Then
                cntrl.Text = ""
            End If
        Next    ' cntrol
    End Sub
End Module
End Namespace
