Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form

    'New Min Max Rate Fields
End Class
End Namespace
