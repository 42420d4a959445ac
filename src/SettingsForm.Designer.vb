<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.nudTCPTimeout = New System.Windows.Forms.NumericUpDown
        Me.lblTCPTimeout = New System.Windows.Forms.Label
        Me.ckbEnglishExcel = New System.Windows.Forms.CheckBox
        Me.btnLangInfo = New System.Windows.Forms.Button
        Me.cmbLanguage = New System.Windows.Forms.ComboBox
        Me.lblLaunguage = New System.Windows.Forms.Label
        Me.btnReportBrowse = New System.Windows.Forms.Button
        Me.lblReportDir = New System.Windows.Forms.Label
        Me.txbReportDir = New System.Windows.Forms.TextBox
        Me.nudReports = New System.Windows.Forms.NumericUpDown
        Me.lblLastReports = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.nudTCPTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(546, 303)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(99, 29)
        Me.btnSave.TabIndex = 100
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(424, 303)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 29)
        Me.btnCancel.TabIndex = 98
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(3, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(642, 285)
        Me.TabControl1.TabIndex = 104
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.nudTCPTimeout)
        Me.TabPage1.Controls.Add(Me.lblTCPTimeout)
        Me.TabPage1.Controls.Add(Me.ckbEnglishExcel)
        Me.TabPage1.Controls.Add(Me.btnLangInfo)
        Me.TabPage1.Controls.Add(Me.cmbLanguage)
        Me.TabPage1.Controls.Add(Me.lblLaunguage)
        Me.TabPage1.Controls.Add(Me.btnReportBrowse)
        Me.TabPage1.Controls.Add(Me.lblReportDir)
        Me.TabPage1.Controls.Add(Me.txbReportDir)
        Me.TabPage1.Controls.Add(Me.nudReports)
        Me.TabPage1.Controls.Add(Me.lblLastReports)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(634, 259)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General Options"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'nudTCPTimeout
        '
        Me.nudTCPTimeout.Location = New System.Drawing.Point(15, 92)
        Me.nudTCPTimeout.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudTCPTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTCPTimeout.Name = "nudTCPTimeout"
        Me.nudTCPTimeout.Size = New System.Drawing.Size(62, 20)
        Me.nudTCPTimeout.TabIndex = 133
        Me.nudTCPTimeout.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblTCPTimeout
        '
        Me.lblTCPTimeout.AutoSize = True
        Me.lblTCPTimeout.Location = New System.Drawing.Point(12, 76)
        Me.lblTCPTimeout.Name = "lblTCPTimeout"
        Me.lblTCPTimeout.Size = New System.Drawing.Size(75, 13)
        Me.lblTCPTimeout.TabIndex = 132
        Me.lblTCPTimeout.Text = "TCP Timeout :"
        '
        'ckbEnglishExcel
        '
        Me.ckbEnglishExcel.AutoSize = True
        Me.ckbEnglishExcel.Location = New System.Drawing.Point(15, 178)
        Me.ckbEnglishExcel.Name = "ckbEnglishExcel"
        Me.ckbEnglishExcel.Size = New System.Drawing.Size(274, 17)
        Me.ckbEnglishExcel.TabIndex = 131
        Me.ckbEnglishExcel.Text = "Use English Excel with non english Operating system"
        Me.ckbEnglishExcel.UseVisualStyleBackColor = True
        '
        'btnLangInfo
        '
        Me.btnLangInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLangInfo.Location = New System.Drawing.Point(495, 219)
        Me.btnLangInfo.Name = "btnLangInfo"
        Me.btnLangInfo.Size = New System.Drawing.Size(123, 25)
        Me.btnLangInfo.TabIndex = 129
        Me.btnLangInfo.Text = "Language Info..."
        Me.btnLangInfo.UseVisualStyleBackColor = True
        Me.btnLangInfo.Visible = False
        '
        'cmbLanguage
        '
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(15, 222)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(191, 21)
        Me.cmbLanguage.TabIndex = 128
        '
        'lblLaunguage
        '
        Me.lblLaunguage.AutoSize = True
        Me.lblLaunguage.Location = New System.Drawing.Point(12, 206)
        Me.lblLaunguage.Name = "lblLaunguage"
        Me.lblLaunguage.Size = New System.Drawing.Size(116, 13)
        Me.lblLaunguage.TabIndex = 127
        Me.lblLaunguage.Text = "Application Language :"
        '
        'btnReportBrowse
        '
        Me.btnReportBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReportBrowse.Location = New System.Drawing.Point(495, 54)
        Me.btnReportBrowse.Name = "btnReportBrowse"
        Me.btnReportBrowse.Size = New System.Drawing.Size(123, 25)
        Me.btnReportBrowse.TabIndex = 126
        Me.btnReportBrowse.Text = "Browse..."
        Me.btnReportBrowse.UseVisualStyleBackColor = True
        '
        'lblReportDir
        '
        Me.lblReportDir.AutoSize = True
        Me.lblReportDir.Location = New System.Drawing.Point(12, 12)
        Me.lblReportDir.Name = "lblReportDir"
        Me.lblReportDir.Size = New System.Drawing.Size(95, 13)
        Me.lblReportDir.TabIndex = 125
        Me.lblReportDir.Text = "Reports Directory :"
        '
        'txbReportDir
        '
        Me.txbReportDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txbReportDir.BackColor = System.Drawing.SystemColors.Window
        Me.txbReportDir.Location = New System.Drawing.Point(15, 28)
        Me.txbReportDir.Name = "txbReportDir"
        Me.txbReportDir.Size = New System.Drawing.Size(603, 20)
        Me.txbReportDir.TabIndex = 124
        '
        'nudReports
        '
        Me.nudReports.Location = New System.Drawing.Point(15, 140)
        Me.nudReports.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudReports.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudReports.Name = "nudReports"
        Me.nudReports.Size = New System.Drawing.Size(62, 20)
        Me.nudReports.TabIndex = 122
        Me.nudReports.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblLastReports
        '
        Me.lblLastReports.AutoSize = True
        Me.lblLastReports.Location = New System.Drawing.Point(12, 124)
        Me.lblLastReports.Name = "lblLastReports"
        Me.lblLastReports.Size = New System.Drawing.Size(106, 13)
        Me.lblLastReports.TabIndex = 121
        Me.lblLastReports.Text = "Last Visible Reports :"
        '
        'SettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(657, 342)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 265)
        Me.Name = "SettingsForm"
        Me.Text = "NRG-Report Settings "
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.nudTCPTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnReportBrowse As System.Windows.Forms.Button
    Friend WithEvents lblReportDir As System.Windows.Forms.Label
    Friend WithEvents txbReportDir As System.Windows.Forms.TextBox
    Friend WithEvents nudReports As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLastReports As System.Windows.Forms.Label
    Friend WithEvents btnLangInfo As System.Windows.Forms.Button
    Friend WithEvents lblLaunguage As System.Windows.Forms.Label
    Private WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents ckbEnglishExcel As System.Windows.Forms.CheckBox
    Friend WithEvents lblTCPTimeout As System.Windows.Forms.Label
    Friend WithEvents nudTCPTimeout As System.Windows.Forms.NumericUpDown
End Class
