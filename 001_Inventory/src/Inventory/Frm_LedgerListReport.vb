' Builds a ledger list report from the MstLedger table and sends it out as HTML, as text or to
' Excel, depending on the output type chosen in ComboBox1. The print handler first reads the
' company name, then opens every ledger row. It rebuilds the 'LadgerList' column definitions in
' R_Set1 from the ticked checkboxes and reads them back to set the report format. Both recordsets
' are then handed to ks002Lib export routines. The load handler picks the default output type, and
' ChkALL ticks or clears every column checkbox at once.
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports System.Runtime.InteropServices
Imports System.Object
Imports ADODB
Imports Excel

Namespace Inventory
Public Class Frm_LedgerListReport
    ''' <summary>
    ''' Holds the ledger SELECT text, built in btnprint1_Click just before that query is opened.
    ''' </summary>
    Dim str01 As String = ""
    Dim cmd As New SqlCommand

    ''' <summary>
    ''' Header arguments for the export calls, where t1 is set to the company name and t3 to a fixed
    ''' report title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim rc1, rc2 As New ADODB.Recordset

    ''' <summary>
    ''' The company lookup, the ledger query, the column setup and the format read must happen in
    ''' this order, and each one that finds no rows shows a message and returns before anything is
    ''' exported.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnprint1.Click
        Dim ss1, ss2 As New ADODB.Recordset
        Dim str As String
        Dim RptName As String
        str = "SELECT CmpNme FROM MstCmp"
        ' The arguments 1, 1 ask ADODB for a keyset cursor with read-only locking, and the same
        ' pair is used for every Open here.
        ss1.Open(str, cn1, 1, 1)
        If ss1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            ss1.Close()
            Exit Sub
        Else
            ' Only the first row of MstCmp is read, even if the table holds more than one company.
            t1 = ss1.Fields("CmpNme").Value
            ' This query always fetches every ledger column, because the checkboxes only decide
            ' which column definitions are written below.
            str01 = " SELECT CdLed , LedNmE  , CdGrp , CdSub , Address1 ,Address2 ," & _
                    " GstNo , GstDt , CstNo , CstDt,  StNo, StDt , PanNo ,  OpeBal , CrDr " & _
                    " FROM MstLedger "
            ss1.Close()
            ss1.Open(str01, cn1, 1, 1)
            If ss1.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                ss1.Close()
                Exit Sub
            Else

                ' Definitions from earlier runs are cleared before this run rebuilds them.
                cn1.Execute("Delete From R_Set1 where reportname='LadgerList '")

                ' These four columns are passed on every run, and each ticked group below adds its
                ' fields after them. For example, ticking only GST adds GST No and GST Date,
                ' giving six columns in total.
                Call Inst_RSet1("CdLed", "Ledger Code", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                Call Inst_RSet1("LedNmE", "Ledger Name", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                Call Inst_RSet1("Address1", "Address", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                Call Inst_RSet1("PanNo", "Pan No", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")

                If ChkGroupName.Checked = True Then
                    Call Inst_RSet1("CdGrp", "Code Group", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                If Chkaddress2.Checked = True Then
                    Call Inst_RSet1("Address2", "Address 2", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                If Chksubgrp.Checked = True Then
                    Call Inst_RSet1("CdSub", "Code SubGroup", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                If ChkGstNo.Checked = True Then
                    Call Inst_RSet1("GstNo", "GST No", 8, 1, "T", "R", 1, "", "", "", "", "", "Y", "", "", "LadgerList", "N", "")
                    Call Inst_RSet1("GstDt", "GST Date", 8, 1, "D", "L", 1, "DD-MM-YYYY", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                If ChkCstno.Checked = True Then
                    Call Inst_RSet1("CstNo", "CST No", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                    Call Inst_RSet1("CstDt", "CST Date", 8, 1, "D", "L", 1, "DD-MM-YYYY", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                If ChkOpeningBalance.Checked = True Then
                    Call Inst_RSet1("OpeBal", "Opening balance", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "LadgerList", "N", "")
                    Call Inst_RSet1("CrDr", "Cr/Dr", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                If Chkstno.Checked = True Then
                    Call Inst_RSet1("StNo", "ST No", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                    Call Inst_RSet1("StDt", "ST Date", 8, 1, "D", "L", 1, "DD-MM-YYYY", "", "", "", "", "N", "", "", "LadgerList", "N", "")
                End If
                ' Reading the rows back in AutoNo order gives the column set that Set_Repot_Format
                ' receives.
                str = "select * from R_Set1 where reportname='LadgerList' order by AutoNo"
                ss2.Open(str, cn1, 1, 1)
                If ss2.EOF Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    ss2.Close()
                    ss1.Close()
                    Exit Sub
                Else
                    RptName = "Ledger List Report"

                    ' The format is set from ss2 before any export runs, so all three output types
                    ' share the same column layout.
                    ks002Lib.Set_Repot_Format(ss2)
                    iERepoFileName = "C:\temp1\3.html"

                    t3 = "ledger report"
                    Call ServerDate()

                    ' Any other text in ComboBox1 matches no branch, so nothing is produced, but
                    ' both recordsets are still closed.
                    If ComboBox1.Text = "WIN" Then
                        Call ks002Lib.HTML_Export(ss1, "C:\temp1\3.html", t1, t2, t3, t4, RptName, 0, 0, 1, "", "", Nothing, Nothing, Nothing, 10, "L")

                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()

                    ElseIf ComboBox1.Text = "DOS" Then
                        Call ks002Lib.Text_Rpt(ss1, "C:\temp1\3.txt", t1, t2, t3, t4, RptName, 60, 1, 0, 0)
                        ' The text file is passed to dpnt.exe as one comma-joined argument string.
                        Call System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\3.txt,,,0")
                    ElseIf ComboBox1.Text = "EXCEL" Then
                        Call ks002Lib.Excel_Export(ss1, "", t1, t2, t3, t4, RptName, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)

                    End If
                    ss1.Close()
                    ss2.Close()
                End If
            End If
        End If
    End Sub

    Private Sub Frm_LedgerListReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' WIN is selected on load, so the HTML output is used unless the user picks something
        ' else.
        ComboBox1.SelectedItem = "WIN"

    End Sub

    Private Sub btnexit1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub ChkALL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkALL.CheckedChanged
        ' Every option checkbox is set to the same state as ChkALL, which overrides any boxes the
        ' user ticked one by one.
        If ChkALL.Checked = True Then
            ChkPartyName.Checked = True
            ChkGroupName.Checked = True
            ChkOpeningBalance.Checked = True
            Chksubgrp.Checked = True
            Chkaddress1.Checked = True
            Chkaddress2.Checked = True
            ChkCstno.Checked = True
            ChkGstNo.Checked = True
            Chkstno.Checked = True

        Else
            ChkPartyName.Checked = False
            ChkGroupName.Checked = False
            ChkOpeningBalance.Checked = False
            Chksubgrp.Checked = False
            Chkaddress1.Checked = False
            Chkaddress2.Checked = False
            ChkCstno.Checked = False
            ChkGstNo.Checked = False
            Chkstno.Checked = False

        End If
    End Sub

End Class
End Namespace
