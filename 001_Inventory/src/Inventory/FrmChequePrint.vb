' Lets the user place the fields of a cheque on a form and print them at those positions. Each
' field is a label. Clicking a label stores its number in x, and the arrow buttons, the rename
' button, the size list and the font button read x to decide which label they change; the labels
' can also be dragged with the mouse. LoadData runs when the form loads and reads each label's
' position and font from cheque.ini, in the section named by AccCode. SaveData writes the same
' keys back when Button3 is pressed. The PrintPage handler draws each label's text in black at its
' current Left and Top, and skips any field whose check box is cleared.
Imports System.Drawing.Printing
Namespace Inventory
''' <summary>
''' Twelve labels take part. Nine optional fields have check boxes, hover colours, and entries in
''' the size list and font dialog. lbl10, Label6 and Label7 are always printed and can only be
''' moved, renamed and dragged.
''' </summary>
Public Class FrmChequePrint
    ''' <summary>
    ''' Draws each field using the label's own text, font, Left and Top, so the layout on screen
    ''' becomes the layout on the page. The form's pixel values are passed unchanged as coordinates
    ''' to the print Graphics. The brush is always black, so the blue and violet colours used for
    ''' hovering and selecting never reach paper. e.HasMorePages is never set, so each print job
    ''' produces one page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Each of the nine optional fields is printed based on its check box's Checked value, not
        ' on the label's Visible state. The two agree only because each CheckedChanged handler
        ' copies Checked into Visible.
        If (CheckBox1.Checked = True) Then
            e.Graphics.DrawString(lblacpay.Text, lblacpay.Font, Brushes.Black, lblacpay.Left, lblacpay.Top)
        End If
        If (CheckBox2.Checked = True) Then
            e.Graphics.DrawString(lblprtynm.Text, lblprtynm.Font, Brushes.Black, lblprtynm.Left, lblprtynm.Top)
        End If
        If (CheckBox3.Checked = True) Then
            e.Graphics.DrawString(lblamtnum.Text, lblamtnum.Font, Brushes.Black, lblamtnum.Left, lblamtnum.Top)
        End If
        If (CheckBox4.Checked = True) Then
            e.Graphics.DrawString(lblamtword.Text, lblamtword.Font, Brushes.Black, lblamtword.Left, lblamtword.Top)
        End If
        If (CheckBox5.Checked = True) Then
            e.Graphics.DrawString(lbldate.Text, lbldate.Font, Brushes.Black, lbldate.Left, lbldate.Top)
        End If
        ' CheckBox6 governs "Not Over", both here and in its CheckedChanged handler.
        If (CheckBox6.Checked = True) Then
            e.Graphics.DrawString(lblntover.Text, lblntover.Font, Brushes.Black, lblntover.Left, lblntover.Top)
        End If
        If (CheckBox7.Checked = True) Then
            e.Graphics.DrawString(lblstmp1.Text, lblstmp1.Font, Brushes.Black, lblstmp1.Left, lblstmp1.Top)
        End If
        If (CheckBox8.Checked = True) Then
            e.Graphics.DrawString(lblstmp2.Text, lblstmp2.Font, Brushes.Black, lblstmp2.Left, lblstmp2.Top)
        End If
        If (CheckBox9.Checked = True) Then
            e.Graphics.DrawString(lblremark.Text, lblremark.Font, Brushes.Black, lblremark.Left, lblremark.Top)
        End If
        ' lbl10, Label6 and Label7 have no check box and are drawn on every print, whatever the
        ' check boxes say and whatever their Visible state is.
        e.Graphics.DrawString(lbl10.Text, lbl10.Font, Brushes.Black, lbl10.Left, lbl10.Top)
        e.Graphics.DrawString(Label6.Text, Label6.Font, Brushes.Black, Label6.Left, Label6.Top)
        e.Graphics.DrawString(Label7.Text, Label7.Font, Brushes.Black, Label7.Left, Label7.Top)
    End Sub
    
    ''' <summary>
    ''' Attaches PrintDocument1 to the print dialog and sends the page straight to the printer once
    ''' the dialog closes. This button never shows a preview; that is done by the btnPrint handler
    ''' below.
    ''' </summary>
    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        PrintDialog1.Document = Me.PrintDocument1
        ' Any result other than Cancel starts printing, not only OK. Print then raises PrintPage
        ' once for the single page.
        If PrintDialog1.ShowDialog <> DialogResult.Cancel Then PrintDocument1.Print()
    End Sub

    
    ''' <summary>
    ''' Shows PrintDocument1 in the preview dialog, modally. The preview runs the same PrintPage
    ''' handler, so it matches what a real print would produce from the current positions, fonts and
    ''' check boxes.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintPreviewDialog1.Document = Me.PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes the form without calling SaveData. Any positions and fonts changed since the last
    ''' press of Button3 are not written to cheque.ini.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub
#Region "Variables"
    ''' <summary>
    ''' The selected label: 0 none, 1 lblacpay, 2 lblprtynm, 3 lblamtnum, 4 lblamtword, 5 lbldate, 6
    ''' lblremark, 7 lblstmp1, 8 lblstmp2, 9 lblntover, 10 Label6, 11 Label7, 12 lbl10. Every handler that
    ''' reads x uses this numbering.
    ''' </summary>
    Dim x As Integer
    ''' <summary>
    ''' Folder that holds cheque.ini. Every read and write appends "\cheque.ini" to this value, so
    ''' changing it moves the whole layout store.
    ''' </summary>
    Dim path As String = "c:\temp1"
    ''' <summary>
    ''' INI section name used by every read and write, so each value of AccCode keeps its own
    ''' layout. The code that opens the form must set it before Load fires, because Form3_Load calls
    ''' LoadData at once.
    ''' </summary>
    Public AccCode As String
    Dim b As Boolean = True
#End Region

    ''' <summary>
    ''' Moves the selected label down by y pixels, then shows its new Location in txtX and txtY. For
    ''' example, lbldate at Top 150 moves to 153 and txtY shows 153. When x is 0, after a form click
    ''' or at start, no branch matches and the click does nothing. btnUP, btnLFT and btnRGT repeat
    ''' this shape with the sign or the axis changed.
    ''' </summary>
    Private Sub btnDWN_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDWN.MouseClick
        ' Step size in pixels for one click. Each of the four arrow handlers declares its own
        ' copy, so changing the step means editing all four.
        Dim y As Integer = 3

        ' The branches are separate Ifs rather than an ElseIf chain, but x holds one value, so at
        ' most one of them runs per click.
        If x = 1 Then
            lblacpay.Top = lblacpay.Top + y
            ' Location.X equals Left and Location.Y equals Top. The value shown in txtY is
            ' therefore the one SaveData stores under the key ending in -X.
            txtX.Text = lblacpay.Location.X.ToString
            txtY.Text = lblacpay.Location.Y.ToString
        End If
        If x = 2 Then
            lblprtynm.Top = lblprtynm.Top + y
            txtX.Text = lblprtynm.Location.X.ToString
            txtY.Text = lblprtynm.Location.Y.ToString
        End If
        If x = 3 Then
            lblamtnum.Top = lblamtnum.Top + y
            txtX.Text = lblamtnum.Location.X.ToString
            txtY.Text = lblamtnum.Location.Y.ToString
        End If
        If x = 4 Then
            lblamtword.Top = lblamtword.Top + y
            txtX.Text = lblamtword.Location.X.ToString
            txtY.Text = lblamtword.Location.Y.ToString
        End If
        If x = 5 Then
            lbldate.Top = lbldate.Top + y
            txtX.Text = lbldate.Location.X.ToString
            txtY.Text = lbldate.Location.Y.ToString
        End If
        If x = 6 Then
            lblremark.Top = lblremark.Top + y
            txtX.Text = lblremark.Location.X.ToString
            txtY.Text = lblremark.Location.Y.ToString
        End If
        If x = 7 Then
            lblstmp1.Top = lblstmp1.Top + y
            txtX.Text = lblstmp1.Location.X.ToString
            txtY.Text = lblstmp1.Location.Y.ToString
        End If
        If x = 8 Then
            lblstmp2.Top = lblstmp2.Top + y
            txtX.Text = lblstmp2.Location.X.ToString
            txtY.Text = lblstmp2.Location.Y.ToString
        End If
        If x = 9 Then
            lblntover.Top = lblntover.Top + y
            txtX.Text = lblntover.Location.X.ToString
            txtY.Text = lblntover.Location.Y.ToString
        End If
        If x = 10 Then
            Label6.Top = Label6.Top + y
            txtX.Text = Label6.Location.X.ToString
            txtY.Text = Label6.Location.Y.ToString
        End If

        If x = 11 Then
            Label7.Top = Label7.Top + y
            txtX.Text = Label7.Location.X.ToString
            txtY.Text = Label7.Location.Y.ToString
        End If
        If x = 12 Then
            lbl10.Top = lbl10.Top + y
            txtX.Text = lbl10.Location.X.ToString
            txtY.Text = lbl10.Location.Y.ToString
        End If

    End Sub

    ''' <summary>
    ''' Mirror of btnDWN that subtracts 3 from Top. Top is not clamped, so repeated clicks can give
    ''' a negative Top. That value is shown in txtY, used as a print coordinate and stored by
    ''' SaveData.
    ''' </summary>
    Private Sub btnUP_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnUP.MouseClick
        Dim y As Integer = 3

        If x = 1 Then
            lblacpay.Top = lblacpay.Top - y
            txtX.Text = lblacpay.Location.X.ToString
            txtY.Text = lblacpay.Location.Y.ToString

        End If
        If x = 2 Then
            lblprtynm.Top = lblprtynm.Top - y
            txtX.Text = lblprtynm.Location.X.ToString
            txtY.Text = lblprtynm.Location.Y.ToString
        End If
        If x = 3 Then
            lblamtnum.Top = lblamtnum.Top - y
            txtX.Text = lblamtnum.Location.X.ToString
            txtY.Text = lblamtnum.Location.Y.ToString
        End If
        If x = 4 Then
            lblamtword.Top = lblamtword.Top - y
            txtX.Text = lblamtword.Location.X.ToString
            txtY.Text = lblamtword.Location.Y.ToString
        End If
        If x = 5 Then
            lbldate.Top = lbldate.Top - y
            txtX.Text = lbldate.Location.X.ToString
            txtY.Text = lbldate.Location.Y.ToString
        End If
        If x = 6 Then
            lblremark.Top = lblremark.Top - y
            txtX.Text = lblremark.Location.X.ToString
            txtY.Text = lblremark.Location.Y.ToString
        End If
        If x = 7 Then
            lblstmp1.Top = lblstmp1.Top - y
            txtX.Text = lblstmp1.Location.X.ToString
            txtY.Text = lblstmp1.Location.Y.ToString
        End If
        If x = 8 Then
            lblstmp2.Top = lblstmp2.Top - y
            txtX.Text = lblstmp2.Location.X.ToString
            txtY.Text = lblstmp2.Location.Y.ToString
        End If
        If x = 9 Then
            lblntover.Top = lblntover.Top - y
            txtX.Text = lblntover.Location.X.ToString
            txtY.Text = lblntover.Location.Y.ToString
        End If
        If x = 10 Then
            Label6.Top = Label6.Top - y
            txtX.Text = Label6.Location.X.ToString
            txtY.Text = Label6.Location.Y.ToString
        End If

        If x = 11 Then
            Label7.Top = Label7.Top - y
            txtX.Text = Label7.Location.X.ToString
            txtY.Text = Label7.Location.Y.ToString
        End If
        If x = 12 Then
            lbl10.Top = lbl10.Top - y
            txtX.Text = lbl10.Location.X.ToString
            txtY.Text = lbl10.Location.Y.ToString
        End If


    End Sub

    ''' <summary>
    ''' Selects lblacpay as label 1. TextBox1 gets a fixed caption rather than the label's current
    ''' text, so pressing Button2 without editing would set the label's text to that caption. The
    ''' handler then re-enables the size list, the text box and the font button, which a click on
    ''' the bare form disables.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblacpay.Click

        x = 1
        TextBox1.Text = "AC Pay"
        txtX.Text = lblacpay.Location.X.ToString
        txtY.Text = lblacpay.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Same steps as the lblacpay click, for label 2. Here the coordinates are shown before x is
    ''' set; the order does not matter because neither step reads the other.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblprtynm.Click
        txtX.Text = lblprtynm.Location.X.ToString
        txtY.Text = lblprtynm.Location.Y.ToString
        x = 2
        TextBox1.Text = "Party Name"
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies TextBox1 into the label numbered by x, for all twelve labels. The new text stays only
    ''' on the form and in print. SaveData stores position and font but no text, so LoadData cannot
    ''' bring it back on the next load.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The message ends the handler, so no label is given empty text.
        If TextBox1.Text = "" Then
            MsgBox("Please select a label")
            Exit Sub
        End If
        ' When x is 0 no branch matches. After a form click TextBox1 is also empty and disabled,
        ' so the user sees the message above instead.
        If x = 1 Then
            lblacpay.Text = TextBox1.Text
        End If
        If x = 2 Then
            lblprtynm.Text = TextBox1.Text
        End If
        If x = 3 Then
            lblamtnum.Text = TextBox1.Text
        End If
        If x = 4 Then
            lblamtword.Text = TextBox1.Text
        End If
        If x = 5 Then
            lbldate.Text = TextBox1.Text
        End If
        If x = 6 Then
            lblremark.Text = TextBox1.Text
        End If
        If x = 7 Then
            lblstmp1.Text = TextBox1.Text
        End If
        If x = 8 Then
            lblstmp2.Text = TextBox1.Text
        End If
        If x = 9 Then
            lblntover.Text = TextBox1.Text
        End If
        If x = 10 Then
            Label6.Text = TextBox1.Text
        End If

        If x = 11 Then
            Label7.Text = TextBox1.Text
        End If
        If x = 12 Then
            lbl10.Text = TextBox1.Text
        End If
        
    End Sub

    ''' <summary>
    ''' Starts with no label selected and an empty text box, sets the form's colour, then positions
    ''' every label from the INI file. Nothing is selected until a label is clicked.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        x = 0
        ' Setting SelectedText on the combo box replaces whatever text portion is selected with
        ' nothing. It does not choose an item, so the size handler is not triggered here.
        combosize.SelectedText = ""
        ' ForeColor is an ambient property in Windows Forms, so labels that do not set their own
        ' colour show BlueViolet. That is the same colour the MouseLeave handlers and the form
        ' click restore.
        Me.ForeColor = Color.BlueViolet
        TextBox1.Text = ""
        ' Reads from the section named by AccCode, so it depends on AccCode being assigned before
        ' the form is shown.
        LoadData()
    End Sub

    ''' <summary>
    ''' Reads four keys per label from the AccCode section of cheque.ini. The key ending in -X holds
    ''' Top, the key ending in -Y holds Left, and the NAME and SIZE keys give the font family and
    ''' point size. SaveData writes the same twelve labels under the same key names. The pairing of
    ''' -X with Top and -Y with Left must change on both sides together, or every label would come
    ''' back with its axes swapped.
    ''' </summary>
    Sub LoadData()
        ' Val parses only the leading numeric part of the text. A stored "53" gives 53, "53px"
        ' also gives 53, and text with no leading digits gives 0, which places the label at the
        ' form's edge instead of raising an error.
        lblacpay.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblacpay-X", 22))
        lblacpay.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblacpay-Y", 53))
        Dim st As String = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblacpayNAME", "Microsoft Sans Serif")
        ' size is a Single, so a fractional saved point size is kept. Font style is never read, so
        ' every label reloads as regular.
        Dim size As Single = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblacpaySIZE", "10")
        ' The Font constructor used here takes a family name and a size in points. If the stored
        ' family is not installed, GDI+ substitutes a default family rather than failing, so the
        ' label may reload in a different face.
        lblacpay.Font = New Font(st, size)

        lblprtynm.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblprtynm-X", 99))
        lblprtynm.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblprtynm-Y", 60))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblprtynmNAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblprtynmSIZE", "10")
        lblprtynm.Font = New Font(st, size)

        ' The labels are read in a different order from the numbering in x. Only the key names tie
        ' a label to its values, so the order has no effect.
        lblremark.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblremark-X", 130))
        lblremark.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblremark-Y", 17))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblremarkNAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblremarkSIZE", "10")
        lblremark.Font = New Font(st, size)

        lblamtnum.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtnum-X", 140))
        lblamtnum.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtnum-Y", 138))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtnumNAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtnumSIZE", "10")
        lblamtnum.Font = New Font(st, size)

        lblamtword.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtword-X", 140))
        lblamtword.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtword-Y", 118))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtwordNAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblamtwordSIZE", "10")
        lblamtword.Font = New Font(st, size)

        lbldate.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbldate-X", 150))
        lbldate.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbldate-Y", 21))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbldateNAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbldateSIZE", "10")
        lbldate.Font = New Font(st, size)

        lblntover.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblntover-X", 150))
        lblntover.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblntover-Y", 150))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblntoverNAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblntoverSIZE", "10")
        lblntover.Font = New Font(st, size)

        lblstmp2.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp2-X", 150))
        lblstmp2.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp2-Y", 21))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp2NAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp2SIZE", "10")
        lblstmp2.Font = New Font(st, size)

        lblstmp1.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp1-X", 190))
        lblstmp1.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp1-Y", 17))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp1NAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lblstmp1SIZE", "10")
        lblstmp1.Font = New Font(st, size)

        lbl10.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbl10-X", 10))
        lbl10.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbl10-Y", 10))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbl10NAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "lbl10SIZE", "10")
        lbl10.Font = New Font(st, size)

        ' Label6 and Label7 spell their position keys with a lower-case "label" and their NAME and
        ' SIZE keys with "Label". SaveData uses the same spellings, so any rename of these keys
        ' must be made in both methods.
        Label6.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "label6-X", 22))
        Label6.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "label6-Y", 13))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "Label6NAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "Label6SIZE", "10")
        Label6.Font = New Font(st, size)

        Label7.Top = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "label7-X", 22))
        Label7.Left = Val(ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "label7-Y", 53))
        st = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "Label7NAME", "Microsoft Sans Serif")
        size = ks002Lib.ReadIniValue(path & "\cheque.ini", AccCode, "Label7SIZE", "10")
        Label7.Font = New Font(st, size)
    End Sub

    ''' <summary>
    ''' Writes 48 values, four for each of the twelve labels, into the AccCode section: Top under
    ''' -X, Left under -Y, then the font's name and size. Visibility, check box state and label text
    ''' are not stored, so only placement and font survive a reload.
    ''' </summary>
    Sub SaveData()
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblacpay-X", lblacpay.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblacpay-Y", lblacpay.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblacpayNAME", lblacpay.Font.Name)
        ' Fonts from the size list are built in points, and FontDialog fonts are normally in
        ' points too. The stored size therefore matches what LoadData passes back to the
        ' points-based Font constructor.
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblacpaySIZE", lblacpay.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblprtynm-X", lblprtynm.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblprtynm-Y", lblprtynm.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblprtynmNAME", lblprtynm.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblprtynmSIZE", lblprtynm.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblremark-X", lblremark.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblremark-Y", lblremark.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblremarkNAME", lblremark.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblremarkSIZE", lblremark.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtnum-X", lblamtnum.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtnum-Y", lblamtnum.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtnumNAME", lblamtnum.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtnumSIZE", lblamtnum.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtword-X", lblamtword.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtword-Y", lblamtword.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtwordNAME", lblamtword.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblamtwordSIZE", lblamtword.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbldate-X", lbldate.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbldate-Y", lbldate.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbldateNAME", lbldate.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbldateSIZE", lbldate.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblntover-X", lblntover.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblntover-Y", lblntover.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblntoverNAME", lblntover.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblntoverSIZE", lblntover.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp2-X", lblstmp2.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp2-Y", lblstmp2.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp2NAME", lblstmp2.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp2SIZE", lblstmp2.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp1-X", lblstmp1.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp1-Y", lblstmp1.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp1NAME", lblstmp1.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lblstmp1SIZE", lblstmp1.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbl10-X", lbl10.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbl10-Y", lbl10.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbl10NAME", lbl10.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "lbl10SIZE", lbl10.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "label6-X", Label6.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "label6-Y", Label6.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "Label6NAME", Label6.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "Label6SIZE", Label6.Font.Size)

        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "label7-X", Label7.Top)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "label7-Y", Label7.Left)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "Label7NAME", Label7.Font.Name)
        ks002Lib.WriteIniValue(path & "\cheque.ini", AccCode, "Label7SIZE", Label7.Font.Size)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Fires only when the bare form surface is clicked, not a label, and clears the selection. x
    ''' goes back to 0, the coordinate boxes are emptied and the editing controls are disabled. Only
    ''' the nine hover-enabled labels are recoloured; lbl10, which lbl10_Click turns blue, keeps
    ''' that colour.
    ''' </summary>
    Private Sub Form3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        x = 0
        lblacpay.ForeColor = Color.BlueViolet
        lblprtynm.ForeColor = Color.BlueViolet
        lblamtnum.ForeColor = Color.BlueViolet
        lblamtword.ForeColor = Color.BlueViolet
        lbldate.ForeColor = Color.BlueViolet
        lblremark.ForeColor = Color.BlueViolet
        lblstmp1.ForeColor = Color.BlueViolet
        lblstmp2.ForeColor = Color.BlueViolet
        lblntover.ForeColor = Color.BlueViolet
        ' Emptying TextBox1 here is what makes Button2 show its message instead of changing a
        ' label while nothing is selected.
        TextBox1.Text = ""
        txtX.Text = ""
        txtY.Text = ""
        combosize.Enabled = False
        TextBox1.Enabled = False
        btnfont.Enabled = False
    End Sub

    ''' <summary>
    ''' Selects lblamtnum as label 3, with the same caption, coordinate and enabling steps as the
    ''' lblacpay click.
    ''' </summary>
    Private Sub lbl3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblamtnum.Click
        x = 3
        TextBox1.Text = "Amount Num"
        txtX.Text = lblamtnum.Location.X.ToString
        txtY.Text = lblamtnum.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects lblamtword as label 4. The caption placed in TextBox1 is only a starting value that
    ''' the user is expected to overwrite before pressing Button2.
    ''' </summary>
    Private Sub lbl4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblamtword.Click
        x = 4
        TextBox1.Text = "Amount Word"
        txtX.Text = lblamtword.Location.X.ToString
        txtY.Text = lblamtword.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects lbldate as label 5. Because the arrow buttons read this x, the next arrow click
    ''' moves the date field.
    ''' </summary>
    Private Sub lbl5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbldate.Click
        x = 5
        TextBox1.Text = "Date"
        txtX.Text = lbldate.Location.X.ToString
        txtY.Text = lbldate.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects lblremark as label 6. Its numbering differs from the print order and the check box
    ''' numbering (CheckBox9), so match fields by label name, not by number.
    ''' </summary>
    Private Sub lbl6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblremark.Click
        x = 6
        TextBox1.Text = "Remark"
        txtX.Text = lblremark.Location.X.ToString
        txtY.Text = lblremark.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    
    ''' <summary>
    ''' Selects lblstmp1 as label 7. The size list and the font button both handle this number.
    ''' </summary>
    Private Sub lbl7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblstmp1.Click
        x = 7
        TextBox1.Text = "Stemp-1"
        txtX.Text = lblstmp1.Location.X.ToString
        txtY.Text = lblstmp1.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects lblstmp2 as label 8, following the same steps as the other optional fields.
    ''' </summary>
    Private Sub lbl8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblstmp2.Click
        x = 8
        TextBox1.Text = "stemp-2"
        txtX.Text = lblstmp2.Location.X.ToString
        txtY.Text = lblstmp2.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects lblntover as label 9, the highest number that the size list and the font button
    ''' handle.
    ''' </summary>
    Private Sub lbl9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblntover.Click
        x = 9
        TextBox1.Text = "not over"
        txtX.Text = lblntover.Location.X.ToString
        txtY.Text = lblntover.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
        btnfont.Enabled = True
    End Sub

   
    ''' <summary>
    ''' Sets lblacpay.Visible from CheckBox1. Hiding the label only affects the screen, since
    ''' PrintPage checks CheckBox1 itself. A hidden label receives no mouse events, so it cannot be
    ''' clicked or dragged. If it was already selected, though, the arrow buttons and Button2 still
    ''' change it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            lblacpay.Visible = True

        Else
            lblacpay.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for CheckBox2 and lblprtynm. Each check box is read both here and in PrintPage,
    ''' so adding a new optional field means touching both places.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            lblprtynm.Visible = True
        Else
            lblprtynm.Visible = False
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            lblamtnum.Visible = True
        Else
            lblamtnum.Visible = False
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            lblamtword.Visible = True
        Else
            lblamtword.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for lbldate. Neither the check box states nor the label visibility are saved,
    ''' so they start from their initial form values on every load.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            lbldate.Visible = True
        Else
            lbldate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Hiding lblntover here also keeps it off the printed cheque.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            lblntover.Visible = True
        Else
            lblntover.Visible = False
        End If
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            lblstmp1.Visible = True
        Else
            lblstmp1.Visible = False
        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            lblstmp2.Visible = True
        Else
            lblstmp2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' CheckBox9 belongs to lblremark, whose number in x is 6. The box numbers follow the print
    ''' order, not the selection numbering.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            lblremark.Visible = True
        Else
            lblremark.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected label to a fixed family at a size chosen by item number. Item n gives 8 +
    ''' 2n points, so item 1 is 10, item 5 is 18 and item 10 is 28. Only x from 1 to 9 is handled,
    ''' so lbl10, Label6 and Label7 keep their font. When x is 0 the message is shown but the method
    ''' carries on, and no inner branch matches.
    ''' </summary>
    Private Sub combosize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combosize.SelectedIndexChanged
        If x = 0 Then
            MsgBox("please select label to change a size...!")
        End If
        ' Moving focus off the list means arrow keys pressed afterwards go to btnPrint rather than
        ' stepping the list's selection again.
        btnPrint.Focus()
        ' SelectedItem is compared with a number through late-bound conversion, so the list items
        ' must be the numbers 1 to 10, or text that converts to them. It is the item number, not
        ' the point size itself, that picks the size.
        If combosize.SelectedItem = 1 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 10)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 10)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 10)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 10)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 10)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 10)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 10)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 10)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 10)
            End If
        End If
        ' Item 2 gives 12 points. Each later block adds 2 points to the previous one, and only one
        ' block can match per change.
        If combosize.SelectedItem = 2 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 12)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 12)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 12)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 12)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 12)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 12)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 12)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 12)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 12)
            End If
        End If
        If combosize.SelectedItem = 3 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 14)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 14)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 14)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 14)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 14)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 14)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 14)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 14)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 14)
            End If
        End If
        If combosize.SelectedItem = 4 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 16)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 16)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 16)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 16)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 16)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 16)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 16)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 16)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 16)
            End If
        End If
        If combosize.SelectedItem = 5 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 18)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 18)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 18)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 18)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 18)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 18)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 18)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 18)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 18)
            End If
        End If
        If combosize.SelectedItem = 6 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 20)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 20)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 20)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 20)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 20)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 20)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 20)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 20)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 20)
            End If
        End If
        If combosize.SelectedItem = 7 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 22)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 22)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 22)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 22)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 22)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 22)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 22)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 22)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 22)
            End If
        End If
        If combosize.SelectedItem = 8 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 24)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 24)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 24)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 24)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 24)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 24)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 24)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 24)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 24)
            End If
        End If
        If combosize.SelectedItem = 9 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 26)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 26)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 26)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 26)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 26)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 26)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 26)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 26)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 26)
            End If
        End If
        ' Item 10 is the largest handled, at 28 points. An item above 10 matches no block and
        ' leaves the font unchanged.
        If combosize.SelectedItem = 10 Then
            If x = 1 Then
                lblacpay.Font = New Font("arial", 28)
            ElseIf x = 2 Then
                lblprtynm.Font = New Font("arial", 28)
            ElseIf x = 3 Then
                lblamtnum.Font = New Font("arial", 28)
            ElseIf x = 4 Then
                lblamtword.Font = New Font("arial", 28)
            ElseIf x = 5 Then
                lbldate.Font = New Font("arial", 28)
            ElseIf x = 6 Then
                lblremark.Font = New Font("arial", 28)
            ElseIf x = 7 Then
                lblstmp1.Font = New Font("arial", 28)
            ElseIf x = 8 Then
                lblstmp2.Font = New Font("arial", 28)
            ElseIf x = 9 Then
                lblntover.Font = New Font("arial", 28)
            End If
        End If

    End Sub
    ''' <summary>
    ''' MouseHover and MouseLeave switch between Blue and BlueViolet for nine labels only; lbl10,
    ''' Label6 and Label7 have no such handlers. MouseHover fires only after the pointer rests on
    ''' the label for a moment, while MouseLeave fires on exit, so a quick pass over a label may not
    ''' change its colour.
    ''' </summary>
    Private Sub lblacpay_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblacpay.MouseHover
        lblacpay.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Leaving always restores BlueViolet, even on the selected label. For these nine labels,
    ''' colour never marks which one is selected.
    ''' </summary>
    Private Sub lblacpay_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblacpay.MouseLeave
        lblacpay.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblprtynm_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblprtynm.MouseHover
        lblprtynm.ForeColor = Color.Blue
    End Sub

    Private Sub lblprtynm_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblprtynm.MouseLeave
        lblprtynm.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblamtnum_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblamtnum.MouseHover
        lblamtnum.ForeColor = Color.Blue
    End Sub

    Private Sub lblamtnum_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblamtnum.MouseLeave
        lblamtnum.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblamtword_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblamtword.MouseHover
        lblamtword.ForeColor = Color.Blue
    End Sub

    Private Sub lblamtword_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblamtword.MouseLeave
        lblamtword.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lbldate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbldate.MouseHover
        lbldate.ForeColor = Color.Blue
    End Sub

    Private Sub lbldate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbldate.MouseLeave
        lbldate.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblremark_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblremark.MouseHover
        lblremark.ForeColor = Color.Blue
    End Sub

    Private Sub lblremark_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblremark.MouseLeave
        lblremark.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblstmp1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblstmp1.MouseHover
        lblstmp1.ForeColor = Color.Blue
    End Sub

    Private Sub lblstmp1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblstmp1.MouseLeave
        lblstmp1.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblstmp2_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblstmp2.MouseHover
        lblstmp2.ForeColor = Color.Blue
    End Sub

    Private Sub lblstmp2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblstmp2.MouseLeave
        lblstmp2.ForeColor = Color.BlueViolet
    End Sub

    Private Sub lblntover_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblntover.MouseHover
        lblntover.ForeColor = Color.Blue
    End Sub

    Private Sub lblntover_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblntover.MouseLeave
        lblntover.ForeColor = Color.BlueViolet
    End Sub


    ''' <summary>
    ''' One flag serves all twelve labels. Windows Forms captures the mouse for the control under a
    ''' button press, so later moves keep reporting to the label that was pressed until release.
    ''' </summary>
    Private dragging As Boolean
    ''' <summary>
    ''' Point where the user grabbed the label, in the label's own coordinates, recorded at
    ''' MouseDown.
    ''' </summary>
    Private cursorx, cursory As Integer
    ''' <summary>
    ''' Starts a drag on any of the twelve labels. e.X and e.Y are relative to the label, so they
    ''' record where inside it the user grabbed it. These drag handlers leave x, txtX and txtY
    ''' alone; the label's Click handler sets those when the button is released over it.
    ''' </summary>
    Private Sub lbl10_MouseDown( _
    ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles lblntover.MouseDown, lblstmp2.MouseDown, lblstmp1.MouseDown, lblremark.MouseDown, _
    lbldate.MouseDown, lblamtword.MouseDown, lblamtnum.MouseDown, lblprtynm.MouseDown, lblacpay.MouseDown, _
    lbl10.MouseDown, Label7.MouseDown, Label6.MouseDown
        dragging = True
        cursorx = e.X
        cursory = e.Y
    End Sub
    ''' <summary>
    ''' Moves the label by the pointer's offset from the grab point. For example, grabbed at (5, 4),
    ''' the next move reports (9, 6) relative to the label, so Left grows by 4 and Top by 2. The
    ''' grab point is then under the pointer again. BringToFront keeps the dragged label above any
    ''' label it crosses.
    ''' </summary>
    Private Sub lbl10_MouseMove( _
ByVal sender As System.Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) _
Handles lblntover.MouseMove, lblstmp2.MouseMove, lblstmp1.MouseMove, lblremark.MouseMove, _
lbldate.MouseMove, lblamtword.MouseMove, lblamtnum.MouseMove, lblprtynm.MouseMove, lblacpay.MouseMove, _
lbl10.MouseMove, Label7.MouseMove, Label6.MouseMove
        If dragging Then
            ' Every sender comes from the Handles list above, all of them labels, so the cast to
            ' Control holds.
            Dim ctl As Control = CType(sender, Control)
            ctl.Left += (e.X - cursorx)
            ctl.Top += (e.Y - cursory)
            ctl.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Ends the drag. The new position exists only on the form until Button3 runs SaveData.
    ''' </summary>
    Private Sub lbl10_MouseUp( _
    ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles lblntover.MouseUp, lblstmp2.MouseUp, lblstmp1.MouseUp, lblremark.MouseUp, _
lbldate.MouseUp, lblamtword.MouseUp, lblamtnum.MouseUp, lblprtynm.MouseUp, lblacpay.MouseUp, lbl10.MouseUp, _
Label7.MouseUp, Label6.MouseUp
        dragging = False
    End Sub

    ''' <summary>
    ''' Unlike the other label clicks, this one leaves TextBox1's text and btnfont unchanged and
    ''' colours lbl10 blue. The size list it enables has no branch for label 12.
    ''' </summary>
    Private Sub lbl10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl10.Click
        ' The move and rename handlers act on lbl10 when x is 12.
        x = 12
        lbl10.ForeColor = Color.Blue
        txtX.Text = lbl10.Location.X.ToString
        txtY.Text = lbl10.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
    End Sub
	

    ''' <summary>
    ''' Writes every label's position and font to cheque.ini under AccCode, then shows a
    ''' confirmation once SaveData has returned.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SaveData()
        MsgBox("location saved")
    End Sub

    ''' <summary>
    ''' Selects Label6 as label 10 and puts a line of underscores in TextBox1 as its starting text.
    ''' btnfont is not enabled here, and the font handler has no branch for 10.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        x = 10
        TextBox1.Text = "_____________"
        txtX.Text = Label6.Location.X.ToString
        txtY.Text = Label6.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects Label7 as label 11, with the same underscores and the same limits as Label6: rename,
    ''' arrows and drag apply, size and font do not.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        x = 11
        TextBox1.Text = "_____________"
        txtX.Text = Label7.Location.X.ToString
        txtY.Text = Label7.Location.Y.ToString
        combosize.Enabled = True
        TextBox1.Enabled = True
    End Sub

    ''' <summary>
    ''' A new FontDialog opens each time, starting from its own default font rather than the
    ''' selected label's font. Its result is assigned only when the user presses OK.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfont.Click
        ' The dialog is created before x is checked, so for x 0 or above 9 it is made but never
        ' shown.
        Dim sFont As New FontDialog
        If x = 0 Then Exit Sub
        If x = 1 Then
            ' The dialog's font also carries a style, but SaveData stores only the family and
            ' size.
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblacpay.Font = sFont.Font

        ElseIf x = 2 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblprtynm.Font = sFont.Font

        ElseIf x = 3 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblamtnum.Font = sFont.Font

        ElseIf x = 4 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblamtword.Font = sFont.Font

        ElseIf x = 5 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lbldate.Font = sFont.Font

        ElseIf x = 6 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblremark.Font = sFont.Font
        ElseIf x = 7 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblstmp1.Font = sFont.Font
        ElseIf x = 8 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblstmp2.Font = sFont.Font
        ElseIf x = 9 Then
            If sFont.ShowDialog() <> DialogResult.OK Then Exit Sub
            lblntover.Font = sFont.Font
        End If

    End Sub

    ''' <summary>
    ''' Moves the selected label 3 pixels left. For example, lblacpay at Left 53 becomes 50 and txtX
    ''' shows 50. Left is not clamped, so a label can move past the form's left edge and will print
    ''' at that negative offset.
    ''' </summary>
    Private Sub btnLFT_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLFT.MouseClick
        Dim y As Integer = 3

        If x = 1 Then
            lblacpay.Left = lblacpay.Left - y
            txtX.Text = lblacpay.Location.X.ToString
            txtY.Text = lblacpay.Location.Y.ToString
        End If
        If x = 2 Then
            lblprtynm.Left = lblprtynm.Left - y
            txtX.Text = lblprtynm.Location.X.ToString
            txtY.Text = lblprtynm.Location.Y.ToString
        End If
        If x = 3 Then
            lblamtnum.Left = lblamtnum.Left - y
            txtX.Text = lblamtnum.Location.X.ToString
            txtY.Text = lblamtnum.Location.Y.ToString
        End If
        If x = 4 Then
            lblamtword.Left = lblamtword.Left - y
            txtX.Text = lblamtword.Location.X.ToString
            txtY.Text = lblamtword.Location.Y.ToString
        End If
        If x = 5 Then
            lbldate.Left = lbldate.Left - y
            txtX.Text = lbldate.Location.X.ToString
            txtY.Text = lbldate.Location.Y.ToString
        End If
        If x = 6 Then
            lblremark.Left = lblremark.Left - y
            txtX.Text = lblremark.Location.X.ToString
            txtY.Text = lblremark.Location.Y.ToString
        End If
        If x = 7 Then
            lblstmp1.Left = lblstmp1.Left - y
            txtX.Text = lblstmp1.Location.X.ToString
            txtY.Text = lblstmp1.Location.Y.ToString
        End If
        If x = 8 Then
            lblstmp2.Left = lblstmp2.Left - y
            txtX.Text = lblstmp2.Location.X.ToString
            txtY.Text = lblstmp2.Location.Y.ToString
        End If
        If x = 9 Then
            lblntover.Left = lblntover.Left - y
            txtX.Text = lblntover.Location.X.ToString
            txtY.Text = lblntover.Location.Y.ToString
        End If
        If x = 10 Then
            Label6.Left = Label6.Left - y
            txtX.Text = Label6.Location.X.ToString
            txtY.Text = Label6.Location.Y.ToString
        End If
        If x = 11 Then
            Label7.Left = Label7.Left - y
            txtX.Text = Label7.Location.X.ToString
            txtY.Text = Label7.Location.Y.ToString
        End If
        If x = 12 Then
            lbl10.Left = lbl10.Left - y
            txtX.Text = lbl10.Location.X.ToString
            txtY.Text = lbl10.Location.Y.ToString
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected label 3 pixels right, with no upper bound. Left stays the print X
    ''' coordinate, so a label pushed far right prints that far across the page.
    ''' </summary>
    Private Sub btnRGT_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRGT.MouseClick
        Dim y As Integer = 3

        If x = 1 Then
            lblacpay.Left = lblacpay.Left + y
            txtX.Text = lblacpay.Location.X.ToString
            txtY.Text = lblacpay.Location.Y.ToString

        End If
        If x = 2 Then
            lblprtynm.Left = lblprtynm.Left + y
            txtX.Text = lblprtynm.Location.X.ToString
            txtY.Text = lblprtynm.Location.Y.ToString
        End If
        If x = 3 Then
            lblamtnum.Left = lblamtnum.Left + y
            txtX.Text = lblamtnum.Location.X.ToString
            txtY.Text = lblamtnum.Location.Y.ToString
        End If
        If x = 4 Then
            lblamtword.Left = lblamtword.Left + y
            txtX.Text = lblamtword.Location.X.ToString
            txtY.Text = lblamtword.Location.Y.ToString
        End If
        If x = 5 Then
            lbldate.Left = lbldate.Left + y
            txtX.Text = lbldate.Location.X.ToString
            txtY.Text = lbldate.Location.Y.ToString
        End If
        If x = 6 Then
            lblremark.Left = lblremark.Left + y
            txtX.Text = lblremark.Location.X.ToString
            txtY.Text = lblremark.Location.Y.ToString
        End If
        If x = 7 Then
            lblstmp1.Left = lblstmp1.Left + y
            txtX.Text = lblstmp1.Location.X.ToString
            txtY.Text = lblstmp1.Location.Y.ToString
        End If
        If x = 8 Then
            lblstmp2.Left = lblstmp2.Left + y
            txtX.Text = lblstmp2.Location.X.ToString
            txtY.Text = lblstmp2.Location.Y.ToString
        End If
        If x = 9 Then
            lblntover.Left = lblntover.Left + y
            txtX.Text = lblntover.Location.X.ToString
            txtY.Text = lblntover.Location.Y.ToString
        End If
        If x = 10 Then
            Label6.Left = Label6.Left + y
            txtX.Text = Label6.Location.X.ToString
            txtY.Text = Label6.Location.Y.ToString
        End If
        If x = 11 Then
            Label7.Left = Label7.Left + y
            txtX.Text = Label7.Location.X.ToString
            txtY.Text = Label7.Location.Y.ToString
        End If
        If x = 12 Then
            lbl10.Left = lbl10.Left + y
            txtX.Text = lbl10.Location.X.ToString
            txtY.Text = lbl10.Location.Y.ToString
        End If

    End Sub
End Class
End Namespace
