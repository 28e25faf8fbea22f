<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RunningProcesses
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Protected WithEvents pnlTop As FormPane
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents picLogo As System.Windows.Forms.PictureBox
    Protected WithEvents pnlBottom As FormPane
    Protected WithEvents lvwProcesses As System.Windows.Forms.ListView
    Protected WithEvents lblRetry As System.Windows.Forms.Label
    Protected WithEvents btnCancel As System.Windows.Forms.Button
    Protected WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents lblCancel As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RunningProcesses))
        Me.lvwProcesses = New System.Windows.Forms.ListView
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.lblRetry = New System.Windows.Forms.Label
        Me.pnlTop = New FormPane(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlBottom = New FormPane(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnRetry = New System.Windows.Forms.Button
        Me.lblCancel = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwProcesses
        '
        Me.lvwProcesses.AccessibleDescription = Nothing
        Me.lvwProcesses.AccessibleName = Nothing
        resources.ApplyResources(Me.lvwProcesses, "lvwProcesses")
        Me.lvwProcesses.BackgroundImage = Nothing
        Me.lvwProcesses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDescription})
        Me.lvwProcesses.Font = Nothing
        Me.lvwProcesses.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwProcesses.Name = "lvwProcesses"
        Me.lvwProcesses.UseCompatibleStateImageBehavior = False
        Me.lvwProcesses.View = System.Windows.Forms.View.Details
        '
        'colDescription
        '
        resources.ApplyResources(Me.colDescription, "colDescription")
        '
        'lblRetry
        '
        Me.lblRetry.AccessibleDescription = Nothing
        Me.lblRetry.AccessibleName = Nothing
        resources.ApplyResources(Me.lblRetry, "lblRetry")
        Me.lblRetry.Font = Nothing
        Me.lblRetry.Name = "lblRetry"
        '
        'pnlTop
        '
        Me.pnlTop.AccessibleDescription = Nothing
        Me.pnlTop.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlTop, "pnlTop")
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.BackgroundImage = Nothing
        Me.pnlTop.BorderSide = System.Windows.Forms.Border3DSide.Bottom
        Me.pnlTop.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Font = Nothing
        Me.pnlTop.Name = "pnlTop"
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = Nothing
        Me.lblTitle.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'picLogo
        '
        Me.picLogo.AccessibleDescription = Nothing
        Me.picLogo.AccessibleName = Nothing
        resources.ApplyResources(Me.picLogo, "picLogo")
        Me.picLogo.BackColor = System.Drawing.Color.White
        Me.picLogo.BackgroundImage = Nothing
        Me.picLogo.Font = Nothing
        Me.picLogo.ImageLocation = Nothing
        Me.picLogo.Name = "picLogo"
        Me.picLogo.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.AccessibleDescription = Nothing
        Me.pnlBottom.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlBottom, "pnlBottom")
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.BackgroundImage = Nothing
        Me.pnlBottom.BorderSide = System.Windows.Forms.Border3DSide.Top
        Me.pnlBottom.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnRetry)
        Me.pnlBottom.Font = Nothing
        Me.pnlBottom.Name = "pnlBottom"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'btnRetry
        '
        Me.btnRetry.AccessibleDescription = Nothing
        Me.btnRetry.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRetry, "btnRetry")
        Me.btnRetry.BackgroundImage = Nothing
        Me.btnRetry.Font = Nothing
        Me.btnRetry.Name = "btnRetry"
        '
        'lblCancel
        '
        Me.lblCancel.AccessibleDescription = Nothing
        Me.lblCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.lblCancel, "lblCancel")
        Me.lblCancel.Font = Nothing
        Me.lblCancel.Name = "lblCancel"
        '
        'RunningProcesses
        '
        Me.AcceptButton = Me.btnRetry
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblCancel)
        Me.Controls.Add(Me.lvwProcesses)
        Me.Controls.Add(Me.lblRetry)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RunningProcesses"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
