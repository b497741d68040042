<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.YesButton = New System.Windows.Forms.RadioButton()
        Me.NoButton = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nextB = New System.Windows.Forms.Button()
        Me.QuitB = New System.Windows.Forms.Button()
        Me.prevB = New System.Windows.Forms.Button()
        Me.LicenseText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DateText = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'YesButton
        '
        Me.YesButton.AutoSize = True
        Me.YesButton.BackColor = System.Drawing.Color.Transparent
        Me.YesButton.Location = New System.Drawing.Point(219, 61)
        Me.YesButton.Name = "YesButton"
        Me.YesButton.Size = New System.Drawing.Size(46, 17)
        Me.YesButton.TabIndex = 0
        Me.YesButton.TabStop = True
        Me.YesButton.Text = "Yes"
        Me.YesButton.UseVisualStyleBackColor = False
        '
        'NoButton
        '
        Me.NoButton.AutoSize = True
        Me.NoButton.BackColor = System.Drawing.Color.Transparent
        Me.NoButton.Location = New System.Drawing.Point(219, 84)
        Me.NoButton.Name = "NoButton"
        Me.NoButton.Size = New System.Drawing.Size(41, 17)
        Me.NoButton.TabIndex = 1
        Me.NoButton.TabStop = True
        Me.NoButton.Text = "No"
        Me.NoButton.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(94, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Have you received an Activation Code Yet?"
        '
        'nextB
        '
        Me.nextB.Location = New System.Drawing.Point(284, 197)
        Me.nextB.Name = "nextB"
        Me.nextB.Size = New System.Drawing.Size(87, 23)
        Me.nextB.TabIndex = 3
        Me.nextB.Text = "Next"
        Me.nextB.UseVisualStyleBackColor = True
        '
        'QuitB
        '
        Me.QuitB.Location = New System.Drawing.Point(377, 197)
        Me.QuitB.Name = "QuitB"
        Me.QuitB.Size = New System.Drawing.Size(87, 23)
        Me.QuitB.TabIndex = 4
        Me.QuitB.Text = "Quit"
        Me.QuitB.UseVisualStyleBackColor = True
        '
        'prevB
        '
        Me.prevB.Location = New System.Drawing.Point(191, 197)
        Me.prevB.Name = "prevB"
        Me.prevB.Size = New System.Drawing.Size(87, 23)
        Me.prevB.TabIndex = 5
        Me.prevB.Text = "Previous"
        Me.prevB.UseVisualStyleBackColor = True
        '
        'LicenseText
        '
        Me.LicenseText.BackColor = System.Drawing.Color.White
        Me.LicenseText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseText.Location = New System.Drawing.Point(27, 146)
        Me.LicenseText.Name = "LicenseText"
        Me.LicenseText.Size = New System.Drawing.Size(65, 20)
        Me.LicenseText.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(24, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Paste"
        '
        'DateText
        '
        Me.DateText.BackColor = System.Drawing.Color.White
        Me.DateText.Location = New System.Drawing.Point(184, 146)
        Me.DateText.MaxLength = 8
        Me.DateText.Name = "DateText"
        Me.DateText.Size = New System.Drawing.Size(76, 20)
        Me.DateText.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(181, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(201, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Enter Invoice Date as MM/DD/YY"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ActivationWizard.My.Resources.Resources.blankbox
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(496, 235)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DateText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.prevB)
        Me.Controls.Add(Me.QuitB)
        Me.Controls.Add(Me.nextB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.LicenseText)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Activation Wizard V 1.0"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents YesButton As System.Windows.Forms.RadioButton
    Friend WithEvents NoButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nextB As System.Windows.Forms.Button
    Friend WithEvents QuitB As System.Windows.Forms.Button
    Friend WithEvents prevB As System.Windows.Forms.Button
    Friend WithEvents LicenseText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
