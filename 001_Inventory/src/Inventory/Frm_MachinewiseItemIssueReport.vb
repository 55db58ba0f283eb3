' On load, calls condb, centres the form, calls ServerDate, then points the gridtxtmacnm lookup at
' item names from MstItm.
Namespace Inventory
Public Class Frm_MachinewiseItemIssueReport
    Dim URights As URR
    Private Sub Frm_MachinewiseItemIssueReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        CenterForm(Me)
        ServerDate()
        ' Only MstItm rows whose Data is 'EQP' are offered, sorted by item name.
        gridtxtmacnm.DbQuery = "select ItemNme from MstItm where Data='EQP' order by itemnme"
        gridtxtmacnm.fieldnm = "ItemNme"
        gridtxtmacnm.TabNm = "MstItm"

    End Sub
End Class
End Namespace
