' Loads a chosen employee record into the employee master form for editing, and prepares the form
' for a new entry. Selecting a name in the list reads the MstEmp row over the shared connection cn
' and fills the boxes. It then turns the department, category and designation ids kept from that
' row into names from mstgen, and checks transaction tables for completed rows tied to that
' employee. Every query reuses the shared cmd, dr and cn fields, so each step closes cn before
' opening it again. City and state defaults go through an INI file at sPath: the text-changed
' handlers write them and newdata reads them back.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the whole form from the employee whose name was picked, so the name is the lookup key:
    ''' if two MstEmp rows share a name, only the first row read is shown. After the main row, three
    ''' mstgen lookups resolve ids to names and seven joins look for rows marked IsEditDel = 'C'.
    ''' </summary>
    Private Sub lboxregistration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxregistration.SelectedIndexChanged
        Dim adate As String
        Dim adate1 As String

        lblmode.Text = "EDIT MODE"
        epname = lboxregistration.SelectedItem
        ' flag stays 0 while the fields are being filled and is set to 1 only at the end of this
        ' handler, so other code can tell a load in progress from user edits.
        flag = 0
        tbc.SelectTab(0)

        cmd = New SqlCommand("SELECT empid, empnm, desg1, preadd1, preadd2, precity, predistrict, prestate, prephone, premobile, preemail, peradd1, peradd2, percity, perdistrict, perstate,perphone, permobile, peremail, ref, birthdt, joindt, bloodgrp, status, depid, cateid, Image FROM dbo.MstEmp WHERE empnm = @empnm", cn)
        cmd.Parameters.AddWithValue("@empnm", Convert.ToString(lboxregistration.SelectedItem))
        ' Closing first means Open below does not fail when an earlier query left cn open; the
        ' same close-then-open pair comes before every query in this handler.
        cn.Close()
        cn.Open()

        dr = cmd.ExecuteReader()
        If dr.Read() Then
            ' VB's And evaluates both sides, so Convert.ToString runs even on DBNull; it yields an
            ' empty string there rather than throwing. A value that is exactly one space, or null,
            ' leaves the box empty; every other column below follows the same pattern.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                ' GetInt64 needs the column to hold a bigint; the number is turned into text by
                ' assignment to Text.
                txtuserid.Text = dr.GetInt64(0)
            Else
                txtuserid.Text = ""
            End If

            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                txtusernm.Text = dr.GetString(1)
            Else
                txtusernm.Text = ""
            End If

            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                ' The designation id is kept in retrdisg rather than shown, because only its name,
                ' looked up later in mstgen, reaches the screen.
                retrdisg = dr.GetInt64(2)
            Else
                retrdisg = ""

            End If

            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                txtpreadd1.Text = dr.GetString(3)
            Else
                txtpreadd1.Text = ""
            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                txtpreadd2.Text = dr.GetString(4)
            Else
                txtpreadd2.Text = ""
            End If

            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                txtprecity.Text = dr.GetString(5)
            Else
                txtprecity.Text = ""
            End If

            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                txtpredistrict.Text = dr.GetString(6)
            Else
                txtpredistrict.Text = ""
            End If

            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                txtprestate.Text = dr.GetString(7)
            Else
                txtprestate.Text = ""
            End If

            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                txtprephone.Text = dr.GetString(8)
            Else
                txtprephone.Text = ""
            End If

            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                txtpremobile.Text = dr.GetString(9)
            Else
                txtpremobile.Text = ""
            End If

            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                txtpreemail.Text = dr.GetString(10)
            Else
                txtpreemail.Text = ""
            End If

            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                txtperadd1.Text = dr.GetString(11)
            Else
                txtperadd1.Text = ""
            End If

            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                txtperadd2.Text = dr.GetString(12)
            Else
                txtperadd2.Text = ""
            End If

            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                txtpercity.Text = dr.GetString(13)
            Else
                txtpercity.Text = ""
            End If

            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                txtperdistrict.Text = dr.GetString(14)
            Else
                txtperdistrict.Text = ""
            End If

            If Convert.ToString(dr.GetValue(15)) <> " " And Not dr.IsDBNull(15) Then
                txtperstate.Text = dr.GetString(15)
            Else
                txtperstate.Text = ""
            End If

            If Convert.ToString(dr.GetValue(16)) <> " " And Not dr.IsDBNull(16) Then
                txtperphone.Text = dr.GetString(16)
            Else
                txtperphone.Text = ""
            End If

            If Convert.ToString(dr.GetValue(17)) <> " " And Not dr.IsDBNull(17) Then
                txtpermob.Text = dr.GetString(17)
            Else
                txtpermob.Text = ""
            End If

            If Convert.ToString(dr.GetValue(18)) <> " " And Not dr.IsDBNull(18) Then
                txtperemail.Text = dr.GetString(18)
            Else
                txtperemail.Text = ""
            End If

            If Convert.ToString(dr.GetValue(19)) <> " " And Not dr.IsDBNull(19) Then
                txtref.Text = dr.GetString(19)
            Else
                txtref.Text = ""
            End If

            If Convert.ToString(dr.GetValue(20)) <> " " And Not dr.IsDBNull(20) Then
                ' The date part is formatted with the pattern dd/mm/yyyy and then compared as text
                ' with 01/01/1900, which the form treats as no date and shows as blank.
                adate = (Format(dr.GetDateTime(20).Date, "dd/mm/yyyy"))
                If adate = "01/01/1900" Then
                    mktbirthdt.Text = ""
                Else
                    mktbirthdt.Text = adate
                End If
            Else
                mktbirthdt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(21)) <> " " And Not dr.IsDBNull(21) Then
                ' Same as the birth date: a formatted value equal to 01/01/1900 is shown as blank.
                adate1 = (Format(dr.GetDateTime(21).Date, "dd/mm/yyyy"))
                If adate1 = "01/01/1900" Then
                    mktjoindt.Text = ""
                Else
                    mktjoindt.Text = adate1
                End If
            Else
                mktjoindt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(22)) <> " " And Not dr.IsDBNull(22) Then
                txtbloodgrp.Text = dr.GetString(22)
            Else
                txtbloodgrp.Text = ""
            End If

            If Convert.ToString(dr.GetValue(23)) <> " " And Not dr.IsDBNull(23) Then
                ' Trim drops padding around the stored status so the combo text matches its items.
                cmbstatus.Text = Trim(dr.GetString(23))
            Else
                cmbstatus.Text = ""

            End If

            If Convert.ToString(dr.GetValue(24)) <> " " And Not dr.IsDBNull(24) Then
                ' Department and category ids are held in depid1 and cateid1 for the mstgen
                ' lookups further down; a blank row stores an empty string instead.
                depid1 = dr.GetInt64(24)
            Else
                depid1 = ""

            End If

            If Convert.ToString(dr.GetValue(25)) <> " " And Not dr.IsDBNull(25) Then
                cateid1 = dr.GetInt64(25)
            Else
                cateid1 = ""
            End If

            If Convert.ToString(dr.GetValue(26)) <> " " And Not dr.IsDBNull(26) Then
                txtimgfilenm.Text = dr.GetString(26)
                ' Setting ImageLocation makes the picture box load the image from the stored file
                ' path.
                PictureBox1.ImageLocation = txtimgfilenm.Text
            Else
                txtimgfilenm.Text = ""
            End If

        End If

        cn.Close()

        '=========================retreive department===============================================
        cmd = New SqlCommand("select name from mstgen where mstid = @mstid and mstname='DEPARTMENT' and name<>'NONE'", cn)
        ' If() swaps a Nothing id for an empty string, so the parameter never receives Nothing.
        ' Rows named NONE are excluded, so an employee whose department is NONE shows an empty
        ' department.
        cmd.Parameters.AddWithValue("@mstid", If(depid1, ""))
        '====================================================================================
        cn.Open()

        dr = cmd.ExecuteReader()
        If dr.Read() Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                griddept.TextBox1.Text = dr.GetString(0)
                ' gridvis is called on every branch, so the department control is refreshed
                ' whether or not a name was found.
                griddept.gridvis()
            Else
                griddept.TextBox1.Text = ""
                griddept.gridvis()
            End If
        Else
            griddept.TextBox1.Text = ""
            griddept.gridvis()
        End If

        cn.Close()
        '=========================retreive category================================================

        cmd = New SqlCommand("select name from mstgen where mstid = @mstid and mstname='CATEGORY'", cn)
        ' Category lookup works like the department one, but without the NONE filter.
        cmd.Parameters.AddWithValue("@mstid", If(cateid1, ""))
        '====================================================================================
        cn.Open()

        dr = cmd.ExecuteReader()
        If dr.Read() Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridcate.TextBox1.Text = dr.GetString(0)
                gridcate.gridvis()
            Else
                gridcate.TextBox1.Text = ""
                gridcate.gridvis()
            End If
        Else
            gridcate.TextBox1.Text = ""
            gridcate.gridvis()
        End If

        cn.Close()
        '=========================retreive designation================================================
        cmd = New SqlCommand("select name from mstgen where mstid = @mstid and mstname='DESIGNATION'", cn)
        ' The designation id saved from the main row becomes text for the @mstid parameter.
        cmd.Parameters.AddWithValue("@mstid", retrdisg.ToString())

        cn.Open()

        dr = cmd.ExecuteReader()
        If dr.Read() Then
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                gridtxtdesig.TextBox1.Text = dr.GetString(0)
                gridtxtdesig.gridvis()
            Else
                gridtxtdesig.TextBox1.Text = ""
                gridtxtdesig.gridvis()
            End If
        Else
            gridtxtdesig.TextBox1.Text = ""
            gridtxtdesig.gridvis()
        End If

        cn.Close()

        ' Looks for a completed indent (IsEditDel = 'C') raised by this employee, matched through
        ' IndBy to empid. The six queries after it do the same for MIN, intimation, inspection,
        ' issue, return and GRN rows. Any hit disables the delete button.
        cmd = New SqlCommand("SELECT  dbo.MstEmp.empnm " & _
  "FROM dbo.TrnIndent INNER JOIN dbo.MstEmp " & _
    "ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid " & _
            "WHERE dbo.TrnIndent.IsEditDel = 'C' AND dbo.MstEmp.empnm = @empnm", cn)
        ' txtusernm.Text was filled from the row just read, so it matches the selected name when
        ' that row was found.
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)

        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            ' cn is closed inside the branch and again just after it; closing an already closed
            ' connection does nothing.
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()
        '=======================================================================
        cmd = New SqlCommand("SELECT dbo.MstEmp.empnm " & _
                "FROM dbo.MstEmp INNER JOIN dbo.TrnMIN " & _
                    "ON dbo.MstEmp.empid = dbo.TrnMIN.CdReceivedBy " & _
                        "WHERE dbo.MstEmp.empnm = @empnm AND dbo.TrnMIN.IsEditDel = 'C'", cn)
        ' Matches the employee against TrnMIN through CdReceivedBy.
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()
        '=======================================================================

        cmd = New SqlCommand("SELECT dbo.MstEmp.empnm " & _
                    "FROM dbo.MstEmp INNER JOIN dbo.TrnIntimation " & _
                        "ON dbo.MstEmp.empid = dbo.TrnIntimation.IRBy " & _
                            "WHERE dbo.MstEmp.empnm = @empnm AND dbo.TrnIntimation.IsEditDel = 'C'", cn)
        ' Matches the employee against TrnIntimation through IRBy.
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)

        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()
        '=======================================================================

        cmd = New SqlCommand("SELECT dbo.MstEmp.empnm " & _
                             "FROM dbo.MstEmp INNER JOIN dbo.TrnInspection " & _
                                    "ON dbo.MstEmp.empid = dbo.TrnInspection.ICBy " & _
                                        "WHERE dbo.TrnInspection.IsEditDel = 'C' AND dbo.MstEmp.empnm = @empnm", cn)
        ' Matches the employee against TrnInspection through ICBy.
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)

        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()
        '=======================================================================
        cmd = New SqlCommand("SELECT dbo.MstEmp.empnm " & _
                "FROM dbo.MstEmp INNER JOIN dbo.TrnIssue " & _
                    "ON dbo.MstEmp.empid = dbo.TrnIssue.IssueBy " & _
                        "WHERE dbo.MstEmp.empnm = @empnm AND dbo.TrnIssue.IsEditDel = 'C'", cn)
        ' Matches the employee against TrnIssue through IssueBy.
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)

        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()
        '=======================================================================
        cmd = New SqlCommand("SELECT dbo.MstEmp.empnm " & _
                "FROM dbo.MstEmp INNER JOIN dbo.TrnReturn " & _
                    "ON dbo.MstEmp.empid = dbo.TrnReturn.IssueRetBy " & _
                        "WHERE dbo.MstEmp.empnm = @empnm AND dbo.TrnReturn.IsEditDel = 'C'", cn)
        ' Matches the employee against TrnReturn through IssueRetBy.
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()

        ' Matches the employee against TrnGRN through CdPreparedBy.
        cmd = New SqlCommand("SELECT dbo.MstEmp.empnm FROM dbo.MstEmp INNER JOIN dbo.TrnGRN ON dbo.MstEmp.empid = dbo.TrnGRN.CdPreparedBy WHERE dbo.MstEmp.empnm = @empnm AND dbo.TrnGRN.IsEditDel = 'C'", cn)
        cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            cn.Close()
            btndelete1.Enabled = False
        End If
        cn.Close()


        ' The load is finished, so flag goes back to 1.
        flag = 1

        '===================================================================================
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        '===================================================================================
    End Sub
    ''' <summary>
    ''' Reads one key from an INI file through the Windows GetPrivateProfileString call. That call
    ''' copies the value, or DefaultValue when the key is missing, into a buffer and returns how
    ''' many characters it wrote. Values longer than the 1024-character buffer come back cut short.
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim sLen As Integer
        Dim sText As String
        sText = Space(1024) '1 KB
        ' sLen is the count of characters written, so it marks where the real text ends inside the
        ' space-filled buffer.
        sLen = GetPrivateProfileString(SectionName, KeyName, DefaultValue, sText, sText.Length, INIPath)
        If sLen > 0 Then
            'This line will return only exact string found in the ini
            Return sText.Substring(0, sLen)
        Else
            ' Zero characters happens only when both the stored value and the default are empty,
            ' so an empty string is returned.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Writes one key through WritePrivateProfileString; the result of that call is not checked.
    ''' </summary>
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    ''' <summary>
    ''' Saves the present city to the INI file so the next new entry starts with it; an empty box
    ''' stores Surat instead of a blank.
    ''' </summary>
    Private Sub txtcity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtprecity.Text = "" Then
            INIWrite(sPath, "CityState_Registration", "City", "Surat")

        Else
            INIWrite(sPath, "CityState_Registration", "City", txtprecity.Text)

        End If

    End Sub

    ''' <summary>
    ''' Saves the present state the same way; an empty box stores Gujarat.
    ''' </summary>
    Private Sub txtstate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtprestate.Text = "" Then
            INIWrite(sPath, "CityState_Registration", "State", "Gujarat")
        Else
            INIWrite(sPath, "CityState_Registration", "State", txtprestate.Text)
        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new employee: clears the boxes, generates a new code, switches to
    ''' insert mode and reloads the list. It then restores the last saved city and state.
    ''' </summary>
    Private Sub newdata()

        cleartextbox()
        codegenerate()
        txtusernm.Focus()
        lblmode.Text = "INSERT MODE"
        filllbox()
        ' INIRead returns Surat when the key is missing, and both branches below put sValue into
        ' the box, so the city is either the saved one or Surat.
        sValue = INIRead(sPath, "CityState_Registration", "City", "Surat")
        If sValue = "Surat" Then
            txtprecity.Text = "Surat"
        Else
            txtprecity.Text = sValue
        End If
        ' Same for the state, with Gujarat as the default.
        sValue = INIRead(sPath, "CityState_Registration", "State", "Gujarat")
        If sValue = "Gujarat" Then
            txtprestate.Text = "Gujarat"
        Else
            txtprestate.Text = sValue
        End If
    End Sub
End Class
End Namespace
