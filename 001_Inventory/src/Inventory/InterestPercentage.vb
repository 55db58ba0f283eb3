' A form for viewing and editing four day-count and interest-percentage pairs stored in the
' MstIntPer table. On load, FillData copies the first row returned into the text boxes. Pressing
' Enter walks the focus through each day and percentage box in turn and ends on the save button.
' Saving writes the boxes back to the row whose EntNo matches txtcode and then reloads them.
' FillData and the save handler share the connection cn and the cmd field.
Imports System.Data.SqlClient
Namespace Inventory
Public Class InterestPercentage
    ''' <summary>
    ''' Reused by the save handler and FillData; code declares its own local command instead.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the reader opened by FillData; it is never closed here except through cn.Close.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Private Sub InterestPercentage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call ServerDate()
        Call Module1.CenterForm(Me)
        ' Runs after the other setup calls so the boxes are filled once the form is ready.
        Call FillData()
    End Sub
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Call MainMod.frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub code()
        ' Any failure is caught and reported, and txtcode is cleared so no earlier number remains.
        Try
            Dim temp As String
            cn.Close()
            ' EntNo values for a branch are the branch number followed by a four-digit serial.
            ' Dividing by 10000 picks out the branch's rows, and the descending order returns its
            ' highest number.
            Dim cmd As New SqlClient.SqlCommand("select top 1 EntNo from MstIntPer where EntNo/10000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Open()
            temp = Convert.ToString(cmd.ExecuteScalar)
            ' If the branch has no rows yet, numbering starts at serial 0001. For branch 12 that
            ' gives "120001"; if the highest is 120007, the next is 120008.
            If temp = "" Then
                Me.txtcode.Text = Convert.ToString(branch) & "0001"
            Else
                Me.txtcode.Text = Convert.ToString(Convert.ToInt64(temp) + 1)
            End If

            cn.Close()
        Catch ex As Exception
            Me.txtcode.Text = ""
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Stays 0 if ExecuteNonQuery throws, so the success branch below is skipped after a
        ' reported error.
        Dim recupd As Integer
        sql = "Update MstIntPer set days1=@days1,Per1=@per1,days2=@days2,Per2=@per2,days3=@days3,Per3=@per3,days4=@days4,Per4=@per4 where EntNo=@entno "
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' The text is passed as strings, and SQL Server converts them to the column types when the
        ' statement runs.
        cmd.Parameters.AddWithValue("@days1", txtdays1.Text)
        cmd.Parameters.AddWithValue("@per1", txtpercentage1.Text)
        cmd.Parameters.AddWithValue("@days2", txtdays2.Text)
        cmd.Parameters.AddWithValue("@per2", txtpercentage2.Text)
        cmd.Parameters.AddWithValue("@days3", txtdays3.Text)
        cmd.Parameters.AddWithValue("@per3", txtpercentage3.Text)
        cmd.Parameters.AddWithValue("@days4", txtdays4.Text)
        cmd.Parameters.AddWithValue("@per4", txtpercentage4.Text)
        ' Only the row whose EntNo equals txtcode is changed. If no row matches, recupd is 0 and
        ' nothing is reported.
        cmd.Parameters.AddWithValue("@entno", txtcode.Text)
        cn.Close()
        Try
            cn.Open()
            recupd = cmd.ExecuteNonQuery
        Catch ex As SqlException
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        Finally
            cn.Close()
        End Try
        ' Reloading through FillData shows the values as the database now stores them.
        If recupd > 0 Then
            MsgBox("Record Updated Sucessfully !!!", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            Call FillData()
            txtdays1.Focus()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub txtdays1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdays1.KeyPress
        ' Enter moves the focus along days1, percentage1, days2 and so on through percentage4, and
        ' then to the save button.
        If Asc(e.KeyChar) = Keys.Enter Then
            txtpercentage1.Focus()
        End If
    End Sub

    Private Sub txtdays2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdays2.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtpercentage2.Focus()
        End If
    End Sub

    Private Sub txtdays3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdays3.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtpercentage3.Focus()
        End If
    End Sub

    Private Sub txtdays4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdays4.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtpercentage4.Focus()
        End If
    End Sub

    Private Sub txtpercentage1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpercentage1.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtdays2.Focus()
        End If
    End Sub

    Private Sub txtpercentage2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpercentage2.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtdays3.Focus()
        End If
    End Sub

    Private Sub txtpercentage3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpercentage3.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtdays4.Focus()
        End If
    End Sub

    Private Sub txtpercentage4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpercentage4.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnsave1.Focus()
        End If
    End Sub

    Private Sub FillData()
        ' Only the first row returned is read, with no ordering, so the form assumes one settings
        ' row.
        sql = "select * From MstIntPer"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' Columns are read by position, and column 0 is skipped. GetInt32 and GetDouble throw
            ' if a column is NULL or has a different type, and a change in the table's column
            ' order would shift every field.
            Me.txtcode.Text = dr.GetInt32(1)
            Me.txtdays1.Text = dr.GetInt32(2)
            Me.txtpercentage1.Text = dr.GetDouble(3)
            Me.txtdays2.Text = dr.GetInt32(4)
            Me.txtpercentage2.Text = dr.GetDouble(5)
            Me.txtdays3.Text = dr.GetInt32(6)
            Me.txtpercentage3.Text = dr.GetDouble(7)
            Me.txtdays4.Text = dr.GetInt32(8)
            Me.txtpercentage4.Text = dr.GetDouble(9)
        End If
        cn.Close()
    End Sub

    Private Sub InterestPercentage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Redraws the form and its two panels through shared helpers each time Windows paints
        ' them.
        Call FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel9_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        Call GropboxRePaint(Panel9)
    End Sub
End Class
End Namespace
