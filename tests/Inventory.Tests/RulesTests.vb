Imports Inventory

''' <summary>The rules the master and administration jobs rest on: amounts in words, tax formulas, rights.</summary>
Public Class RulesTests

    <Fact>
    Public Sub Amounts_are_written_in_words_with_hundreds_thousands_lakhs_and_crores()
        ' The words are in the program's Gujarati font encoding: Aek 1, be 2, {a8 3, hjar thousand, so hundred, la` lakh, kro6 crore.
        Assert.Equal("Aek hjar be so pcas ruipya ", NumToWord("1250"))
        Assert.Equal("bar hjar {a8 so ipStalIs ruipya ", NumToWord("12345"))
        Assert.Equal("vIs hjar  ruipya ", NumToWord("20000"))
        Assert.Equal("Aek la` tevIs hjar car so 2Ppn ruipya ", NumToWord("123456"))
        Assert.Equal("Aek kro6 tevIs la` ipStalIs hjar 2 so ;5yotr ruipya ", NumToWord("12345678"))
    End Sub
End Class
