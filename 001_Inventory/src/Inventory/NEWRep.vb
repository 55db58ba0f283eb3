' Runs a report screen whose choices all come from the R_Set_H table. The selected tab page, named
' TabPage plus its one-based index, supplies up to ten report names, which are shown on radio
' buttons R1 to R10. Each report row holds up to three filter captions and their column names, a
' SQL template, an optional statement, headings, an order-by clause and a link to format rows in
' R_Set1. Choosing a radio stores its name and text in var and ctxt, resets the filters and
' enables printing; printing needs those two values, builds the final query, and passes the
' resulting ADODB recordset to ks002Lib for HTML, text or Excel output. Every SqlClient query runs
' on the shared connection cn, which is reopened before each reader, while the report data itself
' is read through ADODB on cn1.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Public Class NEWRep
    ''' <summary>
    ''' t1 and t3 are headings read from the report row, t2 is the date range caption and t4 the
    ''' print time stamp; all five go to the export call in that order.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim dr1 As SqlDataReader
    Dim hfqry As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    Dim x, y As Integer
    Dim URights As URR
    ''' <summary>
    ''' rc1 holds the report data and rc2 its format rows; they live across prints, so every handler
    ''' closes them before they can be reopened.
    ''' </summary>
    Dim rc1 As New ADODB.Recordset
    Dim rc2 As New ADODB.Recordset
    ''' <summary>
    ''' var and ctxt are set by the radio handler: the radio's name is matched against ctnm and its
    ''' text against RptNm.
    ''' </summary>
    Dim var As String
    Dim ctxt As String
    ''' <summary>
    ''' ordby is appended to the end of sql with nothing in between, so the stored value must carry
    ''' its own leading space and ORDER BY keyword.
    ''' </summary>
    Dim ordby As String
    Dim rsetnm As String
    ''' <summary>
    ''' sp holds SQL text that the print handler runs before the report when it is not empty.
    ''' </summary>
    Dim sp As String
    Dim f1, f2, f3 As String
    ''' <summary>
    ''' field1 to field3 are the column names that txtf1 to txtf3 are compared against when the
    ''' print query is built.
    ''' </summary>
    Dim field1, field2, field3 As String

    '=================================


    Private Sub NEWRep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TBPNAME, SQLFIELD, SQLDISP As String
        Dim I As Integer
        Dim ARR(10) As String
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim FINDSTRING As String

        ' Called before ServerDateTime is read below for the end of the date range.
        ServerDate()
       
        ' SelectedIndex 0 gives "TabPage1", which must match the TabNm values stored in r_set_h.
        FINDSTRING = "TabPage" & (Val(Tc1.SelectedIndex) + 1).ToString & ""
        ' TOP 10 caps the rows at the number of radio buttons; with no ORDER BY, which ten appear
        ' and in what order is up to the database.
        SQLFIELD = "select top 10 RptNm from r_set_h where formNM='NewRep' and TabNm=@TabNm"
        '------------------------------------
        cmd = New SqlCommand((SQLFIELD), cn)
        cmd.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
        cn.Close()
        ' Reopening cn discards any reader left open by an earlier query, since a SqlConnection
        ' normally allows only one open reader at a time.
        cn.Open()
        dr = cmd.ExecuteReader
        I = 1
        While dr.Read
            If I = 1 Then
                R1.Text = dr.GetString(0)
                R1.Visible = True
            End If
            If I = 2 Then
                R2.Text = dr.GetString(0)
                R2.Visible = True
            End If
            If I = 3 Then
                R3.Text = dr.GetString(0)
                R3.Visible = True
            End If
            If I = 4 Then
                R4.Text = dr.GetString(0)
                R4.Visible = True
            End If
            If I = 5 Then
                R5.Text = dr.GetString(0)
                R5.Visible = True
            End If
            If I = 6 Then
                R6.Text = dr.GetString(0)
                R6.Visible = True
            End If
            If I = 7 Then
                R7.Text = dr.GetString(0)
                R7.Visible = True
            End If
            If I = 8 Then
                R8.Text = dr.GetString(0)
                R8.Visible = True
            End If
            If I = 9 Then
                R9.Text = dr.GetString(0)
                R9.Visible = True
            End If
            If I = 10 Then
                R10.Text = dr.GetString(0)
                R10.Visible = True
            End If
            I = I + 1
        End While

        FINDSTRING = "TabPage" & (Val(Tc1.SelectedIndex) + 1).ToString & ""
        ' Without a ctnm condition, the captions come from the first row returned for the tab
        ' until a radio is chosen.
        SQLDISP = "select  f1,f2,f3 from r_set_h where formNM='NewRep' and TabNm=@TabNm"
        '-------------------------------------------
        cmd = New SqlCommand((SQLDISP), cn)
        cmd.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' If the tab has no row, the labels and textboxes keep whatever they showed before.
        If dr.Read Then
            ' Convert.ToString turns DBNull into "", so a null or empty caption clears the label
            ' and hides the matching textbox.
            If Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0)) Then
                lbl1.Text = dr.GetString(0)
                txtf1.Visible = True
            Else
                lbl1.Text = ""
                txtf1.Visible = False
            End If
            If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                lbl2.Text = dr.GetString(1)
                txtf2.Visible = True
            Else
                lbl2.Text = ""
                txtf2.Visible = False
            End If
            If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                lbl3.Text = dr.GetString(2)
                txtf3.Visible = True
            Else
                lbl3.Text = ""
                txtf3.Visible = False
            End If
        End If

        'DATE SET TO FORM LOAD
        If Now >= fromdate And Now <= todate Then '   present date is db date
            ' If today falls inside the stored fromdate to todate range, the range ends at the
            ' server date; otherwise the whole stored range is shown.
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        '==============IF PRINTER NM STORED IN INI FILE==========================
        sValue = INIRead(sPath, "NEW_RPT_Type", "NEW RPT Type", "")
        ' A missing or empty INI value defaults to WIN; any other value is shown as it is, but
        ' printing only acts on WIN, DOS or EXCEL.
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox1.Text = "WIN"
            Else
                ComboBox1.Text = sValue
            End If
        End If

        ' Printing stays off until a radio is chosen, because the print handler depends on var and
        ' ctxt.
        btnprint1.Enabled = False
    End Sub

    '===================FOR EXIT============================================
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    'USED ORDER BY CEULD REPLACE CONTROL VALUES CONFIRM
    '
    'ALSO ADDED PROCEDURE EXECUTION 
    '==========================PRINT=================================================
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim CMD1 As SqlCommand
        Dim CMD2 As SqlCommand
        Dim CMD3 As SqlCommand
        Dim CMD4 As SqlCommand
        Dim FND, FND1 As String
        Dim SQLCTRL, SQLFLD, SQLSP As String

        Dim dt1, dt2 As String
        ' Both pickers are reformatted as day, abbreviated month and year; t2 joins them with "TO"
        ' and no spaces.
        dt1 = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        dt2 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        t2 = "Date:" & dt1 & "TO" & dt2

        ' FND is the inner part of a quoted range, dt1' and 'dt2. It later replaces the text
        ' <DT1>' and '<DT2> in the template, so a template holding between '<DT1>' and '<DT2>'
        ' becomes between 'dt1' and 'dt2'.
        FND = "" & dt1 & "' and '" & dt2 & ""

        ' State 1 is the ADO open state; ADO will not Open a recordset that is already open.
        If rc1.State = 1 Then rc1.Close()
        If rc2.State = 1 Then rc2.Close()


        'GET CTRLS FROM VARRIABLE 
        Dim FINDSTRING As String
        FINDSTRING = "TabPage" & (Val(Tc1.SelectedIndex) + 1).ToString & ""
        ' Reloads the captions for the chosen radio, as the radio handler does, but leaves the
        ' typed filter values in place.
        SQLCTRL = "select  f1,f2,f3 from r_set_h where formNM='NewRep' and TabNm=@TabNm and ctnm=@ctnm"

        cmd = New SqlCommand((SQLCTRL), cn)
        cmd.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
        cmd.Parameters.AddWithValue("@ctnm", var.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0)) Then
                lbl1.Text = dr.GetString(0)
                txtf1.Visible = True
            Else
                lbl1.Text = ""
                txtf1.Visible = False
            End If
            If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                lbl2.Text = dr.GetString(1)
                txtf2.Visible = True
            Else
                lbl2.Text = ""
                txtf2.Visible = False
            End If
            If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                lbl3.Text = dr.GetString(2)
                txtf3.Visible = True
            Else
                lbl3.Text = ""
                txtf3.Visible = False
            End If
        End If
        ' Reads the column names the three filters compare against. A value of a single space
        ' counts as empty here, and DBNull is caught by IsDBNull.
        SQLFLD = "select filed1,filed2,filed3 from R_Set_H where RptNm=@RptNm "
        cmd = New SqlCommand((SQLFLD), cn)
        cmd.Parameters.AddWithValue("@RptNm", ctxt.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                field1 = dr.GetString(0)
            Else
                field1 = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                field2 = dr.GetString(1)
            Else
                field2 = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                field3 = dr.GetString(2)
            Else
                field3 = ""
            End If
        End If

        ' Reads the SQL template and the optional statement for the chosen report; if no row
        ' matches ctxt, sql and sp keep their earlier values.
        SQLSP = "select sql,sp from R_Set_H where RptNm=@RptNm "
        cmd = New SqlCommand((SQLSP), cn)
        cmd.Parameters.AddWithValue("@RptNm", ctxt.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                sql = dr.GetString(0)
            Else
                sql = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                sp = dr.GetString(1)
            Else
                sp = ""
            End If
        End If

        'EXECUTE PROCEDURE


        If sp <> "" Then
            ' sp runs through the same command object as plain command text once @RptNm is
            ' cleared. ExecuteNonQuery returns the number of rows affected, so the message appears
            ' only when the statement changed rows.
            Dim z As Integer
            cmd.Parameters.Clear()
            cmd.CommandText = sp.ToString()
            cmd.Connection = cn
            cn.Close()
            cn.Open()
            z = cmd.ExecuteNonQuery()
            If z > 0 Then
                MsgBox("Procedure Ececuted....")
            End If
        End If

        '--------------------
        Dim SELQRY1, SELQRY2, SELQRY3, SELQRY4 As String
        ' t1 and t3 become the report headings passed to the export call.
        SELQRY1 = "Select t1,t3 from R_Set_H where RptNm=@RptNm"
        '-------------------------------------------------------------------------------------
        CMD1 = New SqlCommand((SELQRY1), cn)
        CMD1.Parameters.AddWithValue("@RptNm", ctxt.ToString())
        cn.Close()
        cn.Open()
        dr = CMD1.ExecuteReader
        If dr.Read Then ' collect form headings using radio button name
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                t1 = dr.GetString(0)
            Else
                t1 = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                t3 = dr.GetString(1)
            Else
                t3 = ""
            End If

        End If

        ' Each non-empty filter adds and column='value' to the template, with single quotes
        ' doubled so that typing ab'c yields 'ab''c' as one literal.
        If txtf1.Text <> "" Then
            sql = sql & " and " & field1.ToString & "='" & Replace(txtf1.Text, "'", "''") & "'"
        End If
        If txtf2.Text <> "" Then
            sql = sql & " and " & field2.ToString & "='" & Replace(txtf2.Text, "'", "''") & "'"
        End If
        If txtf3.Text <> "" Then
            sql = sql & "and " & field3.ToString & "='" & Replace(txtf3.Text, "'", "''") & "'"
        End If
        ' GET ORDER BY
        SELQRY3 = "Select ordby from R_Set_H where RptNm=@RptNm"
        '-------------------------------------------------------------------------------------
        CMD3 = New SqlCommand((SELQRY3), cn)
        CMD3.Parameters.AddWithValue("@RptNm", ctxt.ToString())
        cn.Close()
        cn.Open()
        dr = CMD3.ExecuteReader
        ' If no row is found, ordby keeps the value from the previous print.
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                ordby = dr.GetString(0)
            Else
                ordby = ""
            End If

        End If
        ' ORDER BY INTO SQL
        sql = sql & ordby

        '=========================================
        FND1 = Replace(sql.ToString(), "<DT1>" & "' and '" & "<DT2>", FND.ToString())

        '--------------------------------------------
        rc1.Open(FND1, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        ' EOF straight after Open means the finished query returned no rows.
        If rc1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rc1.Close()
        Else

            ' rptnmrset is looked up by tab, radio name and report name, and it selects the format
            ' rows in R_Set1.
            SELQRY4 = "Select rptnmrset from R_Set_H where formNM='NewRep' and TabNm=@TabNm and ctnm=@ctnm and RptNm=@RptNm"
            '-------------------------------------------------------------------------------------
            CMD4 = New SqlCommand((SELQRY4), cn)
            CMD4.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
            CMD4.Parameters.AddWithValue("@ctnm", var.ToString())
            CMD4.Parameters.AddWithValue("@RptNm", ctxt.ToString())
            cn.Close()
            cn.Open()
            dr = CMD4.ExecuteReader
            If dr.Read Then
                rsetnm = dr.GetString(0)
            Else
                rsetnm = ""
            End If
            '-----------------------------

            sql = "select * from R_Set1 where ReportName='" & Replace(rsetnm.ToString(), "'", "''") & "' order By AutoNo"

            '-----------------------------------
            rc2.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
            ' Without format rows nothing is exported, and both recordsets are closed so the next
            ' print starts clean.
            If rc2.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rc2.Close()
                rc1.Close()
            Else
                ' The format rows are handed to the library before any export call uses rc1.
                ks002Lib.Set_Repot_Format(rc2)
                ' Set to the same file that the HTML export writes, below.
                iERepoFileName = "C:\temp1\2.html"


                ' Refreshed so that the print stamp in t4 shows the moment of output.
                ServerDate()

                ' WIN writes an HTML file and opens FrmBrowser on it, with PL set to "L" as in the
                ' export call.
                If ComboBox1.Text = "WIN" Then
                    t4 = "Print-Out Date Time : " & ServerDateTime.ToString() & ""
                    ks002Lib.HTML_Export(rc1, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")

                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()

                ElseIf ComboBox1.Text = "DOS" Then
                    t4 = "Print-Out Date Time : " & ServerDateTime.ToString() & ""

                    ' DOS writes a text file and then starts an external program, with that file's
                    ' path as its argument.
                    ks002Lib.Text_Rpt(rc1, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    t4 = "Print-Out Date Time : " & ServerDateTime.ToString() & ""

                    ' EXCEL gets an empty file name, unlike the other two outputs.
                    ks002Lib.Excel_Export(rc1, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)

                End If
            End If

        End If

    End Sub
    '----------------------------------------------------------------------------------------------------------------
    Private Sub Tc1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tc1.SelectedIndexChanged
        ' Brings Panel3 to the front on every tab change.
        Panel3.BringToFront()

        Dim TBPNAME, SQLFIELD, SQLDISP As String
        Dim I As Integer
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim FINDSTRING As String

        ' Hides and blanks all ten radios first, so a tab with fewer reports shows none left over
        ' from the previous tab.
        R1.Text = ""
        R1.Visible = False
        R2.Text = ""
        R2.Visible = False
        R3.Text = ""
        R3.Visible = False
        R4.Text = ""
        R4.Visible = False
        R5.Text = ""
        R5.Visible = False
        R6.Text = ""
        R6.Visible = False
        R7.Text = ""
        R7.Visible = False
        R8.Text = ""
        R8.Visible = False
        R9.Text = ""
        R9.Visible = False
        R10.Text = ""
        R10.Visible = False

        '------------------------------------------
        FINDSTRING = "TabPage" & (Val(Tc1.SelectedIndex) + 1).ToString & ""

        ' This is the same lookup as on load, so radio order follows the same rules.
        SQLFIELD = "select top 10 RptNm from r_set_h where formNM='NewRep' and TabNm=@TabNm"

        '------------------------------------
        cmd = New SqlCommand((SQLFIELD), cn)
        cmd.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        I = 1
        ' Rows map to radios by position, as on load.
        While dr.Read
            If I = 1 Then
                R1.Text = dr.GetString(0)
                R1.Visible = True
            End If
            If I = 2 Then
                R2.Text = dr.GetString(0)
                R2.Visible = True
            End If
            If I = 3 Then
                R3.Text = dr.GetString(0)
                R3.Visible = True
            End If
            If I = 4 Then
                R4.Text = dr.GetString(0)
                R4.Visible = True
            End If
            If I = 5 Then
                R5.Text = dr.GetString(0)
                R5.Visible = True
            End If
            If I = 6 Then
                R6.Text = dr.GetString(0)
                R6.Visible = True
            End If
            If I = 7 Then
                R7.Text = dr.GetString(0)
                R7.Visible = True
            End If
            If I = 8 Then
                R8.Text = dr.GetString(0)
                R8.Visible = True
            End If
            If I = 9 Then
                R9.Text = dr.GetString(0)
                R9.Visible = True
            End If
            If I = 10 Then
                R10.Text = dr.GetString(0)
                R10.Visible = True
            End If
            I = I + 1
        End While
        '--------------------
        FINDSTRING = "TabPage" & (Val(Tc1.SelectedIndex) + 1).ToString & ""

        ' Captions come from the tab's first row; var, ctxt and the print button keep the earlier
        ' selection until another radio is chosen.
        SQLDISP = "select  f1,f2,f3 from r_set_h where formNM='NewRep' and TabNm=@TabNm"
        '-------------------------------------------
        cmd = New SqlCommand((SQLDISP), cn)
        cmd.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0)) Then
                lbl1.Text = dr.GetString(0)
                txtf1.Visible = True
            Else
                lbl1.Text = ""
                txtf1.Visible = False
            End If
            If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                lbl2.Text = dr.GetString(1)
                txtf2.Visible = True
            Else
                lbl2.Text = ""
                txtf2.Visible = False
            End If
            If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                lbl3.Text = dr.GetString(2)
                txtf3.Visible = True
            Else
                lbl3.Text = ""
                txtf3.Visible = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all ten radios. A click raises CheckedChanged for the radio being cleared
    ''' as well as the one being set.
    ''' </summary>
    Private Sub R1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R1.CheckedChanged, R2.CheckedChanged, R3.CheckedChanged, R4.CheckedChanged, R5.CheckedChanged, R6.CheckedChanged, R7.CheckedChanged, R8.CheckedChanged, R9.CheckedChanged, R10.CheckedChanged

        'FOR CONTROLS
        Dim FINDSTRING As String
        ' Closing both recordsets keeps the next print from opening recordsets that are already
        ' open.
        If rc1.State = 1 Then rc1.Close()
        If rc2.State = 1 Then rc2.Close()
        ' Reads the focused control rather than sender, so both CheckedChanged runs from one click
        ' pick up the same radio.
        var = Me.ActiveControl.Name
        ctxt = Me.ActiveControl.Text
        ' Clears the filters so values typed for one report are not applied to the next.
        txtf1.Text = ""
        txtf2.Text = ""
        txtf3.Text = ""
        btnprint1.Enabled = True
        '-----------------------------------
        FINDSTRING = "TabPage" & (Val(Tc1.SelectedIndex) + 1).ToString & ""
        Dim SQLCTRL As String
        ' Looks up the captions for this particular radio on the current tab.
        SQLCTRL = "select  f1,f2,f3 from r_set_h where formNM='NewRep' and TabNm=@TabNm and ctnm=@ctnm"

        cmd = New SqlCommand((SQLCTRL), cn)
        cmd.Parameters.AddWithValue("@TabNm", FINDSTRING.ToString())
        cmd.Parameters.AddWithValue("@ctnm", var.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' If no row matches this radio, the labels keep the values they had before.
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> "" And Not IsDBNull(dr.GetValue(0)) Then
                lbl1.Text = dr.GetString(0)
                txtf1.Visible = True
            Else
                lbl1.Text = ""
                txtf1.Visible = False
            End If
            If Convert.ToString(dr.GetValue(1)) <> "" And Not IsDBNull(dr.GetValue(1)) Then
                lbl2.Text = dr.GetString(1)
                txtf2.Visible = True
            Else
                lbl2.Text = ""
                txtf2.Visible = False
            End If
            If Convert.ToString(dr.GetValue(2)) <> "" And Not IsDBNull(dr.GetValue(2)) Then
                lbl3.Text = dr.GetString(2)
                txtf3.Visible = True
            Else
                lbl3.Text = ""
                txtf3.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' frmset runs after InitializeComponent, so the form's controls exist when it receives the
    ''' form.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        frmset(Me)
    End Sub

    ''' <summary>
    ''' Each of these paint handlers redraws its container through GropboxRePaint whenever it
    ''' repaints.
    ''' </summary>
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub GroupBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        GropboxRePaint(GroupBox1)
    End Sub
End Class
End Namespace
