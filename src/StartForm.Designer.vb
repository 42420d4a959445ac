<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartForm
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
        Me.lblLicence = New System.Windows.Forms.Label
        Me.lblLicenceEnd = New System.Windows.Forms.Label
        Me.lblReports = New System.Windows.Forms.Label
        Me.lstReports = New System.Windows.Forms.ListBox
        Me.btnSettings = New System.Windows.Forms.Button
        Me.btnRegister = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblLicence
        '
        Me.lblLicence.AutoSize = True
        Me.lblLicence.Location = New System.Drawing.Point(12, 12)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.Size = New System.Drawing.Size(0, 13)
        Me.lblLicence.TabIndex = 1
        '
        'lblLicenceEnd
        '
        Me.lblLicenceEnd.AutoSize = True
        Me.lblLicenceEnd.Location = New System.Drawing.Point(12, 32)
        Me.lblLicenceEnd.Name = "lblLicenceEnd"
        Me.lblLicenceEnd.Size = New System.Drawing.Size(0, 13)
        Me.lblLicenceEnd.TabIndex = 2
        '
        'lblReports
        '
        Me.lblReports.AutoSize = True
        Me.lblReports.Location = New System.Drawing.Point(12, 60)
        Me.lblReports.Name = "lblReports"
        Me.lblReports.Size = New System.Drawing.Size(75, 13)
        Me.lblReports.TabIndex = 3
        Me.lblReports.Text = "Last Reports :"
        '
        'lstReports
        '
        Me.lstReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstReports.FormattingEnabled = True
        Me.lstReports.Location = New System.Drawing.Point(15, 76)
        Me.lstReports.Name = "lstReports"
        Me.lstReports.Size = New System.Drawing.Size(470, 212)
        Me.lstReports.TabIndex = 4
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.Location = New System.Drawing.Point(264, 303)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(99, 29)
        Me.btnSettings.TabIndex = 5
        Me.btnSettings.Text = "Settings..."
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnRegister
        '
        Me.btnRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegister.Location = New System.Drawing.Point(386, 303)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(99, 29)
        Me.btnRegister.TabIndex = 6
        Me.btnRegister.Text = "Register..."
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'StartForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(497, 342)
        Me.Controls.Add(Me.lblLicence)
        Me.Controls.Add(Me.lblLicenceEnd)
        Me.Controls.Add(Me.lblReports)
        Me.Controls.Add(Me.lstReports)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnRegister)
        Me.MinimumSize = New System.Drawing.Size(400, 265)
        Me.Name = "StartForm"
        Me.Text = "VallaVio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLicence As System.Windows.Forms.Label
    Friend WithEvents lblLicenceEnd As System.Windows.Forms.Label
    Friend WithEvents lblReports As System.Windows.Forms.Label
    Friend WithEvents lstReports As System.Windows.Forms.ListBox
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnRegister As System.Windows.Forms.Button
End Class
