<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInterrupt
#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents cmd_INT90h As System.Windows.Forms.Button
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(components)
        Me.cmd_INT90h = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(components)
        Me.cmd_INT91h = New System.Windows.Forms.Button
        Me.cmd_INT92h = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmd_INT90h
        '
        Me.cmd_INT90h.AllowDrop = True
        Me.cmd_INT90h.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_INT90h.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_INT90h.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_INT90h.Location = New System.Drawing.Point(12, 12)
        Me.cmd_INT90h.Name = "cmd_INT90h"
        Me.cmd_INT90h.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_INT90h.Size = New System.Drawing.Size(265, 31)
        Me.cmd_INT90h.TabIndex = 2
        Me.cmd_INT90h.Text = "Botón 1"
        Me.cmd_INT90h.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_INT90h.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'cmd_INT91h
        '
        Me.cmd_INT91h.AllowDrop = True
        Me.cmd_INT91h.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_INT91h.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_INT91h.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_INT91h.Location = New System.Drawing.Point(12, 49)
        Me.cmd_INT91h.Name = "cmd_INT91h"
        Me.cmd_INT91h.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_INT91h.Size = New System.Drawing.Size(265, 31)
        Me.cmd_INT91h.TabIndex = 3
        Me.cmd_INT91h.Text = "Botón 2"
        Me.cmd_INT91h.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_INT91h.UseVisualStyleBackColor = False
        '
        'cmd_INT92h
        '
        Me.cmd_INT92h.AllowDrop = True
        Me.cmd_INT92h.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_INT92h.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_INT92h.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_INT92h.Location = New System.Drawing.Point(12, 86)
        Me.cmd_INT92h.Name = "cmd_INT92h"
        Me.cmd_INT92h.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_INT92h.Size = New System.Drawing.Size(265, 31)
        Me.cmd_INT92h.TabIndex = 4
        Me.cmd_INT92h.Text = "Botón 3"
        Me.cmd_INT92h.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_INT92h.UseVisualStyleBackColor = False
        '
        'frmInterrupt
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(293, 130)
        Me.Controls.Add(Me.cmd_INT92h)
        Me.Controls.Add(Me.cmd_INT91h)
        Me.Controls.Add(Me.cmd_INT90h)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmInterrupt"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Generador de Interrupción"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmd_INT91h As System.Windows.Forms.Button
    Public WithEvents cmd_INT92h As System.Windows.Forms.Button
#End Region
End Class
