<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSalvaProjeto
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
        Me.txtNomeProjeto = New System.Windows.Forms.TextBox
        Me.txtLocal = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSalvar = New System.Windows.Forms.Button
        Me.btnCalcelar = New System.Windows.Forms.Button
        Me.btnLocal = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(38, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome"
        '
        'txtNomeProjeto
        '
        Me.txtNomeProjeto.Location = New System.Drawing.Point(79, 21)
        Me.txtNomeProjeto.MaxLength = 50
        Me.txtNomeProjeto.Name = "txtNomeProjeto"
        Me.txtNomeProjeto.Size = New System.Drawing.Size(165, 20)
        Me.txtNomeProjeto.TabIndex = 0
        '
        'txtLocal
        '
        Me.txtLocal.Location = New System.Drawing.Point(79, 47)
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.ReadOnly = True
        Me.txtLocal.Size = New System.Drawing.Size(299, 20)
        Me.txtLocal.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Local"
        '
        'btnSalvar
        '
        Me.btnSalvar.Location = New System.Drawing.Point(244, 89)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(75, 23)
        Me.btnSalvar.TabIndex = 3
        Me.btnSalvar.Text = "&Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'btnCalcelar
        '
        Me.btnCalcelar.Location = New System.Drawing.Point(325, 89)
        Me.btnCalcelar.Name = "btnCalcelar"
        Me.btnCalcelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCalcelar.TabIndex = 4
        Me.btnCalcelar.Text = "&Cancelar"
        Me.btnCalcelar.UseVisualStyleBackColor = True
        '
        'btnLocal
        '
        Me.btnLocal.Location = New System.Drawing.Point(376, 47)
        Me.btnLocal.Name = "btnLocal"
        Me.btnLocal.Size = New System.Drawing.Size(24, 19)
        Me.btnLocal.TabIndex = 2
        Me.btnLocal.Text = "..."
        Me.btnLocal.UseVisualStyleBackColor = True
        '
        'frmSalvaProjeto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 128)
        Me.Controls.Add(Me.btnLocal)
        Me.Controls.Add(Me.btnCalcelar)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.txtLocal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNomeProjeto)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSalvaProjeto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Salvar Projeto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNomeProjeto As System.Windows.Forms.TextBox
    Friend WithEvents txtLocal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnCalcelar As System.Windows.Forms.Button
    Friend WithEvents btnLocal As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
