' Designer half of a Windows Form that declares its controls and disposes its component container:
' check boxes with text boxes, radio buttons grouped in panels, two date pickers, a five-column
' grid and a message label, plus SQL data adapters and a DataTable held as private fields for the
' rest of the class.
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only on an explicit Dispose (disposing True) are managed components released, and
        ' components stays Nothing when the designer added none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the form's own handles are freed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class attach to these controls, and reassigning a
    ''' field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents chkOrderno As System.Windows.Forms.CheckBox
    Friend WithEvents txtOrdnosrch As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbamt As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrderdate As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrderno As System.Windows.Forms.RadioButton
    Friend WithEvents rbparty As System.Windows.Forms.RadioButton
    Friend WithEvents ChkAmt As System.Windows.Forms.CheckBox
    Friend WithEvents txtamountsrch As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblto As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents chkdate As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbdes As System.Windows.Forms.RadioButton
    Friend WithEvents rbasc As System.Windows.Forms.RadioButton
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invdt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents partynm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents totamt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lblmsg As System.Windows.Forms.Label

#Region "Initializations"
    ''' <summary>
    ''' Class-level Dim fields are Private and stay Nothing until assigned elsewhere in the class.
    ''' </summary>
    Dim URights As Module1.URR
    Dim da As SqlClient.SqlDataAdapter
    Dim da1 As SqlClient.SqlDataAdapter
    Dim dt As DataTable

#End Region
End Class
End Namespace
