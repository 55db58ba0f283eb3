' Partial Windows Forms class that frees its component container on disposal, keeps form-level SQL
' command, reader and string fields, and closes itself when the exit button is clicked.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports system.Data
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class Frm_MINReport
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' The container may be Nothing, so it is checked before being disposed.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base form is disposed whether or not managed resources were freed above.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents chk0RecdQtyRemove As System.Windows.Forms.CheckBox
    Friend WithEvents rbMinRegItGroup As System.Windows.Forms.RadioButton
#End Region
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' The command and reader live at form level, so they outlast any single method call.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i As Integer
    Dim hfqry As String
    Dim genname As String
    Dim sql11 As String
    Dim sValue As String
	Dim URights As URR

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
End Class
End Namespace
