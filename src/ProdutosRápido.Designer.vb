<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProdutosRápido
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCódigo = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblDescrição = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblPreço = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblEstoque = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Código :"
        '
        'TxtCódigo
        '
        Me.TxtCódigo.Location = New System.Drawing.Point(80, 12)
        Me.TxtCódigo.Name = "TxtCódigo"
        Me.TxtCódigo.Size = New System.Drawing.Size(111, 20)
        Me.TxtCódigo.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(197, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Consultar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LblDescrição
        '
        Me.LblDescrição.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDescrição.Location = New System.Drawing.Point(12, 41)
        Me.LblDescrição.Name = "LblDescrição"
        Me.LblDescrição.Size = New System.Drawing.Size(260, 13)
        Me.LblDescrição.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Preço :"
        '
        'LblPreço
        '
        Me.LblPreço.Location = New System.Drawing.Point(80, 63)
        Me.LblPreço.Name = "LblPreço"
        Me.LblPreço.Size = New System.Drawing.Size(111, 13)
        Me.LblPreço.TabIndex = 5
        Me.LblPreço.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Estoque :"
        '
        'LblEstoque
        '
        Me.LblEstoque.Location = New System.Drawing.Point(80, 85)
        Me.LblEstoque.Name = "LblEstoque"
        Me.LblEstoque.Size = New System.Drawing.Size(111, 13)
        Me.LblEstoque.TabIndex = 7
        Me.LblEstoque.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProdutosRápido
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 111)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCódigo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LblDescrição)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblPreço)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LblEstoque)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProdutosRápido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta Rápida de Produtos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxtCódigo As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents LblDescrição As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LblPreço As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LblEstoque As Label
End Class
