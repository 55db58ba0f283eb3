' Saves and deletes employee records from this form against a SQL Server database through the
' shared connection cn, and moves focus from field to field when Enter is pressed. savedata checks
' the typed fields, confirms that the department, category and designation names exist in mstgen,
' looks up their mstid values, and then either inserts a MstEmp row or updates one by empid. Which
' of these it does depends on the lblmode caption. deletedata removes the row for the current
' empid, but only in edit mode. Every successful write is followed by an InsertLog call on
' ConCommit, then cleartextbox and codegenerate reset the form, and filllbox refreshes the list.
#Region "Imports Directives"
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

#End Region

Namespace Inventory
Partial Public Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Validates the form, then writes it to MstEmp. Each failed check shows a message, moves focus
    ''' to the field at fault and leaves with Exit Sub, so nothing is written and filllbox at the
    ''' end is skipped.
    ''' </summary>
    Private Sub savedata()
        ' The checks run in a fixed order and stop at the first failure: employee name, department
        ' text, category text, then the birth and join date formats. Designation has no empty-text
        ' check here; an empty one only fails at the lookup below, and only when no DESIGNATION
        ' row has an empty name.
        If txtusernm.Text = "" Then
            MsgBox("Enter The Employee Name", MsgBoxStyle.OkOnly, MsgTitle)
            txtusernm.Focus()
            Exit Sub
        ElseIf griddept.TextBox1.Text = "" Then
            MsgBox("Enter The Department Name", MsgBoxStyle.OkOnly, MsgTitle)
            griddept.TextBox1.Focus()
            Exit Sub
        ElseIf gridcate.TextBox1.Text = "" Then
            MsgBox("Enter The Category", MsgBoxStyle.OkOnly, MsgTitle)
            gridcate.TextBox1.Focus()
            Exit Sub
        ElseIf IsDate(mktbirthdt.Text.Trim) = False And mktbirthdt.Text.Trim <> "/  /" Then
            MsgBox("Enter The Date In Right Format(DD/MM/YYYY)", MsgBoxStyle.OkOnly, MsgTitle)
            ' Index 1 is the second tab page, which holds the date boxes, so it is brought forward
            ' before focus goes to the date field.
            tbc.SelectTab(1)
            mktbirthdt.Focus()
            Exit Sub
        ElseIf IsDate(mktjoindt.Text.Trim) = False And mktjoindt.Text.Trim <> "/  /" Then
            MsgBox("Enter The Date In Right Format(DD/MM/YYYY)", MsgBoxStyle.OkOnly, MsgTitle)
            tbc.SelectTab(1)
            mktjoindt.Focus()
            Exit Sub
        End If
        ' Split uses the untrimmed masked text in day/month/year form, so element 2 is the year
        ' part.
        If mktbirthdt.Text.Trim <> "/  /" Then
            Dim birthParts As String() = mktbirthdt.Text.Split("/"c)
            ' This is a string comparison, not a numeric one. With four-digit years, "1945" <=
            ' "1945" is true and the date is rejected, while "1946" is accepted; the lower bound
            ' itself is excluded.
            If birthParts(2) <= "1945" Then
                MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                tbc.SelectTab(1)
                mktbirthdt.Focus()
                Exit Sub
            End If
        End If
        If mktjoindt.Text.Trim <> "/  /" Then
            Dim joinParts As String() = mktjoindt.Text.Split("/"c)
            ' Same string comparison for the join year: "2000" is rejected and "2001" passes.
            If joinParts(2) <= "2000" Then
                MsgBox("Enter the Year After 2000", MsgBoxStyle.OkOnly, MsgTitle)
                tbc.SelectTab(1)
                mktjoindt.Focus()
                Exit Sub
            End If
        End If
        ' The empty Then branch skips the ordering check whenever either date is blank, so the
        ' comparison only runs when both dates are present.
        If mktjoindt.Text.Trim = "/  /" Or mktbirthdt.Text.Trim = "/  /" Then
        Else
            ' Despite their names, Dtbirth receives the join date and DtJoin receives the birth
            ' date (via strBirth), so the test below rejects a join date that is on or before the
            ' birth date.
            Dim Dtbirth As DateTime, DtJoin As DateTime, strBirth As String
            strBirth = mktbirthdt.Text
            Dtbirth = Convert.ToDateTime(mktjoindt.Text)
            DtJoin = Convert.ToDateTime(strBirth)
            ' Example: a birth date of 10/05/1990 with a join date of 10/05/1990 is rejected
            ' because the dates are equal. A join date of 11/05/1990 or later passes.
            If Dtbirth.Date <= DtJoin.Date Then
                MsgBox("Joindate must be greater than date of birth", MsgBoxStyle.OkOnly, MsgTitle)
                tbc.SelectTab(1)
                mktjoindt.Focus()
                Exit Sub
            End If
        End If

        '-------------------------------------------------------------------------------------------------------

        cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DEPARTMENT'", cn)
        cmd.Parameters.AddWithValue("@name", griddept.TextBox1.Text)
        ' cn is shared across the form and may still be open from earlier work. It is closed first
        ' because opening an already open SqlConnection throws.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' Only existence is checked here; the mstid value is read again later when the row is
        ' written.
        If dr.Read = False Then
            MsgBox("Please Enter Valid Department", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            griddept.TextBox1.Focus()
            Exit Sub
        Else
            cn.Close()
        End If

        ' No Close is needed before this Open because both branches above already closed cn.
        cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='CATEGORY'", cn)
        cmd.Parameters.AddWithValue("@name", gridcate.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = False Then
            MsgBox("Please Enter Valid Category", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            gridcate.TextBox1.Focus()
            Exit Sub
        Else
            cn.Close()
        End If

        ' The designation name has to match a DESIGNATION row in mstgen, which also catches an
        ' empty designation box.
        cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DESIGNATION'", cn)
        cmd.Parameters.AddWithValue("@name", gridtxtdesig.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = False Then
            MsgBox("Please Enter Valid Designation", MsgBoxStyle.OkOnly, MsgTitle)
            cn.Close()
            gridtxtdesig.TextBox1.Focus()
            Exit Sub
        Else
            cn.Close()
        End If


        '-------------------------------------------------------------------------------------------------------


        If lblmode.Text = "INSERT MODE" Then
            ' Insert path. The new name must not already exist in MstEmp; only the first returned
            ' row is examined.
            cmd = New SqlCommand("select empnm from MstEmp where empnm=@empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' This comparison ignores case, so a stored name that differs from the entered
                ' one only in letter case also counts as a duplicate here.
                If dr.GetString(0).ToUpper = txtusernm.Text.ToUpper Then
                    MsgBox("Employee Name Already Exists", MsgBoxStyle.OkOnly, MsgTitle)
                    txtusernm.Focus()
                    cn.Close()
                    Exit Sub
                End If
            End If
            ' Each lookup opens cn, reads, and closes cn again, so the next command can open it
            ' afresh.
            cn.Close()
            cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DEPARTMENT'", cn)
            cmd.Parameters.AddWithValue("@name", griddept.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader

            ' The department is looked up again, this time to keep its mstid for the insert.
            If dr.Read Then
                ' A value that is a single space or DBNull leaves depid empty. Otherwise the
                ' integer id is stored in depid, which also accepts the empty-string form.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    depid = dr.GetInt32(0)
                Else
                    depid = ""
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='CATEGORY'", cn)
            cmd.Parameters.AddWithValue("@name", gridcate.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    cateid = dr.GetInt32(0)
                Else
                    cateid = ""
                End If
            End If
            cn.Close()

            ' VB6.Format rewrites the masked text as day/abbreviated-month/year, for example
            ' 05/Mar/1990 when the text is read day-first. A blank box stores an empty string.
            If mktbirthdt.Text.Trim <> "/  /" Then
                birth = VB6.Format(mktbirthdt.Text, "dd/mmm/yyyy")
            Else
                birth = ""
            End If
            If mktjoindt.Text.Trim <> "/  /" Then
                join = VB6.Format(mktjoindt.Text, "dd/mmm/yyyy")
            Else
                join = ""
            End If

            cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DESIGNATION'", cn)
            cmd.Parameters.AddWithValue("@name", gridtxtdesig.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            ' desigid takes one of three values: the integer id when a row has a usable value, "0"
            ' when the value is blank or null, and "" when no row is found at all.
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    desigid = dr.GetInt32(0)
                Else
                    desigid = CStr(0)
                End If
            Else
                desigid = ""
            End If
            cn.Close()


            ' All 27 columns are written in one INSERT, with each value passed as a named
            ' parameter.
            cmd = New SqlCommand("insert into MstEmp(empid,empnm,depid,desg1,cateid,preadd1,preadd2,precity,predistrict,prestate,prephone,premobile,preemail,peradd1,peradd2,percity,perdistrict," + _
            "perstate,perphone,permobile,peremail,ref,birthdt,joindt,bloodgrp,status,image) " + _
            "values(@empid,@empnm,@depid,@desg1,@cateid,@preadd1,@preadd2,@precity,@predistrict,@prestate,@prephone,@premobile,@preemail,@peradd1,@peradd2,@percity,@perdistrict," + _
            "@perstate,@perphone,@permobile,@peremail,@ref,@birthdt,@joindt,@bloodgrp,@status,@image)", cn)
            ' empid comes from txtuserid rather than being generated by the database. codegenerate
            ' is called after a successful save, presumably to refill that box.
            cmd.Parameters.AddWithValue("@empid", txtuserid.Text)
            cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
            ' If(x, "") substitutes an empty string when the variable is Nothing, so each
            ' parameter always carries a value.
            cmd.Parameters.AddWithValue("@depid", If(depid, ""))
            cmd.Parameters.AddWithValue("@desg1", desigid.ToString)
            cmd.Parameters.AddWithValue("@cateid", If(cateid, ""))
            cmd.Parameters.AddWithValue("@preadd1", txtpreadd1.Text)
            cmd.Parameters.AddWithValue("@preadd2", txtpreadd2.Text)
            cmd.Parameters.AddWithValue("@precity", txtprecity.Text)
            cmd.Parameters.AddWithValue("@predistrict", txtpredistrict.Text)
            cmd.Parameters.AddWithValue("@prestate", txtprestate.Text)
            cmd.Parameters.AddWithValue("@prephone", txtprephone.Text)
            cmd.Parameters.AddWithValue("@premobile", txtpremobile.Text.ToString)
            cmd.Parameters.AddWithValue("@preemail", txtpreemail.Text)
            cmd.Parameters.AddWithValue("@peradd1", txtperadd1.Text)
            cmd.Parameters.AddWithValue("@peradd2", txtperadd2.Text)
            cmd.Parameters.AddWithValue("@percity", txtpercity.Text)
            cmd.Parameters.AddWithValue("@perdistrict", txtperdistrict.Text)
            cmd.Parameters.AddWithValue("@perstate", txtperstate.Text)
            cmd.Parameters.AddWithValue("@perphone", txtperphone.Text)
            cmd.Parameters.AddWithValue("@permobile", txtpermob.Text.ToString)
            cmd.Parameters.AddWithValue("@peremail", txtperemail.Text)
            cmd.Parameters.AddWithValue("@ref", txtref.Text)
            cmd.Parameters.AddWithValue("@birthdt", If(birth, ""))
            cmd.Parameters.AddWithValue("@joindt", If(join, ""))
            cmd.Parameters.AddWithValue("@bloodgrp", txtbloodgrp.Text)
            cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
            cmd.Parameters.AddWithValue("@image", txtimgfilenm.Text)

            cn.Open()
            ' i holds the number of rows the INSERT affected and decides which message is shown
            ' below.
            i = cmd.ExecuteNonQuery()
            ' ConCommit is cycled closed and then open before InsertLog and closed after it,
            ' independently of cn.
            ConCommit.Close()
            ConCommit.Open()
            ' The log entry, with action code "C", is written straight after the INSERT executes,
            ' before i is checked, so it is written even when no row was inserted.
            InsertLog("Employee Master", txtusernm.Text, txtuserid.Text, 0, "C")
            ConCommit.Close()
            ' On success the form is cleared and codegenerate runs, ready for the next entry. On
            ' failure the entered values stay on screen.
            If (i > 0) Then
                MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                cleartextbox()
                codegenerate()
            Else
                MsgBox("Data Is Not Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
            End If

        Else
            ' Edit path. Department, category and the two dates are resolved the same way as in
            ' the insert path.
            cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DEPARTMENT'", cn)
            cmd.Parameters.AddWithValue("@name", griddept.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    depid = dr.GetInt32(0)
                Else
                    depid = ""
                End If
            End If
            cn.Close()

            cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='CATEGORY'", cn)
            cmd.Parameters.AddWithValue("@name", gridcate.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    cateid = dr.GetInt32(0)
                Else
                    cateid = ""
                End If
            End If
            cn.Close()

            If mktbirthdt.Text.Trim <> "/  /" Then
                birth = VB6.Format(mktbirthdt.Text, "dd/mmm/yyyy")
            Else
                birth = ""
            End If
            If mktjoindt.Text.Trim <> "/  /" Then
                join = VB6.Format(mktjoindt.Text, "dd/mmm/yyyy")
            Else
                join = ""
            End If

            ' epname is compared with the typed name, ignoring case. When they match, the name has
            ' not changed, so the duplicate-name check is skipped and the update runs directly.
            If epname.ToUpper = txtusernm.Text.ToUpper Then
                cn.Close()
                cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DESIGNATION'", cn)
                cmd.Parameters.AddWithValue("@name", gridtxtdesig.TextBox1.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                        desigid = dr.GetInt32(0)
                    Else
                        desigid = CStr(0)
                    End If
                Else
                    ' Unlike the insert path, a missing designation row stores "0" here rather
                    ' than an empty string.
                    desigid = CStr(0)
                End If
                cn.Close()
                ' The UPDATE rewrites every column except empid, which selects the row.
                cmd = New SqlCommand("update MstEmp set empnm=@empnm,depid=@depid,desg1=@desg1,cateid=@cateid,preadd1=@preadd1" + _
                                                      ",preadd2=@preadd2,precity=@precity,predistrict=@predistrict,prestate=@prestate" + _
                                                      ",prephone=@prephone,premobile=@premobile" + _
                                                      ",preemail=@preemail,peradd1=@peradd1,peradd2=@peradd2,percity=@percity" + _
                                                       ",perdistrict=@perdistrict,perstate=@perstate,perphone=@perphone" + _
                                                      ",permobile=@permobile,peremail=@peremail,ref=@ref,birthdt=@birthdt" + _
                                                      ",joindt=@joindt,bloodgrp=@bloodgrp,status=@status,image=@image where empid=@empid", cn)
                cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
                cmd.Parameters.AddWithValue("@depid", If(depid, ""))
                cmd.Parameters.AddWithValue("@desg1", desigid.ToString)
                cmd.Parameters.AddWithValue("@cateid", If(cateid, ""))
                cmd.Parameters.AddWithValue("@preadd1", txtpreadd1.Text)
                cmd.Parameters.AddWithValue("@preadd2", txtpreadd2.Text)
                cmd.Parameters.AddWithValue("@precity", txtprecity.Text)
                cmd.Parameters.AddWithValue("@predistrict", txtpredistrict.Text)
                cmd.Parameters.AddWithValue("@prestate", txtprestate.Text)
                cmd.Parameters.AddWithValue("@prephone", txtprephone.Text)
                cmd.Parameters.AddWithValue("@premobile", txtpremobile.Text)
                cmd.Parameters.AddWithValue("@preemail", txtpreemail.Text)
                cmd.Parameters.AddWithValue("@peradd1", txtperadd1.Text)
                cmd.Parameters.AddWithValue("@peradd2", txtperadd2.Text)
                cmd.Parameters.AddWithValue("@percity", txtpercity.Text)
                cmd.Parameters.AddWithValue("@perdistrict", txtperdistrict.Text)
                cmd.Parameters.AddWithValue("@perstate", txtperstate.Text)
                cmd.Parameters.AddWithValue("@perphone", txtperphone.Text)
                cmd.Parameters.AddWithValue("@permobile", txtpermob.Text)
                cmd.Parameters.AddWithValue("@peremail", txtperemail.Text)
                cmd.Parameters.AddWithValue("@ref", txtref.Text)
                cmd.Parameters.AddWithValue("@birthdt", If(birth, ""))
                cmd.Parameters.AddWithValue("@joindt", If(join, ""))
                cmd.Parameters.AddWithValue("@bloodgrp", txtbloodgrp.Text)
                cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
                cmd.Parameters.AddWithValue("@image", txtimgfilenm.Text)
                ' @empid is added last. SqlClient binds parameters by name, so the order in which
                ' they are added does not matter.
                cmd.Parameters.AddWithValue("@empid", txtuserid.Text)
                cn.Open()
                ' u holds the number of rows the UPDATE affected. The "E" log entry below is
                ' written whether or not u is above zero.
                u = cmd.ExecuteNonQuery()
                ConCommit.Close()
                ConCommit.Open()
                InsertLog("Employee Master", txtusernm.Text, txtuserid.Text, 0, "E")
                ConCommit.Close()
                ' An update that affects no row shows no message and leaves the form filled.
                If (u > 0) Then
                    MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    ' flag is reset only after a successful update; the insert and delete paths do
                    ' not touch it.
                    flag = 0
                    cn.Close()
                    cleartextbox()
                    codegenerate()
                End If
            Else
                ' The name has changed, so the new name must not belong to any existing MstEmp
                ' row.
                cn.Close()
                cmd = New SqlCommand("select empnm from MstEmp where empnm=@empnm", cn)
                cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' When a row is returned, the update is skipped on both outcomes. A
                    ' case-insensitive match shows the duplicate message; a non-matching row
                    ' simply falls through to the close below without updating.
                    If (dr.GetString(0).ToUpper) = txtusernm.Text.ToUpper Then
                        MsgBox("Employee Name Already Exists", MsgBoxStyle.OkOnly, MsgTitle)
                        txtusernm.Focus()
                        cn.Close()
                        Exit Sub
                    End If
                Else
                    ' Only when no row carries the new name does the update run.
                    cn.Close()
                    cmd = New SqlCommand("select mstid from mstgen where name=@name and mstname='DESIGNATION'", cn)
                    cmd.Parameters.AddWithValue("@name", gridtxtdesig.TextBox1.Text)
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' This lookup has no branch for a missing row, so desigid then keeps whatever
                    ' value it already held.
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                            desigid = dr.GetInt32(0)
                        Else
                            desigid = CStr(0)
                        End If
                    End If
                    cn.Close()
                    cn.Close()
                    cmd = New SqlCommand("update MstEmp set empnm=@empnm,depid=@depid,desg1=@desg1,cateid=@cateid,preadd1=@preadd1" + _
                                                      ",preadd2=@preadd2,precity=@precity,predistrict=@predistrict,prestate=@prestate" + _
                                                      ",prephone=@prephone,premobile=@premobile" + _
                                                      ",preemail=@preemail,peradd1=@peradd1,peradd2=@peradd2,percity=@percity" + _
                                                       ",perdistrict=@perdistrict,perstate=@perstate,perphone=@perphone" + _
                                                      ",permobile=@permobile,peremail=@peremail,ref=@ref,birthdt=@birthdt" + _
                                                      ",joindt=@joindt,bloodgrp=@bloodgrp,status=@status,image=@image where empid=@empid", cn)
                    cmd.Parameters.AddWithValue("@empnm", txtusernm.Text)
                    cmd.Parameters.AddWithValue("@depid", If(depid, ""))
                    cmd.Parameters.AddWithValue("@desg1", desigid.ToString)
                    cmd.Parameters.AddWithValue("@cateid", If(cateid, ""))
                    cmd.Parameters.AddWithValue("@preadd1", txtpreadd1.Text)
                    cmd.Parameters.AddWithValue("@preadd2", txtpreadd2.Text)
                    cmd.Parameters.AddWithValue("@precity", txtprecity.Text)
                    cmd.Parameters.AddWithValue("@predistrict", txtpredistrict.Text)
                    cmd.Parameters.AddWithValue("@prestate", txtprestate.Text)
                    cmd.Parameters.AddWithValue("@prephone", txtprephone.Text)
                    cmd.Parameters.AddWithValue("@premobile", txtpremobile.Text)
                    cmd.Parameters.AddWithValue("@preemail", txtpreemail.Text)
                    cmd.Parameters.AddWithValue("@peradd1", txtperadd1.Text)
                    cmd.Parameters.AddWithValue("@peradd2", txtperadd2.Text)
                    cmd.Parameters.AddWithValue("@percity", txtpercity.Text)
                    cmd.Parameters.AddWithValue("@perdistrict", txtperdistrict.Text)
                    cmd.Parameters.AddWithValue("@perstate", txtperstate.Text)
                    cmd.Parameters.AddWithValue("@perphone", txtperphone.Text)
                    cmd.Parameters.AddWithValue("@permobile", txtpermob.Text)
                    cmd.Parameters.AddWithValue("@peremail", txtperemail.Text)
                    cmd.Parameters.AddWithValue("@ref", txtref.Text)
                    cmd.Parameters.AddWithValue("@birthdt", If(birth, ""))
                    cmd.Parameters.AddWithValue("@joindt", If(join, ""))
                    cmd.Parameters.AddWithValue("@bloodgrp", txtbloodgrp.Text)
                    cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
                    cmd.Parameters.AddWithValue("@image", txtimgfilenm.Text)
                    cmd.Parameters.AddWithValue("@empid", txtuserid.Text)
                    cn.Open()
                    u = cmd.ExecuteNonQuery()
                    ConCommit.Close()
                    ConCommit.Open()
                    InsertLog("Employee Master", txtusernm.Text, txtuserid.Text, 0, "E")
                    ConCommit.Close()
                    If (u > 0) Then
                        MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                        flag = 0
                        cn.Close()
                        cleartextbox()
                        codegenerate()
                    End If
                End If
            End If
            ' Closes cn on every edit outcome, including the paths that already closed it.
            cn.Close()

        End If
        ' filllbox runs on every path that reaches the end of the method, whether or not the write
        ' succeeded.
        filllbox()
    End Sub
    ''' <summary>
    ''' Deletes the MstEmp row whose Empid matches txtuserid. In any mode other than "EDIT MODE" it
    ''' only calls filllbox.
    ''' </summary>
    Private Sub deletedata()
        If lblmode.Text = "EDIT MODE" Then
            ' Only a Yes answer deletes. No and Cancel both clear the form and generate a fresh
            ' code instead.
            If (MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes) Then
                cmd = New SqlCommand("delete from MstEmp where Empid=@empid ", cn)
                cmd.Parameters.AddWithValue("@empid", txtuserid.Text)
                cn.Close()
                cn.Open()
                ' u is the count of deleted rows. The "D" log entry below is written even when it
                ' is zero.
                u = cmd.ExecuteNonQuery()
                ConCommit.Close()
                ConCommit.Open()
                InsertLog("Employee Master", txtusernm.Text, txtuserid.Text, 0, "D")
                ConCommit.Close()
                ' When nothing was deleted, no message is shown and the form keeps its values.
                If (u > 0) Then
                    MsgBox("Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    cleartextbox()
                    codegenerate()
                End If
            Else
                cleartextbox()
                codegenerate()
            End If
        End If
        ' The list is refreshed after every call, including when nothing was deleted.
        filllbox()
    End Sub
    ''' <summary>
    ''' These handlers react only to Enter (character code 13). Each one moves focus to the next
    ''' input in a fixed chain and usually updates the LBMessage hint; any other key is left to the
    ''' control.
    ''' </summary>
    Private Sub griddept_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles griddept.TKeyPress
        ' Enter in the department box jumps to designation, so category is not the next stop in
        ' this chain.
        If Asc(e.KeyChar) = 13 Then
            gridtxtdesig.TextBox1.Focus()
            LBMessage.Text = "Enter The Designation Name"
        End If
    End Sub
    Private Sub txtusernm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtusernm.KeyPress
        If Asc(e.KeyChar) = 13 Then
            griddept.TextBox1.Focus()
            LBMessage.Text = "Enter The Department Name"
        End If
    End Sub
    ''' <summary>
    ''' Enter in category hands focus to the tab control without changing the hint text.
    ''' </summary>
    Private Sub gridcate_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridcate.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            tbc.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The target field depends on the visible tab's caption. Any tab other than the two address
    ''' tabs ignores Enter.
    ''' </summary>
    Private Sub tbc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' The captions are compared after Trim, so padding around the tab text does not
            ' matter.
            If tbc.SelectedTab.Text.Trim = "Present Address" Then
                txtpreadd1.Focus()
                LBMessage.Text = "Enter The Present Address1"
            ElseIf tbc.SelectedTab.Text.Trim = "Permanent Address" Then
                txtperadd1.Focus()
                LBMessage.Text = "Enter The Permanent Address1"
            End If
        End If
    End Sub
    ''' <summary>
    ''' The present-address chain runs address 1, address 2, city, district, state, phone and then
    ''' mobile.
    ''' </summary>
    Private Sub txtpreadd1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpreadd1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpreadd2.Focus()
            LBMessage.Text = "Enter The Present Address2"
        End If
    End Sub
    Private Sub txtpreadd2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpreadd2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtprecity.Focus()
            LBMessage.Text = "Enter The Present City"
        End If
    End Sub
    Private Sub txtprecity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtprecity.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpredistrict.Focus()
            LBMessage.Text = "Enter The Present District"
        End If
    End Sub
    Private Sub txtpredistrict_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpredistrict.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtprestate.Focus()
            LBMessage.Text = "Enter The Present State"
        End If
    End Sub
    Private Sub txtprestate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtprestate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtprephone.Focus()
            LBMessage.Text = "Enter The Present Phone no."
        End If
    End Sub
    ''' <summary>
    ''' The chain in this code ends at the present mobile box, and Enter there has no handler here.
    ''' </summary>
    Private Sub txtprephone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtprephone.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtpremobile.Focus()
            LBMessage.Text = "Enter The Present Mobile No."
        End If
    End Sub
End Class
End Namespace
