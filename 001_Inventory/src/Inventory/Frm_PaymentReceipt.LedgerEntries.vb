' Keeps the running Receiptbal and Paymentbal columns of mstledger in step with a payment or
' receipt entry on the form. Each routine has two halves: one for the ledger picked in
' cmbpaydetail, looked up by cd right after findcode runs, and one for the party in
' gridpaypartynm, looked up by cd1 right after codepartynm runs. Each half reads the ledger's
' current balance and the saved Amt of entry txtcode from TrnPayRec, derives a new balance from
' lblmode and txtpayamt, rounds it to two decimals and writes it back. fillledreceipt adds the
' entered amount, while the two Delete routines take the saved amount back out. All commands share
' the form's cn, cmd and dr, and cn is closed and reopened around each one.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_PaymentReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raises the cmbpaydetail ledger's Receiptbal and the party's Paymentbal. Outside INSERT MODE
    ''' it treats the entry's saved Amt as the old amount. It therefore has to run before that
    ''' TrnPayRec row is rewritten, or the old and new amounts cancel and the balance does not move.
    ''' </summary>
    Sub fillledreceipt()
        ' Every working value starts at zero. A lookup that finds no row leaves its value at zero.
        Dim int1, int2, int3, int4, int5, int6, s, s1 As Double
        Dim i As Integer
        Dim i1 As Integer
        s = 0
        int1 = 0
        int2 = 0
        int5 = 0
        s1 = 0
        int4 = 0
        int3 = 0
        int6 = 0
        ' With no ledger chosen, this half is skipped and its balance is left alone.
        If cmbpaydetail.Text <> "" Then
            findcode()

            ' cn is closed before every Open because opening a SqlConnection that is already open
            ' throws.
            cn.Close()
            cmd = New SqlCommand("select Receiptbal from mstledger where cdled = @cdled", cn)
            ' A cd of Nothing is sent as an empty string rather than as a null parameter.
            cmd.Parameters.AddWithValue("@cdled", If(cd, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                ' A single-space value or DBNull counts as zero. GetDouble only accepts a column
                ' stored as float.
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    s = dr.GetDouble(0)
                Else
                    s = 0
                End If
            End If
            cn.Close()

            ' The amount saved for this entry number, which is the amount being replaced when the
            ' entry is edited.
            cmd = New SqlCommand("select Amt from TrnPayRec where Entno = @entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    int1 = dr.GetDouble(0)
                Else
                    int1 = 0
                End If
            End If
            cn.Close()
            ' Example for a new entry: balance 1000 and entered amount 250 give 1250.
            If lblmode.Text = "INSERT MODE" Then
                int5 = s + CDbl(txtpayamt.Text)
            ElseIf s <> 0 Then
                int2 = s - int1
                int5 = CDbl(txtpayamt.Text) + int2
            Else
                int5 = CDbl(txtpayamt.Text) + s
            End If
            cn.Close()
            ' Format to "0.00" and back to Double rounds the value, so 1050.456 becomes 1050.46.
            ' CDbl above throws if txtpayamt is not numeric.
            int5 = VB6.Format(int5.ToString, "0.00")
            cmd = New SqlCommand("update mstledger set Receiptbal=@bal where cdled = @cdled", cn)
            ' The balance is passed as text, and the server converts it to the column's type.
            cmd.Parameters.AddWithValue("@bal", int5.ToString)
            cmd.Parameters.AddWithValue("@cdled", If(cd, ""))
            cn.Open()
            i = cmd.ExecuteNonQuery()
            cn.Close()
        End If

        ' The party half writes to the opposite column, Paymentbal, keyed by cd1.
        If gridpaypartynm.TextBox1.Text <> "" Then
            codepartynm()


            cn.Close()
            cmd = New SqlCommand("select Paymentbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", If(cd1, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    s1 = dr.GetDouble(0)
                Else
                    s1 = 0
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select Amt from TrnPayRec where Entno = @entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    int3 = dr.GetDouble(0)
                Else
                    int3 = 0
                End If
            End If
            cn.Close()
            ' Same three cases as the ledger half, applied to the party's Paymentbal.
            If lblmode.Text = "INSERT MODE" Then
                int6 = s1 + CDbl(txtpayamt.Text)
            ElseIf s1 <> 0 Then
                int4 = s1 - int3
                int6 = int4 + CDbl(txtpayamt.Text)
            Else
                int6 = CDbl(txtpayamt.Text) + s1
            End If
            int6 = VB6.Format(int6.ToString, "0.00")
            cn.Close()
            cmd = New SqlCommand("update mstledger set Paymentbal=@bal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@bal", int6.ToString)
            cmd.Parameters.AddWithValue("@cdled", If(cd1, ""))
            cn.Open()
            i1 = cmd.ExecuteNonQuery()
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Takes an entry's amount back out of the cmbpaydetail ledger's Paymentbal and the party's
    ''' Receiptbal. These are the opposite columns from the ones fillledreceipt touches.
    ''' </summary>
    Sub Deleteledpayment()
        Dim int1, int2, int3, int4, int5, int6, s, s1 As Double
        Dim i As Integer
        Dim i1 As Integer
        s = 0
        int1 = 0
        int2 = 0
        int5 = 0
        s1 = 0
        int4 = 0
        int3 = 0
        int6 = 0
        If cmbpaydetail.Text <> "" Then
            findcode()

            cn.Close()
            cmd = New SqlCommand("select Paymentbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", If(cd, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    s = dr.GetDouble(0)
                Else
                    s = 0
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select Amt from TrnPayRec where Entno = @entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    int1 = dr.GetDouble(0)
                Else
                    int1 = 0
                End If
            End If
            cn.Close()

            ' Only EDIT MODE computes a balance. Example: balance 1000 and saved amount 200 give
            ' 800. In any other mode int5 keeps its initial zero, and zero is what gets written.
            If lblmode.Text = "EDIT MODE" Then
                If s <> 0 Then
                    int5 = s - int1
                Else
                    ' When the stored balance is zero, the balance is set to the entered amount.
                    int5 = CDbl(txtpayamt.Text) - s
                End If
            End If
            cn.Close()
            int5 = VB6.Format(int5.ToString, "0.00")
            cmd = New SqlCommand("update mstledger set Paymentbal=@bal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@bal", int5.ToString)
            cmd.Parameters.AddWithValue("@cdled", If(cd, ""))
            cn.Open()
            i = cmd.ExecuteNonQuery()
            cn.Close()
        End If

        ' The party half mirrors the ledger half but reads and writes Receiptbal under cd1.
        If gridpaypartynm.TextBox1.Text <> "" Then
            codepartynm()

            cn.Close()
            cmd = New SqlCommand("select Receiptbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", If(cd1, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    s1 = dr.GetDouble(0)
                Else
                    s1 = 0
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select Amt from TrnPayRec where Entno = @entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    int3 = dr.GetDouble(0)
                Else
                    int3 = 0
                End If
            End If
            cn.Close()

            ' Same EDIT MODE rule as the ledger half. Outside it, int6 stays zero and zero is
            ' written.
            If lblmode.Text = "EDIT MODE" Then
                If s1 <> 0 Then
                    int6 = s1 - int3
                Else
                    int6 = CDbl(txtpayamt.Text) - s1
                End If
            End If
            cn.Close()
            ' Rounded to two decimals in the same way before the update.
            int6 = VB6.Format(int6.ToString, "0.00")
            cmd = New SqlCommand("update mstledger set Receiptbal=@bal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@bal", int6.ToString)
            cmd.Parameters.AddWithValue("@cdled", If(cd1, ""))
            cn.Open()
            i1 = cmd.ExecuteNonQuery()
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Takes an entry's amount back out of the same columns fillledreceipt raises: the ledger's
    ''' Receiptbal and the party's Paymentbal. Apart from that column choice, it matches
    ''' Deleteledpayment step for step.
    ''' </summary>
    Sub Deleteledreceipt()
        Dim int1, int2, int3, int4, int5, int6, s, s1 As Double
        Dim i As Integer
        Dim i1 As Integer
        s = 0
        int1 = 0
        int2 = 0
        int5 = 0
        s1 = 0
        int4 = 0
        int3 = 0
        int6 = 0
        If cmbpaydetail.Text <> "" Then
            findcode()

            cn.Close()
            cmd = New SqlCommand("select Receiptbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", If(cd, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    s = dr.GetDouble(0)
                Else
                    s = 0
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select Amt from TrnPayRec where Entno = @entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    int1 = dr.GetDouble(0)
                Else
                    int1 = 0
                End If
            End If
            cn.Close()

            ' Example: Receiptbal 500 and saved amount 120 leave 380. Outside EDIT MODE, zero is
            ' written.
            If lblmode.Text = "EDIT MODE" Then
                If s <> 0 Then
                    int5 = s - int1
                Else
                    int5 = CDbl(txtpayamt.Text) - s
                End If
            End If
            cn.Close()
            int5 = VB6.Format(int5.ToString, "0.00")
            cmd = New SqlCommand("update mstledger set Receiptbal=@bal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@bal", int5.ToString)
            cmd.Parameters.AddWithValue("@cdled", If(cd, ""))
            cn.Open()
            i = cmd.ExecuteNonQuery()
            cn.Close()
        End If

        ' The party half works on Paymentbal under cd1. Its result depends on lblmode in the same
        ' way as the ledger half.
        If gridpaypartynm.TextBox1.Text <> "" Then
            codepartynm()

            cn.Close()
            cmd = New SqlCommand("select Paymentbal from mstledger where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@cdled", If(cd1, ""))
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    s1 = dr.GetDouble(0)
                Else
                    s1 = 0
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select Amt from TrnPayRec where Entno = @entno", cn)
            cmd.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                If (Convert.ToString(dr.GetValue(0)) <> Chr(32)) And (IsDBNull(dr.GetValue(0)) = False) Then
                    int3 = dr.GetDouble(0)
                Else
                    int3 = 0
                End If
            End If
            cn.Close()

            ' Example: Paymentbal 300 and saved amount 300 leave 0. A zero balance takes the
            ' entered amount instead.
            If lblmode.Text = "EDIT MODE" Then
                If s1 <> 0 Then
                    int6 = s1 - int3
                Else
                    int6 = CDbl(txtpayamt.Text) - s1
                End If
            End If
            cn.Close()
            ' The rounded value is written back as text, the same as the other updates.
            int6 = VB6.Format(int6.ToString, "0.00")
            cmd = New SqlCommand("update mstledger set Paymentbal=@bal where cdled = @cdled", cn)
            cmd.Parameters.AddWithValue("@bal", int6.ToString)
            cmd.Parameters.AddWithValue("@cdled", If(cd1, ""))
            cn.Open()
            i1 = cmd.ExecuteNonQuery()
            cn.Close()
        End If
    End Sub
End Class
End Namespace
