<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDentaku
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDentaku))
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(13, 178)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(152, 29)
        Me.Button18.TabIndex = 37
        Me.Button18.TabStop = False
        Me.Button18.Text = "OK"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(92, 142)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(70, 29)
        Me.Button17.TabIndex = 36
        Me.Button17.TabStop = False
        Me.Button17.Text = "C"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(169, 142)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(72, 29)
        Me.Button16.TabIndex = 35
        Me.Button16.TabStop = False
        Me.Button16.Text = "="
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Button15.Location = New System.Drawing.Point(248, 142)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(65, 29)
        Me.Button15.TabIndex = 34
        Me.Button15.TabStop = False
        Me.Button15.Text = "+"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(248, 106)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(65, 29)
        Me.Button14.TabIndex = 33
        Me.Button14.TabStop = False
        Me.Button14.Text = "-"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(248, 70)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(65, 29)
        Me.Button13.TabIndex = 32
        Me.Button13.TabStop = False
        Me.Button13.Text = "*"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(248, 35)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(65, 29)
        Me.Button12.TabIndex = 31
        Me.Button12.TabStop = False
        Me.Button12.Text = "/"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(169, 35)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(72, 29)
        Me.Button11.TabIndex = 30
        Me.Button11.TabStop = False
        Me.Button11.Text = "9"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(92, 35)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(72, 29)
        Me.Button10.TabIndex = 29
        Me.Button10.TabStop = False
        Me.Button10.Text = "8"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(13, 35)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(72, 29)
        Me.Button9.TabIndex = 28
        Me.Button9.TabStop = False
        Me.Button9.Text = "7"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(169, 70)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(72, 29)
        Me.Button8.TabIndex = 27
        Me.Button8.TabStop = False
        Me.Button8.Text = "6"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(92, 70)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(70, 29)
        Me.Button7.TabIndex = 26
        Me.Button7.TabStop = False
        Me.Button7.Text = "5"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(13, 70)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(72, 29)
        Me.Button6.TabIndex = 25
        Me.Button6.TabStop = False
        Me.Button6.Text = "4"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(169, 106)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(72, 29)
        Me.Button5.TabIndex = 24
        Me.Button5.TabStop = False
        Me.Button5.Text = "3"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(92, 106)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(70, 29)
        Me.Button4.TabIndex = 23
        Me.Button4.TabStop = False
        Me.Button4.Text = "2"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(13, 106)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 29)
        Me.Button3.TabIndex = 22
        Me.Button3.TabStop = False
        Me.Button3.Text = "1"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(13, 142)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 29)
        Me.Button2.TabIndex = 21
        Me.Button2.TabStop = False
        Me.Button2.Text = "0"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(13, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(301, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(169, 178)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(143, 29)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "入力"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmDentaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 218)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDentaku"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "電卓"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
