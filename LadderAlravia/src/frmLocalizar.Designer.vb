<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocalizar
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtValor = New System.Windows.Forms.TextBox
        Me.rdbEndereco = New System.Windows.Forms.RadioButton
        Me.rdbNome = New System.Windows.Forms.RadioButton
        Me.btnProximo = New System.Windows.Forms.Button
        Me.btnFechar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Localizar:"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(74, 12)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(180, 20)
        Me.txtValor.TabIndex = 0
        '
        'rdbEndereco
        '
        Me.rdbEndereco.AutoSize = True
        Me.rdbEndereco.Checked = True
        Me.rdbEndereco.Location = New System.Drawing.Point(74, 40)
        Me.rdbEndereco.Name = "rdbEndereco"
        Me.rdbEndereco.Size = New System.Drawing.Size(71, 17)
        Me.rdbEndereco.TabIndex = 1
        Me.rdbEndereco.TabStop = True
        Me.rdbEndereco.Text = "Endereço"
        Me.rdbEndereco.UseVisualStyleBackColor = True
        '
        'rdbNome
        '
        Me.rdbNome.AutoSize = True
        Me.rdbNome.Location = New System.Drawing.Point(155, 40)
        Me.rdbNome.Name = "rdbNome"
        Me.rdbNome.Size = New System.Drawing.Size(53, 17)
        Me.rdbNome.TabIndex = 2
        Me.rdbNome.Text = "Nome"
        Me.rdbNome.UseVisualStyleBackColor = True
        '
        'btnProximo
        '
        Me.btnProximo.Location = New System.Drawing.Point(264, 10)
        Me.btnProximo.Name = "btnProximo"
        Me.btnProximo.Size = New System.Drawing.Size(100, 23)
        Me.btnProximo.TabIndex = 3
        Me.btnProximo.Text = "Localizar &próxima"
        Me.btnProximo.UseVisualStyleBackColor = True
        '
        'btnFechar
        '
        Me.btnFechar.Location = New System.Drawing.Point(264, 37)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(100, 23)
        Me.btnFechar.TabIndex = 5
        Me.btnFechar.Text = "&Fechar"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'frmLocalizar
        '
        Me.AcceptButton = Me.btnProximo
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnFechar
        Me.ClientSize = New System.Drawing.Size(376, 72)
        Me.Controls.Add(Me.btnFechar)
        Me.Controls.Add(Me.btnProximo)
        Me.Controls.Add(Me.rdbNome)
        Me.Controls.Add(Me.rdbEndereco)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLocalizar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Localizar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents rdbEndereco As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNome As System.Windows.Forms.RadioButton
    Friend WithEvents btnProximo As System.Windows.Forms.Button
    Friend WithEvents btnFechar As System.Windows.Forms.Button
End Class
