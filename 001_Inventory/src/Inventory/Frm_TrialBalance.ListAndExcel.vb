' Builds a financial report from rows already staged in tempdb for the current user host, and
' writes that report's column layout into R_Set1. It then passes both recordsets to ks002Lib,
' which produces HTML, plain text or Excel output depending on ComboBox1. The report code relies
' on form-level fields (sql, cn1, iUser_Host, t1–t5) set elsewhere. An Excel button places a fresh
' copy of a workbook template on the desktop, then runs the trial-balance preparation and
' processing steps.
Imports System.Data.SqlClient
Imports ADODB
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_TrialBalance
    Inherits System.Windows.Forms.Form

    Sub Proc_ListTRPLBL()

        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset

        ' Quotes are doubled inside iUser_Host so the literal stays intact, and each host reads
        ' only its own staged rows.
        sql = " select * from tempdb.dbo.Rpt_TredingAc where userhost = '" & Replace(iUser_Host, "'", "''") & "' order by autono "
        rs = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        ' Opens rs keyset (1) and read-only (1), following ADO's cursor and lock constants.
        rs.Open(sql, cn1, 1, 1)
        ' With no staged rows, the method exits before the stored layout is deleted or rebuilt.
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If

        ' Clears the old TRPLBL layout first, so the Inst_RSet1 calls below do not add duplicate
        ' columns.
        cn1.Execute("Delete From R_Set1 where reportname='TRPLBL'")
        ' FIRST RPT_SET1 HEADING LEFT & RIGHT   ,  Report Header will creat auto...

        If RbBL.Checked = True Then
            ' Only the balance-sheet branch sets the title t2; the other branch keeps whatever t2
            ' already holds.
            t2 = "Balance Sheet as at " & VB6.Format(dtpickerto.Value, "dd-mm-yyyy")

            Inst_RSet1("Drlednm", "Liabilities", 30, 1, "T", "L", 1, "", "", "", "", "", "n", "", "", "TRPLBL", "N", "")
            Inst_RSet1("dr", "Credit Rs.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "TRPLBL", "N", "")
            Inst_RSet1("CrLednm", "Assets", 30, 1, "T", "L", 1, "", "", "", "", "", "n", "", "", "TRPLBL", "N", "")
            Inst_RSet1("cr", "Debit Rs.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "TRPLBL", "N", "")

        Else
            Inst_RSet1("Drlednm", "Description", 40, 1, "T", "L", 1, "", "", "", "", "", "n", "", "", "TRPLBL", "N", "")
            Inst_RSet1("Dr", "Debit Rs.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "TRPLBL", "N", "")
            Inst_RSet1("CrLednm", "Description", 40, 1, "T", "L", 1, "", "", "", "", "", "n", "", "", "TRPLBL", "N", "")
            Inst_RSet1("Cr", "Credit Rs.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "TRPLBL", "N", "")

        End If
        ' Ordering by autono reads the columns back in the order Inst_RSet1 inserted them.
        sql = " select * From R_Set1 where reportname='TRPLBL' order by autono "
        rs1.Open(sql, cn1, 1, 1)

        ks002Lib.Set_Repot_Format(rs1)
        iERepoFileName = "C:\temp1\5.html"

        t1 = compannm
        ServerDate()

        ' Any other ComboBox1 text produces no output, but both recordsets are still closed.
        If ComboBox1.Text = "WIN" Then
            ks002Lib.HTML_Export(rs, "C:\temp1\5.html", t1, t2, t3, t4, t5, 0, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "P")

            FrmBrowser.PL = "P"
            FrmBrowser.Show()

        ElseIf ComboBox1.Text = "DOS" Then
            ks002Lib.Text_Rpt(rs, "C:\temp1\5.txt", t1, t2, t3, t4, t5, 60, 0, 0, 0)
            ' The text file is passed to dpnt.exe as a single comma-separated argument.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\5.txt,,,0")

        ElseIf ComboBox1.Text = "EXCEL" Then
            ks002Lib.Excel_Export(rs, "C:\temp1\5.xls", t1, t2, t3, t4, t5, "P", "", "", 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing)

        End If
        rs.Close()
        rs1.Close()

    End Sub

    Private Sub GroupBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        GropboxRePaint(GroupBox1)
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click

        Try
            ' The old copy is removed first because CopyFile without the overwrite flag fails when
            ' the target exists.
            If My.Computer.FileSystem.FileExists(Get_Desktop_Path() + "\Balance1.xls") Then
                My.Computer.FileSystem.DeleteFile(Get_Desktop_Path() + "\Balance1.xls")
            End If
            My.Computer.FileSystem.CopyFile(Application.StartupPath + "\Balance1.xls", Get_Desktop_Path() + "\Balance1.xls")
        Catch ex As Exception
            ' Any failure here, including a missing template or a locked file, stops the handler
            ' before any processing runs.
            MsgBox("File Note Found")
            Exit Sub
        End Try

        ' Runs the trial-mode preparation first, then the balance, P&L and trading steps in
        ' sequence.
        Proc_Treding("TRIAL")
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        balance_Process()
        NewPl_Process()
        newTr_Process()

    End Sub

End Class
End Namespace
