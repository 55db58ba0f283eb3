' Places a floating edit box over the current cell of one of three grids so that the cell can be
' edited in place. It also shows or hides the print and remark controls. Each SetTextBox routine
' copies the cell's position, size and text to its box, then sends Home and Shift+End so the whole
' text is selected. SetTextBox1 first asks GSTEnabled whether the tax row may be edited, and that
' check can also zero columns 3 and 4 of the row. AllHide and AllShow toggle the print controls,
' and the entry-number box is shown only for an admin login.
#Const conPost = 1

Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

   
#End Region
#Region "Custom Functions"
    Private Sub SetTextBox()

        ' The cell's offsets and sizes are divided by 15 before use, so a cell at CellLeft 1500
        ' lands 100 units right of the grid's Left.
        Txtset.Left = MSF.Left + MSF.CellLeft / 15
        Txtset.Top = MSF.Top + MSF.CellTop / 15
        Txtset.Height = MSF.CellHeight / 15
        Txtset.Width = MSF.CellWidth / 15
        Txtset.Visible = True
        Txtset.Enabled = True
       
        Txtset.Text = MSF.Text
        SendKeys.Send("{Home}+{End}")
        Txtset.Focus()
    End Sub
    Private Function GSTEnabled(ByVal MRow As Int32) As Boolean
        Dim sdap As SqlDataAdapter
        Dim stx As String
        Dim sdsr As DataSet
        GSTEnabled = True
        Dim PStx As String = ""
        stx = ""
        Dim PartySTX As String = ""
        Dim ChargeType As String = MSFTax.TextMatrix(MSFTax.Row, 1).ToString.ToUpper
        ' Only the first two characters of each tax number are compared. A number shorter than two
        ' characters leaves its prefix empty, and the row then stays editable.
        If StxNo.Trim.Length > 1 Then stx = StxNo.Trim.Substring(0, 2).Trim

        sdsr = New DataSet
        sql = "select other5 from mstledger where lednme=@lednme"
        sdap = New SqlDataAdapter(sql, ConCommit)
        sdap.SelectCommand.Parameters.AddWithValue("@lednme", gridtxtpartynm.TextBox1.Text)
        sdap.Fill(sdsr)
        If sdsr.Tables(0).Rows.Count > 0 Then PStx = sdsr.Tables(0).Rows(0).Item(0).ToString
        If PStx.Trim.Length > 1 Then PartySTX = PStx.Trim.Substring(0, 2).Trim

        ' Matching prefixes lock IGST rows, and differing prefixes lock SGST and CGST rows. For
        ' example, prefixes "27" and "29" zero and lock a CGST row.
        If stx = "" OrElse PartySTX = "" Then

        ElseIf stx = PartySTX Then
            If ChargeType = "IGST" OrElse ChargeType = "IGST." Then
                MSFTax.TextMatrix(MRow, 3) = 0
                MSFTax.TextMatrix(MRow, 4) = 0
                GSTEnabled = False
            End If

        Else
            If ChargeType = "SGST" OrElse ChargeType = "SGST." OrElse ChargeType = "CGST" OrElse ChargeType = "CGST." Then
                MSFTax.TextMatrix(MRow, 3) = 0
                MSFTax.TextMatrix(MRow, 4) = 0
                GSTEnabled = False
            End If

        End If
        GSTEnabled = GSTEnabled

    End Function
    Private Sub SetTextBox1()

        TxtSet1.Left = MSFTax.Left + MSFTax.CellLeft / 15
        TxtSet1.Top = MSFTax.Top + MSFTax.CellTop / 15
        TxtSet1.Height = MSFTax.CellHeight / 15
        TxtSet1.Width = MSFTax.CellWidth / 15
        TxtSet1.Visible = True

        If GSTEnabled(MSFTax.Row) = False Then
            TxtSet1.ReadOnly = True
        Else
            TxtSet1.ReadOnly = False
        End If
        TxtSet1.Focus()

        TxtSet1.Text = MSFTax.Text
        SendKeys.Send("{home}+{end}")
    End Sub
    Private Sub SetTextBox2()

        TxtSetJv.Left = MSF001.Left + MSF001.CellLeft / 15
        TxtSetJv.Top = MSF001.Top + MSF001.CellTop / 15
        TxtSetJv.Height = MSF001.CellHeight / 15
        TxtSetJv.Width = MSF001.CellWidth / 15
        TxtSetJv.Visible = True

        TxtSetJv.Focus()

        TxtSetJv.Text = MSF001.Text
        SendKeys.Send("{home}+{end}")
    End Sub

    Public Sub AllHide()
        chksaveprint.Hide()
        lblprint.Hide()
        cmbprint.Hide()
        LbbillAmtRmk.Visible = False
        TxtBillAmtRmk.Visible = False
        If ADminlog = False Then

            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = False
        End If
    End Sub

    Public Sub AllShow()
        chksaveprint.Show()
        lblprint.Show()
        cmbprint.Show()
        If ADminlog = False Then
            gridtxtentno.Visible = False
        Else
            gridtxtentno.Visible = True
        End If
    End Sub
#End Region
End Class
End Namespace
