' A quotation entry form whose handlers deal only with presentation, and none of them reads or
' saves data. The constructor passes the form to frmset after designer setup. Paint events route
' the form to FormRePaint and each panel to GropboxRePaint. A checkbox toggles the date panel, and
' the search panel is shown over Panel1's position until BtnClose hides it.
Namespace Inventory
Public Class Frm_QuatationEntry
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
        
    End Sub
    ''' <summary>
    ''' Empty, so all setup happens in the constructor.
    ''' </summary>
    Private Sub Frm_QuatationEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Frm_QuatationEntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        Call GropboxRePaint(PanBtn)
    End Sub

    Private Sub DTPicker1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPicker1.GotFocus
        ' The copy happens only when the picker gains focus, not when its value changes.
        MaskedTxtdt.Text = DTPicker1.Text
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub chkdt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdt.CheckedChanged
        ' Unchecking disables Panel2 and with it every control inside.
        If chkdt.Checked = True Then
            Panel2.Enabled = True
        Else
            Panel2.Enabled = False
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        PnlSearch.Hide()
    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        ' Aligning the top-left corners makes the search panel overlay Panel1.
        PnlSearch.Left = Panel1.Left
        PnlSearch.Top = Panel1.Top
        PnlSearch.Show()
    End Sub

    Private Sub PnlSearch_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PnlSearch.Paint
        Call GropboxRePaint(PnlSearch)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Call GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Call GropboxRePaint(Panel3)
    End Sub

End Class
End Namespace
