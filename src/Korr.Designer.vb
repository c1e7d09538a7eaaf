<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Korr
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KorrPic = New System.Windows.Forms.PictureBox
        Me.KorrButtonPanel = New System.Windows.Forms.Panel
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.KorrCount = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.HScrollB = New System.Windows.Forms.HScrollBar
        Me.VScrollB = New System.Windows.Forms.VScrollBar
        CType(Me.KorrPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KorrButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KorrPic
        '
        Me.KorrPic.Location = New System.Drawing.Point(2, 2)
        Me.KorrPic.Name = "KorrPic"
        Me.KorrPic.Size = New System.Drawing.Size(707, 356)
        Me.KorrPic.TabIndex = 0
        Me.KorrPic.TabStop = False
        '
        'KorrButtonPanel
        '
        Me.KorrButtonPanel.Controls.Add(Me.Button10)
        Me.KorrButtonPanel.Controls.Add(Me.Button8)
        Me.KorrButtonPanel.Controls.Add(Me.Button6)
        Me.KorrButtonPanel.Controls.Add(Me.Button9)
        Me.KorrButtonPanel.Controls.Add(Me.KorrCount)
        Me.KorrButtonPanel.Controls.Add(Me.Button5)
        Me.KorrButtonPanel.Controls.Add(Me.Button4)
        Me.KorrButtonPanel.Controls.Add(Me.Button3)
        Me.KorrButtonPanel.Controls.Add(Me.Button2)
        Me.KorrButtonPanel.Controls.Add(Me.Button1)
        Me.KorrButtonPanel.Location = New System.Drawing.Point(787, 3)
        Me.KorrButtonPanel.Name = "KorrButtonPanel"
        Me.KorrButtonPanel.Size = New System.Drawing.Size(101, 387)
        Me.KorrButtonPanel.TabIndex = 4
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button10.Location = New System.Drawing.Point(50, 9)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(43, 33)
        Me.Button10.TabIndex = 104
        Me.Button10.Text = "L"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button8.Location = New System.Drawing.Point(2, 9)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(43, 33)
        Me.Button8.TabIndex = 103
        Me.Button8.Text = "L"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(2, 255)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(91, 33)
        Me.Button6.TabIndex = 101
        Me.Button6.Text = "rückgängig"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Enabled = False
        Me.Button9.Location = New System.Drawing.Point(2, 327)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(91, 51)
        Me.Button9.TabIndex = 100
        Me.Button9.Text = "Save"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'KorrCount
        '
        Me.KorrCount.AutoSize = True
        Me.KorrCount.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KorrCount.Location = New System.Drawing.Point(21, 50)
        Me.KorrCount.Name = "KorrCount"
        Me.KorrCount.Size = New System.Drawing.Size(56, 18)
        Me.KorrCount.TabIndex = 99
        Me.KorrCount.Text = "Label1"
        Me.KorrCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(2, 219)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(91, 33)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "OK"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(2, 183)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(91, 33)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "abbrechen"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(2, 147)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(91, 33)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "zurück"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(2, 111)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(91, 33)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "gerade"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(2, 75)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 33)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Neu"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'HScrollB
        '
        Me.HScrollB.Location = New System.Drawing.Point(2, 373)
        Me.HScrollB.Name = "HScrollB"
        Me.HScrollB.Size = New System.Drawing.Size(758, 17)
        Me.HScrollB.TabIndex = 5
        Me.HScrollB.Value = 10
        '
        'VScrollB
        '
        Me.VScrollB.Location = New System.Drawing.Point(762, 2)
        Me.VScrollB.Name = "VScrollB"
        Me.VScrollB.Size = New System.Drawing.Size(17, 366)
        Me.VScrollB.TabIndex = 6
        Me.VScrollB.Value = 10
        '
        'Korr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 405)
        Me.Controls.Add(Me.KorrPic)
        Me.Controls.Add(Me.VScrollB)
        Me.Controls.Add(Me.HScrollB)
        Me.Controls.Add(Me.KorrButtonPanel)
        Me.Name = "Korr"
        Me.Text = "Korr"
        CType(Me.KorrPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KorrButtonPanel.ResumeLayout(False)
        Me.KorrButtonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KorrPic As System.Windows.Forms.PictureBox
    Friend WithEvents KorrButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents HScrollB As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollB As System.Windows.Forms.VScrollBar
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents KorrCount As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
End Class
