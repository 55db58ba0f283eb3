Namespace Inventory
Partial Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

End Class
End Namespace
