Option Strict Off
Option Explicit On

Namespace Inventory
Partial Public Class Frm_ManufacturingEquipmentEntry
    Inherits System.Windows.Forms.Form

    ' The command bar: its buttons had no handlers, while their work stands in NewData, SaveData, DeleteData,
    ' PrintData and findrecords. Search shows the search panel (Panel2) that btnclose1 hides again.
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        NewData()
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        SaveData()
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        DeleteData()
    End Sub

    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        PrintData()
    End Sub

    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        Panel1.Visible = False
        Panel2.Visible = True
        lbltitle.Visible = False
        lblmode.Visible = False
        lblsearch.Visible = True
        SetFromToDate()
    End Sub

    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        findrecords()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
End Class
End Namespace
