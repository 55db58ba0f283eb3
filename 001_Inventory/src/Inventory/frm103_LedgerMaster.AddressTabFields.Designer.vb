Namespace Inventory
Partial Class frm103_LedgerMaster
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    Friend WithEvents lbname As System.Windows.Forms.Label
    Friend WithEvents txtlegnme As System.Windows.Forms.TextBox
    Friend WithEvents txtaliase As System.Windows.Forms.TextBox
    Friend WithEvents lbalias As System.Windows.Forms.Label
    Friend WithEvents lbaccttype As System.Windows.Forms.Label
    Friend WithEvents lblgroup As System.Windows.Forms.Label
    Friend WithEvents lbsubgroup As System.Windows.Forms.Label
    Friend WithEvents comboacctype As System.Windows.Forms.ComboBox
    Friend WithEvents tbc As System.Windows.Forms.TabControl
    Friend WithEvents tbpaddreg As System.Windows.Forms.TabPage
    Friend WithEvents tbpotherdetail As System.Windows.Forms.TabPage
    Friend WithEvents txtcity As System.Windows.Forms.TextBox
    Friend WithEvents lbcity As System.Windows.Forms.Label
    Friend WithEvents txtstate As System.Windows.Forms.TextBox
    Friend WithEvents lbstate As System.Windows.Forms.Label
    Friend WithEvents txtdistrict As System.Windows.Forms.TextBox
    Friend WithEvents lbdistrict As System.Windows.Forms.Label
    Friend WithEvents txtaddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtaddress1 As System.Windows.Forms.TextBox
    Friend WithEvents lbaddress As System.Windows.Forms.Label
    Friend WithEvents txtmobile As System.Windows.Forms.TextBox
    Friend WithEvents lbmobile As System.Windows.Forms.Label
    Friend WithEvents txtphone As System.Windows.Forms.TextBox
    Friend WithEvents lbphone As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents lbemail As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtcst As System.Windows.Forms.TextBox
    Friend WithEvents txtgst As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtpanno As System.Windows.Forms.TextBox
    Friend WithEvents lbpanno As System.Windows.Forms.Label
    Friend WithEvents txtstax As System.Windows.Forms.TextBox
    Friend WithEvents txtother As System.Windows.Forms.TextBox
    Friend WithEvents lbother As System.Windows.Forms.Label
    Friend WithEvents tbpaccper As System.Windows.Forms.TabPage
    Friend WithEvents txtbankdet As System.Windows.Forms.TextBox
    Friend WithEvents lbbankdet As System.Windows.Forms.Label
    Friend WithEvents txtrefname As System.Windows.Forms.TextBox
    Friend WithEvents lbrefname As System.Windows.Forms.Label
    Friend WithEvents txtauthname As System.Windows.Forms.TextBox
    Friend WithEvents lbauthname As System.Windows.Forms.Label
#End Region
End Class
End Namespace
