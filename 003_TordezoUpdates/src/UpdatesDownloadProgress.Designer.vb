<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdatesDownloadProgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents pnlTop As Tordezo.Updates.FormPane
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents picLogo As System.Windows.Forms.PictureBox
    Protected WithEvents pnlBottom As Tordezo.Updates.FormPane
    Protected WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents prgDownload As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDownloadingUpdate As System.Windows.Forms.Label
    Friend WithEvents lblPercentComplete As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesDownloadProgress))
        Me.pnlTop = New Tordezo.Updates.FormPane(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlBottom = New Tordezo.Updates.FormPane(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.prgDownload = New System.Windows.Forms.ProgressBar
        Me.lblDownloadingUpdate = New System.Windows.Forms.Label
        Me.lblPercentComplete = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.AccessibleDescription = resources.GetString("pnlTop.AccessibleDescription")
        Me.pnlTop.AccessibleName = resources.GetString("pnlTop.AccessibleName")
        Me.pnlTop.Anchor = CType(resources.GetObject("pnlTop.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.AutoScroll = CType(resources.GetObject("pnlTop.AutoScroll"), Boolean)
        Me.pnlTop.AutoScrollMargin = CType(resources.GetObject("pnlTop.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlTop.AutoScrollMinSize = CType(resources.GetObject("pnlTop.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.BackgroundImage = CType(resources.GetObject("pnlTop.BackgroundImage"), System.Drawing.Image)
        Me.pnlTop.BorderSide = System.Windows.Forms.Border3DSide.Bottom
        Me.pnlTop.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Dock = CType(resources.GetObject("pnlTop.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlTop.Enabled = CType(resources.GetObject("pnlTop.Enabled"), Boolean)
        Me.pnlTop.Font = CType(resources.GetObject("pnlTop.Font"), System.Drawing.Font)
        Me.pnlTop.ImeMode = CType(resources.GetObject("pnlTop.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlTop.Location = CType(resources.GetObject("pnlTop.Location"), System.Drawing.Point)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.RightToLeft = CType(resources.GetObject("pnlTop.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlTop.Size = CType(resources.GetObject("pnlTop.Size"), System.Drawing.Size)
        Me.pnlTop.TabIndex = CType(resources.GetObject("pnlTop.TabIndex"), Integer)
        Me.pnlTop.Text = resources.GetString("pnlTop.Text")
        Me.pnlTop.Visible = CType(resources.GetObject("pnlTop.Visible"), Boolean)
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = resources.GetString("lblTitle.AccessibleDescription")
        Me.lblTitle.AccessibleName = resources.GetString("lblTitle.AccessibleName")
        Me.lblTitle.Anchor = CType(resources.GetObject("lblTitle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoSize = CType(resources.GetObject("lblTitle.AutoSize"), Boolean)
        Me.lblTitle.Dock = CType(resources.GetObject("lblTitle.Dock"), System.Windows.Forms.DockStyle)
        Me.lblTitle.Enabled = CType(resources.GetObject("lblTitle.Enabled"), Boolean)
        Me.lblTitle.Font = CType(resources.GetObject("lblTitle.Font"), System.Drawing.Font)
        Me.lblTitle.Image = CType(resources.GetObject("lblTitle.Image"), System.Drawing.Image)
        Me.lblTitle.ImageAlign = CType(resources.GetObject("lblTitle.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblTitle.ImageIndex = CType(resources.GetObject("lblTitle.ImageIndex"), Integer)
        Me.lblTitle.ImeMode = CType(resources.GetObject("lblTitle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblTitle.Location = CType(resources.GetObject("lblTitle.Location"), System.Drawing.Point)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = CType(resources.GetObject("lblTitle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblTitle.Size = CType(resources.GetObject("lblTitle.Size"), System.Drawing.Size)
        Me.lblTitle.TabIndex = CType(resources.GetObject("lblTitle.TabIndex"), Integer)
        Me.lblTitle.Text = resources.GetString("lblTitle.Text")
        Me.lblTitle.TextAlign = CType(resources.GetObject("lblTitle.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblTitle.Visible = CType(resources.GetObject("lblTitle.Visible"), Boolean)
        '
        'picLogo
        '
        Me.picLogo.AccessibleDescription = resources.GetString("picLogo.AccessibleDescription")
        Me.picLogo.AccessibleName = resources.GetString("picLogo.AccessibleName")
        Me.picLogo.Anchor = CType(resources.GetObject("picLogo.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picLogo.BackColor = System.Drawing.Color.White
        Me.picLogo.BackgroundImage = CType(resources.GetObject("picLogo.BackgroundImage"), System.Drawing.Image)
        Me.picLogo.Dock = CType(resources.GetObject("picLogo.Dock"), System.Windows.Forms.DockStyle)
        Me.picLogo.Enabled = CType(resources.GetObject("picLogo.Enabled"), Boolean)
        Me.picLogo.Font = CType(resources.GetObject("picLogo.Font"), System.Drawing.Font)
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.ImeMode = CType(resources.GetObject("picLogo.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picLogo.Location = CType(resources.GetObject("picLogo.Location"), System.Drawing.Point)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.RightToLeft = CType(resources.GetObject("picLogo.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picLogo.Size = CType(resources.GetObject("picLogo.Size"), System.Drawing.Size)
        Me.picLogo.SizeMode = CType(resources.GetObject("picLogo.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picLogo.TabIndex = CType(resources.GetObject("picLogo.TabIndex"), Integer)
        Me.picLogo.TabStop = False
        Me.picLogo.Text = resources.GetString("picLogo.Text")
        Me.picLogo.Visible = CType(resources.GetObject("picLogo.Visible"), Boolean)
        '
        'pnlBottom
        '
        Me.pnlBottom.AccessibleDescription = resources.GetString("pnlBottom.AccessibleDescription")
        Me.pnlBottom.AccessibleName = resources.GetString("pnlBottom.AccessibleName")
        Me.pnlBottom.Anchor = CType(resources.GetObject("pnlBottom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.AutoScroll = CType(resources.GetObject("pnlBottom.AutoScroll"), Boolean)
        Me.pnlBottom.AutoScrollMargin = CType(resources.GetObject("pnlBottom.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlBottom.AutoScrollMinSize = CType(resources.GetObject("pnlBottom.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.BackgroundImage = CType(resources.GetObject("pnlBottom.BackgroundImage"), System.Drawing.Image)
        Me.pnlBottom.BorderSide = System.Windows.Forms.Border3DSide.Top
        Me.pnlBottom.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Dock = CType(resources.GetObject("pnlBottom.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlBottom.Enabled = CType(resources.GetObject("pnlBottom.Enabled"), Boolean)
        Me.pnlBottom.Font = CType(resources.GetObject("pnlBottom.Font"), System.Drawing.Font)
        Me.pnlBottom.ImeMode = CType(resources.GetObject("pnlBottom.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlBottom.Location = CType(resources.GetObject("pnlBottom.Location"), System.Drawing.Point)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.RightToLeft = CType(resources.GetObject("pnlBottom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlBottom.Size = CType(resources.GetObject("pnlBottom.Size"), System.Drawing.Size)
        Me.pnlBottom.TabIndex = CType(resources.GetObject("pnlBottom.TabIndex"), Integer)
        Me.pnlBottom.Text = resources.GetString("pnlBottom.Text")
        Me.pnlBottom.Visible = CType(resources.GetObject("pnlBottom.Visible"), Boolean)
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = resources.GetString("btnCancel.AccessibleDescription")
        Me.btnCancel.AccessibleName = resources.GetString("btnCancel.AccessibleName")
        Me.btnCancel.Anchor = CType(resources.GetObject("btnCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = CType(resources.GetObject("btnCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.btnCancel.Enabled = CType(resources.GetObject("btnCancel.Enabled"), Boolean)
        Me.btnCancel.FlatStyle = CType(resources.GetObject("btnCancel.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnCancel.Font = CType(resources.GetObject("btnCancel.Font"), System.Drawing.Font)
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = CType(resources.GetObject("btnCancel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnCancel.ImageIndex = CType(resources.GetObject("btnCancel.ImageIndex"), Integer)
        Me.btnCancel.ImeMode = CType(resources.GetObject("btnCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnCancel.Location = CType(resources.GetObject("btnCancel.Location"), System.Drawing.Point)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = CType(resources.GetObject("btnCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnCancel.Size = CType(resources.GetObject("btnCancel.Size"), System.Drawing.Size)
        Me.btnCancel.TabIndex = CType(resources.GetObject("btnCancel.TabIndex"), Integer)
        Me.btnCancel.Text = resources.GetString("btnCancel.Text")
        Me.btnCancel.TextAlign = CType(resources.GetObject("btnCancel.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnCancel.Visible = CType(resources.GetObject("btnCancel.Visible"), Boolean)
        '
        'prgDownload
        '
        Me.prgDownload.AccessibleDescription = resources.GetString("prgDownload.AccessibleDescription")
        Me.prgDownload.AccessibleName = resources.GetString("prgDownload.AccessibleName")
        Me.prgDownload.Anchor = CType(resources.GetObject("prgDownload.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.prgDownload.BackgroundImage = CType(resources.GetObject("prgDownload.BackgroundImage"), System.Drawing.Image)
        Me.prgDownload.Dock = CType(resources.GetObject("prgDownload.Dock"), System.Windows.Forms.DockStyle)
        Me.prgDownload.Enabled = CType(resources.GetObject("prgDownload.Enabled"), Boolean)
        Me.prgDownload.Font = CType(resources.GetObject("prgDownload.Font"), System.Drawing.Font)
        Me.prgDownload.ImeMode = CType(resources.GetObject("prgDownload.ImeMode"), System.Windows.Forms.ImeMode)
        Me.prgDownload.Location = CType(resources.GetObject("prgDownload.Location"), System.Drawing.Point)
        Me.prgDownload.Name = "prgDownload"
        Me.prgDownload.RightToLeft = CType(resources.GetObject("prgDownload.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.prgDownload.Size = CType(resources.GetObject("prgDownload.Size"), System.Drawing.Size)
        Me.prgDownload.TabIndex = CType(resources.GetObject("prgDownload.TabIndex"), Integer)
        Me.prgDownload.Text = resources.GetString("prgDownload.Text")
        Me.prgDownload.Visible = CType(resources.GetObject("prgDownload.Visible"), Boolean)
        '
        'lblDownloadingUpdate
        '
        Me.lblDownloadingUpdate.AccessibleDescription = resources.GetString("lblDownloadingUpdate.AccessibleDescription")
        Me.lblDownloadingUpdate.AccessibleName = resources.GetString("lblDownloadingUpdate.AccessibleName")
        Me.lblDownloadingUpdate.Anchor = CType(resources.GetObject("lblDownloadingUpdate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDownloadingUpdate.AutoSize = CType(resources.GetObject("lblDownloadingUpdate.AutoSize"), Boolean)
        Me.lblDownloadingUpdate.Dock = CType(resources.GetObject("lblDownloadingUpdate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDownloadingUpdate.Enabled = CType(resources.GetObject("lblDownloadingUpdate.Enabled"), Boolean)
        Me.lblDownloadingUpdate.Font = CType(resources.GetObject("lblDownloadingUpdate.Font"), System.Drawing.Font)
        Me.lblDownloadingUpdate.Image = CType(resources.GetObject("lblDownloadingUpdate.Image"), System.Drawing.Image)
        Me.lblDownloadingUpdate.ImageAlign = CType(resources.GetObject("lblDownloadingUpdate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblDownloadingUpdate.ImageIndex = CType(resources.GetObject("lblDownloadingUpdate.ImageIndex"), Integer)
        Me.lblDownloadingUpdate.ImeMode = CType(resources.GetObject("lblDownloadingUpdate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblDownloadingUpdate.Location = CType(resources.GetObject("lblDownloadingUpdate.Location"), System.Drawing.Point)
        Me.lblDownloadingUpdate.Name = "lblDownloadingUpdate"
        Me.lblDownloadingUpdate.RightToLeft = CType(resources.GetObject("lblDownloadingUpdate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblDownloadingUpdate.Size = CType(resources.GetObject("lblDownloadingUpdate.Size"), System.Drawing.Size)
        Me.lblDownloadingUpdate.TabIndex = CType(resources.GetObject("lblDownloadingUpdate.TabIndex"), Integer)
        Me.lblDownloadingUpdate.Text = resources.GetString("lblDownloadingUpdate.Text")
        Me.lblDownloadingUpdate.TextAlign = CType(resources.GetObject("lblDownloadingUpdate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblDownloadingUpdate.Visible = CType(resources.GetObject("lblDownloadingUpdate.Visible"), Boolean)
        '
        'lblPercentComplete
        '
        Me.lblPercentComplete.AccessibleDescription = resources.GetString("lblPercentComplete.AccessibleDescription")
        Me.lblPercentComplete.AccessibleName = resources.GetString("lblPercentComplete.AccessibleName")
        Me.lblPercentComplete.Anchor = CType(resources.GetObject("lblPercentComplete.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblPercentComplete.AutoSize = CType(resources.GetObject("lblPercentComplete.AutoSize"), Boolean)
        Me.lblPercentComplete.Dock = CType(resources.GetObject("lblPercentComplete.Dock"), System.Windows.Forms.DockStyle)
        Me.lblPercentComplete.Enabled = CType(resources.GetObject("lblPercentComplete.Enabled"), Boolean)
        Me.lblPercentComplete.Font = CType(resources.GetObject("lblPercentComplete.Font"), System.Drawing.Font)
        Me.lblPercentComplete.Image = CType(resources.GetObject("lblPercentComplete.Image"), System.Drawing.Image)
        Me.lblPercentComplete.ImageAlign = CType(resources.GetObject("lblPercentComplete.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblPercentComplete.ImageIndex = CType(resources.GetObject("lblPercentComplete.ImageIndex"), Integer)
        Me.lblPercentComplete.ImeMode = CType(resources.GetObject("lblPercentComplete.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblPercentComplete.Location = CType(resources.GetObject("lblPercentComplete.Location"), System.Drawing.Point)
        Me.lblPercentComplete.Name = "lblPercentComplete"
        Me.lblPercentComplete.RightToLeft = CType(resources.GetObject("lblPercentComplete.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblPercentComplete.Size = CType(resources.GetObject("lblPercentComplete.Size"), System.Drawing.Size)
        Me.lblPercentComplete.TabIndex = CType(resources.GetObject("lblPercentComplete.TabIndex"), Integer)
        Me.lblPercentComplete.Text = resources.GetString("lblPercentComplete.Text")
        Me.lblPercentComplete.TextAlign = CType(resources.GetObject("lblPercentComplete.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblPercentComplete.Visible = CType(resources.GetObject("lblPercentComplete.Visible"), Boolean)
        '
        'UpdatesDownloadProgress
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.lblPercentComplete)
        Me.Controls.Add(Me.lblDownloadingUpdate)
        Me.Controls.Add(Me.prgDownload)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "UpdatesDownloadProgress"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
