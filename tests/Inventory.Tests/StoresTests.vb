Imports Inventory

''' <summary>Issue 9's stores work: issue, issue return and the stock recalculation.</summary>
<Collection("Inventory")>
Public Class StoresTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        Stores.Items(host)
    End Sub

    <Fact>
    Public Sub Issue_takes_the_passed_stock_first_in_first_out()
        Dim stock As Double
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   stock = CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501"))
                   Entries.Issue(main)
                   LogOff(main)
               End Sub)
        Dim issue As String = "(select max(EntNo) from TrnIssue)"
        Assert.Equal(3.0, CDbl(host.Scalar("select sum(Issue) from TrnSubIssueL where EntNo = " & issue)))
        Assert.Equal(stock - 3, CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501")))
        ' The lot it drew from is the oldest MIN line of the item with stock left.
        Assert.Equal(CLng(host.Scalar("select min(EntNo) from TrnMINL where CdItem = 501 and ApprovedQty > 0")), CLng(host.Scalar("select min(MinNo) from TrnSubIssueL where EntNo = " & issue)))
    End Sub
End Class
