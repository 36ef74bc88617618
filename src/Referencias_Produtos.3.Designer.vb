Partial Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Group_FORMULA As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Maskedcnpj As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtnome As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents txtfone As System.Windows.Forms.Label
    Friend WithEvents txttelefone As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtlanc As System.Windows.Forms.TextBox
    Friend WithEvents lbdown As System.Windows.Forms.Label
    Friend WithEvents lbmedia As System.Windows.Forms.Label
    Friend WithEvents lbmax As System.Windows.Forms.Label
    Friend WithEvents lbvelocidade As System.Windows.Forms.Label
    Friend WithEvents lbbaixado As System.Windows.Forms.Label
    Friend WithEvents lbtamanho As System.Windows.Forms.Label
    Friend WithEvents lbrestante As System.Windows.Forms.Label
    Friend WithEvents lbdecorrido As System.Windows.Forms.Label
    Friend WithEvents groupimg As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents lbdesc As System.Windows.Forms.Label
    Friend WithEvents lbprod As System.Windows.Forms.Label
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents Label22 As System.Windows.Forms.Label
End Class
