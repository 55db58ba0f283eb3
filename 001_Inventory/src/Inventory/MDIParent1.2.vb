Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

End Class
End Namespace
