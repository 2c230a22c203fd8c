Partial Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Friend WithEvents tabelaPedidos As System.Windows.Forms.TabControl
    Friend WithEvents tbPedido1 As System.Windows.Forms.TabPage
    Friend WithEvents tbPedido2 As System.Windows.Forms.TabPage
    Friend WithEvents tbPedido3 As System.Windows.Forms.TabPage
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents picbxQuadroImagemTB1 As PictureBox
    Friend WithEvents cboxVendedorTB1 As ComboBox
    Friend WithEvents cboxOperacaoTB1 As ComboBox
    Friend WithEvents Lbltotal As GroupBox
    Friend WithEvents lblTotalItens As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents lblTotalPedido As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtDescPercentualTB1 As TextBox
    Friend WithEvents txtDescValorTB1 As TextBox
    Friend WithEvents txtNomeCliTB1 As TextBox
    Friend WithEvents txtDescriProdTB1 As TextBox
    Friend WithEvents txtQteEstoqueTB1 As TextBox
    Friend WithEvents txtCodClienteTB1 As TextBox
    Friend WithEvents txtQteProdTB1 As TextBox
    Friend WithEvents txtCodProdTB1 As TextBox
    Friend WithEvents GroupBoxComplemento As GroupBox
    Friend WithEvents txtObsTB1 As RichTextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtCondPagtoTB1 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblNumPedTB1 As Label
    Friend WithEvents txtPedCliTB1 As TextBox
    Friend WithEvents txtPedNumTB1 As TextBox
    Friend WithEvents cboxCondPagtoTB1 As ComboBox
    Friend WithEvents cboxTransporteTB1 As ComboBox
    Friend WithEvents DataGridviewPedido1 As DataGridView
End Class
