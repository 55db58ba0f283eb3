' Form class part holding the form's SQL command, adapter and user-rights fields, plus the Dispose
' override that frees the designer's component container before the base form is released.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim da As SqlDataAdapter
    Dim oldcode As String
    Dim qty As String
    Dim URights As Module1.URR

#Region "Dispose Method "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, never from finalization, where
        ' other managed objects may already be gone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call comes last so the form's own resources are freed after its components.
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
End Namespace
