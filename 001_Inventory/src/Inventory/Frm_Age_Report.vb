' On load, the form runs condb, CenterForm and ServerDate, then fills URights through Get_Right
' for the menu item whose Tag is passed. It shows those rights as letters in LblRight and enables
' the print button from the printing right.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_Age_Report
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i As Integer, j As Integer = 0
    Dim hfqry As String
    Dim genname As String
    Dim sql11 As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim URights As URR

    Private Sub Frm_Age_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call condb()
        Call CenterForm(Me)
        Call ServerDate()

        Call Get_Right(UserCode, MDIParent1.GRNReportToolStripMenuItem.Tag, branch, 1, URights)
        ' A letter is appended, in the fixed order A, E, D, F, V, P, for each right equal to 1;
        ' with only Add and Printing set, the label reads AP.
        Dim Auth As String = ""
        If URights.Add = 1 Then Auth = Auth + "A"
        If URights.Edit = 1 Then Auth = Auth + "E"
        If URights.Del = 1 Then Auth = Auth + "D"
        If URights.Fshow = 1 Then Auth = Auth + "F"
        If URights.VEIW = 1 Then Auth = Auth + "V"
        If URights.Printing = 1 Then Auth = Auth + "P"
        LblRight.Text = Auth
        ' A Printing value of 0 disables the button, and any other value enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
    End Sub

End Class
End Namespace
