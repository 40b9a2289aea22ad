<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ladder
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.mnuGeral = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OUTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LINHAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ADDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SUBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DIVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MULToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CTUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CTDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BITToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MOVXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MOVEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RSDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WSDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IHMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.REDEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PULSOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CALLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtComent = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbBlocos = New System.Windows.Forms.ComboBox()
        Me.cmbContatos = New System.Windows.Forms.ComboBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.mnuGeral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(3, 362)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 11)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox1.Visible = False
        Me.TextBox1.WordWrap = False
        '
        'TextBox2
        '
        Me.TextBox2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox2.Location = New System.Drawing.Point(87, 362)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(90, 11)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox2.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox3.Location = New System.Drawing.Point(171, 362)
        Me.TextBox3.MaxLength = 10
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(90, 11)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox3.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox4.Location = New System.Drawing.Point(255, 362)
        Me.TextBox4.MaxLength = 10
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(90, 11)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox4.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox5.Location = New System.Drawing.Point(339, 361)
        Me.TextBox5.MaxLength = 10
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(90, 11)
        Me.TextBox5.TabIndex = 4
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox5.Visible = False
        '
        'mnuGeral
        '
        Me.mnuGeral.AutoSize = False
        Me.mnuGeral.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuGeral.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NAToolStripMenuItem, Me.NFToolStripMenuItem, Me.OUTToolStripMenuItem, Me.LINHAToolStripMenuItem, Me.ToolStripMenuItem2, Me.ADDToolStripMenuItem, Me.SUBToolStripMenuItem, Me.DIVToolStripMenuItem, Me.MULToolStripMenuItem, Me.ToolStripMenuItem1, Me.CTUToolStripMenuItem, Me.CTDToolStripMenuItem, Me.ToolStripMenuItem3, Me.TONToolStripMenuItem, Me.TOFToolStripMenuItem, Me.ToolStripMenuItem4, Me.BITToolStripMenuItem, Me.RSToolStripMenuItem, Me.EQToolStripMenuItem, Me.GTToolStripMenuItem, Me.LTToolStripMenuItem, Me.ToolStripMenuItem5, Me.MOVXToolStripMenuItem, Me.MOVEToolStripMenuItem, Me.RSDToolStripMenuItem, Me.WSDToolStripMenuItem, Me.ToolStripMenuItem6, Me.PIDToolStripMenuItem, Me.IHMToolStripMenuItem, Me.REDEToolStripMenuItem, Me.PULSOToolStripMenuItem, Me.ToolStripMenuItem7, Me.CALLToolStripMenuItem})
        Me.mnuGeral.Name = "ContextMenuStrip1"
        Me.mnuGeral.Size = New System.Drawing.Size(400, 400)
        '
        'NAToolStripMenuItem
        '
        Me.NAToolStripMenuItem.Name = "NAToolStripMenuItem"
        Me.NAToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.NAToolStripMenuItem.Text = "N&A"
        '
        'NFToolStripMenuItem
        '
        Me.NFToolStripMenuItem.Name = "NFToolStripMenuItem"
        Me.NFToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.NFToolStripMenuItem.Text = "N&F"
        '
        'OUTToolStripMenuItem
        '
        Me.OUTToolStripMenuItem.Name = "OUTToolStripMenuItem"
        Me.OUTToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.OUTToolStripMenuItem.Text = "OU&T"
        '
        'LINHAToolStripMenuItem
        '
        Me.LINHAToolStripMenuItem.Name = "LINHAToolStripMenuItem"
        Me.LINHAToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.LINHAToolStripMenuItem.Text = "&LINHA"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(396, 6)
        '
        'ADDToolStripMenuItem
        '
        Me.ADDToolStripMenuItem.Name = "ADDToolStripMenuItem"
        Me.ADDToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ADDToolStripMenuItem.Text = "ADD"
        '
        'SUBToolStripMenuItem
        '
        Me.SUBToolStripMenuItem.Name = "SUBToolStripMenuItem"
        Me.SUBToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.SUBToolStripMenuItem.Text = "SUB"
        '
        'DIVToolStripMenuItem
        '
        Me.DIVToolStripMenuItem.Name = "DIVToolStripMenuItem"
        Me.DIVToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.DIVToolStripMenuItem.Text = "DIV"
        '
        'MULToolStripMenuItem
        '
        Me.MULToolStripMenuItem.Name = "MULToolStripMenuItem"
        Me.MULToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.MULToolStripMenuItem.Text = "MUL"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(396, 6)
        '
        'CTUToolStripMenuItem
        '
        Me.CTUToolStripMenuItem.Name = "CTUToolStripMenuItem"
        Me.CTUToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.CTUToolStripMenuItem.Text = "CTU"
        '
        'CTDToolStripMenuItem
        '
        Me.CTDToolStripMenuItem.Name = "CTDToolStripMenuItem"
        Me.CTDToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.CTDToolStripMenuItem.Text = "CTD"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(396, 6)
        '
        'TONToolStripMenuItem
        '
        Me.TONToolStripMenuItem.Name = "TONToolStripMenuItem"
        Me.TONToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.TONToolStripMenuItem.Text = "TON"
        '
        'TOFToolStripMenuItem
        '
        Me.TOFToolStripMenuItem.Name = "TOFToolStripMenuItem"
        Me.TOFToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.TOFToolStripMenuItem.Text = "TOF"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(396, 6)
        '
        'BITToolStripMenuItem
        '
        Me.BITToolStripMenuItem.Name = "BITToolStripMenuItem"
        Me.BITToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.BITToolStripMenuItem.Text = "BIT"
        '
        'RSToolStripMenuItem
        '
        Me.RSToolStripMenuItem.Name = "RSToolStripMenuItem"
        Me.RSToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.RSToolStripMenuItem.Text = "RS"
        '
        'EQToolStripMenuItem
        '
        Me.EQToolStripMenuItem.Name = "EQToolStripMenuItem"
        Me.EQToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.EQToolStripMenuItem.Text = "EQ"
        '
        'GTToolStripMenuItem
        '
        Me.GTToolStripMenuItem.Name = "GTToolStripMenuItem"
        Me.GTToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.GTToolStripMenuItem.Text = "GT"
        '
        'LTToolStripMenuItem
        '
        Me.LTToolStripMenuItem.Name = "LTToolStripMenuItem"
        Me.LTToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.LTToolStripMenuItem.Text = "LT"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(396, 6)
        '
        'MOVXToolStripMenuItem
        '
        Me.MOVXToolStripMenuItem.Name = "MOVXToolStripMenuItem"
        Me.MOVXToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.MOVXToolStripMenuItem.Text = "MOVX"
        '
        'MOVEToolStripMenuItem
        '
        Me.MOVEToolStripMenuItem.Name = "MOVEToolStripMenuItem"
        Me.MOVEToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.MOVEToolStripMenuItem.Text = "MOVE"
        '
        'RSDToolStripMenuItem
        '
        Me.RSDToolStripMenuItem.Name = "RSDToolStripMenuItem"
        Me.RSDToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.RSDToolStripMenuItem.Text = "RSD"
        '
        'WSDToolStripMenuItem
        '
        Me.WSDToolStripMenuItem.Name = "WSDToolStripMenuItem"
        Me.WSDToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.WSDToolStripMenuItem.Text = "WSD"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(396, 6)
        '
        'PIDToolStripMenuItem
        '
        Me.PIDToolStripMenuItem.Name = "PIDToolStripMenuItem"
        Me.PIDToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.PIDToolStripMenuItem.Text = "PID"
        '
        'IHMToolStripMenuItem
        '
        Me.IHMToolStripMenuItem.Name = "IHMToolStripMenuItem"
        Me.IHMToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.IHMToolStripMenuItem.Text = "IHM"
        '
        'REDEToolStripMenuItem
        '
        Me.REDEToolStripMenuItem.Name = "REDEToolStripMenuItem"
        Me.REDEToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.REDEToolStripMenuItem.Text = "REDE"
        '
        'PULSOToolStripMenuItem
        '
        Me.PULSOToolStripMenuItem.Name = "PULSOToolStripMenuItem"
        Me.PULSOToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.PULSOToolStripMenuItem.Text = "PULSO"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(396, 6)
        '
        'CALLToolStripMenuItem
        '
        Me.CALLToolStripMenuItem.Name = "CALLToolStripMenuItem"
        Me.CALLToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.CALLToolStripMenuItem.Text = "CALL"
        '
        'txtComent
        '
        Me.txtComent.AcceptsReturn = True
        Me.txtComent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtComent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.txtComent.ForeColor = System.Drawing.Color.Green
        Me.txtComent.Location = New System.Drawing.Point(71, 246)
        Me.txtComent.Multiline = True
        Me.txtComent.Name = "txtComent"
        Me.txtComent.Size = New System.Drawing.Size(434, 71)
        Me.txtComent.TabIndex = 5
        Me.txtComent.Visible = False
        '
        'Panel1
        '
        Me.Panel1.CausesValidation = False
        Me.Panel1.Controls.Add(Me.cmbBlocos)
        Me.Panel1.Controls.Add(Me.cmbContatos)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.txtComent)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(589, 376)
        Me.Panel1.TabIndex = 6
        '
        'cmbBlocos
        '
        Me.cmbBlocos.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbBlocos.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbBlocos.DropDownHeight = 350
        Me.cmbBlocos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBlocos.FormattingEnabled = True
        Me.cmbBlocos.IntegralHeight = False
        Me.cmbBlocos.Items.AddRange(New Object() {"ADD", "SUB", "DIV", "MUL", "-----", "CTU", "CTD", "-----", "TON", "TOF", "-----", "RS", "EQ", "GT", "LT", "-----", "MOVE", "RSD", "WSD", "------", "PID", "IHM", "REDE", "PULSO", "------", "CALL"})
        Me.cmbBlocos.Location = New System.Drawing.Point(350, 224)
        Me.cmbBlocos.Name = "cmbBlocos"
        Me.cmbBlocos.Size = New System.Drawing.Size(92, 21)
        Me.cmbBlocos.TabIndex = 8
        Me.cmbBlocos.Visible = False
        '
        'cmbContatos
        '
        Me.cmbContatos.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbContatos.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbContatos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContatos.FormattingEnabled = True
        Me.cmbContatos.Items.AddRange(New Object() {"NA", "NF", "OUT", "LINHA"})
        Me.cmbContatos.Location = New System.Drawing.Point(350, 197)
        Me.cmbContatos.Name = "cmbContatos"
        Me.cmbContatos.Size = New System.Drawing.Size(92, 21)
        Me.cmbContatos.TabIndex = 7
        Me.cmbContatos.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox6.Location = New System.Drawing.Point(424, 361)
        Me.TextBox6.MaxLength = 10
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(90, 11)
        Me.TextBox6.TabIndex = 6
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox6.Visible = False
        '
        'Timer1
        '
        '
        'TextBox7
        '
        Me.TextBox7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox7.Location = New System.Drawing.Point(246, 165)
        Me.TextBox7.MaxLength = 10
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(90, 11)
        Me.TextBox7.TabIndex = 7
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox7.Visible = False
        '
        'TextBox8
        '
        Me.TextBox8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.TextBox8.Location = New System.Drawing.Point(237, 156)
        Me.TextBox8.MaxLength = 10
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(90, 11)
        Me.TextBox8.TabIndex = 8
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox8.Visible = False
        '
        'Ladder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(2, 2)
        Me.AutoScrollMinSize = New System.Drawing.Size(2, 2)
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CausesValidation = False
        Me.ContextMenuStrip = Me.mnuGeral
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Name = "Ladder"
        Me.Size = New System.Drawing.Size(423, 217)
        Me.mnuGeral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents mnuGeral As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtComent As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents NFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OUTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LINHAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ADDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DIVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MULToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TONToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TOFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EQToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MOVEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RSDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WSDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IHMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents REDEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CALLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbContatos As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmbBlocos As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents BITToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MOVXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PULSOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
