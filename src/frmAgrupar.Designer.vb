<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAgrupar
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NúmeroPedido = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListaDePedidos = New System.Windows.Forms.ListBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido:"
        '
        'NúmeroPedido
        '
        Me.NúmeroPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NúmeroPedido.Location = New System.Drawing.Point(80, 28)
        Me.NúmeroPedido.Name = "NúmeroPedido"
        Me.NúmeroPedido.Size = New System.Drawing.Size(129, 26)
        Me.NúmeroPedido.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(215, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 26)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Incluir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ListaDePedidos
        '
        Me.ListaDePedidos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListaDePedidos.FormattingEnabled = True
        Me.ListaDePedidos.ItemHeight = 20
        Me.ListaDePedidos.Location = New System.Drawing.Point(80, 60)
        Me.ListaDePedidos.Name = "ListaDePedidos"
        Me.ListaDePedidos.Size = New System.Drawing.Size(129, 124)
        Me.ListaDePedidos.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Confirma__1_
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(16, 203)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(69, 54)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Agrupar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.Sair__1_
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(237, 203)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(69, 54)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Sair"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(215, 158)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(47, 26)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Limpar"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'FrmAgrupar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(318, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ListaDePedidos)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.NúmeroPedido)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmAgrupar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Agrupar pedidos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NúmeroPedido As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListaDePedidos As System.Windows.Forms.ListBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
