<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalculoFreteVolumes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalculoFreteVolumes))
        Me.txtcomprimento = New System.Windows.Forms.TextBox()
        Me.lblComprimento = New System.Windows.Forms.Label()
        Me.txtLargura = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtAltura = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtPesoCubagem = New System.Windows.Forms.TextBox()
        Me.TxtCubagem = New System.Windows.Forms.TextBox()
        Me.TxtPeso = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtcomprimento
        '
        Me.txtcomprimento.Location = New System.Drawing.Point(112, 85)
        Me.txtcomprimento.Name = "txtcomprimento"
        Me.txtcomprimento.Size = New System.Drawing.Size(86, 20)
        Me.txtcomprimento.TabIndex = 52
        Me.txtcomprimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblComprimento
        '
        Me.lblComprimento.AutoSize = True
        Me.lblComprimento.Location = New System.Drawing.Point(12, 92)
        Me.lblComprimento.Name = "lblComprimento"
        Me.lblComprimento.Size = New System.Drawing.Size(50, 13)
        Me.lblComprimento.TabIndex = 59
        Me.lblComprimento.Text = "Comprim."
        '
        'txtLargura
        '
        Me.txtLargura.Location = New System.Drawing.Point(112, 59)
        Me.txtLargura.Name = "txtLargura"
        Me.txtLargura.Size = New System.Drawing.Size(86, 20)
        Me.txtLargura.TabIndex = 51
        Me.txtLargura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(13, 66)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 13)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "Largura"
        '
        'txtAltura
        '
        Me.txtAltura.Location = New System.Drawing.Point(112, 33)
        Me.txtAltura.Name = "txtAltura"
        Me.txtAltura.Size = New System.Drawing.Size(86, 20)
        Me.txtAltura.TabIndex = 50
        Me.txtAltura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 36)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "Altura"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 13)
        Me.Label10.TabIndex = 56
        Me.Label10.Text = "Peso Cúbico"
        '
        'TxtPesoCubagem
        '
        Me.TxtPesoCubagem.Location = New System.Drawing.Point(112, 137)
        Me.TxtPesoCubagem.Name = "TxtPesoCubagem"
        Me.TxtPesoCubagem.Size = New System.Drawing.Size(86, 20)
        Me.TxtPesoCubagem.TabIndex = 55
        Me.TxtPesoCubagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCubagem
        '
        Me.TxtCubagem.Location = New System.Drawing.Point(112, 111)
        Me.TxtCubagem.Name = "TxtCubagem"
        Me.TxtCubagem.Size = New System.Drawing.Size(86, 20)
        Me.TxtCubagem.TabIndex = 54
        Me.TxtCubagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPeso
        '
        Me.TxtPeso.Enabled = False
        Me.TxtPeso.Location = New System.Drawing.Point(112, 7)
        Me.TxtPeso.Name = "TxtPeso"
        Me.TxtPeso.Size = New System.Drawing.Size(86, 20)
        Me.TxtPeso.TabIndex = 49
        Me.TxtPeso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "Cubagem"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(13, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 48
        Me.Label15.Text = "Peso "
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 182)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 50)
        Me.Button1.TabIndex = 60
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(123, 182)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 50)
        Me.Button2.TabIndex = 61
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CalculoFreteVolumes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(218, 247)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtcomprimento)
        Me.Controls.Add(Me.lblComprimento)
        Me.Controls.Add(Me.txtLargura)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtAltura)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtPesoCubagem)
        Me.Controls.Add(Me.TxtCubagem)
        Me.Controls.Add(Me.TxtPeso)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label15)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CalculoFreteVolumes"
        Me.Text = "Volumes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtcomprimento As TextBox
    Friend WithEvents lblComprimento As Label
    Friend WithEvents txtLargura As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtAltura As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents TxtPesoCubagem As TextBox
    Friend WithEvents TxtCubagem As TextBox
    Friend WithEvents TxtPeso As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
