' Handles date defaults, entry lookup and a date-order check for the intimation form.
' SetFromToDate fills the two date pickers from the server date and the account-year string.
' IR_date_check reads a property flag; when the flag is set, it compares the branch's latest
' confirmed entry date with the entered date and leaves the result in datestate and lastdate. The
' other handlers filter keys, load an entry by number on Enter, and hide, show or repaint
' controls.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

    Private Sub txtsrchirno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchirno.KeyPress
        ' Each typed character is replaced by whatever onlynum returns for its character code.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub
    Public Sub SetFromToDate()
        Dim strarray(), strdate As String
        strdate = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        ' The first and sixth space-separated parts are read as the year's start and end dates, so
        ' accountye needs at least six parts.
        strarray = accountye.Split(" "c)
        ' Inside the year, the range runs from the first of the current month to today; otherwise
        ' it is the whole year.
        If (CDate(ServerDateTime).Date >= CDate(strarray(0)).Date) And (CDate(ServerDateTime).Date <= CDate(strarray(5)).Date) Then
            dtpickerfrom.Text = "01/" & sermon & "/" & seryear
            dtpickerto.Text = strdate
        Else
            dtpickerfrom.Text = strarray(0)
            dtpickerto.Text = strarray(5)
        End If
    End Sub
    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Code 13 is Enter.
        If Asc(e.KeyChar) = 13 Then
            ' A box that holds no number loads nothing.
            If Not IsNumeric(gridtxtentno.TextBox1.Text) Then Exit Sub
            filltextbox(CInt(gridtxtentno.TextBox1.Text))
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub
    Public Sub IR_date_check()
        Dim option_check As Integer
        ' Closing first lets Open succeed whether or not the shared connection was already open.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'INTIMATION')", cn)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' Only a value of 1 turns the check on.
            option_check = Convert.ToInt32(dr.GetValue(0))
            If option_check = 1 Then
                cn.Close()
                cn.Open()
                ' Takes the newest IRDate among rows marked 'C' for this branch.
                cmd = New SqlCommand("SELECT TOP 1 IRDate FROM TrnIntimation where IsEditDel='C' And Branch=@Branch ORDER BY IRDate DESC", cn)
                cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
                dr = cmd.ExecuteReader()
                If dr.Read Then
                    Dim irdate1 As Date = dr.GetDateTime(0).Date
                    ' Convert.ToDateTime throws if the mask text is not a valid date.
                    Dim irdate2 As Date = Convert.ToDateTime(mtbirdate.Text).Date
                    lastdate = dr.GetDateTime(0).Date
                    ' datestate holds the comparison of the last confirmed date with the entered
                    ' date: below zero if the last is earlier, zero if equal. 2 means no check
                    ' applies, including when the property row is missing.
                    datestate = Date.Compare(irdate1, irdate2)
                    ' Only this branch closes the connection; the others leave it open.
                    cn.Close()
                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        Else
            datestate = 2
        End If
    End Sub

    Private Sub lblmode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        AllShow()
    End Sub

    ''' <summary>
    ''' A double-click raises Click first, so AllHide runs before AllShow.
    ''' </summary>
    Private Sub lblmode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.Click
        AllHide()
    End Sub

    Private Sub Frm_IR_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
