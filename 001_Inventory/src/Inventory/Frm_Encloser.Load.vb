' Loading the form reads an engineering setting from the property table, sets the date-range
' controls on, and fills defaults, the print formats and the series lookup. It then decides which
' entry fields are editable and enables buttons from the user's rights. The shared sql, cmd, cn
' and dr objects are reused for the setting query.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SC1 only gets its VBScript language during Load, so it is not ready before the form loads.
    ''' </summary>
    Dim SC1 As New MSScriptControl.ScriptControl

    Sub AllHide()  'To Hide All Controls
        chksaveprint.Hide()
        lblprint.Hide()
        cmbprint.Hide()
    End Sub

    Sub AllShow()  'To Show All Controls
        chksaveprint.Show()
        lblprint.Show()
        cmbprint.Show()
    End Sub

    Private Sub Frm_Encloser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        sql = "Select ProValN FROM MstProperty WHERE ProForm = 'windows' AND ProNm = 'engineering' and ProDsp='LN'"
        cmd = New SqlCommand(sql, cn)
        ' Closing first lets Open succeed even if the shared connection was left open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' The value is stored as a double and converted to a short, so 1.0 gives 1. With no
            ' row, EnggOff keeps its previous value.
            EnggOff = CType(dr.GetDouble(0), Global.System.Int16)
        End If
        chkdatewise.Checked = True
        lblfrom.Enabled = True
        dtpfrom.Enabled = True
        lblto.Enabled = True
        dtpto.Enabled = True
        pur_Save()

        AllHide()
        CenterForm(Me)
        codegenerate()
        ServerDate()
        filldefaultseries()
        fillcomboprint("Print_Format")
        mtbencdate.Text = Convert.ToString(ServerDateTime)
        FillCheckBox()
        Panel2.Visible = False
        SC1.Language = "VBScript"
        gridtxtseries.DbQuery = "select Distinct series from TrnGRNENC Where TrnGRNENC.Branch='" & branchno.ToString & "' order by series"
        gridtxtseries.fieldnm = "Series"
        gridtxtseries.TabNm = "TrnGRN"
        ' Non-admins never type the enclosure number, and they can change the date and number only
        ' when EnggOff is 1. Admins can always edit both.
        If ADminlog = False Then
            txtencno.ReadOnly = True
            If EnggOff = 1 Then
                mtbencdate.ReadOnly = False
                dtp1.Enabled = True
                txtencno.Enabled = True
            Else
                mtbencdate.ReadOnly = True
                dtp1.Enabled = False
                txtencno.Enabled = False
            End If
        Else
            txtencno.ReadOnly = False
            mtbencdate.ReadOnly = False
            dtp1.Enabled = True
            txtencno.Enabled = True
        End If
        UserRights()
    End Sub
    Sub UserRights()
        ' The menu item's Tag identifies this form when the rights are fetched.
        Call Get_Right(UserCode, CLng(My.Forms.MDIParent1.GRNEncloserToolStripMenuItem1.Tag), branch, 1, URights)
        ' The letter code lists the granted rights in a fixed order, so Add plus Printing shows
        ' "AP".
        Dim msg As String = ""
        If URights.Add = 1 Then
            msg &= "A"
        End If
        If URights.Edit = 1 Then
            msg &= "E"
        End If
        If URights.Del = 1 Then
            msg &= "D"
        End If
        If URights.Fshow = 1 Then
            msg &= "F"
        End If
        If URights.VEIW = 1 Then
            msg &= "V"
        End If
        If URights.Printing = 1 Then
            msg &= "P"
        End If
        LblRight.Text = msg
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' Saving stays possible when either the Add or the Edit right is granted.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' frmset runs after InitializeComponent so that the controls already exist.
        frmset(Me)
    End Sub

    Dim f As Integer = 0
    Dim k As Integer = 0
    Dim j As Integer = 0
    Dim adp As New SqlDataAdapter
    Dim Pline As Integer = 0
    Dim dset As New DataSet
    Dim dsetV As New DataSet
    Dim ds As New DataSet
    Dim dsetVatDet As New DataSet
    Dim dsCname As New DataSet

End Class
End Namespace
