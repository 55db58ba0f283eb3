' Declares private, form-level fields: a SQL Server command and data reader, integer counters,
' string codes and a Module1.URR value.
Imports System.Drawing.Printing
Imports System.data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Dim cmd As SqlCommand
    ''' <summary>
    ''' An open SqlDataReader holds its connection until closed, so close it before that connection
    ''' runs another command.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim ins As Integer
    Dim upd, del As Integer
    Dim cdir As String
    Dim st1series As String
    Dim st2no As String

    Dim cdinti As String
    Dim entimi As String
    Dim inspectioncd As String
    Dim intimatecd As String
    Dim mincd As String

    Dim g As Integer
    Dim v As Integer
    Dim URights As Module1.URR


    Dim OriginalDate As String
End Class
End Namespace
