' Global state and shared helpers for an inventory application. takedata reads server.INI beside
' the executable, and condb, CnMast, pur_Save and opencon then build SQL Server connection strings
' from pcname, Sql_USERID and Sql_Password, so takedata has to run before any of them. Most
' routines share the module fields sql, cmd, dr and cn: each closes cn, opens it, runs a query and
' closes it again, so a second call replaces the previous call's reader and command. The ADODB
' connection cn1 and the SqlClient connection ConCommit are used here but never opened here, so
' callers must open them first. The module also holds keystroke filters, number-to-words text,
' property and quantity lookups, and bulk stock and rate recalculation.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports System.Text


Namespace Inventory
Partial Module Module1

    ''' <summary>
    ''' Permission flags for one menu, filled by Get_Right: 1 means allowed and 0 means denied.
    ''' Get_Right never assigns PrintBill, so it keeps whatever value the caller's variable already
    ''' had.
    ''' </summary>
    Public Structure URR
        Public Add As Byte
        Public Edit As Byte
        Public Del As Byte
        Public VEIW As Byte
        Public Printing As Byte
        Public Fshow As Byte
        Public PrintBill As Byte
    End Structure

    ''' <summary>
    ''' Ten string fields, most in on/off pairs, held in the global dchr; nothing in this module
    ''' assigns them, so they stay Nothing until other code sets dchr.
    ''' </summary>
    Public Structure DOSEFONTcHR
        Public Bon As String
        Public Boff As String
        Public Con As String
        Public Coff As String
        Public BBon As String
        Public BBoff As String
        Public UnLOn As String
        Public UnLoff As String
        Public C96 As String
        Public C80 As String
    End Structure

    ''' <summary>
    ''' Main connection to the database named by DbName, created by condb (and replaced each time
    ''' udate calls it); most routines here close it before opening and close it again when done.
    ''' </summary>
    Public cn As System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Second connection to the same database, with a 180-second connect timeout; Stockcalculate
    ''' and InsertLog run their writes on it through CmdCommit, and neither opens it.
    ''' </summary>
    Public ConCommit As System.Data.SqlClient.SqlConnection
    Public ConMast As System.Data.SqlClient.SqlConnection
    Public ConMast2 As System.Data.SqlClient.SqlConnection
    Public cnpur As System.Data.SqlClient.SqlConnection
    Public CmdCommit As New System.Data.SqlClient.SqlCommand
    Public UserCode As Integer
    Public UserNm As String
    Public sql As String
    ''' <summary>
    ''' Module-wide command reused by many routines; each assignment replaces the previous command.
    ''' </summary>
    Private cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Module-wide reader; ServerDate, host, udate, cdhost, Stockcalculate, changecashbook,
    ''' GetPurQty, GetUQty, Get_Property, Newrate and Update_Min1 all assign it, so a reader held by
    ''' a caller is lost after the next such call.
    ''' </summary>
    Public dr As SqlClient.SqlDataReader
    Public HostNm As String
    Public host1 As String
    Public udt As String
    Public Soft_Type As String = ""
    ''' <summary>
    ''' ADODB connection used by Get_Right, Inst_RSet, Inst_RSet1, Get_Data, Newrate and
    ''' GenerateItemStock; it is created unopened here, so it must be opened before those run.
    ''' </summary>
    Public cn1 As New ADODB.Connection

    Public Swidth As Integer = 900
    Public Sheight As Integer = 550
    Public bkgcolor As Color = SystemColors.Control
    Public pcolor As Color = Color.DarkTurquoise
    Public lbox As Color = Color.Bisque
    Public go_txt As Object = Color.Cornsilk
    Public lo_txt As Object = Color.White
    ''' <summary>
    ''' Branch id; Get_Right sends it to URights.BranchID as trimmed text, so the default 1 becomes
    ''' '1'.
    ''' </summary>
    Public branch As Integer = 1
    Public gujfontnm As String = "GujratiLys 030 Wide"
    Public gujfontsize As Integer = 12
    Public gujfontdigit As String = "HARIRALRIDOR"
    Public MsgTitle As String = "Ralridor Software"
    Public branchno As String = "0001"

    ''' <summary>
    ''' Win32 call that writes the short form of a path into the StringBuilder and returns its
    ''' length.
    ''' </summary>
    Public Declare Auto Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathName" _
 (ByVal lpszLongPath As String, ByVal lpszShortPath As StringBuilder, ByVal cchBuffer As Integer) As Integer

    Private Declare Function ExitWindowsEx Lib "user32.dll" (ByVal uFlags As Long, ByVal dwReserved As Long) As Long
    Private Declare Function SwapMouseButton Lib "user32.dll" (ByVal bSwap As Long) As Long

    ''' <summary>
    ''' Helper object whose Get_CoputerName and Get_UserName feed GetCoputerNameUserName; it must be
    ''' assigned before that function runs.
    ''' </summary>
    Public ks002Lib As KS002.Class1
    Public id As String
    Public iGuid As String
    Public iUser_Host As String
    Public iERepoFileName As String
    Public flagapproveindent As Integer

    Public stdate, enddate As Date
    Public lastpath As String
    Public pcname As String
    Public DbName As String
    ''' <summary>
    ''' Overwritten by takedata from the Fac_server section; it becomes "" when that key is absent.
    ''' </summary>
    Public RemotePc As String = "192.168.10.10"
    Public RemoteDb As String = ""
    Public RemoteCn As System.Data.SqlClient.SqlConnection
    Public ServerName As String
    Public DatabaseName As String
    Public ControlCn As String
    Public companynm As String
    Public companyadd1 As String
    Public companyadd2 As String
    Public companyadd3 As String
    Public compnm As String
    Public compadd1 As String
    Public compadd2 As String
    Public compadd3 As String
    ''' <summary>
    ''' Shared instance of DOSEFONTcHR; see the structure for what it holds.
    ''' </summary>
    Public dchr As DOSEFONTcHR
    Public compannm As String
    Public accountye As String

    Public loginuser As String

    Public fromdate As Date
    Public todate As Date
    Public OldUQty As Double
    Public OldPUQty As Double
    Public datestate As Integer

    Public G_DbNm As String
    Public TmpFoler As String
    Public G_Server As String

    Public ServerDateTime As String
    Public lastdate As Date
    Public sermon As String
    Public seryear As String

    Public Trans As System.Data.SqlClient.SqlTransaction

    Private a As String
    Public USerID As Long
    Public username As String
    Public hostname As String

    Public MenuItm As System.Windows.Forms.ToolStripMenuItem


    '_______Y/N please enter here__________
    Public ADminlog As Boolean = True
    ''' <summary>
    ''' Set nowhere in this module.
    ''' </summary>
    Public EnggOff As Integer

    Public logoff As Integer = 0
    '_______Y/N please enter here__________

    '_____exe file no_________________
    Public exeno As Integer = 381
    ''' <summary>
    ''' Flags that this module only initialises; it never reads them.
    ''' </summary>
    Public ImportData As Boolean = False
    Public ImpClr As Boolean = False

    Public Zip_Path As String = ""

    Public cmpshortNm As String = ""

    Public fileloc As String = ""


    ''' <summary>
    ''' Taken from the assembly title when the module first initialises.
    ''' </summary>
    Public AppName As String = My.Application.Info.Title.ToString
    Public Sql_USERID As String
    Public Sql_Password As String
    Public devlop As String = "Ralridor Soft"
    ''' <summary>
    ''' Target database for checktab, which drops and recreates MstItm there.
    ''' </summary>
    Public dbnm01 As String = "tempdb"
    Public AccPeriodFromDt As String = ""
    Public AccPeriodTodt As String = ""

    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal _
     lpBuffer As String, ByVal nSize As Long) As Long
    Public Declare Function GetSystemDirectory Lib "kernel32.dll" Alias "GetSystemDirectoryA" _
    (ByVal lpBuffer As String, ByVal nSize As Long) As Long
    Public Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" _
    (ByVal lpBuffer As String, ByVal nSize As Long) As Long
    Private Declare Function GetDiskFreeSpace Lib "kernel32.dll" Alias "GetDiskFreeSpaceA" _
    (ByVal lpRootPathName As String, ByVal lpSectorsPerCluster As Long, ByVal _
     lpBytesPerSector As Long, ByVal lpNumberOfFreeClusters As Long, ByVal lpTotalNumberOfClusters As Long) As Long


    ''' <summary>
    ''' Reads MstCmp.ShortName for the company numbered branchno into cmpshortNm. cn is closed first
    ''' because SqlConnection.Open throws when the connection is already open. ExecuteScalar returns
    ''' Nothing when no row matches, and NullStr turns that into "".
    ''' </summary>
    Public Sub Get_cmpShortNm()
        Dim cmd As New SqlClient.SqlCommand("SELECT ShortName FROM MstCmp where CmpNo=@CmpNo", cn)
        cmd.Parameters.AddWithValue("@CmpNo", NullStr(branchno))
        cn.Close()
        cn.Open()
        cmpshortNm = NullStr(cmd.ExecuteScalar)
        cn.Close()
    End Sub
    ''' <summary>
    ''' Makes sure the LogFiles folder beside the executable holds a file named after the current
    ''' day (day-month-two-digit-year pattern) and stores that path in fileloc. When the file is
    ''' missing, appending an empty string creates it at zero length; nothing here writes entries
    ''' into it.
    ''' </summary>
    Public Sub Create_Log()
        Dim filename As String = "" & VB6.Format(DateTime.Now.ToString, "dd-mm-yy") & ".txt"
        fileloc = "" & Application.StartupPath & "\\LogFiles\" & filename & ""
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\LogFiles") = False Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\LogFiles")
        End If
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\LogFiles\" & filename & "") = False Then
            System.IO.File.AppendAllText(fileloc, "")
        End If
    End Sub

    ''' <summary>
    ''' Read only by pur_Save.
    ''' </summary>
    Dim purserver As String
    Dim purdbname As String
    ''' <summary>
    ''' Reads the Purserver and PurDatabase sections of the INI at lastpath, so takedata must have
    ''' set lastpath first. It builds cnpur, unopened, for the catalog purdbname on the main server
    ''' pcname with the shared credentials.
    ''' </summary>
    Public Sub pur_Save()
        purserver = INIRead(lastpath, "Purserver", "server_nm", "")
        purdbname = INIRead(lastpath, "PurDatabase", "Database_nm", "")

        cnpur = New System.Data.SqlClient.SqlConnection(" Timeout=80; Data Source='" + pcname + "'; Initial Catalog='" + purdbname + "'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'")

    End Sub

    ''' <summary>
    ''' Returns the current user's desktop folder path, typed as Object.
    ''' </summary>
    Public Function Get_Desktop_Path() As Object
        Return System.Environment.GetFolderPath( _
                  System.Environment.SpecialFolder.Desktop _
             )
    End Function

    ''' <summary>
    ''' Fills UsRight for one menu and year. When ADminlog is True it sets six flags to 1 and
    ''' returns without touching the database. Otherwise the URights query filters on the global
    ''' UserCode and branch with MID and Yid; the Uid and Bid arguments are not used. No row denies
    ''' everything, and a row maps each bit column that is True to 1.
    ''' </summary>
    Public Sub Get_Right(ByVal Uid As Long, ByVal MID As Long, ByVal Bid As Int32, ByVal Yid As Int32, ByRef UsRight As URR)
        Dim Rst As New ADODB.Recordset

        If ADminlog = True Then
            UsRight.Add = 1
            UsRight.Edit = 1
            UsRight.Del = 1
            UsRight.VEIW = 1
            UsRight.Printing = 1
            UsRight.Fshow = 1
            Exit Sub
        End If
        ' Str prefixes a positive number with a space (Str(5) is " 5"), which SQL ignores in a
        ' numeric comparison; branch goes through LTrim because BranchID is compared as a quoted
        ' string.
        sql = " select * from URights where userid = " & Str(UserCode) & " and MenuID =" & Str(MID) & " and YearID = " & Str(Yid) & " and BranchID = '" & LTrim(Str(branch)) & "'"

        Rst.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If Rst.EOF = True Then
            UsRight.Add = 0
            UsRight.Edit = 0
            UsRight.Del = 0
            UsRight.VEIW = 0
            UsRight.Printing = 0
            UsRight.Fshow = 0
        Else
            UsRight.Fshow = IIf(Rst.Fields("Fshow").Value = True, 1, 0)
            UsRight.Add = IIf(Rst.Fields("uAdd").Value = True, 1, 0)
            UsRight.Edit = IIf(Rst.Fields("uModify").Value = True, 1, 0)
            UsRight.Del = IIf(Rst.Fields("uDelete").Value = True, 1, 0)
            UsRight.VEIW = IIf(Rst.Fields("uView").Value = True, 1, 0)
            UsRight.Printing = IIf(Rst.Fields("uprinting").Value = True, 1, 0)
        End If
    End Sub


    ''' <summary>
    ''' Loads every server and company setting from server.INI in the executable's folder into the
    ''' module globals, and makes sure C:\Temp1 exists.
    ''' </summary>
    Sub takedata()
        Dim strPath As String = Application.ExecutablePath
        lastpath = ""

        Dim strTok As String
        Dim intIndx As Integer
        ' Rebuilds the folder by joining all but the last path segment. For "C:\App\Inv.exe" the
        ' parts are C:, App and Inv.exe, strTok is 2, the loop takes indexes 0 and 1 and gives
        ' "C:\App\", and then "server.INI" is appended.
        Dim thePath() As String = strPath.Split("\")
        strTok = thePath.Length - 1

        Dim Tok As String
        For intIndx = 0 To strTok - 1
            Tok = thePath(intIndx)
            lastpath = lastpath & Tok & "\"
        Next
        lastpath = lastpath & "server.INI"

        ' A missing INI is seeded with six sections holding the placeholder "True". On a first run
        ' ServerName and the company fields therefore read back "True", while user_id and password
        ' were never written and read back "".
        If System.IO.File.Exists(lastpath) = False Then
            INIWrite(lastpath, "server", "server_nm", "True")
            INIWrite(lastpath, "Database", "Database_nm", "True")
            INIWrite(lastpath, "CompName", "Comp_nm", "True")
            INIWrite(lastpath, "CompAdd1", "Comp_Add1", "True")
            INIWrite(lastpath, "CompAdd2", "Comp_Add2", "True")
            INIWrite(lastpath, "CompAdd3", "Comp_Add3", "True")
        End If

        ServerName = INIRead(lastpath, "server", "server_nm", "")
        Sql_USERID = INIRead(lastpath, "server", "user_id", "")
        Sql_Password = INIRead(lastpath, "server", "password", "")

        ' pcname feeds every connection string built later; G_Server is only updated when a server
        ' name is present.
        If ServerName <> "" Then
            pcname = ServerName
            G_Server = ServerName
        Else
            pcname = ""
        End If

        RemotePc = INIRead(lastpath, "Fac_server", "Fac_Server_Nm", "")
        RemoteDb = INIRead(lastpath, "Fac_Database", "Fac_Database_Nm", "")
        Soft_Type = UCase(INIRead(lastpath, "Type", "Soft_Type", ""))

        Zip_Path = INIRead(lastpath, "Path", "Zip_Path", "")

        companynm = INIRead(lastpath, "CompName", "Comp_nm", "")
        If companynm <> "" Then
            compnm = companynm
        Else
            compnm = ""
        End If

        companyadd1 = INIRead(lastpath, "CompAdd1", "Comp_Add1", "")
        If companyadd1 <> "" Then
            compadd1 = companyadd1
        Else
            compadd1 = ""
        End If

        companyadd2 = INIRead(lastpath, "CompAdd2", "Comp_Add2", "")
        If companyadd2 <> "" Then
            compadd2 = companyadd2
        Else
            compadd2 = ""
        End If

        companyadd3 = INIRead(lastpath, "CompAdd3", "Comp_Add3", "")
        If companyadd3 <> "" Then
            compadd3 = companyadd3
        Else
            compadd3 = ""
        End If

        TmpFoler = "C:\Temp1"

        ' TmpFoler points at C:\Temp1, which is created here when the late-bound folder check
        ' reports it missing.
        If DirExists("c:\temp1\") = False Then
            MkDir("C:\Temp1")
        End If

    End Sub

    ''' <summary>
    ''' Asks the Scripting.FileSystemObject COM object, created late-bound on each call, whether the
    ''' folder exists, and returns its Boolean as Object.
    ''' </summary>
    Public Function DirExists(ByVal OrigFile As String)
        Return CreateObject("Scripting.FileSystemObject").folderexists(OrigFile)
    End Function

    Public Function GetCoputerNameUserName(ByVal OnlyName As Byte) As String
        Dim ComputerName As String = Space(255)
        Dim UserName As String = Space(255)

        ComputerName = ks002Lib.Get_CoputerName
        UserName = ks002Lib.Get_UserName
        GetCoputerNameUserName = Replace(Trim(ComputerName) + "\" + Trim(UserName), Chr(0), "")
        If OnlyName = 1 Then GetCoputerNameUserName = Replace(Trim(ComputerName), Chr(0), "")
    End Function
    ''' <summary>
    ''' Creates two separate, unopened connections to the master database on pcname with the shared
    ''' credentials, so two commands can run against master side by side.
    ''' </summary>
    Public Sub CnMast()
        ConMast = New System.Data.SqlClient.SqlConnection(" Timeout=80; Data Source='" + pcname + "'; Initial Catalog='Master'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'")
        ConMast2 = New System.Data.SqlClient.SqlConnection(" Timeout=80; Data Source='" + pcname + "'; Initial Catalog='Master'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'")
    End Sub
    '.................................Function--- Use Before set Value of cn connection   ----...............
    Public Sub condb()
        ' Timeout in these strings is the connect timeout in seconds. cn gets 100 and ConCommit
        ' 180, and ControlCn keeps the same target as plain text with 80 for code that builds its
        ' own connection.
        cn = New System.Data.SqlClient.SqlConnection(" Timeout=100; Data Source='" + pcname + "'; Initial Catalog='" + DbName + "'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'")
        ControlCn = "Timeout=80; Data Source='" + pcname + "'; Initial Catalog='" + DbName + "'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'"
        ConCommit = New System.Data.SqlClient.SqlConnection("Timeout=180; Data Source='" + pcname + "'; Initial Catalog='" + DbName + "'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'")
        ControlCn = "Timeout=80; Data Source='" + pcname + "'; Initial Catalog='" + DbName + "'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'"

    End Sub


    ''' <summary>
    ''' Reads the server's GETDATE into ServerDateTime as a string in the current culture, then
    ''' parses that string back with CDate to fill sermon and seryear, so both steps depend on one
    ''' culture. strArr is filled but not read.
    ''' </summary>
    Public Sub ServerDate()
        sql = "Select GetDate()"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ServerDateTime = dr.GetDateTime(0).ToString()
            Dim strArr As String()
            strArr = dr.GetDateTime(0).ToString.Split("/")
            sermon = CDate(ServerDateTime).Month.ToString
            seryear = CDate(ServerDateTime).Year.ToString
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Centres FRM inside MDIParent1, subtracting the menu strip height and lifting the form 12
    ''' pixels. For a 1000x700 parent with a 24-pixel menu and a 600x400 form: Left = (1000-600)/2 =
    ''' 200, Top = (700-24-400)/2-12 = 126.
    ''' </summary>
    Sub CenterForm(ByVal FRM As System.Windows.Forms.Form)
        FRM.Left = (Inventory.MDIParent1.Width - FRM.Width) / 2
        FRM.Top = (Inventory.MDIParent1.Height - Inventory.MDIParent1.MenuStrip.Height - FRM.Height) / 2 - 12
    End Sub

    ''' <summary>
    ''' Registers the SQL HOST_NAME() of this workstation in MstHost if it is not there yet, reads
    ''' the name back into HostNm, then calls cdhost for its numeric id. cn is closed before cdhost
    ''' because cdhost opens without closing.
    ''' </summary>
    Public Sub host()
        Dim cmd As New System.Data.SqlClient.SqlCommand("If not EXISTS (select HostNm from MstHost where HostNm in (select host_name())) insert into MstHost(HostNm) select host_name()", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        dr.Read()
        cn.Close()

        cmd = New System.Data.SqlClient.SqlCommand("select HostNm from MstHost where HostNm in(select host_name())", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        dr.Read()
        HostNm = dr.GetString(0)
        cn.Close()
        cdhost()
        ' Joins UserCode and HostNm, then strips every hyphen, including any inside the host name:
        ' user 7 on host "PC-01" gives "7-PC-01" and then "7PC01".
        iUser_Host = UserCode.ToString + "-" + HostNm
        iUser_Host = Replace(iUser_Host, "-", "")
    End Sub

    ''' <summary>
    ''' Calls condb, which replaces cn with a new connection object, then reads the server date into
    ''' udt. cn and dr are left open, which the routines here that close cn before opening tolerate.
    ''' </summary>
    Public Sub udate()
        condb()
        Dim cmd As New SqlClient.SqlCommand("select getdate()", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        dr.Read()
        udt = Convert.ToString(dr.GetDateTime(0))

    End Sub
    Public Sub cdhost()
        Dim cmd As New System.Data.SqlClient.SqlCommand("select Id from MstHost where HostNm = @HostNm", cn)
        cmd.Parameters.AddWithValue("@HostNm", NullStr(HostNm))
        cn.Open()
        dr = cmd.ExecuteReader
        dr.Read()
        host1 = Convert.ToString(dr.GetInt32(0))
        cn.Close()
    End Sub

    ''' <summary>
    ''' Adjusts MstItm.UnitStock and PurUnitStock for one item after a voucher change. It reads both
    ''' current values on cn with uncommitted isolation, computes new totals by Form and Mode, and
    ''' writes them through CmdCommit on ConCommit. The parameters OldUQty and OldPUQty hide the
    ''' module fields of the same names.
    ''' </summary>
    Public Sub Stockcalculate(ByVal Form As String, ByVal Mode As String, ByVal ItmNo As String, ByVal Ustock As Double, ByVal PUstock As Double, ByVal OldUQty As Double, ByVal OldPUQty As Double)
        Dim UStk, PUStk As Double
        sql = "Set Transaction Isolation Level Read Uncommitted select UnitStock,PurUnitStock from MstItm Where ItemNo=@ItemNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNo", ItmNo.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A NULL value, or a single space, counts as 0. GetDouble requires the column to be a
            ' float.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then UStk = dr.GetDouble(0) Else UStk = 0
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then PUStk = dr.GetDouble(1) Else PUStk = 0
        End If
        cn.Close()
        ' OPN and INW add stock on I, swap the old quantity for the new one on E, and remove it on
        ' D. For stock 50, old 10 and new 15, E gives 50-10+15 = 55.
        If Form = "OPN" Then
            If Mode = "I" Then
                UStk = UStk + Ustock
                PUStk = PUStk + PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            ElseIf Mode = "E" Then
                UStk = UStk - OldUQty + Ustock
                PUStk = PUStk - OldPUQty + PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            ElseIf Mode = "D" Then
                UStk = UStk - Ustock
                PUStk = PUStk - PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            End If
        ElseIf Form = "INW" Then
            If Mode = "I" Then
                UStk = UStk + Ustock
                PUStk = PUStk + PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            ElseIf Mode = "E" Then
                UStk = UStk - OldUQty + Ustock
                PUStk = PUStk - OldPUQty + PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            ElseIf Mode = "D" Then
                UStk = UStk - Ustock
                PUStk = PUStk - PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            End If
        ElseIf Form = "ISS" Then
            If Mode = "I" Then
                UStk = UStk - Ustock
                PUStk = PUStk - PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            ElseIf Mode = "E" Then

            ElseIf Mode = "D" Then
                UStk = UStk + Ustock
                PUStk = PUStk + PUstock
                sql = "Update MstItm set UnitStock='" + UStk.ToString + "' , PurUnitStock='" + PUStk.ToString + "' where ItemNo=@ItemNo"
            End If
        End If
        ' ConCommit must already be open here; the new totals are inlined as text and only the
        ' item number travels as a parameter.
        CmdCommit.CommandText = sql
        CmdCommit.Connection = ConCommit
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@ItemNo", ItmNo.ToString())
        CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()
    End Sub
    ''' <summary>
    ''' Returns True when the PURCHASE property named by check holds a ledger name, upper-cased,
    ''' that belongs to the group CASH BOOK. When the ledger is not found it shows a message and
    ''' returns False. When the property row itself is missing it returns the default False with no
    ''' message.
    ''' </summary>
    Public Function changecashbook(ByVal check As String) As Boolean
        cmd = New SqlClient.SqlCommand("select ProValT from MstProperty where ProNm=@ProNm and ProForm='PURCHASE' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@ProNm", NullStr(check))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            sql = "SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp where MstGrp.GrpNme  = 'CASH BOOK' and MstLedger.LedNme=@LedNme"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@LedNme", dr.GetString(0).ToUpper)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                changecashbook = True
            Else
                changecashbook = False
                MsgBox("Please Check In The Property Form PURCHASE TAB The Value Of DEFAULT_CASH_BOOK !!!", MsgBoxStyle.OkOnly, MsgTitle)
            End If
        End If
        cn.Close()
    End Function
    ''' <summary>
    ''' Turns Enter (13) into a Tab keystroke so focus moves to the next control.
    ''' </summary>
    Public Sub key13(ByVal key As Integer)
        If key = 13 Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Returns key unchanged for digits 48-57, backspace 8, Enter 13 and '.' 46, and 1 for every
    ''' other key.
    ''' </summary>
    Public Function onlynum(ByVal key As Integer) As Integer
        If (key >= 48 And key <= 57) Or key = 8 Or key = 13 Or key = 46 Then
            Return key
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Also allows '-' (45). A '.' is refused with 1 when the control already holds one, so "12.5"
    ''' followed by '.' gives 1.
    ''' </summary>
    Public Function onlynumber(ByVal key As Integer, ByVal cont As Control) As Integer
        If (key >= 48 And key <= 57) Or key = 8 Or key = 13 Or key = 46 Or key = 45 Then
            onlynumber = key
        Else
            onlynumber = 1
        End If

        If cont.Text.Contains(".") = True And key = 46 Then
            onlynumber = 1
        End If
    End Function
    ''' <summary>
    ''' A '&lt;' or '&gt;' (60 or 62) is accepted only as the first character of an empty control.
    ''' When the text already holds either sign, the two empty branches return the default 0 for a
    ''' further sign. Other keys follow the onlynumber rules, with space (32) allowed as well.
    ''' </summary>
    Public Function OnlyNumlgp(ByVal Key As Integer, ByVal Cont As Control) As Integer
        If (InStr(1, Cont.Text, "<") > 0 And (Key = 60 Or Key = 62)) Then 'Not allowed "<" Sign
        ElseIf (InStr(1, Cont.Text, ">") > 0 And (Key = 60 Or Key = 62)) Then 'Not allowed ">" Sign
        ElseIf (Cont.Text = "" And (Key = 60 Or Key = 62)) Then
            OnlyNumlgp = Key
        Else
            If (Key >= 48 And Key <= 57) Or Key = 8 Or Key = 13 Or Key = 46 Or Key = 32 Then
                OnlyNumlgp = Key
            Else
                OnlyNumlgp = 1
            End If
            If Cont.Text.Contains(".") = True And Key = 46 Then
                OnlyNumlgp = 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Formats the amount to two decimals and splits it into the integer digits str1 and the
    ''' fraction str2, then builds text from right to left groups: the last two digits, one hundreds
    ''' digit followed by numw1(1), then two-digit groups followed by numw1(10), numw1(11) and
    ''' numw1(12), and a leading group followed by numw1(13). Integers of up to eleven digits are
    ''' handled, and the result is built in the module field a.
    ''' </summary>
    Public Function NumToWord(ByVal no As String)

        no = VB6.Format(no.ToString, "0.00")
        Dim str1, str2 As String
        Dim l, j As Integer
        str1 = no.Substring(0, no.IndexOf("."))
        str2 = no.Substring(no.IndexOf(".") + 1)
        l = str1.Length
        j = str2.Length

        If l <= 3 Then
            a = numw(str1)
            a = numw(str1.Substring(0))
        End If

        ' Four digits: for "1234" this gives numw("1"), numw1(10), numw("2"), numw1(1), then
        ' numw("34"). The hundreds word is added only when that digit is not "0".
        If l > 3 And l < 5 Then
            a = numw(str1.Substring(0, 1))
            a = a + " " + numw1(10) + " "
            a = a + numw(str1.Substring(1, 1))
            If str1.Substring(1, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            a = a + numw(str1.Substring(2, 2))
        End If

        ' From five digits on, each group whose value is zero is skipped together with its word,
        ' so "10005" gives numw("10"), numw1(10), then numw("05").
        If l > 4 And l < 6 Then
            a = numw(str1.Substring(0, 2))
            a = a + " " + numw1(10) + " "
            If (CInt(str1.Substring(2, 1)) <> 0) Then a = a + numw(str1.Substring(2, 1))
            If str1.Substring(2, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(3, 2)) <> 0) Then a = a + numw(str1.Substring(3, 2))
        End If

        If l > 5 And l < 7 Then
            a = numw(str1.Substring(0, 1))
            a = a + " " + numw1(11) + " "
            If (CInt(str1.Substring(1, 2)) <> 0) Then a = a + numw(str1.Substring(1, 2))
            If str1.Substring(1, 2) <> "00" Then
                a = a + " " + numw1(10) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(3, 1)) <> 0) Then a = a + numw(str1.Substring(3, 1))
            If str1.Substring(3, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(4, 2)) <> 0) Then a = a + numw(str1.Substring(4, 2))
        End If

        If l > 6 And l < 8 Then
            a = numw(str1.Substring(0, 2))
            a = a + " " + numw1(11) + " "
            If (CInt(str1.Substring(2, 2)) <> 0) Then a = a + numw(str1.Substring(2, 2))
            If str1.Substring(2, 2) <> "00" Then
                a = a + " " + numw1(10) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(4, 1)) <> 0) Then a = a + numw(str1.Substring(4, 1))
            If str1.Substring(4, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(5, 2)) <> 0) Then a = a + numw(str1.Substring(5, 2))
        End If

        If l > 7 And l < 9 Then
            a = numw(str1.Substring(0, 1))
            a = a + " " + numw1(12) + " "
            If (CInt(str1.Substring(1, 2)) <> 0) Then a = a + numw(str1.Substring(1, 2))
            If str1.Substring(1, 2) <> "00" Then
                a = a + " " + numw1(11) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(3, 2)) <> 0) Then a = a + numw(str1.Substring(3, 2))
            If str1.Substring(3, 2) <> "00" Then
                a = a + " " + numw1(10) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(5, 1)) <> 0) Then a = a + numw(str1.Substring(5, 1))
            If str1.Substring(5, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(6, 2)) <> 0) Then a = a + numw(str1.Substring(6, 2))
        End If

        If l > 8 And l < 10 Then
            a = numw(str1.Substring(0, 2))
            a = a + " " + numw1(12) + " "
            If (CInt(str1.Substring(2, 2)) <> 0) Then a = a + numw(str1.Substring(2, 2))
            If str1.Substring(2, 2) <> "00" Then
                a = a + " " + numw1(11) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(4, 2)) <> 0) Then a = a + numw(str1.Substring(4, 2))
            If str1.Substring(4, 2) <> "00" Then
                a = a + " " + numw1(10) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(6, 1)) <> 0) Then a = a + numw(str1.Substring(6, 1))
            If str1.Substring(6, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(7, 2)) <> 0) Then a = a + numw(str1.Substring(7, 2))
        End If

        If l > 9 And l < 11 Then
            a = numw(str1.Substring(0, 1))
            a = a + " " + numw1(13) + " "
            If (CInt(str1.Substring(1, 2)) <> 0) Then a = a + numw(str1.Substring(1, 2))
            If str1.Substring(1, 2) <> "00" Then
                a = a + " " + numw1(12) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(3, 2)) <> 0) Then a = a + numw(str1.Substring(3, 2))
            If str1.Substring(3, 2) <> "00" Then
                a = a + " " + numw1(11) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(5, 2)) <> 0) Then a = a + numw(str1.Substring(5, 2))
            If str1.Substring(5, 2) <> "00" Then
                a = a + " " + numw1(10) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(7, 1)) <> 0) Then a = a + numw(str1.Substring(7, 1))
            If str1.Substring(7, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(8, 2)) <> 0) Then a = a + numw(str1.Substring(8, 2))
        End If

        If l > 10 And l < 12 Then
            a = numw(str1.Substring(0, 2))
            a = a + " " + numw1(13) + " "
            If (CInt(str1.Substring(2, 2)) <> 0) Then a = a + numw(str1.Substring(2, 2))
            If str1.Substring(2, 2) <> "00" Then
                a = a + " " + numw1(12) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(4, 2)) <> 0) Then a = a + numw(str1.Substring(4, 2))
            If str1.Substring(4, 2) <> "00" Then
                a = a + " " + numw1(11) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(6, 2)) <> 0) Then a = a + numw(str1.Substring(6, 2))
            If str1.Substring(6, 2) <> "00" Then
                a = a + " " + numw1(10) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(8, 1)) <> 0) Then a = a + numw(str1.Substring(8, 1))
            If str1.Substring(8, 1) <> "0" Then
                a = a + " " + numw1(1) + " "
            Else
                a = a + ""
            End If
            If (CInt(str1.Substring(9, 2)) <> 0) Then a = a + numw(str1.Substring(9, 2))
        End If


        ' j is always 2 after the "0.00" format. A nonzero fraction is added after a fixed joining
        ' word as a two-digit numw value, and the fixed currency word always ends the text:
        ' "1234.50" ends with numw("50") and then that word.
        If (j < 3) Then
            If (CInt(str2.Substring(0)) <> 0) Then
                a = a + " Ane "
                a = a + numw(str2.Substring(0))
            End If
            a = a + " ruipya "
        End If
        Return a
    End Function
    ''' <summary>
    ''' Maps values 1 to 99 to fixed text and returns any other input, including 0, 100 and above,
    ''' and non-numeric text, unchanged. Val is used so that groups with a leading zero such as "07"
    ''' still map to 7.
    ''' </summary>
    Public Function numw(ByVal s As String)
        Select Case Val(s)
            Case 1
                s = "Aek"
            Case 2
                s = "be"
            Case 3
                s = "{a8"
            Case 4
                s = "car"
            Case 5
                s = "pa&c"
            Case 6
                s = "2"
            Case 7
                s = "sat"
            Case 8
                s = "Aa5"
            Case 9
                s = "nv"
            Case 10
                s = "ds"
            Case 11
                s = "Aigyar"
            Case 12
                s = "bar"
            Case 13
                s = "ter"
            Case 14
                s = "cOd"
            Case 15
                s = "p&dr"
            Case 16
                s = "soX"
            Case 17
                s = "s]ar"
            Case 18
                s = "A7ar"
            Case 19
                s = "Aog8Is"
            Case 20
                s = "vIs"
            Case 21
                s = "AekvIs"
            Case 22
                s = "bavIs"
            Case 23
                s = "tevIs"
            Case 24
                s = "covIs"
            Case 25
                s = "pCcIs"
            Case 26
                s = "2vIs"
            Case 27
                s = "s]aavIs"
            Case 28
                s = "A¹avIs"
            Case 29
                s = "Aog8{aIs"
            Case 30
                s = "{aIs"
            Case 31
                s = "Aek{aIs"
            Case 32
                s = "b{aIs"
            Case 33
                s = "te{aIs"
            Case 34
                s = "co{aIs"
            Case 35
                s = "pa&{aIs"
            Case 36
                s = "2{aIs"
            Case 37
                s = "sa6{aIs"
            Case 38
                s = "Aa6{aIs"
            Case 39
                s = "Aog8calIs"
            Case 40
                s = "calIs"
            Case 41
                s = "AektalIs"
            Case 42
                s = "betalIs"
            Case 43
                s = "tetalIs"
            Case 44
                s = "cu&malIs"
            Case 45
                s = "ipStalIs"
            Case 46
                s = "2etalIs"
            Case 47
                s = "su6talIs"
            Case 48
                s = "ADtalIs"
            Case 49
                s = "Aog8pcas"
            Case 50
                s = "pcas"
            Case 51
                s = "Aekavn"
            Case 52
                s = "bavn"
            Case 53
                s = "tepn"
            Case 54
                s = "copn"
            Case 55
                s = "p&cavn"
            Case 56
                s = "2Ppn"
            Case 57
                s = "s]aavn"
            Case 58
                s = "A¹avn"
            Case 59
                s = "Aog8sa;5"
            Case 60
                s = "sa;5"
            Case 61
                s = "Aeks5"
            Case 62
                s = "bas5"
            Case 63
                s = "tes5"
            Case 64
                s = "cos5"
            Case 65
                s = "pa&s5"
            Case 66
                s = "2as5"
            Case 67
                s = "s6s5"
            Case 68
                s = "A6s5"
            Case 69
                s = "Ag8ois]aer"
            Case 70
                s = "is]aer"
            Case 71
                s = ";kotr"
            Case 72
                s = "boter"
            Case 73
                s = "toter"
            Case 74
                s = "cumoter"
            Case 75
                s = "p&ncoter"
            Case 76
                s = "2oter"
            Case 77
                s = "isTyotr"
            Case 78
                s = ";5yotr"
            Case 79
                s = "Ag*yaAe&sI"
            Case 80
                s = "Ae&sI"
            Case 81
                s = "AekyasI"
            Case 82
                s = "ByasI"
            Case 83
                s = "TyasI"
            Case 84
                s = "coyaRsI"
            Case 85
                s = "p&casI"
            Case 86
                s = "2yasI"
            Case 87
                s = "isTyasI"
            Case 88
                s = ";5yasI"
            Case 89
                s = "neVyasI"
            Case 90
                s = "nevu&"
            Case 91
                s = "Aeka8u&"
            Case 92
                s = "ba8u&"
            Case 93
                s = "ta8u&"
            Case 94
                s = "cora8u&"
            Case 95
                s = "p&ca8u&"
            Case 96
                s = "2Nn&u"
            Case 97
                s = "s]aa8u&"
            Case 98
                s = "A¹a8u&"
            Case 99
                s = "nVva8u&"
        End Select
        Return (s)
    End Function
    ''' <summary>
    ''' Gives fixed group words for values 1-13; NumToWord uses only 1 and 10-13, and any other
    ''' value returns the input unchanged.
    ''' </summary>
    Public Function numw1(ByVal s As String)
        Select Case Val(s)
            Case 1
                s = "so"
            Case 2
                s = "bso"
            Case 3
                s = "{a8so"
            Case 4
                s = "carso"
            Case 5
                s = "pa&cso"
            Case 6
                s = "2so"
            Case 7
                s = "satso"
            Case 8
                s = "Aa5so"
            Case 9
                s = "nvso"
            Case 10
                s = "hjar"
            Case 11
                s = "la`"
            Case 12
                s = "kro6"
            Case 13
                s = "Abj"
        End Select
        Return (s)
    End Function

    ''' <summary>
    ''' Converts a quantity in units to purchase units using the Det2Eng factor of the item's
    ''' Product Group. "NONE" or no row shows a message and returns 0. Otherwise the text is
    ''' converted implicitly to Double, so non-numeric text throws. A factor of 0 returns UQty
    ''' unchanged, and factor 12 with UQty 3 returns 36.
    ''' </summary>
    Public Function GetPurQty(ByVal UQty As Double, ByVal CdItem As Int32) As Double
        sql = "SELECT MstGen.Det2Eng FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.ItPGrCd WHERE MstGen.MstName = 'Product Group' AND MstItm.CdItem = '" + CdItem.ToString + "'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            If dr.GetString(0) = "NONE" Then
                cn.Close()
                MsgBox("Please Enter The Product Group Of Given Item No. In Item Master !! ", MsgBoxStyle.OkOnly, MsgTitle)
                Return 0
            Else
                GetPurQty = dr.GetString(0)
            End If
        Else
            MsgBox("Please Enter The Product Group Of Given Item No. In Item Master !! ", MsgBoxStyle.OkOnly, MsgTitle)
            Return 0
        End If
        cn.Close()
        If GetPurQty = 0 Then Return UQty Else Return UQty * GetPurQty
    End Function
    ''' <summary>
    ''' Inverse of GetPurQty: divides by the same factor, so 36 with factor 12 returns 3. An empty
    ''' factor string becomes 0, and then PurQty is returned unchanged rather than divided.
    ''' </summary>
    Public Function GetUQty(ByVal PurQty As Double, ByVal CdItem As Int32) As Double
        sql = "SELECT MstGen.Det2Eng FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.ItPGrCd WHERE MstGen.MstName = 'Product Group' AND MstItm.CdItem = '" + CdItem.ToString + "'"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        If dr.Read Then
            If dr.GetString(0) = "NONE" Then
                cn.Close()
                MsgBox("Please Enter The Product Group Of Given Item No. In Item Master !! ", MsgBoxStyle.OkOnly, MsgTitle)
                Return 0
            Else
                GetUQty = Convert.ToDouble(IIf(dr.GetString(0) = "", 0, dr.GetString(0)))
            End If
        Else
            MsgBox("Please Enter The Product Group Of Given Item No. In Item Master !! ", MsgBoxStyle.OkOnly, MsgTitle)
            Return 0
        End If
        cn.Close()
        If GetUQty = 0 Then Return PurQty Else Return PurQty / GetUQty
    End Function
    ''' <summary>
    ''' Returns the newest MstProperty row for form and property by EffDt. A Dt longer than three
    ''' characters also limits rows to EffDt on or before Dt, parsed with style 102 (yyyy.mm.dd);
    ''' the default "0" turns that limit off. When the last character of prodsp is "T" the text
    ''' value is returned, otherwise the numeric one as Integer. NULL or a single space gives "" or
    ''' 0.
    ''' </summary>
    Public Function Get_Property(ByVal PropertyName As String, ByVal FormName As String, Optional ByVal Dt As String = "0")

        Dim CmdX As SqlClient.SqlCommand
        Dim Qry As String = ""
        Dim PDsp As String
        Qry = " SELECT Top 1 provaln,provalt,prodsp  from MstProperty " _
       & " WHERE ProForm = @ProForm AND ProNm = @ProNm "
        If Len(Dt) > 3 Then
            Qry = Qry + " And EffDt <= convert(datetime,@EffDt,102) "
        End If
        Qry = Qry + " order by EffDt desc "
        CmdX = New SqlClient.SqlCommand(Qry, cn)
        CmdX.Parameters.AddWithValue("@ProForm", NullStr(FormName))
        CmdX.Parameters.AddWithValue("@ProNm", NullStr(PropertyName))
        If Len(Dt) > 3 Then CmdX.Parameters.AddWithValue("@EffDt", Dt)
        cn.Close()
        cn.Open()
        dr = CmdX.ExecuteReader
        If dr.Read Then
            PDsp = Right(dr.GetString(2), 1)
            If PDsp = "T" Then
                If IsDBNull(dr.GetValue(1)) Or Convert.ToString(dr.GetValue(1)) = " " Then
                    Get_Property = ""
                Else
                    Get_Property = dr.GetString(1)
                End If
            Else
                If IsDBNull(dr.GetValue(0)) Or Convert.ToString(dr.GetValue(0)) = " " Then
                    Get_Property = 0
                Else
                    Get_Property = Convert.ToInt32(dr.GetValue(0))
                End If
            End If
        Else
            ' A missing property returns 0 even for text properties and shows a critical box whose
            ' title names the form and property.
            Get_Property = 0
            MsgBox(" Property Not Found ", MsgBoxStyle.Critical, FormName + "," + PropertyName)
        End If
        cn.Close()
    End Function

    ''' <summary>
    ''' On Enter, rewrites the text with the first letter of each space-separated word in upper
    ''' case. Empty pieces from repeated spaces are dropped, the rest of each word is left as typed,
    ''' and a trailing space remains: "red  box" becomes "Red Box ". Focus then moves on with Tab.
    ''' </summary>
    Public Sub titlecase(ByVal cntl As Control, ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Asc(e.KeyChar) = Keys.Enter Then

            Dim i, cnt As Integer
            cnt = 0
            Dim Arrstr() As String = cntl.Text.Split(" ")
            cntl.Text = ""
            For cnt = 0 To Arrstr.Length - 1
                If Arrstr(cnt).Length > 0 Then
                    i = Arrstr(cnt).Length - 1
                    cntl.Text = cntl.Text + Arrstr(cnt).Substring(0, 1).ToUpper + Arrstr(cnt).Substring(1, i) & " "
                End If
            Next
            SendKeys.Send("{tab}")

        End If

    End Sub

    ''' <summary>
    ''' Appends one report column definition to R_set over cn1. Text arguments are trimmed with
    ''' single quotes doubled, so O'Neil is stored from 'O''Neil', and Size, DisOrd and Spce are
    ''' inlined as numbers.
    ''' </summary>
    Public Sub Inst_RSet(ByVal Fnm As String, ByVal FHeader As String, ByVal Size As Integer, ByVal DisOrd As Integer, ByVal DatTyp As String, ByVal Align As String _
                , ByVal Spce As Integer, ByVal ForMt As String, ByVal GTot1 As String, ByVal GTot2 As String, _
                        ByVal BGrp1 As String, ByVal BGrp2 As String, ByVal LTot As String, ByVal AlPgTot As String)

        sql = " Insert Into R_set ( Fnm, Fheder,sz,displayord,dtyp,ali,spc,frmt," _
            & "  Gtot1,gtot2,boldgroup1,boldgroup2,lt,allpagetot" _
            & " )  Values (  '" & Replace(Trim(Fnm), "'", "''") & "' , '" & Replace(Trim(FHeader), "'", "''") & "' , " & Size & " , " & DisOrd & " ," _
            & " '" & Replace(Trim(DatTyp), "'", "''") & "' , '" & Replace(Trim(Align), "'", "''") & "' ,  " & Spce & " , '" & Replace(Trim(ForMt), "'", "''") & "' , " _
            & " '" & Replace(Trim(GTot1), "'", "''") & "' ,  '" & Replace(Trim(GTot2), "'", "''") & "' , '" & Replace(Trim(BGrp1), "'", "''") & "' , '" & Replace(Trim(BGrp2), "'", "''") & "' ," _
            & "  '" & Replace(Trim(LTot), "'", "''") & "' , '" & Replace(Trim(AlPgTot), "'", "''") & "' )"

        cn1.Execute(sql)
    End Sub

    ''' <summary>
    ''' Same as Inst_RSet for R_set1, adding font, report name and the duplicate-print pair;
    ''' DupPrintYN defaults to "N" and DupPrintField is the one text argument that is not trimmed.
    ''' </summary>
    Public Sub Inst_RSet1(ByVal Fnm As String, ByVal FHeder As String, ByVal Sz As Integer, ByVal DisplayOrd As Integer, ByVal DTyp As String, ByVal Ali As String _
                , ByVal Spc As Integer, ByVal Frmt As String, ByVal Gtot1 As String, ByVal Gtot2 As String, _
                                ByVal BoldGroup1 As String, ByVal BoldGroup2 As String, ByVal Lt As String, ByVal AllpageTot As String, ByVal FontNm As String, ByVal ReportNm As String, Optional ByVal DupPrintYN As String = "N", Optional ByVal DupPrintField As String = "")

        sql = " Insert Into R_set1 ( Fnm, Fheder,sz,DisplayOrd,DTyp,Ali,Spc,Frmt," _
            & "  Gtot1,Gtot2,BoldGroup1,BoldGroup2,Lt,AllpageTot,FontNm,ReportName,DupPrintYN,DupPrintField" _
            & ")  Values (  '" & Replace(Trim(Fnm), "'", "''") & "' , '" & Replace(Trim(FHeder), "'", "''") & "' , " & Sz & " , " & DisplayOrd & " ," _
            & " '" & Replace(Trim(DTyp), "'", "''") & "' , '" & Replace(Trim(Ali), "'", "''") & "' ,  " & Spc & " , '" & Replace(Trim(Frmt), "'", "''") & "' , " _
            & " '" & Replace(Trim(Gtot1), "'", "''") & "' ,  '" & Replace(Trim(Gtot2), "'", "''") & "' , '" & Replace(Trim(BoldGroup1), "'", "''") & "' , '" & Replace(Trim(BoldGroup2), "'", "''") & "' ," _
            & "  '" & Replace(Trim(Lt), "'", "''") & "' , '" & Replace(Trim(AllpageTot), "'", "''") & "','" & Replace(Trim(FontNm), "'", "''") & "','" & Replace(Trim(ReportNm), "'", "''") & "','" & Replace(Trim(DupPrintYN), "'", "''") & "','" & Replace(DupPrintField, "'", "''") & "' )"

        cn1.Execute(sql)
    End Sub
    ''' <summary>
    ''' Runs qry on cn1 and returns the first column of the first row, or the text "0.0" when the
    ''' query returns no rows.
    ''' </summary>
    Public Function Get_Data(ByVal qry As String) As String
        Dim rsT As New ADODB.Recordset
        rsT.Open(qry, cn1, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If rsT.EOF = False Then Get_Data = rsT.Fields(0).Value Else Get_Data = "0.0"
        rsT.Close()
    End Function

    ''' <summary>
    ''' Reads one key with GetPrivateProfileString into a 1024-character buffer. That call returns
    ''' the number of characters copied, so the result is cut to that length. A missing key yields
    ''' DefaultValue when it is non-empty, and "" when nothing was copied.
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim Chars As Integer
        Dim RetStr As String = Space(1024)
        Chars = GetPrivateProfileString(SectionName, KeyName, DefaultValue, RetStr, RetStr.Length, INIPath)
        If (Chars > 0) Then
            ' The file was successfully read 
            INIRead = RetStr.Substring(0, Chars)
        Else
            INIRead = ""
        End If
    End Function

    ''' <summary>
    ''' Writes or creates the section and key in the INI file at INIPath.
    ''' </summary>
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub
    '===============================TXT-CASE=========================================================
    Public Function TxtCase(ByVal TTT As Control, ByVal Key As Integer, ByVal CaseType As String) As Integer

        ' Key 12 is replaced by 1 before any case rule is applied.
        If Key = 12 Then Key = 1
        ' Caricter for toggle Case
        If CaseType = "T" Then
            ' Toggle mode keeps its state in the control's Tag: the first character, or a letter
            ' after a space (Tag 50 or unset), is raised to upper case, and any other letter (Tag
            ' 100) is lowered. Typing "ab cd" into an empty box therefore gives "Ab Cd".
            If TTT.Text = "" Then
                If Key > 96 And Key < 123 Then Key = Key - 32
                TxtCase = Key
            Else
                If TTT.Tag = 100 Then
                    If Key > 64 And Key < 91 Then Key = Key + 32
                    TxtCase = Key
                Else
                    If Key > 96 And Key < 123 Then Key = Key - 32
                    TxtCase = Key
                End If
            End If
            TTT.Tag = IIf(Key = 32, 50, 100)
            ' Caricter for Upper Case
        ElseIf CaseType = "U" Then
            ' "U" forces a-z (97-122) to upper case; any other CaseType forces A-Z (65-90) to
            ' lower case by adding 32.
            If Key > 96 And Key < 123 Then Key = Key - 32
            TxtCase = Key

            ' Caricter for Lower Case   
        Else
            If Key > 64 And Key < 91 Then Key = Key + 32
            TxtCase = Key
        End If

    End Function

    Public Sub unitpurunitstockcalculate()
        sql = "select RecdQty,UnitQty from TrnMinL where " _
        & "data='OPN' and IsEditDel='C' and cditem='" + +"'"
    End Sub

    ''' <summary>
    ''' Connection and reader shared by opencon, commexe, fillreder, fillds, ChkMonthEnd and
    ''' CmdExeScalar.
    ''' </summary>
    Public cn5 As System.Data.SqlClient.SqlConnection
    Public dr5 As SqlClient.SqlDataReader
    ''' <summary>
    ''' Creates a new, unopened connection to DBNAME on pcname and stores it in cn5, replacing the
    ''' previous object without closing it, then returns it.
    ''' </summary>
    Public Function opencon(ByVal DBNAME As String)
        Dim constr As String
        constr = " Timeout=80; Data Source='" & pcname & "'; Initial Catalog='" & DBNAME & "'; user id='" + Sql_USERID + "'; password='" + Sql_Password + "'"
        cn5 = New System.Data.SqlClient.SqlConnection(constr)
        Return cn5
    End Function
    ''' <summary>
    ''' Command shared by commexe, fillreder, fillds and CmdExeScalar; each call replaces it.
    ''' </summary>
    Public comm As New SqlClient.SqlCommand
    ''' <summary>
    ''' Runs a non-query against DbName, or against dbnm1 when given, on a fresh cn5 that stays
    ''' open. It returns True on success, and SQL errors propagate to the caller.
    ''' </summary>
    Public Function commexe(ByVal str As String, Optional ByVal dbnm1 As String = "")

        If dbnm1 = "" Then
            opencon(DbName)
        Else
            opencon(dbnm1)
        End If
        comm = New SqlClient.SqlCommand(str, cn5)
        If cn5.State = ConnectionState.Closed Then cn5.Open()
        comm.ExecuteNonQuery()
        Return True

    End Function
    ''' <summary>
    ''' Returns an open reader on a fresh cn5, also stored in dr5; the connection stays open for the
    ''' caller to read.
    ''' </summary>
    Public Function fillreder(ByVal str As String, Optional ByVal dbnm1 As String = "")

        If dbnm1 = "" Then
            opencon(DbName)
        Else
            opencon(dbnm1)
        End If

        If cn5.State = ConnectionState.Closed Then cn5.Open()
        comm = New SqlClient.SqlCommand(str, cn5)
        dr5 = comm.ExecuteReader()
        Return dr5

    End Function
    ''' <summary>
    ''' Shared adapter and DataSet; fillds adds into ds5 and only ds5_reset clears it.
    ''' </summary>
    Public da5 As New SqlClient.SqlDataAdapter
    Public ds5 As New DataSet
    ''' <summary>
    ''' Fills the shared ds5 from str. Without a table name the adapter uses its default table
    ''' "Table", so repeated calls append rows into that same table; with Ds5Tbl the rows go to that
    ''' named table. It returns ds5 itself.
    ''' </summary>
    Public Function fillds(ByVal str As String, Optional ByVal Ds5Tbl As String = "", Optional ByVal dbnm1 As String = "") 'Trial

        If dbnm1 = "" Then
            opencon(DbName)
        Else
            opencon(dbnm1)
        End If

        If cn5.State = ConnectionState.Closed Then cn5.Open()
        comm = New SqlClient.SqlCommand(str, cn5)
        da5 = New SqlClient.SqlDataAdapter(comm)
        If Ds5Tbl = "" Then
            da5.Fill(ds5)
        Else
            da5.Fill(ds5, Ds5Tbl)
        End If

        Return ds5

    End Function


    ''' <summary>
    ''' Resets the named table of ds5 (data and columns) and disposes it. Any exception, such as a
    ''' name not in the set, is swallowed, and True is always returned.
    ''' </summary>
    Public Function ds5_reset(ByVal Tbl_Nm As String)
        Try
            If ds5.Tables.Count > 0 Then
                ds5.Tables(Tbl_Nm).Reset()
                ds5.Tables(Tbl_Nm).Dispose()
                If ds5.Tables.Count < 1 Then
                    ds5.Reset()
                    ds5.Dispose()
                End If
            End If
        Catch ex As Exception
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Returns True when trnmonend holds a row with status YES for module Mode in the month and
    ''' year of the date in Txt. Txt must parse as a date or Convert throws. The reader is left open
    ''' on cn5.
    ''' </summary>
    Public Function ChkMonthEnd(ByVal Mode As String, ByVal Txt As String) As Boolean
        Dim mo, yr, sql2 As String
        mo = Convert.ToDateTime(Txt).Month
        yr = Convert.ToDateTime(Txt).Year
        sql2 = "select modulenm from trnmonend where modulenm='" & Replace(Mode, "'", "''") & "' and month(monyear)=" & mo & " and year(monyear)=" & yr & " and status='YES'"
        fillreder(sql2)

        If dr5.HasRows = True Then
            ChkMonthEnd = True
        Else
            ChkMonthEnd = False
        End If

    End Function


    ''' <summary>
    ''' Returns the first column of the first row of str1, or Nothing when there are no rows; cn5
    ''' stays open.
    ''' </summary>
    Public Function CmdExeScalar(ByVal str1 As String, Optional ByVal dbnm1 As String = "")
        If dbnm1 = "" Then
            opencon(DbName)
        Else
            opencon(dbnm1)
        End If

        If cn5.State = ConnectionState.Closed Then cn5.Open()
        comm = New SqlClient.SqlCommand(str1, cn5)
        Return comm.ExecuteScalar
    End Function

    ''' <summary>
    ''' Drops MstItm in dbnm01, tempdb by default, and recreates it empty with a fixed column list,
    ''' so any rows already there are lost on every call.
    ''' </summary>
    Public Sub checktab()
        Dim str As String
        str = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'mstitm')DROP TABLE mstitm"
        commexe(str, dbnm01)
        str = "CREATE TABLE [MstItm] (" & _
        "[AutoNo] [bigint] IDENTITY (1, 1) NOT NULL ," & _
        "[CdItem] [bigint] NOT NULL ," & _
        "[ItemNo] [varchar] (12)  NOT NULL ," & _
        "[OItemNo] [varchar] (10)  NULL ," & _
        "[ItemNmE] [varchar] (50)  NOT NULL ," & _
        "[ItemAliasE] [varchar] (50)  NULL ," & _
        "[AlternativeItem] [bigint] NULL ," & _
        "[Unit] [varchar] (10)  NULL ," & _
        "[Pcs] [float] NULL ," & _
        "[ItSize] [varchar] (20)  NULL ," & _
        "[ItCate] [varchar] (25)  NULL ," & _
        "[ItBarCd] [varchar] (30)  NULL ," & _
        "[ItGrCd] [bigint] NULL ," & _
        "[ItGrp] [varchar] (25)  NULL ," & _
        "[ItSGrCd] [bigint] NULL ," & _
        "[ItTxCd] [bigint] NULL ," & _
        "[ItPGrCd] [bigint] NULL ," & _
        "[LocNm] [bigint] NULL ," & _
        "[DeptCd] [bigint] NULL ," & _
        "[MinQty] [float] NULL ," & _
        "[MaxQty] [float] NULL , " & _
        "[Reorderlvl] [float] NULL ," & _
        "[DrawingNo] [varchar] (15)  NULL ," & _
        "[ItDiscPer] [float] NULL ," & _
        "[ItDiscAmt] [float] NULL ," & _
        "[ChkMaintStock] [bit] NULL ," & _
        "[ChkActInact] [bit] NULL ," & _
        "[ChkStopSale] [bit] NULL ," & _
        "[ChkAllDept] [bit] NULL ," & _
        "[ChkInspec] [bit] NULL ," & _
        "[ChkDailyRpt] [bit] NULL ," & _
        "[ChkWeeklyRpt] [bit] NULL ," & _
        "[ChkMonthlyRpt] [bit] NULL ," & _
        "[ImgFileNm] [varchar] (300)  NULL ," & _
        "[ItemDesc] [varchar] (100)  NULL ," & _
        "[PODesc] [varchar] (100)  NULL , " & _
        "[Status] [nvarchar] (1)  NULL ," & _
        "[SysStatus] [nvarchar] (1)  NULL ," & _
        "[CdUser] [bigint] NULL ," & _
        "[UserDt] [datetime] NULL ," & _
        "[Host] [bigint] NULL ," & _
        "[Remk] [varchar] (100)  NULL ," & _
        "[CurrStock] [float] NULL ," & _
        "[Data] [varchar] (3)  NULL ," & _
        "[SaleDesc] [varchar] (100)  NULL ," & _
        "[Spec1] [varchar] (50)  NULL ," & _
        "[Spec2] [varchar] (50)  NULL ," & _
        "[Spec3] [varchar] (50)  NULL ," & _
        "[Spec4] [varchar] (50)  NULL ," & _
        "[Spec5] [varchar] (50)  NULL ," & _
        "[PurchaseUnit] [bigint] NULL ," & _
        "[Length] [float] NULL ," & _
        "[Width] [float] NULL ," & _
        vbTab & "[Height] [float] NULL ," & _
        "[Rate] [float] NULL ," & _
        "[OpQtyMonth] [float] NULL ," & _
        "[OpAmtMonth] [float] NULL ," & _
        "[OpQty] [float] NULL ," & _
        "[OpAmt] [float] NULL ," & _
        "[InwUpdate] [float] NULL ," & _
        "[InwQty] [float] NULL ," & _
        "[InwAmt] [float] NULL ," & _
        "[IssUpdate] [float] NULL ," & _
        "[IssQty] [float] NULL ," & _
        "[IssAmt] [float] NULL ," & _
        "[CloQty] [float] NULL ," & _
        "[UnitStock] [float] NULL ," & _
        "[PurUnitStock] [float] NULL ," & _
        "[POQtyPlusMinus] [varchar] (10)  NULL ," & _
        "[POQty] [float] NULL ," & _
        "[InwardQtyPlusMinus] [varchar] (10)  NULL ," & _
        "[InwardQty] [float] NULL )"
        commexe(str, dbnm01)

    End Sub

    ''' <summary>
    ''' Runs Qry with ADODB on the connection string Con and returns one INSERT statement per row
    ''' for TblName, separated by CRLF, or "" when there are no rows. Columns whose field property
    ''' at index 7 is True are left out of both the column list and the values. A row of varchar
    ''' Name "Bolt" and numeric Qty 5 into T gives "INSERT INTO [T] ([Name],[Qty]) Values
    ''' (`Bolt`,5)".
    ''' </summary>
    Public Function Sql_Insert(ByVal Qry As String, ByVal TblName As String, ByVal EntArr As String, ByVal entnoFld As String, ByVal Con As String) As String
        Dim i, j, k As Integer
        Dim Qry_Out, Qry_ins, Qry_val As String
        Dim Fld_type() As String
        Dim RsT2 As New ADODB.Recordset
        Dim Dis_stat As Boolean

        Sql_Insert = ""
        RsT2.Open(Qry, Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If RsT2.EOF = True Then Exit Function

        Qry_ins = " INSERT INTO [" & TblName & "] ("
        For i = 0 To RsT2.Fields.Count - 1
            If RsT2.Fields(i).Properties.Item(7).Value = False Then 'disp_status
                Qry_ins = Trim(Qry_ins) & "[" & RsT2.Fields(i).Name & "]" & ","
            End If
        Next
        Qry_ins = Left(Qry_ins, Len(Qry_ins) - 1) & ")"


        ' Types are classified once per column with GetActualVal. Any type it does not list
        ' returns "" and so falls into the numeric branch below.
        ReDim Fld_type(RsT2.Fields.Count)
        For j = 0 To RsT2.Fields.Count - 1
            If RsT2.Fields(j).Properties.Item(7).Value = False Then 'disp_status
                Fld_type(j) = GetActualVal(RsT2.Fields(j).Type)
            End If
        Next

        RsT2.MoveFirst()
        EntArr = "("
        Qry_val = ""
        Do While Not RsT2.EOF
            EntArr = EntArr & Str(RsT2.Fields(entnoFld)) & ","
            Qry_Out = " ("
            For k = 0 To RsT2.Fields.Count - 1
                If RsT2.Fields(k).Properties.Item(7).Value = True Then
                ElseIf Fld_type(k) = "T" Then '-- String
                    ' Text is wrapped in backquotes; a NULL date becomes the keyword NULL and a
                    ' NULL number becomes 0.
                    Qry_Out = Qry_Out + "`" + IIf(IsDBNull(RsT2.Fields(k)), "", RsT2.Fields(k)) + "`,"
                ElseIf Fld_type(k) = "D" Then '-- Date
                    Dis_stat = IsDBNull(RsT2.Fields(k))
                    If Dis_stat = True Then
                        Qry_Out = Trim(Qry_Out) & " NULL,"
                    Else
                        Qry_Out = Trim(Qry_Out) & "`" & Format(RsT2.Fields(k), "yyyy/mmm/d HH:MM:SS") & "`,"
                    End If
                Else
                    Qry_Out = Trim(Qry_Out) & Format(IIf(IsDBNull(RsT2.Fields(k)), 0, RsT2.Fields(k)), "") & ","
                End If
            Next
            '\r\n = CRLF(Cariage Return & Line Feed)
            Qry_Out = Left(Qry_Out, Len(Qry_Out) - 1)
            Qry_val = Qry_val & Qry_ins & " Values " & Qry_Out & ")" & vbCrLf
            RsT2.MoveNext()
        Loop
        Sql_Insert = Qry_val
        EntArr = Left(EntArr, Len(EntArr) - 1) & ")"
        RsT2.Close()
    End Function

    ''' <summary>
    ''' Reduces an ADODB data type to "N" (written bare), "T" (text) or "D" (timestamp, written as a
    ''' formatted date) for Sql_Insert; unlisted types return "".
    ''' </summary>
    Public Function GetActualVal(ByVal TypeNo As Integer) As String
        GetActualVal = ""
        Select Case TypeNo
            Case ADODB.DataTypeEnum.adSmallInt, ADODB.DataTypeEnum.adInteger, ADODB.DataTypeEnum.adSingle, ADODB.DataTypeEnum.adDouble, ADODB.DataTypeEnum.adCurrency, _
                ADODB.DataTypeEnum.adIUnknown, ADODB.DataTypeEnum.adDecimal, ADODB.DataTypeEnum.adUnsignedTinyInt, ADODB.DataTypeEnum.adUnsignedSmallInt, ADODB.DataTypeEnum.adUnsignedInt, _
                ADODB.DataTypeEnum.adBigInt, ADODB.DataTypeEnum.adUnsignedBigInt, ADODB.DataTypeEnum.adUserDefined, ADODB.DataTypeEnum.adDBDate   ' Numeric Data
                GetActualVal = "N"
            Case ADODB.DataTypeEnum.adVarChar
                GetActualVal = "T"
            Case ADODB.DataTypeEnum.adVarBinary
                GetActualVal = "N"
            Case ADODB.DataTypeEnum.adDBTimeStamp
                GetActualVal = "D"
            Case ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adChar, ADODB.DataTypeEnum.adWChar, ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adLongVarWChar
                GetActualVal = "T"
            Case ADODB.DataTypeEnum.adBoolean, ADODB.DataTypeEnum.adNumeric
                GetActualVal = "N"
        End Select
    End Function


    ''' <summary>
    ''' Turns DBNull or Nothing into "", and otherwise converts the value to String implicitly.
    ''' </summary>
    Public Function NullStr(ByVal Value As Object) As String


        If IsDBNull(Value) = True Or Value Is Nothing Then
            NullStr = ""
        Else
            NullStr = Value
        End If
    End Function
    ''' <summary>
    ''' Turns DBNull or Nothing into 0, and otherwise converts to Double implicitly, so non-numeric
    ''' text throws.
    ''' </summary>
    Public Function NullNum(ByVal Value As Object) As Double
        If IsDBNull(Value) = True Or Value Is Nothing Then
            NullNum = 0
        Else
            NullNum = Value
        End If
    End Function

    ''' <summary>
    ''' DBNull, blank text or the empty mask "/  /" give ""; anything else is parsed with CDate and
    ''' written as four-digit year, abbreviated month name and two-digit day.
    ''' </summary>
    Public Function NullDat(ByVal Value As Object) As String
        If IsDBNull(Value) = True Or Trim(Value) = "/  /" Or Trim(Value) = "" Then
            NullDat = ""

        Else
            NullDat = Format(CDate(Value), "yyyy/MMM/dd")

        End If
    End Function


    ''' <summary>
    ''' Drops the base table of that name from tempdb when it exists; the name is inlined into the
    ''' SQL.
    ''' </summary>
    Public Sub DropTempdb(ByVal Tempdbnm As String)
        sql = " If exists(select table_name from TempDb.information_schema.tables where Table_name='" + Tempdbnm + "' and  table_type='BASE TABLE') " _
            & " Drop Table Tempdb.dbo." + Tempdbnm
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Creates ToTable as an empty copy of FromTable's columns with SELECT TOP 0 INTO, only when
    ''' ToTable does not yet exist; an empty database name means DbName.
    ''' </summary>
    Public Sub CopyStructure(ByVal ToDatabase As String, ByVal ToTable As String, ByVal FromDatabase As String, ByVal FromTable As String)
        If FromDatabase = "" Then FromDatabase = DbName
        If ToDatabase = "" Then ToDatabase = DbName
        sql = " If not exists(select table_name from " + ToDatabase + ".information_schema.tables where Table_name='" + ToTable + "' and  table_type='BASE TABLE') " _
            & " Select top 0 * into " + ToDatabase + ".." + ToTable + "  from " + FromDatabase + ".." + FromTable
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Returns the first Lnt characters; Substring throws when Lnt is larger than the string
    ''' length.
    ''' </summary>
    Public Function LeftChar(ByVal GenStr As String, ByVal Lnt As Integer) As String
        LeftChar = ""
        LeftChar = GenStr.Substring(0, Lnt)
    End Function


    ''' <summary>
    ''' Returns the last Lnt characters; Lnt larger than the length makes the start index negative
    ''' and Substring throws.
    ''' </summary>
    Public Function RightChar(ByVal GenStr As String, ByVal Lnt As Integer) As String
        RightChar = ""
        RightChar = GenStr.Substring(Len(GenStr) - Lnt)
    End Function

    ''' <summary>
    ''' Recomputes landed rates and issue values across receipt, GRN, return and issue tables over
    ''' cn1, as an ordered sequence of updates. Later steps read columns filled by earlier ones, so
    ''' the order matters.
    ''' </summary>
    Public Sub Newrate()

        sql = " update TrnMINL set " _
                & "NewUrate= Rate," _
                & "Newrate= Rate" _
                       & " WHERE UnitQty <> 0 and NewUrate=0"
        cn1.Execute(sql)

        ' A zero AMT takes ASSVAL, so the later division by TrnGRN.Amt has a nonzero divisor
        ' wherever ASSVAL is nonzero.
        sql = "IF EXISTS (SELECT AMT FROM TRNGRN WHERE AMT=0) Update TrnGRN set AMT = ASSVAL WHERE AMT=0"
        cn1.Execute(sql)

        ' Builds the sum of tax columns named Ta plus each matching entno. For entries 5 and 7
        ' taxColumns becomes "Ta5+Ta7", and ModvateAmt is set to IsNull(Ta5+Ta7,0) on current
        ' GRNs, or to 0 when no tax field matches.
        sql = "SELECT 'Ta'+ltrim(str(entno)) FROM MSTTAXFEILDM  where gujarati IN ('Excise','Vat','GST','Service Tax')"

        Dim taxColumns As String
        taxColumns = ""
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            While dr.Read
                If taxColumns = "" Then taxColumns = dr.GetValue(0).ToString Else taxColumns = taxColumns & "+" & dr.GetValue(0).ToString
            End While
        End If
        cn.Close()

        If taxColumns <> "" Then
            sql = "Update TrnGrn Set ModvateAmt= IsNull(" + taxColumns + ",0) FROM dbo.TrnGRN  WHERE  TRNGRN.IsEditDel = 'C'"
            cn1.Execute(sql)

        Else
            sql = "Update TrnGrn Set ModvateAmt= 0 FROM dbo.TrnGRN  WHERE  TRNGRN.IsEditDel = 'C'"
            cn1.Execute(sql)
        End If


        ' Every receipt line's NewRate, NewURate and URate is zeroed here, so the values seeded
        ' above are replaced by the recomputation that follows.
        sql = "Update TrnMINL set TrnMINL.NewRate = 0, " _
               & " TrnMINL.NewURate = 0, " _
               & " TrnMINL.URate = 0 " _
               & " FROM TrnMINL "
        cn1.Execute(sql)

        ' NULL Expenses, ModvateAmt, ExcAmount and IssRQty become 0, so the rate formula and the
        ' sums below do not turn NULL.
        sql = "Update TrnGrn set Expenses= 0  " _
          & " Where Expenses is Null "
        cn1.Execute(sql)

        sql = "Update TrnGrn set ModvateAmt= 0 " _
            & " Where ModvateAmt is Null "
        cn1.Execute(sql)

        sql = "Update TrnGrn set ExcAmount= 0  " _
        & " Where ExcAmount is Null "
        cn1.Execute(sql)

        sql = " Update TrnMinl Set IssRQty =0 where IssRQty is Null"
        cn1.Execute(sql)

        ' Fills a missing poseries on current return lines from the receipt line's PO entry. Lines
        ' are matched through sub-issue lines on MIN number, item and returned quantity.
        sql = "update trnreturnl set poseries=  TrnMINL.POEntNo FROM TrnReturn INNER JOIN  TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo INNER JOIN  TrnSubIssueL ON TrnReturnL.Minno = TrnSubIssueL.MINNo AND TrnReturnL.RetQty = TrnSubIssueL.ISSRETURN AND   TrnReturnL.CdItem = TrnSubIssueL.CdItem" _
            & " INNER JOIN  TrnMINL ON TrnSubIssueL.AtoNoMinl = TrnMINL.AutoNo " _
            & " WHERE     (TrnSubIssueL.ISSRETURN > 0) AND (TrnReturnL.RetQty > 0) AND (TrnMINL.IsEditDel = 'c') AND TrnReturn.IsEditDel='C'  and TrnReturnL.poseries=0"
        cn1.Execute(sql)


        ' Each receipt line's IssRQty becomes the total returned against its entry, PO and item on
        ' current returns, or 0 when there are none.
        sql = " Update TrnMinl Set IssRQty = (select abc = Isnull( sum(RetQty),0) from TrnReturnL,TrnReturn  Where TrnReturn.entno=TrnReturnl.Entno and TrnReturnl.Minno=TrnMinl.Entno " _
        & " And TrnReturnl.Poseries=TrnMinl.PoEntNo " _
        & " And TrnReturnl.Cditem =TrnMinL.CdItem and TrnReturn.IsEditDel='C')"
        cn1.Execute(sql)

        ' Purchase-unit issue quantities are reset to the issued quantities.
        sql = "Update TrnSubIssuel Set Pqty=Issue"
        cn1.Execute(sql)
        sql = "Update TrnIssuel Set Pqty=Issueqty"
        cn1.Execute(sql)

        ' Landed rate = (PassingAmt + Expenses - ModvateAmt) x Rate / Amt, for items whose
        ' purchase unit entry carries the same name as the item's unit. PassingAmt 1000, Expenses
        ' 200, ModvateAmt 100, Amt 1000 and Rate 50 give 1100 x 50 / 1000 = 55.
        sql = "Update TrnMINL set TrnMINL.NewRate = ((TrnGRN.PassingAmt+TrnGRN.Expenses-TrnGRN.ModvateAmt)*TrnMinl.Rate/TrnGRN.Amt), " _
               & " TrnMINL.NewURate = ((TrnGRN.PassingAmt+TrnGRN.Expenses-TrnGRN.ModvateAmt)*TrnMinl.Rate/TrnGRN.Amt)" _
               & " FROM TrnGRN, TrnMINL, TrnGRNL, TrnInspection, MstItm, MstGen " _
               & " WHERE ltrim(rtrim(trngrnl.icno))=ltrim(rtrim(trninspection.icseries)) + ' ' + ltrim(rtrim(str(trninspection.cdicno))) AND TrnMINL.EntNo = TrnInspection.MinEntNo AND " _
               & " TrnGRN.EntNo = TrnGRNL.EntNo AND TrnMINL.CdItem = MstItm.CdItem AND " _
               & " MstItm.PurchaseUnit = MstGen.MstID And MstItm.Unit = MstGen.Name " _
               & " AND TrnGRN.IsEditDel = 'C' AND TrnGRN.PassingAmt <> 0 and TrnInspection.IsEditDel='C'" _
               & " AND MstGen.MstName = 'UNIT' AND  TrnMINL.Approvedqty <> 0 "
        cn1.Execute(sql)

        ' Receipts whose GRN has no passing amount keep NewRate 0.
        sql = "UPDATE TrnMINL Set TrnMINL.NewRate = 0 from TrnMINL, TrnGRN, TrnInspection, TrnGRNL " _
        & "WHERE TrnInspection.EntNo = TrnGRNL.ICENTNo AND TrnInspection.MinEntNo = TrnMINL.EntNo AND " _
        & "TrnGRN.EntNo = TrnGRNL.EntNo AND  TrnGRN.IsEditDel = 'C' and TrnInspection.IsEditDel='C' AND " _
        & "TrnGRN.PassingAmt = 0"
        cn1.Execute(sql)

        ' Opening lines, marked by a negative EntNo or Data 'OPN', take their plain rate.
        sql = "Update TrnMINL set TrnMINL.NewRate = rate, " _
             & " TrnMINL.NewURate = rate, " _
             & " TrnMINL.URate = rate " _
             & " FROM TrnMINL  WHERE TrnMinl.ENTNo<0 OR TrnMinl.Data='OPN' "
        cn1.Execute(sql)

        ' Lines that still have all three rates at zero after the steps above fall back to the
        ' plain rate.
        sql = "Update trnminl set newUrate=rate, " _
        & "newrate= rate, " _
        & "Urate=rate " _
        & " where UnitQty <> 0 and (Newrate+newUrate+Urate=0)"
        cn1.Execute(sql)

        ' Copies the landed rate onto sub-issue lines that match by item, PO and MIN number. The
        ' next update covers issues from opening lines (negative MinNo) without the PO match.
        sql = " Update TrnSubIssueL set TrnSubIssueL.Prate = trnminl.newrate , TrnSubIssueL.rate = trnminl.newrate from trnminl, TrnSubIssueL " _
        & " WHERE TrnSubIssueL.CdItem = trnminl.CdItem" _
        & " And TrnSubIssueL.POENTNO = trnminl.POENTNO" _
        & " And TrnSubIssueL.MINNo = trnminl.entno "
        cn1.Execute(sql)

        sql = " Update TrnSubIssueL set TrnSubIssueL.Prate = trnminl.newrate , TrnSubIssueL.rate = trnminl.newrate from trnminl, TrnSubIssueL " _
        & " WHERE TrnSubIssueL.CdItem = trnminl.CdItem" _
        & " And TrnSubIssueL.MINNo = trnminl.entno" _
        & " AND TrnSubissueL.MinNo < 0"
        cn1.Execute(sql)

        ' Approved and issued quantities and URate are copied across on every receipt line.
        sql = " update trnminl set appunitqty = approvedqty,urate=newrate,Purchissueqty = Issueunitqty from trnminl "
        cn1.Execute(sql)

        ' Points each item's PurchaseUnit at the UNIT entry whose name equals the item's Unit.
        sql = " update MSTITM SET MSTITM.Purchaseunit=MSTGEN.MSTID FROM MSTITM " _
              & " LEFT OUTER JOIN MSTGEN ON MSTITM.UNIT=MSTGEN.NAME " _
              & " WHERE MSTGEN.MSTNAME='UNIT' "
        cn1.Execute(sql)


        ' Restores full category names: an ItCate that matches the first 20 characters of a MstGen
        ' name starting with it takes that whole name, for example a name stored cut at 20
        ' characters.
        sql = " UPDATE ITM SET ITM.ITCATE = GEN.NAME FROM MSTITM ITM JOIN MSTGEN GEN ON LEFT(ITM.ITCATE,20)=LEFT(GEN.NAME,20)" _
            & " WHERE GEN.NAME LIKE ITM.ITCATE+'%' "
        cn1.Execute(sql)

        ' Issue header AMOUNT and issue line Amt become the sum of PQty x PRate over their
        ' sub-issue lines, with NULL parts counted as 0.
        sql = "Update TRNISSUE  SET TRNISSUE.AMOUNT= ( SELECT ABD = SUM(ISNULL(TrnSubIssuel.PQTY,0)*ISNULL(TrnSubIssuel.PRATE,0))" _
             & " FROM TRNSUBISSUEL Where TrnSubIssuel.Entno = TRNISSUE.ENTNO) " _
             & " FROM TRNSUBISSUEL Where TrnSubIssuel.Entno = TRNISSUE.ENTNO"
        cn1.Execute(sql)

        sql = "UPDATE  TrnIssueL" _
        & " SET " _
        & " Amt = (SELECT SUM(isnull(TrnSubIssueL.pqty, 0) * isnull(TrnSubIssueL.prate, 0))" _
        & " FROM TrnSubIssueL" _
        & " WHERE TrnSubIssueL.entno = TrnIssueL.entno" _
        & " AND TrnSubIssueL.cditem = TrnIssueL.cditem)"
        cn1.Execute(sql)
    End Sub

    ' Recalculation of Purchase and Sales Return Stock
    Public Sub GenerateItemStock()

        ' Rebuilds UnitStock and PurUnitStock from scratch, after turning NULL issue quantities
        ' into 0. Approved receipts are added less previous-year issue plus previous-year return,
        ' current issues are subtracted and current returns added back. AppUnitQty 100,
        ' PreYearIssue 10, PreYearReturn 2, issues 30 and returns 5 give 67.
        sql = " update TrnMINL set Purchissueqty  = 0 where Purchissueqty  is null "
        cn1.Execute(sql)
        sql = " update TrnMINL set Issueunitqty  = 0 where Issueunitqty  is null "
        cn1.Execute(sql)
        sql = " update TrnMINL set issueqty  = 0 where issueqty  is null "
        cn1.Execute(sql)
        sql = "update MstItm set UnitStock = 0,PurUnitStock = 0 "
        cn1.Execute(sql)
        ''' total purchase stock '
        sql = "update MstItm set MstItm.UnitStock = MstItm.UnitStock + (select abc = CASE WHEN sum(TrnMINL.AppUnitQty) IS NOT NULL THEN sum(TrnMINL.AppUnitQty - Trnminl.PreYearIssue + trnminl.PreYearReturn) ELSE 0 END from TrnMINL where MstItm.CdItem = TrnMINL.CdItem and TrnMINL.IsEditDel = 'C')"
        Dim i As Integer
        ' i receives the number of rows affected; it is not read afterwards.
        cn1.Execute(sql, i)
        sql = "update MstItm set MstItm.PurUnitStock =MstItm.PurUnitStock + (select abc = CASE WHEN sum(TrnMINL.Approvedqty) IS NOT NULL THEN sum(TrnMINL.Approvedqty- Trnminl.PreYearIssue + trnminl.PreYearReturn) ELSE 0 END from TrnMINL where MstItm.CdItem = TrnMINL.CdItem and TrnMINL.IsEditDel = 'C')"
        cn1.Execute(sql, i)
        sql = "update MstItm set MstItm.UnitStock = MstItm.UnitStock - (select abc = CASE WHEN sum(TrnSubIssueL.Issue) IS NOT NULL THEN sum(TrnSubIssueL.Issue) ELSE 0 END from TrnSubIssueL,TrnIssue where MstItm.CdItem = TrnSubIssueL.CdItem and TrnIssue.EntNo = TrnSubIssueL.EntNo and TrnIssue.IsEditDel = 'C')"
        cn1.Execute(sql, i)
        sql = "update MstItm set MstItm.PurUnitStock = MstItm.PurUnitStock - (select abc = CASE WHEN sum(TrnSubIssueL.PQty) IS NOT NULL THEN sum(TrnSubIssueL.PQty) ELSE 0 END from TrnSubIssueL,TrnIssue where MstItm.CdItem = TrnSubIssueL.CdItem and TrnIssue.EntNo = TrnSubIssueL.EntNo and TrnIssue.IsEditDel = 'C')"
        cn1.Execute(sql, i)
        sql = "update MstItm set MstItm.UnitStock = MstItm.UnitStock + (select abc = CASE WHEN sum(TrnReturnL.RetQty) IS NOT NULL THEN sum(TrnReturnL.RetQty) ELSE 0 END from TrnReturnL,TrnReturn where MstItm.CdItem = TrnReturnL.CdItem and TrnReturn.EntNo = TrnReturnL.EntNo and TrnReturn.IsEditDel = 'C')"
        cn1.Execute(sql, i)
        sql = "update MstItm set MstItm.PurUnitStock = MstItm.PurUnitStock + (select abc = CASE WHEN sum(TrnReturnL.RetQty) IS NOT NULL THEN sum(TrnReturnL.RetQty) ELSE 0 END from TrnReturnL,TrnReturn where MstItm.CdItem = TrnReturnL.CdItem and TrnReturn.EntNo = TrnReturnL.EntNo and TrnReturn.IsEditDel = 'C')"
        cn1.Execute(sql, i)

        ''' update issue qty in min '
        sql = "update  TrnMINL set  " _
        & "TrnMINL.Issueunitqty = (select SUM(TrnSubIssueL.Issue)  " _
        & "from TrnSubIssueL, TrnIssue " _
        & "where TrnIssue.EntNo = TrnSubIssueL.EntNo and TrnSubIssueL.MINNo = TrnMINL.EntNo and  " _
        & "TrnSubIssueL.CdItem = TrnMINL.CdItem and TrnIssue.IsEditDel = 'C' and  TrnMINL.IsEditDel = 'C')"
        ' Issueunitqty becomes the sum of current issues against that receipt line; lines without
        ' issues get NULL, which the next update turns into 0.
        cn1.Execute(sql)

        '---update ISSUEUNITQTY 

        sql = " update TrnMINL set Issueunitqty  = 0 where Issueunitqty  is null "
        cn1.Execute(sql)

        Dim dt As DataSet
        Dim da As SqlClient.SqlDataAdapter
        Dim j As Integer
        ' The adapter opens and closes cn itself. Update_Min1 then runs once for each distinct
        ' issue entry number.
        sql = "Select Distinct EntNo From TrnSubIssuel"
        dt = New DataSet
        da = New SqlClient.SqlDataAdapter(sql, cn)
        da.Fill(dt)

        '-update PID
        For j = 0 To dt.Tables(0).Rows.Count - 1
            Update_Min1(dt.Tables(0).Rows(j)(0))
        Next

        ' For items whose purchase unit is the same as their own unit, the purchase-unit issued
        ' quantity and rate are made equal to the unit ones.
        sql = "update  TrnMINL set  Purchissueqty = Issueunitqty ,  NewUrate = NewRate " _
        & " FROM MstItm, MstGen, TrnMINL WHERE MstGen.MstName = 'UNIT'" _
        & " AND TrnMINL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND " _
        & "MstItm.Unit = MstGen.Name "
        cn1.Execute(sql)

        ' For the same items, received and approved quantities are copied into the unit columns.
        sql = "Update TrnMINL SET UnitQty = RecdQty, AppUnitqty = Approvedqty FROM MstItm, MStGen, TrnMINL " _
        & "WHERE MstGen.MstName = 'UNIT' AND TrnMINL.CdItem = MstItm.CdItem AND MstItm.PurchaseUnit = MstGen.MstID AND MstItm.Unit = MstGen.Name"
        cn1.Execute(sql)

    End Sub

    ' Update Remaining Issue Qty
    Private Sub Update_Min1(ByVal Cod As String)
        ' For each receipt line (atonominl) used by issue entry Cod, the issued and returned
        ' totals across all sub-issue lines pointing at that receipt line are written into
        ' issueunitqty, purchissueqty and issrqty. Any error stops the loop silently, and cn is
        ' left open.
        Dim atn As Integer
        Try

            sql = "select distinct atonominl from trnsubissuel where entno='" & Cod & "'"
            cmd = New SqlClient.SqlCommand(sql, cn)
            If cn.State = ConnectionState.Closed Then cn.Open()

            Dim dtst As New DataSet
            Dim sqa As SqlClient.SqlDataAdapter
            sqa = New SqlClient.SqlDataAdapter(sql, cn)
            sqa.Fill(dtst)

            For i As Integer = 0 To dtst.Tables(0).Rows.Count - 1
                atn = dtst.Tables(0).Rows(i)(0).ToString()

                Dim h As Double
                Dim g As Double
                h = 0
                g = 0
                sql = "select isnull(sum(issue),0) as iss, isnull(sum(issreturn),0) as ret from trnsubissuel where atonominl='" & atn.ToString() & "'"
                cmd = New SqlClient.SqlCommand(sql, cn)

                dr = cmd.ExecuteReader
                If dr.Read Then
                    h = dr(0).ToString()
                    g = dr(1).ToString()
                End If
                dr.Close()
                Dim ct As Integer

                sql = "update trnminl set issrqty='" & g.ToString & "', issueunitqty='" & h.ToString & "', purchissueqty='" & h.ToString & "' where autono='" & atn.ToString & "'"
                cmd = New SqlClient.SqlCommand(sql, cn)
                ct = cmd.ExecuteNonQuery

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one TrnLog row through CmdCommit on ConCommit, which must be open. Entno and OldEntNo
    ''' are inlined as text, so they must render as numbers; the text fields go through NullStr, and
    ''' host1 must already be set by cdhost.
    ''' </summary>
    Public Sub InsertLog(ByVal ModuleName, ByVal Description, ByVal Entno, ByVal OldEntNo, ByVal IsEditDel)
        CmdCommit.CommandText = "Insert Into TrnLog (ModuleName,Description,EntNo,CdOldEnt,IsEditDel,CdUser,Host) " _
                            & "Values(@ModuleName,@Description," & Entno & "," _
                            & OldEntNo & ",@IsEditDel,@CdUser,@Host)"
        CmdCommit.Connection = ConCommit
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@ModuleName", NullStr(ModuleName))
        CmdCommit.Parameters.AddWithValue("@Description", NullStr(Description))
        CmdCommit.Parameters.AddWithValue("@IsEditDel", NullStr(IsEditDel))
        CmdCommit.Parameters.AddWithValue("@CdUser", System.Convert.ToString(UserCode))
        CmdCommit.Parameters.AddWithValue("@Host", NullStr(host1))
        CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Raises a-z (97-122) to upper case by subtracting 32, so 'b' 98 becomes 66; other keys pass
    ''' through.
    ''' </summary>
    Public Function caps(ByVal key As Integer) As Integer
        If key >= 97 And key <= 122 Then
            Return key - 32
        Else
            Return key
        End If
    End Function

    ''' <summary>Unticks every item of a checked list, as the report options do when a choice clears the register columns.</summary>
    Public Sub UncheckAll(ByVal clb As CheckedListBox)
        ' SetItemChecked raises ItemCheck for each item it changes, so handlers run once per row.
        For n As Integer = 0 To clb.Items.Count - 1
            clb.SetItemChecked(n, False)
        Next
    End Sub

End Module
End Namespace
