' KS002: the Inventory program's own helper library (not in the first commit), written from its callers.
' These types are only declared by the program (Module1), never used: empty classes.
Namespace KS002

    Public Class OASysApp
    End Class

    Public Class Databases
    End Class

    Public Class StkMovs
    End Class

    Public Class StkMov
    End Class

End Namespace
