<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebubIL
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDubug1 = New System.Windows.Forms.TextBox()
        Me.txtDebug2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtDubug1
        '
        Me.txtDubug1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtDubug1.Location = New System.Drawing.Point(12, 12)
        Me.txtDubug1.Multiline = True
        Me.txtDubug1.Name = "txtDubug1"
        Me.txtDubug1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDubug1.Size = New System.Drawing.Size(373, 542)
        Me.txtDubug1.TabIndex = 0
        '
        'txtDebug2
        '
        Me.txtDebug2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtDebug2.Location = New System.Drawing.Point(391, 12)
        Me.txtDebug2.Multiline = True
        Me.txtDebug2.Name = "txtDebug2"
        Me.txtDebug2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDebug2.Size = New System.Drawing.Size(386, 542)
        Me.txtDebug2.TabIndex = 1
        '
        'frmDebubIL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 566)
        Me.Controls.Add(Me.txtDebug2)
        Me.Controls.Add(Me.txtDubug1)
        Me.Name = "frmDebubIL"
        Me.Text = "frmDebubIL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDubug1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDebug2 As System.Windows.Forms.TextBox
End Class
