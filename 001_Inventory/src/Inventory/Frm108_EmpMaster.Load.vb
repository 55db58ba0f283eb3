' Runs an employee master form. On load it proposes the next employee id, fills the name list,
' points three lookup grids at MstGen queries, and fills default city and state from an ini file.
' It also turns the user's rights into a letter string and button states. codegenerate, filllbox
' and the name filter all share the connection cn and open and close it around each query; only
' the filter closes it before opening. The new-record handler clears the fields, makes a new id
' and applies the ini defaults again.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm108_EmpMaster
    Inherits System.Windows.Forms.Form

    Dim f1 As Integer = 0
    Dim sPath As String = "C:\Windows\X.ini"
    ''' <summary>
    ''' While flag is 1, each edit of the name box queries the list again.
    ''' </summary>
    Dim flag As Integer = 1

    Private Sub Registrationmaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        ServerDate()
        CenterForm(Me)
        lboxregistration.BackColor = lbox
        codegenerate()
        filllbox()
        txtusernm.Focus()
        griddept.TabNm = "MstGen" : griddept.fieldnm = "name"
        griddept.DbQuery = "select name from mstgen where mstname='DEPARTMENT' and name<>'NONE' order by Name"
        gridcate.TabNm = "MstGen" : gridcate.fieldnm = "name"
        gridcate.DbQuery = "select name from mstgen where mstname='CATEGORY' order by Name"
        LBMessage.Text = "Enter The Employee Name"
        gridtxtdesig.fieldnm = "name"
        gridtxtdesig.TabNm = "MstGen"
        gridtxtdesig.DbQuery = "select name from mstgen where mstname='DESIGNATION' order by Name"
        cmbstatus.Text = "Y"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        griddept.SendToBack()
        griddept.Left = 121 : griddept.Top = 85
        gridtxtdesig.SendToBack()
        gridtxtdesig.Left = 121 : gridtxtdesig.Top = 118
        gridcate.Left = 121 : gridcate.Top = 145 : gridcate.SendToBack()
        Panel1.SendToBack()
        tbc.SendToBack()

        ' Both branches put the value read into the box, so the city shown always equals sValue;
        ' the same holds for the state below.
        sValue = INIRead(sPath, "CityState_Registration", "City", "Surat")
        If sValue = "Surat" Then
            txtprecity.Text = "Surat"
        Else
            txtprecity.Text = sValue
        End If
        sValue = INIRead(sPath, "CityState_Registration", "State", "Gujarat")
        If sValue = "Gujarat" Then
            txtprestate.Text = "Gujarat"
        Else
            txtprestate.Text = sValue
        End If

        ' The employee menu item's Tag is converted with CLng, which throws if the Tag is not
        ' numeric, and picks which rights are loaded into URights.
        Get_Right(UserCode, CLng(MDIParent1.EmpoyeeToolStripMenuItem.Tag), branch, 1, URights)
        ' Letters are added in a fixed order, so Add, Edit and Printing set gives "AEP".
        Dim s As String = ""
        If URights.Add = 1 Then s = s & "A"
        If URights.Edit = 1 Then s = s & "E"
        If URights.Del = 1 Then s = s & "D"
        If URights.Fshow = 1 Then s = s & "F"
        If URights.VEIW = 1 Then s = s & "V"
        If URights.Printing = 1 Then s = s & "P"
        LblRight.Text = s

        btndelete1.Enabled = IIf(URights.Del = 0, False, True)

        ' Save is disabled only when both Add and Edit are zero; either one alone keeps it
        ' enabled.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub
    Public Sub codegenerate()
        Dim tcd As String
        Try
            ' Takes the highest id in this branch's block, for example branch 3 matches ids whose
            ' value divided by 10000 is 3.
            Dim tcmd As New SqlCommand("select top 1 empid from MstEmp where empid/10000=@branch order by empid desc ", cn)
            tcmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Open()
            tcd = Convert.ToString(tcmd.ExecuteScalar)
            ' Convert.ToString turns a missing row (Nothing or DBNull) into "", so the first id
            ' for branch 3 becomes "30001"; otherwise the top id plus one is used, so 30007 gives
            ' 30008.
            If tcd = "" Then
                txtuserid.Text = Convert.ToString(branch) & "0001"
            Else
                txtuserid.Text = Convert.ToString(Convert.ToInt32(tcd) + 1)
            End If
            cn.Close()
        Catch ex As Exception
            ' On any failure, including an id that overflows Int32, the id box is left empty.
            txtuserid.Text = ""
            MsgBox(ex.Message)
        End Try
        ' This second Close covers the exception path; closing a SqlConnection that is already
        ' closed does nothing.
        cn.Close()
    End Sub
    Public Sub filllbox()
        cmd = New SqlCommand("select empnm from MstEmp order by empnm", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        lboxregistration.Items.Clear()
        While dr.Read
            lboxregistration.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub

    Public Sub cleartextbox()
        lblmode.Text = "INSERT MODE"
        txtusernm.Text = ""
        griddept.TextBox1.Text = ""
        griddept.gridvis()
        gridtxtdesig.TextBox1.Text = ""
        gridtxtdesig.gridvis()
        gridcate.TextBox1.Text = ""
        gridcate.gridvis()
        ' City and state are emptied here, and the new-record handler then fills them again from
        ' the ini file.
        txtpreadd1.Text = "" : txtpreadd2.Text = "" : txtprecity.Text = "" : txtpredistrict.Text = ""
        txtpreemail.Text = "" : txtpremobile.Text = "" : txtprestate.Text = "" : txtprephone.Text = ""
        txtperadd1.Text = "" : txtperadd2.Text = "" : txtpercity.Text = "" : txtperdistrict.Text = ""
        txtperemail.Text = "" : txtpermob.Text = "" : txtperstate.Text = "" : txtperphone.Text = ""
        ' The date mask boxes are reset to their separators only.
        txtref.Text = "" : mktbirthdt.Text = "/  /" : mktjoindt.Text = "/  /" : mktresdt.Text = "/  /"
        txtbloodgrp.Text = ""
        cmbstatus.Text = "Y"
        tbc.SelectTab(0)
        txtimgfilenm.Text = ""
        txtusernm.Focus()
    End Sub
    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        condb()
        cleartextbox()
        codegenerate()
        txtusernm.Focus()
        ' After New, Save and Delete are both disabled whatever the user's rights are.
        btndelete1.Enabled = False : btnsave1.Enabled = False : lblmode.Text = "INSERT MODE"
        sValue = INIRead(sPath, "CityState_Registration", "City", "Surat")
        If sValue = "Surat" Then
            txtprecity.Text = "Surat"
        Else
            txtprecity.Text = sValue
        End If
        sValue = INIRead(sPath, "CityState_Registration", "State", "Gujarat")
        If sValue = "Gujarat" Then
            txtprestate.Text = "Gujarat"
        Else
            txtprestate.Text = sValue
        End If
    End Sub
    Private Sub txtusernm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusernm.GotFocus
        txtusernm.BackColor = go_txt
    End Sub
    Private Sub txtusernm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtusernm.LostFocus
        txtusernm.BackColor = lo_txt
    End Sub
    Private Sub txtusernm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtusernm.TextChanged
        If flag = 1 Then
            lboxregistration.Items.Clear()
            ' This is a prefix match: "Ra" becomes "Ra%", and an empty box lists every name. Any %
            ' or _ typed by the user also acts as a LIKE pattern.
            cmd = New SqlCommand("select empnm from MstEmp where empnm LIKE @empnm order by empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", txtusernm.Text & "%")
            ' Closing first stops Open from throwing when the connection is still open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                lboxregistration.Items.Add(dr.GetString(0))
            End While
            cn.Close()
        End If
    End Sub
    Private Sub lboxregistration_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxregistration.GotFocus
        lboxregistration.BackColor = go_txt
    End Sub
    Private Sub lboxregistration_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxregistration.LostFocus
        lboxregistration.BackColor = lo_txt
    End Sub
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        MainMod.frmset(Me)
        ' Add any initialization after the InitializeComponent() call.
    End Sub
End Class
End Namespace
