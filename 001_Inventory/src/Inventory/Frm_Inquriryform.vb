' On load the form starts with the search panel hidden and item-code search selected, then centers
' itself.
Namespace Inventory
Public Class Frm_Inquriryform

    Private Sub Inquriryform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        panelsearch.Visible = False
        rbdtnitemcode.Checked = True
        CenterForm(Me)
        ServerDate()
    End Sub

    ''' <summary>
    ''' Returns the form to that starting view: main panel shown, search panel hidden.
    ''' </summary>
    Private Sub AxJeweledButton2_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mainpanel.Show()
        panelsearch.Visible = False
    End Sub
End Class
End Namespace
