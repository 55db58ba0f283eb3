' Drives the search side of the enclosure form: it sets a default date range, enables search
' filters with their checkboxes, and loads a chosen grid row into edit mode. Pressing Enter on a
' row or double-clicking it takes column 4 as the entry number, stores it in oldcode and passes it
' to builddata. builddata runs two queries one after the other on the same cn, reusing the sql,
' cmd and dr fields. The first query fills the header boxes plus ser and bno, and the second lists
' the linked GRNs, each one checked. The paint handlers pass their panel to the shared repaint
' helpers.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If the server date falls inside the financial year, the range runs from the first of the
    ''' server month to today; otherwise it covers the whole year. accountye is split on spaces,
    ''' with token 0 as the year start and token 5 as the year end, so it needs at least six tokens.
    ''' </summary>
    Public Sub SetFromToDate()
        Dim server_date As String
        ' In VB6 format, "mm" after "dd" means the month. The CDate comparisons below parse this
        ' text with the current culture.
        server_date = VB6.Format(ServerDateTime, "dd/mm/yyyy")

        Dim FinY() As String
        FinY = accountye.Split(" "c)

        ' Both ends are inclusive, so a server date equal to token 0 or token 5 still counts as
        ' inside the year.
        If (CDate(server_date) >= CDate(FinY(0))) AndAlso (CDate(server_date) <= CDate(FinY(5))) Then
            ' Built from sermon and seryear rather than server_date, so it is correct only when
            ' those hold the server month and year.
            dtpfrom.Text = "01" & "/" & sermon & "/" & seryear
            dtpto.Text = server_date

        Else
            dtpfrom.Text = FinY(0)
            dtpto.Text = FinY(5)
        End If

    End Sub
#Region "FORM EVENTS"
    Private Sub chkencno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkencno.Click
        ' Turning the series filter on also moves focus to its search box so the user can type
        ' straight away.
        If chkencno.Checked = True Then
            gridtxtseriessearch.Enabled = True
            cmbencno.Enabled = True
            gridtxtseriessearch.Focus()
        Else
            gridtxtseriessearch.Enabled = False
            cmbencno.Enabled = False
        End If
    End Sub

    Private Sub chkdatewise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdatewise.Click
        If chkdatewise.Checked = True Then
            lblfrom.Enabled = True
            dtpfrom.Enabled = True
            lblto.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
        Else
            lblfrom.Enabled = False
            dtpfrom.Enabled = False
            lblto.Enabled = False
            dtpto.Enabled = False
        End If
    End Sub
#End Region

#Region "DISPLAY SELECTED ENCLOSER DETAILS FOR EDITING"
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        ' 13 is the Enter key code. Any other key is ignored.
        If e.keyAscii = 13 Then
            ' oldcode is set before the empty check, so an empty row still overwrites it.
            oldcode = MSF1.TextMatrix(MSF1.Row, 4)
            If MSF1.TextMatrix(MSF1.Row, 4) <> "" Then
                ' builddata takes an Integer, so the cell text is converted implicitly and
                ' non-numeric text fails at this call.
                builddata(MSF1.TextMatrix(MSF1.Row, 4))
            Else
                Exit Sub
            End If
        End If
    End Sub
    Private Sub MSF1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.DblClick
        oldcode = MSF1.TextMatrix(MSF1.Row, 4)
        If MSF1.TextMatrix(MSF1.Row, 4) <> "" Then
            builddata(MSF1.TextMatrix(MSF1.Row, 4))
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Switches the form to edit mode and locks series, number and date, which identify the record.
    ''' It then loads the header and its GRN list for entno1.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        Dim i As Integer
        Panel2.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"
        If (lblmode.Text = "EDIT MODE") Then
            gridtxtseries.Enabled = False
            txtencno.Enabled = False
            mtbencdate.Enabled = False
        End If
        sql = "select Entno,Series,CdENCNo,ENCdt,TotPassingAmt from trnGRNENC where Entno=@Entno"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Entno", entno1.ToString)
        ' Closing first lets Open succeed whatever state the shared connection was left in.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A column is copied only when it is not DBNull, so any null field keeps its previous
            ' text.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                txtcode.Text = dr.GetInt64(0)
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                gridtxtseries.TextBox1.Text = dr.GetString(1)
                ' ser and bno keep the loaded series and number for the rest of the form to use.
                ser = dr.GetString(1)
                gridtxtseries.gridvis()
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                txtencno.Text = dr.GetInt64(2)
                bno = dr.GetInt64(2)
            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                mtbencdate.Text = dr.GetDateTime(3).Date
            End If
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                txttotpassamt.Text = dr.GetDouble(4)
            End If
        End If
        cn.Close()

        ' Lists only GRNs attached to this enclosure that have IsEditDel = 'C', with no duplicates
        ' and ordered by GRN number.
        sql = "SELECT DISTINCT Series,CdGRNNo, TrnGRN.GRNDt,MstLedger.LedNmE AS PartyName FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed where ENCEntNo = @ENCEntNo AND TrnGRN.IsEditDel = 'C' ORDER BY TrnGRN.CdGRNNo"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ENCEntNo", entno1.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        CheckedListBox1.Items.Clear()
        i = 0
        Do While dr.Read()
            ' Each item reads "Series GRNNo | date | party".
            CheckedListBox1.Items.Add(dr.GetString(0) & " " & dr.GetInt64(1).ToString & " | " & dr.GetDateTime(2).Date & " | " & dr.GetString(3))
            ' i is the index of the item just added. It starts at 0 because the list was cleared
            ' above, so every loaded GRN starts checked.
            CheckedListBox1.SetItemChecked(i, True)
            i = (i + 1)
        Loop
        cn.Close()
    End Sub

#End Region

#Region "PAINT EVENTS"
    Private Sub Frm_Encloser_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    ''' <summary>
    ''' Double-clicking the mode label calls AllShow, while a single click calls AllHide.
    ''' </summary>
    Private Sub lblmode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick
        AllShow()
    End Sub

    Private Sub lblmode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmode.Click
        AllHide()
    End Sub

#End Region

    Private Sub dtp1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtp1.ValueChanged
        ' Copies the picker's text so the masked date box shows the date that was picked.
        mtbencdate.Text = dtp1.Text
    End Sub

    Private Sub gridtxtseries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtseries.Load

    End Sub
End Class
End Namespace
