<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_WebUpdateOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_WebUpdateOptions))
        Me.LabelCurrentVersion = New System.Windows.Forms.Label()
        Me.LabelLatestVersionInfoURL = New System.Windows.Forms.Label()
        Me.TextBoxLatestVersionInfoURL = New System.Windows.Forms.TextBox()
        Me.TextBoxDownLoadUpdateFromURL = New System.Windows.Forms.TextBox()
        Me.LabelDownloadUpdateURL = New System.Windows.Forms.Label()
        Me.LabelPeriodicity = New System.Windows.Forms.Label()
        Me.ComboBoxPeriodicity = New System.Windows.Forms.ComboBox()
        Me.ButtonCheckVersion = New System.Windows.Forms.Button()
        Me.ButtonSaveConfiguration = New System.Windows.Forms.Button()
        Me.ButtonResetToDefault = New System.Windows.Forms.Button()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelCurrentVersion
        '
        Me.LabelCurrentVersion.AutoSize = True
        Me.LabelCurrentVersion.Location = New System.Drawing.Point(294, 9)
        Me.LabelCurrentVersion.Name = "LabelCurrentVersion"
        Me.LabelCurrentVersion.Size = New System.Drawing.Size(124, 13)
        Me.LabelCurrentVersion.TabIndex = 1
        Me.LabelCurrentVersion.Text = "Current Version: 1.0.1.12"
        '
        'LabelLatestVersionInfoURL
        '
        Me.LabelLatestVersionInfoURL.AutoSize = True
        Me.LabelLatestVersionInfoURL.Location = New System.Drawing.Point(9, 36)
        Me.LabelLatestVersionInfoURL.Name = "LabelLatestVersionInfoURL"
        Me.LabelLatestVersionInfoURL.Size = New System.Drawing.Size(121, 13)
        Me.LabelLatestVersionInfoURL.TabIndex = 2
        Me.LabelLatestVersionInfoURL.Text = "Latest version info URL:"
        '
        'TextBoxLatestVersionInfoURL
        '
        Me.TextBoxLatestVersionInfoURL.Location = New System.Drawing.Point(12, 52)
        Me.TextBoxLatestVersionInfoURL.Name = "TextBoxLatestVersionInfoURL"
        Me.TextBoxLatestVersionInfoURL.Size = New System.Drawing.Size(411, 20)
        Me.TextBoxLatestVersionInfoURL.TabIndex = 2
        Me.TextBoxLatestVersionInfoURL.TabStop = False
        '
        'TextBoxDownLoadUpdateFromURL
        '
        Me.TextBoxDownLoadUpdateFromURL.Location = New System.Drawing.Point(12, 96)
        Me.TextBoxDownLoadUpdateFromURL.Name = "TextBoxDownLoadUpdateFromURL"
        Me.TextBoxDownLoadUpdateFromURL.Size = New System.Drawing.Size(411, 20)
        Me.TextBoxDownLoadUpdateFromURL.TabIndex = 3
        Me.TextBoxDownLoadUpdateFromURL.TabStop = False
        '
        'LabelDownloadUpdateURL
        '
        Me.LabelDownloadUpdateURL.AutoSize = True
        Me.LabelDownloadUpdateURL.Location = New System.Drawing.Point(9, 80)
        Me.LabelDownloadUpdateURL.Name = "LabelDownloadUpdateURL"
        Me.LabelDownloadUpdateURL.Size = New System.Drawing.Size(142, 13)
        Me.LabelDownloadUpdateURL.TabIndex = 4
        Me.LabelDownloadUpdateURL.Text = "Download update from URL:"
        '
        'LabelPeriodicity
        '
        Me.LabelPeriodicity.AutoSize = True
        Me.LabelPeriodicity.Location = New System.Drawing.Point(12, 123)
        Me.LabelPeriodicity.Name = "LabelPeriodicity"
        Me.LabelPeriodicity.Size = New System.Drawing.Size(130, 13)
        Me.LabelPeriodicity.TabIndex = 6
        Me.LabelPeriodicity.Text = "Version Check Periodicity:"
        '
        'ComboBoxPeriodicity
        '
        Me.ComboBoxPeriodicity.FormattingEnabled = True
        Me.ComboBoxPeriodicity.Items.AddRange(New Object() {"On each startup", "Daily", "Weekly", "Monthly", "Never"})
        Me.ComboBoxPeriodicity.Location = New System.Drawing.Point(12, 139)
        Me.ComboBoxPeriodicity.Name = "ComboBoxPeriodicity"
        Me.ComboBoxPeriodicity.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxPeriodicity.TabIndex = 4
        Me.ComboBoxPeriodicity.TabStop = False
        Me.ComboBoxPeriodicity.Text = "On each startup"
        '
        'ButtonCheckVersion
        '
        Me.ButtonCheckVersion.Location = New System.Drawing.Point(12, 208)
        Me.ButtonCheckVersion.Name = "ButtonCheckVersion"
        Me.ButtonCheckVersion.Size = New System.Drawing.Size(149, 24)
        Me.ButtonCheckVersion.TabIndex = 0
        Me.ButtonCheckVersion.Text = "Check Version"
        Me.ButtonCheckVersion.UseVisualStyleBackColor = True
        '
        'ButtonSaveConfiguration
        '
        Me.ButtonSaveConfiguration.Enabled = False
        Me.ButtonSaveConfiguration.Location = New System.Drawing.Point(274, 139)
        Me.ButtonSaveConfiguration.Name = "ButtonSaveConfiguration"
        Me.ButtonSaveConfiguration.Size = New System.Drawing.Size(149, 24)
        Me.ButtonSaveConfiguration.TabIndex = 5
        Me.ButtonSaveConfiguration.Text = "Save Configuration"
        Me.ButtonSaveConfiguration.UseVisualStyleBackColor = True
        '
        'ButtonResetToDefault
        '
        Me.ButtonResetToDefault.Location = New System.Drawing.Point(274, 167)
        Me.ButtonResetToDefault.Name = "ButtonResetToDefault"
        Me.ButtonResetToDefault.Size = New System.Drawing.Size(149, 24)
        Me.ButtonResetToDefault.TabIndex = 6
        Me.ButtonResetToDefault.Text = "Reset to default"
        Me.ButtonResetToDefault.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Location = New System.Drawing.Point(274, 208)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(149, 24)
        Me.ButtonExit.TabIndex = 1
        Me.ButtonExit.Text = "Exit"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'Form_WebUpdateOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 240)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonResetToDefault)
        Me.Controls.Add(Me.ButtonSaveConfiguration)
        Me.Controls.Add(Me.ButtonCheckVersion)
        Me.Controls.Add(Me.ComboBoxPeriodicity)
        Me.Controls.Add(Me.LabelPeriodicity)
        Me.Controls.Add(Me.TextBoxDownLoadUpdateFromURL)
        Me.Controls.Add(Me.LabelDownloadUpdateURL)
        Me.Controls.Add(Me.TextBoxLatestVersionInfoURL)
        Me.Controls.Add(Me.LabelLatestVersionInfoURL)
        Me.Controls.Add(Me.LabelCurrentVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_WebUpdateOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dalrezo Cell-Vibe - Configure Version Automatic Update Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelCurrentVersion As System.Windows.Forms.Label
    Friend WithEvents LabelLatestVersionInfoURL As System.Windows.Forms.Label
    Friend WithEvents TextBoxLatestVersionInfoURL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDownLoadUpdateFromURL As System.Windows.Forms.TextBox
    Friend WithEvents LabelDownloadUpdateURL As System.Windows.Forms.Label
    Friend WithEvents LabelPeriodicity As System.Windows.Forms.Label
    Friend WithEvents ComboBoxPeriodicity As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonCheckVersion As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveConfiguration As System.Windows.Forms.Button
    Friend WithEvents ButtonResetToDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button

End Class
