<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPedidosPagos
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
        Me.txtnúmeropedido = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtValorPedido = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.lblSituação = New System.Windows.Forms.Label()
        Me.BtnFechar = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido:"
        '
        'txtnúmeropedido
        '
        Me.txtnúmeropedido.Location = New System.Drawing.Point(61, 12)
        Me.txtnúmeropedido.Name = "txtnúmeropedido"
        Me.txtnúmeropedido.ReadOnly = True
        Me.txtnúmeropedido.Size = New System.Drawing.Size(100, 20)
        Me.txtnúmeropedido.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(180, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Valor:"
        '
        'TxtValorPedido
        '
        Me.TxtValorPedido.Location = New System.Drawing.Point(220, 12)
        Me.TxtValorPedido.Name = "TxtValorPedido"
        Me.TxtValorPedido.ReadOnly = True
        Me.TxtValorPedido.Size = New System.Drawing.Size(100, 20)
        Me.TxtValorPedido.TabIndex = 3
        Me.TxtValorPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 42)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(460, 180)
        Me.DataGridView1.TabIndex = 4
        '
        'lblSituação
        '
        Me.lblSituação.AutoSize = True
        Me.lblSituação.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSituação.Location = New System.Drawing.Point(12, 236)
        Me.lblSituação.Name = "lblSituação"
        Me.lblSituação.Size = New System.Drawing.Size(0, 13)
        Me.lblSituação.TabIndex = 5
        '
        'BtnFechar
        '
        Me.BtnFechar.Location = New System.Drawing.Point(397, 230)
        Me.BtnFechar.Name = "BtnFechar"
        Me.BtnFechar.Size = New System.Drawing.Size(75, 30)
        Me.BtnFechar.TabIndex = 6
        Me.BtnFechar.Text = "Fechar"
        Me.BtnFechar.UseVisualStyleBackColor = True
        '
        'FrmPedidosPagos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 272)
        Me.Controls.Add(Me.BtnFechar)
        Me.Controls.Add(Me.lblSituação)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TxtValorPedido)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtnúmeropedido)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPedidosPagos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pedidos Pagos"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtnúmeropedido As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtValorPedido As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblSituação As System.Windows.Forms.Label
    Friend WithEvents BtnFechar As System.Windows.Forms.Button
End Class
