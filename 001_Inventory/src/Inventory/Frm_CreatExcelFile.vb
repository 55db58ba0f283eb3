' Opens Balance1.xls from the desktop and fills column 4 of its first sheet with ledger codes
' looked up in the database. Each of rows 1 to 100 is read from column 2; when the text has ")" as
' its third character, the part after ")" is used as the ledcode parameter against MstLedger. The
' workbook is saved in place, and Excel is then closed.
Imports System.Data.SqlClient

Namespace Inventory
Public Class Frm_CreatExcelFile
    Dim ledName As String
    Dim credit As Double
    Dim debit As Double
    Dim ledcode As Integer
    Dim i As Integer
    Dim j As Integer
    Dim arrlednm() As String
    Dim spilt1 As String
    Dim spilt2 As String
    Dim dr As SqlClient.SqlDataReader
    Dim cmd As SqlClient.SqlCommand

    Public Sub bl_Process()
        Dim iniPath As String = "C:\Windows\Dalmetix.ini"
        Dim fileName As String
        Dim FileExists As Boolean
        Dim ds As DataSet
        fileName = Get_Desktop_Path() + "\Balance1.xls"
        FileExists = False
        ds = Nothing
        Dim app As Excel.Application = Nothing
        Dim book As Excel.Workbook = Nothing
        Dim sheet As Excel.Worksheet = Nothing
        app = New Excel.Application()
        app.AlertBeforeOverwriting = False
        ' Alerts are suppressed so that Save later runs without a prompt.
        app.DisplayAlerts = False
        book = app.Workbooks.Open(fileName)
        sheet = app.Worksheets(1)
        i = 1
        Do
            spilt2 = Nothing
            ledName = sheet.Cells(i, 2).value
            If ledName = "" OrElse ledName.Length < 3 Then
            Else
                ' For example, "12) 345" has ")" third, so splitting gives "12" and "345", and
                ' "345" becomes the lookup key.
                Dim thirdChar As String = GetChar(ledName, 3)
                If thirdChar = ")" Then
                    arrlednm = ledName.Split(")")
                    spilt1 = arrlednm(0).ToString
                    spilt2 = arrlednm(1).ToString.Trim
                    thirdChar = 0
                End If
            End If

            If spilt2 IsNot Nothing Then
            sql = "SELECT DISTINCT CdLed, LedNmE, OpeBal,CrDr FROM  MstLedger where ledcode=@ledcode"
            cmd = New SqlClient.SqlCommand(sql, cn)
            ' spilt2 is cleared for each row, so a blank or unsplit row is skipped.
            cmd.Parameters.AddWithValue("@ledcode", spilt2.ToString)
            cn.Close()
            ' Closing then reopening cn ensures that each row's query runs on an open connection.
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Only the first matching record's CdLed is written, and only when it is neither
                ' null nor a single space; otherwise column 4 is left as it was.
                If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) = False Then
                    sheet.Cells(i, 4).value = dr.GetString(0)

                Else
                End If
            End If
            End If
            i = i + 1
        Loop While i <= 100
        book.Save()
        book.Close(False)
        app.Quit()
    End Sub


End Class
End Namespace
