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

    ''' <summary>
    ''' Backs up the company database into the folder chosen in Dir1, as the year-end process backs
    ''' it up (BACKUP DATABASE to a .bak file), and says when it is done.
    ''' </summary>
    Private Sub btnbackup1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbackup1.Click
        Dim file As String = System.IO.Path.Combine(Dir1.Path, DbName & ".bak")
        Try
            Dim cmd As New SqlClient.SqlCommand("BACKUP DATABASE [" & DbName & "] TO DISK = @file", ConCommit)
            cmd.Parameters.AddWithValue("@file", file)
            cmd.CommandTimeout = 0
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            cmd.ExecuteNonQuery()
            ConCommit.Close()
            MsgBox("BackUp Completed In " & file, MsgBoxStyle.Information, MsgTitle)
        Catch ex As Exception
            ConCommit.Close()
            MsgBox("BackUp Not Completed " & Chr(13) & ex.Message, MsgBoxStyle.Critical, MsgTitle)
        End Try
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
