' Holds application-wide state in public module fields that any code in the program can read or
' overwrite, so values set in one place stay visible everywhere until replaced. Its one routine,
' getbran, reads the setup table through the module's shared cn connection and cmd command, and
' stores the branch values in branch, branchcd and CrNote_Cd. The command is rebuilt on every
' call, and the connection is closed again before the routine returns.
Imports System.Data.SqlClient
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing.Color
Imports Microsoft.Office.Interop

Namespace Inventory
Partial Module Module1
    Public OASysApp As KS002.OASysApp
    Public DBs As New KS002.Databases
    Public StkMovs As KS002.StkMovs
    Public StkMov As KS002.StkMov
    Public sortdata As String
    Public intSort As Integer
    Public DocPrefix As String, letter_purno As String, letter_saleno As String, letter_delno As String, empid As String
      Public icntRcd As Integer
    Public branchcd As String
    Public CrNote_Cd As String, branch_Cd As Long, Worklocation As String
    ''' <summary>
    ''' The As String clause covers every name in the list, so all five fields are String.
    ''' </summary>
    Public ACDB, ACDB_Open, ACDBC, ACCN, connstring As String
    Public cb As Boolean
    Public through_D_Click As Boolean
    Public drCN As OleDb.OleDbDataReader, ACDBCN As OleDb.OleDbConnection
    Public drCN_Open As Boolean
    Public dbc As String = "\\fileserver.example\Users\demo\Documents\Visual Studio 2010\Projects\IMS Latest\Attachment"
    Public down_up_stk As Boolean
    Public inst_upd As String
    Public acctcd As String, acctmode As String, acctno As String
    Public c As Integer
    ''' <summary>
    ''' Both b and d are Double, because the As clause applies to each name before it.
    ''' </summary>
    Public b, d As Double
    ''' <summary>
    ''' A single NaBa instance is created when the module is first used and is shared by every
    ''' reader of nb.
    ''' </summary>
    Public nb As New NaBa()
    Public auto As String
    Public nmt As String
    Public str1 As String
    Public str2 As String
    Public str3 As String
    Public str4 As String
    Public str5 As String
    Public str6 As String
    Public str7 As String
    Public str8 As String
    Public str9 As String
    Public str10 As String
    Public str11 As String
    Public str12 As String
    Public str13 As String
    Public str14 As String
    Public str15 As String
    Public str16 As String
    Public str17 As String
    Public str18 As String
    Public wmpdb As String, wmpdbpass As String, prodb As String, prodbpass As String

    ''' <summary>
    ''' Loads branch, branch code and credit note code from setup. With several rows the last one
    ''' read wins, and with none the globals keep their old values. GetString throws on a NULL in
    ''' any of the three columns.
    ''' </summary>
    Friend Sub getbran()
        cmd = New SqlClient.SqlCommand("select Branch,BranchCd,CrNote_Cd from setup", cn)
        ' Closing first lets Open succeed whether or not the connection was left open.
        cn.Close()
        cn.Open()
        ' Starting at Nothing lets the Finally block tell whether ExecuteReader got far enough to
        ' return a reader.
        Dim setupReader As SqlClient.SqlDataReader = Nothing
        Try
            setupReader = cmd.ExecuteReader
            ' With no rows, Read would return False at once anyway, so this check only skips the
            ' loop.
            If setupReader.HasRows Then
                While setupReader.Read
                    branch = setupReader.GetString(0)
                    branchcd = setupReader.GetString(1)
                    CrNote_Cd = setupReader.GetString(2)
                End While
            End If
        Finally
            If setupReader IsNot Nothing Then setupReader.Close()
            ' Runs even when reading throws, so cn is always left closed after this call.
            cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Declared As Object, so any type of value can be assigned.
    ''' </summary>
    Public go_cd As Object, lo_cd As Object
    Public go_GrdBkColor As Object, lo_GrdBkColor As Object
    Public go_GrdFtColor As Object, lo_GrdFtColor As Object
End Module
End Namespace
