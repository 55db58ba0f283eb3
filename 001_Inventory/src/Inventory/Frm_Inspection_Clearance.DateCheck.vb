' Supports the inspection clearance form: validates the entered inspection date against the
' branch's latest completed inspection, fills or clears a grid column from a checkbox, repaints
' the form, and scopes the employee lookup by department. IC_date_check reports its result only
' through the shared fields datestate and lastdate.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

    Sub IC_date_check()
        cn.Close()
        cn.Open()
        cmd = New SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'INSPECTION')", cn)
        dr = cmd.ExecuteReader
        ' If the property row is missing, datestate keeps whatever value it held before.
        If dr.Read Then
            Dim checkstate As Integer = Convert.ToInt32(dr.GetValue(0))
            ' Only a property value of 1 enables the check; any other value sets datestate to 2,
            ' meaning skipped.
            If checkstate = 1 Then
                cn.Close()
                cn.Open()
                cmd = New SqlCommand("SELECT TOP 1 ICDate FROM TrnInspection where IsEditDel='C' And branch='" & branchno.ToString & "' ORDER BY ICDate DESC", cn)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    Dim slastdate As Date = dr.GetDateTime(0)
                    Dim stidate As Date = slastdate.Date
                    ' Throws if the date box does not hold a parseable date.
                    Dim siodate As Date = Convert.ToDateTime(mtbicdate.Text)
                    Dim siodate_1 As Date = siodate.Date
                    Dim siodate_2 As Date = dr.GetDateTime(0)
                    lastdate = siodate_2.Date
                    ' Positive when the entered date is before the last one (last 5 Mar, entered 3
                    ' Mar), zero when they are equal, negative when it is later.
                    datestate = DateTime.Compare(stidate, siodate_1)
                    cn.Close()
                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        End If
    End Sub
    Private Sub chknorej_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chknorej.CheckedChanged
        If chknorej.Checked = True Then
            ' Rows start at 1, so row 0 is never touched; with two rows or fewer nothing is
            ' copied.
            If MSF.Rows > 2 Then
                For i As Integer = 1 To MSF.Rows - 1
                    ' Copies column 14 into column 16 for each row.
                    MSF.TextMatrix(i, 16) = MSF.TextMatrix(i, 14)
                Next
            End If
            If MSF.Rows > 2 Then
                MSF.Col = 16
                MSF.Row = 1
                SetTextBox()
            Else
            End If
        Else
            If MSF.Rows > 2 Then
                For i As Integer = 1 To MSF.Rows - 1
                    MSF.TextMatrix(i, 16) = ""
                Next
            End If
            If MSF.Rows > 2 Then
                MSF.Col = 16
                MSF.Row = 1
                SetTextBox()
            Else
            End If
        End If
    End Sub

    Private Sub Frm_Inspection_Clearance_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub txtdept_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdept.TextChanged
        Gridtxticby.fieldnm = "empnm"
        Gridtxticby.TabNm = "MstEmp"
        ' Admins see all active employees; others see only those in the department typed, with
        ' quotes doubled.
        If ADminlog = True Then
            Gridtxticby.DbQuery = "select empnm from MstEmp where status='Y' order by empnm"
        Else
            Gridtxticby.DbQuery = "select empnm from MstEmp Left Outer Join MstGen On MstGen.MstId=MstEmp.DepId where MstEmp.status='Y' and MstGen.Name='" & txtdept.Text.Replace("'", "''") & "' and MstName='DEPARTMENT' order by empnm"
        End If
    End Sub
End Class
End Namespace
