Namespace Inventory
Public Class Frm_BackUp
    Private Sub Frm_BackUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterForm(Me)
        ServerDate()
        takedata()
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Drive1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Drive1.TextChanged
        ' Shows the folders of the newly picked drive, so any folder chosen earlier is dropped.
        Dir1.Path = Drive1.Drive
    End Sub

    Private Sub Frm_BackUp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Runs on every repaint, so keep this work cheap.
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Me.Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(Me.PanBtn)
    End Sub
End Class
End Namespace
