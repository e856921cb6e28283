<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sprachwahl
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonDeutsch = New System.Windows.Forms.Button()
        Me.ButtonEnglish = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Bitte wählen Sie Ihre Sprache / Please choose your language"
        '
        'ButtonDeutsch
        '
        Me.ButtonDeutsch.Location = New System.Drawing.Point(60, 60)
        Me.ButtonDeutsch.Name = "ButtonDeutsch"
        Me.ButtonDeutsch.Size = New System.Drawing.Size(90, 25)
        Me.ButtonDeutsch.TabIndex = 1
        Me.ButtonDeutsch.Text = "Deutsch"
        Me.ButtonDeutsch.UseVisualStyleBackColor = True
        '
        'ButtonEnglish
        '
        Me.ButtonEnglish.Location = New System.Drawing.Point(200, 60)
        Me.ButtonEnglish.Name = "ButtonEnglish"
        Me.ButtonEnglish.Size = New System.Drawing.Size(90, 25)
        Me.ButtonEnglish.TabIndex = 2
        Me.ButtonEnglish.Text = "English"
        Me.ButtonEnglish.UseVisualStyleBackColor = True
        '
        'Sprachwahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(360, 130)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonEnglish)
        Me.Controls.Add(Me.ButtonDeutsch)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.Name = "Sprachwahl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sprache / Language"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonDeutsch As System.Windows.Forms.Button
    Friend WithEvents ButtonEnglish As System.Windows.Forms.Button

End Class
