' Looks up the SMS messages stored for one entry number under the current company and shows sent
' messages in DGV1 and received messages in DGV2. On load the form styles its two title labels and
' turns the user's permission flags into a short letter code. The search button checks the entry
' number, then runs the sent query and the received query in that order. Both queries share the
' connection cn, the sql string and the cmd and dr fields, and each replaces the command and
' reader left by the previous query. cn, sql, cmpshortNm, UserCode and branch are declared outside
' this class.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Namespace Inventory
Public Class Frm_SMSDetail
    ''' <summary>
    ''' Both query methods reuse these fields, so after a search they hold the command and reader of
    ''' the received query.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent, so the designer controls already exist when it is
        ' applied.
        frmset(Me)
    End Sub

    Private Sub Frm_SMSDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Font = New Font("Arial", 14)
        Label1.ForeColor = Color.White
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' Width equal to the form and Left at zero make the label span the whole form as a title
        ' bar.
        Label1.Width = Me.Width
        Label1.Left = 0
        Label1.Image = My.Resources.titbar
        Label1.Height = 20

        Label2.Font = New Font("Arial", 14)
        Label2.ForeColor = Color.White
        Label2.TextAlign = ContentAlignment.MiddleCenter
        Label2.Width = Me.Width
        Label2.Left = 0
        Label2.Image = My.Resources.titbar
        Label2.Height = 20

        Call UserRights()

    End Sub
    ''' <summary>
    ''' Get_Right fills URights for this screen's menu Tag. Each flag equal to 1 adds a letter in
    ''' the fixed order A, E, D, F, V, P. For example, Add, Del and VEIW set to 1 give "ADV". If no
    ''' flag is 1, the label is empty.
    ''' </summary>
    Public Sub UserRights()
        Call Get_Right(UserCode, MDIParent1.SMSDetailToolStripMenuItem.Tag, branch, 1, URights)
        Dim lblStr As String

        lblStr = ""
        If URights.Add = 1 Then lblStr = lblStr & "A"
        If URights.Edit = 1 Then lblStr = lblStr & "E"
        If URights.Del = 1 Then lblStr = lblStr & "D"
        If URights.Fshow = 1 Then lblStr = lblStr & "F"
        If URights.VEIW = 1 Then lblStr = lblStr & "V"
        If URights.Printing = 1 Then lblStr = lblStr & "P"
        LblRight.Text = lblStr

    End Sub
    Private Sub Frm_SMSDetail_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)

    End Sub
    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()

    End Sub

    Private Sub brnsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnsearch.Click
        ' Trim rejects an entry number made only of spaces.
        If txtentno.Text.Trim = "" Then
            MsgBox("Enter Entry No First....")
            Exit Sub
        Else
            Call Sent_detail()
            Call Rec_detail()
        End If
    End Sub
    Private Sub Sent_detail()
        Dim k As Integer = 0
        Dim i As Integer = 0
        sql = "SELECT EntNo, EntTyp, MobileNo, SmsText, Sdt, Status FROM SMS001.dbo.SendSMS where " _
            & " CmpShortName=@CmpShortName AND EntNo=@EntNo"
        ' Closing first means Open never fails on an already open connection. It also releases the
        ' reader left open by an earlier query, because a plain connection allows only one open
        ' reader at a time.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CmpShortName", cmpshortNm)
        ' The entry number is passed untrimmed, as typed.
        cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)
        dr = cmd.ExecuteReader
        ' Clearing the grid first keeps repeated searches from piling up rows.
        DGV1.Rows.Clear()
        Do While (dr.Read())
            ' i points at the row just added. k walks cells 0 to 5 in the SELECT's column order,
            ' so the grid's columns must follow that order.
            DGV1.Rows.Add()
            k = 0
            ' A value that is DBNull or exactly one space becomes "". Any other value is copied
            ' unchanged, so an empty string or two spaces pass through. Because And evaluates both
            ' sides, Convert.ToString still runs on DBNull, and it returns "" there without
            ' failing.
            If Convert.ToString(dr.Item(0)) <> " " And Not (dr.IsDBNull(0)) Then
                DGV1.Rows(i).Cells(k).Value = dr.Item(0)
            Else
                DGV1.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(1)) <> " " And Not (dr.IsDBNull(1)) Then
                DGV1.Rows(i).Cells(k).Value = dr.Item(1)
            Else
                DGV1.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(2)) <> " " And Not (dr.IsDBNull(2)) Then
                DGV1.Rows(i).Cells(k).Value = dr.Item(2)
            Else
                DGV1.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(3)) <> " " And Not (dr.IsDBNull(3)) Then
                DGV1.Rows(i).Cells(k).Value = dr.Item(3)
            Else
                DGV1.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(4)) <> " " And Not (dr.IsDBNull(4)) Then
                DGV1.Rows(i).Cells(k).Value = dr.Item(4)
            Else
                DGV1.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(5)) <> " " And Not (dr.IsDBNull(5)) Then
                DGV1.Rows(i).Cells(k).Value = dr.Item(5)
            Else
                DGV1.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Works the same way as Sent_detail, but reads RecSMS, with the sender and received date in
    ''' columns 2 and 4, and fills DGV2.
    ''' </summary>
    Private Sub Rec_detail()
        Dim k As Integer = 0
        Dim i As Integer = 0
        sql = "SELECT EntNo, EntTyp, SMSFrom, SMSText, RecDt, Status FROM sms001.dbo.RecSMS where " _
            & " CmpShortName=@CmpShortName AND EntNo=@EntNo"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@CmpShortName", cmpshortNm)
        cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)
        dr = cmd.ExecuteReader
        ' Only DGV2 is cleared here; DGV1 keeps the rows that Sent_detail just loaded.
        DGV2.Rows.Clear()
        Do While (dr.Read())
            DGV2.Rows.Add()
            k = 0
            If Convert.ToString(dr.Item(0)) <> " " And Not (dr.IsDBNull(0)) Then
                DGV2.Rows(i).Cells(k).Value = dr.Item(0)
            Else
                DGV2.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(1)) <> " " And Not (dr.IsDBNull(1)) Then
                DGV2.Rows(i).Cells(k).Value = dr.Item(1)
            Else
                DGV2.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(2)) <> " " And Not (dr.IsDBNull(2)) Then
                DGV2.Rows(i).Cells(k).Value = dr.Item(2)
            Else
                DGV2.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(3)) <> " " And Not (dr.IsDBNull(3)) Then
                DGV2.Rows(i).Cells(k).Value = dr.Item(3)
            Else
                DGV2.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(4)) <> " " And Not (dr.IsDBNull(4)) Then
                DGV2.Rows(i).Cells(k).Value = dr.Item(4)
            Else
                DGV2.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            If Convert.ToString(dr.Item(5)) <> " " And Not (dr.IsDBNull(5)) Then
                DGV2.Rows(i).Cells(k).Value = dr.Item(5)
            Else
                DGV2.Rows(i).Cells(k).Value = ""
            End If
            k = k + 1
            i = i + 1
        Loop
    End Sub
End Class
End Namespace
