<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegister2))
        Me.HeaderLabel2 = New System.Windows.Forms.Label
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.CodeLabel2 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.NoticeLabel2 = New System.Windows.Forms.Label
        Me.FirstHintLabel2 = New System.Windows.Forms.Label
        Me.SecondHintLabel2 = New System.Windows.Forms.Label
        Me.ProductLabel2 = New System.Windows.Forms.Label
        Me.SupportLabel2 = New System.Windows.Forms.Label
        Me.MachineIdTextBox = New System.Windows.Forms.TextBox
        Me.ContactHintLabel2 = New System.Windows.Forms.Label
        Me.SupplierEmailLabel = New System.Windows.Forms.Label
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderLabel2
        '
        Me.HeaderLabel2.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.HeaderLabel2.Location = New System.Drawing.Point(17, 18)
        Me.HeaderLabel2.Name = "Label1"
        Me.HeaderLabel2.Size = New System.Drawing.Size(133, 16)
        Me.HeaderLabel2.TabIndex = 0
        Me.HeaderLabel2.Text = "System Serial Number:"
        Me.HeaderLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeTextBox.Location = New System.Drawing.Point(166, 41)
        Me.CodeTextBox.Name = "TextBox2"
        Me.CodeTextBox.Size = New System.Drawing.Size(152, 22)
        Me.CodeTextBox.TabIndex = 1
        '
        'CodeLabel2
        '
        Me.CodeLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CodeLabel2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.CodeLabel2.Location = New System.Drawing.Point(17, 44)
        Me.CodeLabel2.Name = "Label2"
        Me.CodeLabel2.Size = New System.Drawing.Size(133, 16)
        Me.CodeLabel2.TabIndex = 2
        Me.CodeLabel2.Text = "Registration Number:"
        Me.CodeLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(243, 227)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(166, 227)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "Register"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'NoticeLabel2
        '
        Me.NoticeLabel2.AutoSize = True
        Me.NoticeLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NoticeLabel2.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoticeLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.NoticeLabel2.Location = New System.Drawing.Point(13, 143)
        Me.NoticeLabel2.Name = "Label3"
        Me.NoticeLabel2.Size = New System.Drawing.Size(98, 14)
        Me.NoticeLabel2.TabIndex = 6
        Me.NoticeLabel2.Text = "Send By E-mail"
        '
        'FirstHintLabel2
        '
        Me.FirstHintLabel2.AutoSize = True
        Me.FirstHintLabel2.BackColor = System.Drawing.Color.Transparent
        Me.FirstHintLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstHintLabel2.ForeColor = System.Drawing.Color.Navy
        Me.FirstHintLabel2.Location = New System.Drawing.Point(13, 161)
        Me.FirstHintLabel2.Name = "Label4"
        Me.FirstHintLabel2.Size = New System.Drawing.Size(127, 13)
        Me.FirstHintLabel2.TabIndex = 7
        Me.FirstHintLabel2.Text = "Website for Registration"
        '
        'SecondHintLabel2
        '
        Me.SecondHintLabel2.AutoSize = True
        Me.SecondHintLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SecondHintLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondHintLabel2.ForeColor = System.Drawing.Color.Navy
        Me.SecondHintLabel2.Location = New System.Drawing.Point(13, 181)
        Me.SecondHintLabel2.Name = "Label5"
        Me.SecondHintLabel2.Size = New System.Drawing.Size(187, 13)
        Me.SecondHintLabel2.TabIndex = 8
        Me.SecondHintLabel2.Text = "To get your License Key File (*.pks)"
        '
        'ProductLabel2
        '
        Me.ProductLabel2.AutoSize = True
        Me.ProductLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ProductLabel2.Font = New System.Drawing.Font("Book Antiqua", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductLabel2.Location = New System.Drawing.Point(13, 75)
        Me.ProductLabel2.Name = "Label6"
        Me.ProductLabel2.Size = New System.Drawing.Size(283, 17)
        Me.ProductLabel2.TabIndex = 9
        Me.ProductLabel2.Text = "Please send the above information to"
        '
        'SupportLabel2
        '
        Me.SupportLabel2.AutoSize = True
        Me.SupportLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SupportLabel2.Font = New System.Drawing.Font("Book Antiqua", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupportLabel2.Location = New System.Drawing.Point(13, 93)
        Me.SupportLabel2.Name = "Label7"
        Me.SupportLabel2.Size = New System.Drawing.Size(297, 17)
        Me.SupportLabel2.TabIndex = 10
        Me.SupportLabel2.Text = "With Registration Number for Registration."
        '
        'MachineIdTextBox
        '
        Me.MachineIdTextBox.BackColor = System.Drawing.Color.AliceBlue
        Me.MachineIdTextBox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MachineIdTextBox.Location = New System.Drawing.Point(166, 15)
        Me.MachineIdTextBox.Name = "TextBox1"
        Me.MachineIdTextBox.ReadOnly = True
        Me.MachineIdTextBox.Size = New System.Drawing.Size(152, 22)
        Me.MachineIdTextBox.TabIndex = 4
        '
        'ContactHintLabel2
        '
        Me.ContactHintLabel2.AutoSize = True
        Me.ContactHintLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ContactHintLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactHintLabel2.ForeColor = System.Drawing.Color.Navy
        Me.ContactHintLabel2.Location = New System.Drawing.Point(13, 201)
        Me.ContactHintLabel2.Name = "Label9"
        Me.ContactHintLabel2.Size = New System.Drawing.Size(114, 13)
        Me.ContactHintLabel2.TabIndex = 12
        Me.ContactHintLabel2.Text = "formatnumber(888888888)"
        '
        'SupplierEmailLabel
        '
        Me.SupplierEmailLabel.AutoSize = True
        Me.SupplierEmailLabel.BackColor = System.Drawing.Color.Transparent
        Me.SupplierEmailLabel.Font = New System.Drawing.Font("Book Antiqua", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupplierEmailLabel.Location = New System.Drawing.Point(13, 110)
        Me.SupplierEmailLabel.Name = "Label8"
        Me.SupplierEmailLabel.Size = New System.Drawing.Size(82, 17)
        Me.SupplierEmailLabel.TabIndex = 13
        Me.SupplierEmailLabel.Text = "info@email.com"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoPictureBox.ErrorImage = Nothing
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(242, 178)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(81, 25)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 14
        Me.LogoPictureBox.TabStop = False
        '
        'frmRegister2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(333, 259)
        Me.ControlBox = False
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.SupplierEmailLabel)
        Me.Controls.Add(Me.ContactHintLabel2)
        Me.Controls.Add(Me.SupportLabel2)
        Me.Controls.Add(Me.ProductLabel2)
        Me.Controls.Add(Me.SecondHintLabel2)
        Me.Controls.Add(Me.FirstHintLabel2)
        Me.Controls.Add(Me.NoticeLabel2)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.CodeTextBox)
        Me.Controls.Add(Me.CodeLabel2)
        Me.Controls.Add(Me.MachineIdTextBox)
        Me.Controls.Add(Me.HeaderLabel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmRegister2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration"
        Me.TopMost = True
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderLabel2 As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents NoticeLabel2 As System.Windows.Forms.Label
    Friend WithEvents FirstHintLabel2 As System.Windows.Forms.Label
    Friend WithEvents SecondHintLabel2 As System.Windows.Forms.Label
    Friend WithEvents ProductLabel2 As System.Windows.Forms.Label
    Friend WithEvents SupportLabel2 As System.Windows.Forms.Label
    Friend WithEvents MachineIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactHintLabel2 As System.Windows.Forms.Label
    Friend WithEvents SupplierEmailLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
End Class
