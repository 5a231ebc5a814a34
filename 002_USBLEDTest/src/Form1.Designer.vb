<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form1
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
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LED1 = New System.Windows.Forms.RadioButton()
        Me.LED2 = New System.Windows.Forms.RadioButton()
        Me.Flasher = New System.Windows.Forms.RadioButton()
        Me.LEDsOFF = New System.Windows.Forms.RadioButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(23, 49)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(271, 38)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LED1
        '
        Me.LED1.AutoSize = True
        Me.LED1.Location = New System.Drawing.Point(253, 12)
        Me.LED1.Name = "LED1"
        Me.LED1.Size = New System.Drawing.Size(52, 17)
        Me.LED1.TabIndex = 5
        Me.LED1.TabStop = True
        Me.LED1.Text = "LED1"
        Me.LED1.UseVisualStyleBackColor = True
        '
        'LED2
        '
        Me.LED2.AutoSize = True
        Me.LED2.Location = New System.Drawing.Point(178, 12)
        Me.LED2.Name = "LED2"
        Me.LED2.Size = New System.Drawing.Size(52, 17)
        Me.LED2.TabIndex = 6
        Me.LED2.TabStop = True
        Me.LED2.Text = "LED2"
        Me.LED2.UseVisualStyleBackColor = True
        '
        'Flasher
        '
        Me.Flasher.AutoSize = True
        Me.Flasher.Location = New System.Drawing.Point(103, 12)
        Me.Flasher.Name = "Flasher"
        Me.Flasher.Size = New System.Drawing.Size(59, 17)
        Me.Flasher.TabIndex = 7
        Me.Flasher.TabStop = True
        Me.Flasher.Text = "Flasher"
        Me.Flasher.UseVisualStyleBackColor = True
        '
        'LEDsOFF
        '
        Me.LEDsOFF.AutoSize = True
        Me.LEDsOFF.Location = New System.Drawing.Point(12, 12)
        Me.LEDsOFF.Name = "LEDsOFF"
        Me.LEDsOFF.Size = New System.Drawing.Size(74, 17)
        Me.LEDsOFF.TabIndex = 8
        Me.LEDsOFF.TabStop = True
        Me.LEDsOFF.Text = "LEDs OFF"
        Me.LEDsOFF.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.Red
        Me.TextBox2.Location = New System.Drawing.Point(23, 93)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox2.Size = New System.Drawing.Size(271, 38)
        Me.TextBox2.TabIndex = 9
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(317, 144)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.LEDsOFF)
        Me.Controls.Add(Me.Flasher)
        Me.Controls.Add(Me.LED2)
        Me.Controls.Add(Me.LED1)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LED1 As System.Windows.Forms.RadioButton
    Friend WithEvents LED2 As System.Windows.Forms.RadioButton
    Friend WithEvents Flasher As System.Windows.Forms.RadioButton
    Friend WithEvents LEDsOFF As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

End Class
