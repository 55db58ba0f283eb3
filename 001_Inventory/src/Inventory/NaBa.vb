Namespace Inventory
    ''' <summary>
    ''' The object Module1 creates at start-up as nb. Nothing in the program reads a member of it,
    ''' so the class holds none.
    ''' </summary>
    Public Class NaBa
    End Class
End Namespace
