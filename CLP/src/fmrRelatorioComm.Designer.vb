<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmrRelatorioComm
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

	Friend WithEvents Timer As System.Windows.Forms.Timer
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents TextBox1 As System.Windows.Forms.RichTextBox
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmrRelatorioComm))
		Me.Timer = New System.Windows.Forms.Timer(Me.components)
		Me.Button1 = New System.Windows.Forms.Button()
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.TextBox1 = New System.Windows.Forms.RichTextBox()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.SuspendLayout()
		'
		'Button1
		'
		Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(409, 282)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(69, 23)
		Me.Button1.TabIndex = 13
		Me.Button1.Text = "&OK"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(12, 262)
		Me.ProgressBar1.MarqueeAnimationSpeed = 50
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(466, 14)
		Me.ProgressBar1.Step = 1
		Me.ProgressBar1.TabIndex = 14
		'
		'TextBox1
		'
		Me.TextBox1.AutoWordSelection = True
		Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBox1.Location = New System.Drawing.Point(12, 12)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(466, 235)
		Me.TextBox1.TabIndex = 15
		Me.TextBox1.Text = ""
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(Resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "ERRO.ico")
		Me.ImageList1.Images.SetKeyName(1, "OK.ico")
		'
		'fmrRelatorioComm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
		Me.ClientSize = New System.Drawing.Size(490, 316)
		Me.ControlBox = False
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.Button1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(Resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "fmrRelatorioComm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Log de eventos"
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub
End Class
