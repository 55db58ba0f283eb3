' Copies the chosen tables of the connected database into XML files. On load, every base table is
' listed in a check list. The export button reads each checked table whole through the shared
' connection cn and writes it, with its inline schema, into the folder in txtpath. Each file is
' named after its table, and the import form matches files to tables by that name.
Imports System.Data.SqlClient
Imports System.IO
Namespace Inventory
''' <summary>
''' Data export (Utility, Data Export): writes the chosen tables of the company database, each to
''' &lt;folder&gt;\&lt;table&gt;.xml with its schema, for Data Import to read into another database.
''' </summary>
Public Class Frm_DataExport
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_DataExport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ' An empty TmpFoler falls back to C:\Temp1. The folder is only created when an export
        ' runs.
        txtpath.Text = If(TmpFoler = "", "C:\Temp1", TmpFoler)
        Dim t As New DataTable
        ' Only base tables are offered, so views never appear. Sorting by name keeps the list in a
        ' stable order.
        Using da As New SqlDataAdapter("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE='BASE TABLE' ORDER BY TABLE_NAME", cn)
            da.Fill(t)
        End Using
        Clb.Items.Clear()
        For Each r As DataRow In t.Rows
            Clb.Items.Add(r(0).ToString)
        Next
        Get_Right(UserCode, MDIParent1.DataExportToolStripMenuItem.Tag, branch, 1, URights)
    End Sub

    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        For i As Integer = 0 To Clb.Items.Count - 1
            Clb.SetItemChecked(i, chkselectall.Checked)
        Next
    End Sub

    Private Sub btnexport1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexport1.Click
        If Clb.CheckedItems.Count = 0 Then
            MsgBox("Please Check Atleast One Table !!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        Try
            ' CreateDirectory does nothing when the folder already exists, so a repeated export
            ' replaces files of the same name.
            Directory.CreateDirectory(txtpath.Text)
            Dim n As Integer = 0
            Me.Cursor = Cursors.WaitCursor
            For Each name As String In Clb.CheckedItems
                Dim ds As New DataSet("Export")
                ' A ] inside the name is doubled so the bracketed identifier stays one name.
                ' Example: a]b becomes [a]]b].
                Using da As New SqlDataAdapter("SELECT * FROM [" & name.Replace("]", "]]") & "]", cn)
                    ' The filled table takes the source table's name, so the XML elements carry
                    ' that name.
                    da.Fill(ds, name)
                End Using
                ds.WriteXml(Path.Combine(txtpath.Text, name & ".xml"), XmlWriteMode.WriteSchema)
                n = n + ds.Tables(0).Rows.Count
            Next
            Me.Cursor = Cursors.Default
            MsgBox(Clb.CheckedItems.Count & " Table(s), " & n & " Record(s) Exported To " & txtpath.Text, MsgBoxStyle.Information, MsgTitle)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
        End Try
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Frm_DataExport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
