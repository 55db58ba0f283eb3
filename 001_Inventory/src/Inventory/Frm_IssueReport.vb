' Declares a Windows Forms form's control fields and working fields for SQL Server commands and
' readers, and overrides Dispose so the designer's component container is released before the base
' form cleans up.
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class Frm_IssueReport
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents lblSlow As System.Windows.Forms.Label
    Friend WithEvents lblNon As System.Windows.Forms.Label
    Friend WithEvents txtSlow2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNon1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSlow2 As System.Windows.Forms.Label
    Friend WithEvents txtFast1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSlow1 As System.Windows.Forms.TextBox
    Friend WithEvents chkIssueTyp As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAsc As System.Windows.Forms.ComboBox
    Friend WithEvents cmbItems As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderBy As System.Windows.Forms.Label
    Friend WithEvents chkBasicRate As System.Windows.Forms.CheckBox

    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i As Integer
    Dim sql11 As String
    Dim sValue As String
    Dim str01 As String
    Dim enggoff As Integer
    Private URights As URR

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; when disposing is False,
        ' the call comes from finalization and must not touch other objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form and its child controls are disposed even
        ' when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
