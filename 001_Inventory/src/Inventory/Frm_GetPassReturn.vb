' Declares the form's designer-managed controls and the class-level fields that the rest of the
' form shares. These include date, search, print and number-entry controls, seven grid text
' columns, a SQL command and reader, counters and a rights value. Dispose releases the designer's
' component container before the base form cleans up.
Imports System.Data.SqlClient
Imports System.Math
Imports excel = Microsoft.Office.Interop.Excel
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, when disposing is True, and not
        ' during finalization.
        If disposing Then
            ' The container can be Nothing when the designer created no components that need
            ' disposal, so the check avoids a null call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's own resources are freed even when
        ' components was Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtprickerfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents gridtxtsrchpartyname As gridtxt1
    Friend WithEvents chksrchparty As System.Windows.Forms.CheckBox
    Friend WithEvents txtsrchgpno As System.Windows.Forms.TextBox
    Friend WithEvents txtsrchserise As System.Windows.Forms.TextBox
    Friend WithEvents chksrchgpno As System.Windows.Forms.CheckBox
    Friend WithEvents chksaveprint As System.Windows.Forms.CheckBox
    Friend WithEvents lblprint As System.Windows.Forms.Label
    Friend WithEvents cmbprint As System.Windows.Forms.ComboBox
    Friend WithEvents lblclearanceseries As System.Windows.Forms.Label
    Friend WithEvents gridtxtclearanceseries As gridtxt1
    Friend WithEvents gridtxtclearanceno As gridtxt1
    Friend WithEvents lblclearanceno As System.Windows.Forms.Label
    Friend WithEvents LblRight As System.Windows.Forms.Label
    Friend WithEvents gridtxtentno As gridtxt1
    Friend WithEvents cmbdirectic As System.Windows.Forms.ComboBox
    Friend WithEvents lbldirectic As System.Windows.Forms.Label
    Friend WithEvents lblissseries As System.Windows.Forms.Label
    Friend WithEvents lblissno As System.Windows.Forms.Label
    Friend WithEvents Gridtxtissseries As gridtxt1
    Friend WithEvents Gridtxtissno As gridtxt1
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GPType As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The command and reader are form-level fields, so every method of the class that uses them
    ''' works on the same objects.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>Values of the URights fields.</summary>
    Private Enum UR As Byte
        ''' <summary>
        ''' Stored as a Byte, so the enum holds just the two values 0 and 1.
        ''' </summary>
        NotAllowed = 0
        Allowed = 1
    End Enum
    Dim dr As SqlDataReader
    ''' <summary>
    ''' These three counters start at 0 until some method assigns them.
    ''' </summary>
    Dim ins, del, upd As Integer
    Dim cmb As String
    Dim entnum, entnum1 As String
    Const MaxLine As Integer = 34
    Dim URights As URR


#End Region

End Class
End Namespace
