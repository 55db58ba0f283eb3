Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter in the item cell editor (the item code in column 2 or the item name in column 4, as
    ''' chosen by rbitemcode/rbitemname): the item is looked up in MstItm and the row gets its code (2),
    ''' name (4), unit (10, and 6 as the purchase unit) and location (14); the cursor goes on to the
    ''' purchase unit. An unknown item is refused; a blank one is refused on the first row and ends
    ''' the item lines on later rows.
    ''' </summary>
    Private Sub Atxtset_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Atxtset.TKeyPress
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        If Atxtset.TextBox1.Text.Trim = "" Then
            If MSF.Rows <= 2 Then
                MsgBox("Please Enter The Item Name !!!", , MsgTitle)
            Else
                Atxtset.Visible = False
                lbldesc.Visible = False
                txtremarks.Focus()
            End If
            Exit Sub
        End If
        Dim found As Boolean = False
        cmd = New SqlCommand("select MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, MstGen.Name from MstItm left join MstGen on MstGen.MstID = MstItm.LocNm and MstGen.MstName = 'LOCATION' " & _
                             "where MstItm.Data = 'ITM' and " & If(MSF.Col = 2, "MstItm.ItemNo", "MstItm.ItemNmE") & " = @item", cn)
        cmd.Parameters.AddWithValue("@item", Atxtset.TextBox1.Text.Trim)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            found = True
            MSF.TextMatrix(MSF.Row, 2) = NullStr(dr.GetValue(0))
            MSF.TextMatrix(MSF.Row, 4) = NullStr(dr.GetValue(1))
            MSF.TextMatrix(MSF.Row, 10) = NullStr(dr.GetValue(2))
            MSF.TextMatrix(MSF.Row, 6) = NullStr(dr.GetValue(2))
            MSF.TextMatrix(MSF.Row, 14) = NullStr(dr.GetValue(3))
        End If
        cn.Close()
        If Not found Then
            MsgBox("Enter Name Is Not Match With DataBase", , MsgTitle)
            Exit Sub
        End If
        MSF.TextMatrix(MSF.Row, 0) = MSF.Row.ToString
        lbldesc.Text = MSF.TextMatrix(MSF.Row, 2) & " - " & MSF.TextMatrix(MSF.Row, 4)
        ' vatcal reads the item name from the editor.
        Atxtset.TextBox1.Text = MSF.TextMatrix(MSF.Row, 4)
        vatcal()
        Atxtset.Visible = False
        MSF.Col = 6
        SetComboBox()
    End Sub
End Class
End Namespace
