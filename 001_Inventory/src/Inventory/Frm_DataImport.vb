' Loads XML files written by the export form back into the database. fillfiles matches the file
' names in the folder against base table names. The import button then bulk copies the first table
' of each checked file into the table of the same name, over ConCommit and inside the shared
' transaction Trans. The list is rebuilt on load and whenever Enter is pressed in the path box, so
' a changed folder needs Enter before importing.
Imports System.Data.SqlClient
Imports System.IO
Namespace Inventory
''' <summary>
''' Data import (Utility, Data Import): reads the &lt;table&gt;.xml files that Data Export wrote in the
''' chosen folder and appends their rows to the same tables of the company database, all files in
''' one transaction, so a file that fails leaves the database as it was.
''' </summary>
Public Class Frm_DataImport
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Frm_DataImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        txtpath.Text = If(TmpFoler = "", "C:\Temp1", TmpFoler)
        Get_Right(UserCode, MDIParent1.DataImportToolStripMenuItem.Tag, branch, 1, URights)
        fillfiles()
    End Sub

    ''' <summary>Lists the .xml files of the folder whose name is a table of the company database.</summary>
    Private Sub fillfiles()
        Clb.Items.Clear()
        ' A folder that does not exist leaves the list empty instead of letting GetFiles throw.
        If Not Directory.Exists(txtpath.Text) Then Exit Sub
        Dim t As New DataTable
        Using da As New SqlDataAdapter("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE='BASE TABLE'", cn)
            da.Fill(t)
        End Using
        ' Matching ignores case, so a file Item.xml is listed for a table named ITEM, and the list
        ' shows the file's own spelling.
        Dim tables As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each r As DataRow In t.Rows
            tables.Add(r(0).ToString)
        Next
        For Each f As String In Directory.GetFiles(txtpath.Text, "*.xml")
            If tables.Contains(Path.GetFileNameWithoutExtension(f)) Then Clb.Items.Add(Path.GetFileNameWithoutExtension(f))
        Next
    End Sub

    Private Sub txtpath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpath.KeyPress
        If Asc(e.KeyChar) = 13 Then fillfiles()
    End Sub

    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        For i As Integer = 0 To Clb.Items.Count - 1
            Clb.SetItemChecked(i, chkselectall.Checked)
        Next
    End Sub

    Private Sub btnimport1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnimport1.Click
        If Clb.CheckedItems.Count = 0 Then
            MsgBox("Please Check Atleast One Table !!", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        If MsgBox("Append The Records Of The Checked Files ?", MsgBoxStyle.YesNo, MsgTitle) <> MsgBoxResult.Yes Then Exit Sub
        Dim n As Integer = 0
        ' ConCommit is opened only when it is closed, because other code may already have it open.
        If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
        Trans = ConCommit.BeginTransaction
        Try
            Me.Cursor = Cursors.WaitCursor
            For Each name As String In Clb.CheckedItems
                Dim ds As New DataSet
                ' ReadSchema restores the column types that the export wrote inline with the rows.
                ds.ReadXml(Path.Combine(txtpath.Text, name & ".xml"), XmlReadMode.ReadSchema)
                ' A file that yields no table is skipped and adds nothing to the count.
                If ds.Tables.Count = 0 Then Continue For
                ' KeepIdentity writes the identity values stored in the file instead of new ones,
                ' so keys that other tables refer to still match.
                Using bc As New SqlBulkCopy(ConCommit, SqlBulkCopyOptions.KeepIdentity, Trans)
                    bc.DestinationTableName = "[" & name.Replace("]", "]]") & "]"
                    ' Columns are mapped by name, so their order in the file need not match the
                    ' table's order. A column missing from the table makes WriteToServer fail.
                    For Each c As DataColumn In ds.Tables(0).Columns
                        bc.ColumnMappings.Add(c.ColumnName, c.ColumnName)
                    Next
                    bc.WriteToServer(ds.Tables(0))
                End Using
                n = n + ds.Tables(0).Rows.Count
            Next
            ' The commit happens only after every checked file has been copied.
            Trans.Commit()
            ConCommit.Close()
            Me.Cursor = Cursors.Default
            MsgBox(Clb.CheckedItems.Count & " Table(s), " & n & " Record(s) Imported", MsgBoxStyle.Information, MsgTitle)
        Catch ex As Exception
            ' Rollback also undoes the rows of files that were already copied in this run.
            Trans.Rollback()
            ConCommit.Close()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, MsgTitle)
        End Try
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub Frm_DataImport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
