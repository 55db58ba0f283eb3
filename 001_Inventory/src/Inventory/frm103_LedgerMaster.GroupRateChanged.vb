' Turns the group-rate dropdown's choice into a rate code stored in the class-level rt field, and
' enables btnsave1 when a rate is picked.
Imports Microsoft.VisualBasic.compatibility
Imports System.Windows.Forms
Imports System.Xml.XPath
Namespace Inventory
Partial Public Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each item from "R1" to "R21" copies its own text into rt and enables btnsave1; for example,
    ''' choosing "R7" leaves rt = "R7" and the button enabled.
    ''' </summary>
    Private Sub combogrprate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combogrprate.SelectedIndexChanged
        ' The branches test the selected item against fixed strings in order, so an item matching
        ' none of them leaves both rt and btnsave1 exactly as they were.
        If combogrprate.SelectedItem = "R1" Then
            rt = "R1"
            ' The rate branches only ever set Enabled to True, and no branch in this handler sets
            ' it back to False.
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R2" Then
            rt = "R2"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R3" Then
            rt = "R3"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R4" Then
            rt = "R4"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R5" Then
            rt = "R5"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R6" Then
            rt = "R6"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R7" Then
            rt = "R7"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R8" Then
            rt = "R8"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R9" Then
            rt = "R9"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R10" Then
            rt = "R10"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R11" Then
            rt = "R11"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R12" Then
            rt = "R12"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R13" Then
            rt = "R13"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R14" Then
            rt = "R14"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R15" Then
            rt = "R15"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R16" Then
            rt = "R16"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R17" Then
            rt = "R17"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R18" Then
            rt = "R18"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R19" Then
            rt = "R19"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R20" Then
            rt = "R20"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "R21" Then
            rt = "R21"
            btnsave1.Enabled = True
        ElseIf combogrprate.SelectedItem = "None" Then
            rt = ""
        End If
    End Sub


End Class
End Namespace
