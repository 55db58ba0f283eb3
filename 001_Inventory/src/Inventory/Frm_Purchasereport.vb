' Part of a Windows Forms purchase report form that frees its designer component container on
' disposal and declares form-level fields for bill and party details, a net amount, query text and
' an SQL Server command and reader.
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Purchasereport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call and only if it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim t1 As String
    Dim t2 As String
    Dim t3 As String
    Dim t4 As String
    Dim t5 As String
    Dim billno As String
    Dim partynm As String
    Dim partyadd As String
    Dim partyadd2 As String
    Dim partycity As String
    Dim partystate As String
    Dim billdt As String
    Dim ntamt As Double
    Dim hfqry As String
    ''' <summary>
    ''' Declared without a size, so it stays Nothing until an array is assigned or ReDim is used.
    ''' </summary>
    Dim updatequery() As String
    Dim i, j As Integer
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim genname As String
    Dim guj As String
    Dim num As String
    Dim sql11 As String
    Dim COMM_TYPE As String
    Dim MSTID As Long
End Class
End Namespace
