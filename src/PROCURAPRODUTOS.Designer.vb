<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PROCURAPRODUTOS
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
        Me.TxtDescrição = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridViewProcuraProduto = New System.Windows.Forms.DataGridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Descrição :"
        '
        'TxtDescrição
        '
        Me.TxtDescrição.Location = New System.Drawing.Point(80, 12)
        Me.TxtDescrição.Name = "TxtDescrição"
        Me.TxtDescrição.Size = New System.Drawing.Size(311, 20)
        Me.TxtDescrição.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(397, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Procurar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridViewProcuraProduto
        '
        Me.DataGridViewProcuraProduto.AllowUserToAddRows = False
        Me.DataGridViewProcuraProduto.AllowUserToDeleteRows = False
        Me.DataGridViewProcuraProduto.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewProcuraProduto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProcuraProduto.Location = New System.Drawing.Point(12, 39)
        Me.DataGridViewProcuraProduto.MultiSelect = False
        Me.DataGridViewProcuraProduto.Name = "DataGridViewProcuraProduto"
        Me.DataGridViewProcuraProduto.ReadOnly = True
        Me.DataGridViewProcuraProduto.RowHeadersVisible = False
        Me.DataGridViewProcuraProduto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewProcuraProduto.Size = New System.Drawing.Size(460, 250)
        Me.DataGridViewProcuraProduto.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(397, 295)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 295)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Estoque nas Filiais"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'PROCURAPRODUTOS
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 330)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtDescrição)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DataGridViewProcuraProduto)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PROCURAPRODUTOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procurar Produtos"
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxtDescrição As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents DataGridViewProcuraProduto As DataGridView
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
End Class
