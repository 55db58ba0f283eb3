' Part of a Windows Forms form class that holds string, numeric and SQL command and reader fields
' as form-level state, and frees the designer's component container when the form is disposed.
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Salereport
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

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
    Dim i As Integer
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim genname As String
    Dim guj As String
    Dim num As String
    Dim sql11 As String
    Dim COMM_TYPE As String
    Dim MSTID As Long

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning Dispose was called
        ' explicitly rather than from finalization; components is Nothing when the designer
        ' created none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form cleanup runs on both paths, after the components.
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
End Namespace
