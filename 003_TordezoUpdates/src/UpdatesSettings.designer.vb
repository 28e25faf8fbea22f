Partial Class UpdatesSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents lblDescription As System.Windows.Forms.Label
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents pnlBottom As Tordezo.Updates.FormPane
    Protected WithEvents pnlRight As Tordezo.Updates.FormPane

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdatesSettings))
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlBottom = New Tordezo.Updates.FormPane(Me.components)
        Me.btnOK = New System.Windows.Forms.Button
        Me.pnlRight = New Tordezo.Updates.FormPane(Me.components)
        Me.lnkAdvanced = New System.Windows.Forms.LinkLabel
        Me.grpAutoUpdateSettings = New System.Windows.Forms.GroupBox
        Me.rdbManual = New System.Windows.Forms.RadioButton
        Me.rdbUseAutoUpdate = New System.Windows.Forms.RadioButton
        Me.grpNotificationSettings = New System.Windows.Forms.GroupBox
        Me.rdbDownload = New System.Windows.Forms.RadioButton
        Me.rdbNotify = New System.Windows.Forms.RadioButton
        Me.picLeft = New System.Windows.Forms.PictureBox
        Me.pnlBottom.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.grpAutoUpdateSettings.SuspendLayout()
        Me.grpNotificationSettings.SuspendLayout()
        CType(Me.picLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.BorderSide = System.Windows.Forms.Border3DSide.Top
        Me.pnlBottom.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        resources.ApplyResources(Me.pnlBottom, "pnlBottom")
        Me.pnlBottom.Name = "pnlBottom"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.Color.White
        Me.pnlRight.BorderSide = System.Windows.Forms.Border3DSide.Left
        Me.pnlRight.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlRight.Controls.Add(Me.lnkAdvanced)
        Me.pnlRight.Controls.Add(Me.grpAutoUpdateSettings)
        Me.pnlRight.Controls.Add(Me.grpNotificationSettings)
        Me.pnlRight.Controls.Add(Me.lblTitle)
        Me.pnlRight.Controls.Add(Me.lblDescription)
        resources.ApplyResources(Me.pnlRight, "pnlRight")
        Me.pnlRight.Name = "pnlRight"
        '
        'lnkAdvanced
        '
        resources.ApplyResources(Me.lnkAdvanced, "lnkAdvanced")
        Me.lnkAdvanced.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lnkAdvanced.Name = "lnkAdvanced"
        Me.lnkAdvanced.TabStop = True
        '
        'grpAutoUpdateSettings
        '
        Me.grpAutoUpdateSettings.Controls.Add(Me.rdbManual)
        Me.grpAutoUpdateSettings.Controls.Add(Me.rdbUseAutoUpdate)
        Me.grpAutoUpdateSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpAutoUpdateSettings, "grpAutoUpdateSettings")
        Me.grpAutoUpdateSettings.Name = "grpAutoUpdateSettings"
        Me.grpAutoUpdateSettings.TabStop = False
        '
        'rdbManual
        '
        resources.ApplyResources(Me.rdbManual, "rdbManual")
        Me.rdbManual.Name = "rdbManual"
        '
        'rdbUseAutoUpdate
        '
        Me.rdbUseAutoUpdate.Checked = True
        resources.ApplyResources(Me.rdbUseAutoUpdate, "rdbUseAutoUpdate")
        Me.rdbUseAutoUpdate.Name = "rdbUseAutoUpdate"
        Me.rdbUseAutoUpdate.TabStop = True
        '
        'grpNotificationSettings
        '
        Me.grpNotificationSettings.Controls.Add(Me.rdbDownload)
        Me.grpNotificationSettings.Controls.Add(Me.rdbNotify)
        Me.grpNotificationSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpNotificationSettings, "grpNotificationSettings")
        Me.grpNotificationSettings.Name = "grpNotificationSettings"
        Me.grpNotificationSettings.TabStop = False
        '
        'rdbDownload
        '
        resources.ApplyResources(Me.rdbDownload, "rdbDownload")
        Me.rdbDownload.Name = "rdbDownload"
        '
        'rdbNotify
        '
        Me.rdbNotify.Checked = True
        resources.ApplyResources(Me.rdbNotify, "rdbNotify")
        Me.rdbNotify.Name = "rdbNotify"
        Me.rdbNotify.TabStop = True
        '
        'picLeft
        '
        resources.ApplyResources(Me.picLeft, "picLeft")
        Me.picLeft.Name = "picLeft"
        Me.picLeft.TabStop = False
        '
        'UpdatesSettings
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.picLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdatesSettings"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.pnlRight.PerformLayout()
        Me.grpAutoUpdateSettings.ResumeLayout(False)
        Me.grpNotificationSettings.ResumeLayout(False)
        CType(Me.picLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents picLeft As System.Windows.Forms.PictureBox
    Friend WithEvents lnkAdvanced As System.Windows.Forms.LinkLabel
    Friend WithEvents grpAutoUpdateSettings As System.Windows.Forms.GroupBox
    Friend WithEvents rdbManual As System.Windows.Forms.RadioButton
    Friend WithEvents rdbUseAutoUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents grpNotificationSettings As System.Windows.Forms.GroupBox
    Friend WithEvents rdbDownload As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNotify As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Protected WithEvents btnCancel As System.Windows.Forms.Button
End Class
