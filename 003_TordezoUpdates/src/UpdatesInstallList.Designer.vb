Partial Class UpdatesInstallList
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents pnlTop As Tordezo.Updates.FormPane
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents picLogo As System.Windows.Forms.PictureBox
    Protected WithEvents pnlBottom As Tordezo.Updates.FormPane
    Protected WithEvents btnLater As System.Windows.Forms.Button
    Protected WithEvents btnSettings As System.Windows.Forms.Button
    Protected WithEvents lvwUpdates As System.Windows.Forms.ListView
    Protected WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Protected WithEvents lblDescription As System.Windows.Forms.Label
    Protected WithEvents btnInstall As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesInstallList))
        Me.pnlTop = New Tordezo.Updates.FormPane(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlBottom = New Tordezo.Updates.FormPane(Me.components)
        Me.btnInstall = New System.Windows.Forms.Button
        Me.btnLater = New System.Windows.Forms.Button
        Me.btnSettings = New System.Windows.Forms.Button
        Me.lvwUpdates = New System.Windows.Forms.ListView
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.lblDescription = New System.Windows.Forms.Label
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
        Me.pnlBottom.Controls.Add(Me.btnInstall)
        Me.pnlBottom.Controls.Add(Me.btnLater)
        Me.pnlBottom.Controls.Add(Me.btnSettings)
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
        'btnInstall
        '
        Me.btnInstall.AccessibleDescription = resources.GetString("btnInstall.AccessibleDescription")
        Me.btnInstall.AccessibleName = resources.GetString("btnInstall.AccessibleName")
        Me.btnInstall.Anchor = CType(resources.GetObject("btnInstall.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnInstall.BackgroundImage = CType(resources.GetObject("btnInstall.BackgroundImage"), System.Drawing.Image)
        Me.btnInstall.Dock = CType(resources.GetObject("btnInstall.Dock"), System.Windows.Forms.DockStyle)
        Me.btnInstall.Enabled = CType(resources.GetObject("btnInstall.Enabled"), Boolean)
        Me.btnInstall.FlatStyle = CType(resources.GetObject("btnInstall.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnInstall.Font = CType(resources.GetObject("btnInstall.Font"), System.Drawing.Font)
        Me.btnInstall.Image = CType(resources.GetObject("btnInstall.Image"), System.Drawing.Image)
        Me.btnInstall.ImageAlign = CType(resources.GetObject("btnInstall.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnInstall.ImageIndex = CType(resources.GetObject("btnInstall.ImageIndex"), Integer)
        Me.btnInstall.ImeMode = CType(resources.GetObject("btnInstall.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnInstall.Location = CType(resources.GetObject("btnInstall.Location"), System.Drawing.Point)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.RightToLeft = CType(resources.GetObject("btnInstall.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnInstall.Size = CType(resources.GetObject("btnInstall.Size"), System.Drawing.Size)
        Me.btnInstall.TabIndex = CType(resources.GetObject("btnInstall.TabIndex"), Integer)
        Me.btnInstall.Text = resources.GetString("btnInstall.Text")
        Me.btnInstall.TextAlign = CType(resources.GetObject("btnInstall.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnInstall.Visible = CType(resources.GetObject("btnInstall.Visible"), Boolean)
        '
        'btnLater
        '
        Me.btnLater.AccessibleDescription = resources.GetString("btnLater.AccessibleDescription")
        Me.btnLater.AccessibleName = resources.GetString("btnLater.AccessibleName")
        Me.btnLater.Anchor = CType(resources.GetObject("btnLater.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnLater.BackgroundImage = CType(resources.GetObject("btnLater.BackgroundImage"), System.Drawing.Image)
        Me.btnLater.Dock = CType(resources.GetObject("btnLater.Dock"), System.Windows.Forms.DockStyle)
        Me.btnLater.Enabled = CType(resources.GetObject("btnLater.Enabled"), Boolean)
        Me.btnLater.FlatStyle = CType(resources.GetObject("btnLater.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnLater.Font = CType(resources.GetObject("btnLater.Font"), System.Drawing.Font)
        Me.btnLater.Image = CType(resources.GetObject("btnLater.Image"), System.Drawing.Image)
        Me.btnLater.ImageAlign = CType(resources.GetObject("btnLater.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnLater.ImageIndex = CType(resources.GetObject("btnLater.ImageIndex"), Integer)
        Me.btnLater.ImeMode = CType(resources.GetObject("btnLater.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnLater.Location = CType(resources.GetObject("btnLater.Location"), System.Drawing.Point)
        Me.btnLater.Name = "btnLater"
        Me.btnLater.RightToLeft = CType(resources.GetObject("btnLater.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnLater.Size = CType(resources.GetObject("btnLater.Size"), System.Drawing.Size)
        Me.btnLater.TabIndex = CType(resources.GetObject("btnLater.TabIndex"), Integer)
        Me.btnLater.Text = resources.GetString("btnLater.Text")
        Me.btnLater.TextAlign = CType(resources.GetObject("btnLater.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnLater.Visible = CType(resources.GetObject("btnLater.Visible"), Boolean)
        '
        'btnSettings
        '
        Me.btnSettings.AccessibleDescription = resources.GetString("btnSettings.AccessibleDescription")
        Me.btnSettings.AccessibleName = resources.GetString("btnSettings.AccessibleName")
        Me.btnSettings.Anchor = CType(resources.GetObject("btnSettings.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.BackgroundImage = CType(resources.GetObject("btnSettings.BackgroundImage"), System.Drawing.Image)
        Me.btnSettings.Dock = CType(resources.GetObject("btnSettings.Dock"), System.Windows.Forms.DockStyle)
        Me.btnSettings.Enabled = CType(resources.GetObject("btnSettings.Enabled"), Boolean)
        Me.btnSettings.FlatStyle = CType(resources.GetObject("btnSettings.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnSettings.Font = CType(resources.GetObject("btnSettings.Font"), System.Drawing.Font)
        Me.btnSettings.Image = CType(resources.GetObject("btnSettings.Image"), System.Drawing.Image)
        Me.btnSettings.ImageAlign = CType(resources.GetObject("btnSettings.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnSettings.ImageIndex = CType(resources.GetObject("btnSettings.ImageIndex"), Integer)
        Me.btnSettings.ImeMode = CType(resources.GetObject("btnSettings.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnSettings.Location = CType(resources.GetObject("btnSettings.Location"), System.Drawing.Point)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.RightToLeft = CType(resources.GetObject("btnSettings.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnSettings.Size = CType(resources.GetObject("btnSettings.Size"), System.Drawing.Size)
        Me.btnSettings.TabIndex = CType(resources.GetObject("btnSettings.TabIndex"), Integer)
        Me.btnSettings.Text = resources.GetString("btnSettings.Text")
        Me.btnSettings.TextAlign = CType(resources.GetObject("btnSettings.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnSettings.Visible = CType(resources.GetObject("btnSettings.Visible"), Boolean)
        '
        'lvwUpdates
        '
        Me.lvwUpdates.AccessibleDescription = resources.GetString("lvwUpdates.AccessibleDescription")
        Me.lvwUpdates.AccessibleName = resources.GetString("lvwUpdates.AccessibleName")
        Me.lvwUpdates.Alignment = CType(resources.GetObject("lvwUpdates.Alignment"), System.Windows.Forms.ListViewAlignment)
        Me.lvwUpdates.Anchor = CType(resources.GetObject("lvwUpdates.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lvwUpdates.BackgroundImage = CType(resources.GetObject("lvwUpdates.BackgroundImage"), System.Drawing.Image)
        Me.lvwUpdates.CheckBoxes = True
        Me.lvwUpdates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDescription})
        Me.lvwUpdates.Dock = CType(resources.GetObject("lvwUpdates.Dock"), System.Windows.Forms.DockStyle)
        Me.lvwUpdates.Enabled = CType(resources.GetObject("lvwUpdates.Enabled"), Boolean)
        Me.lvwUpdates.Font = CType(resources.GetObject("lvwUpdates.Font"), System.Drawing.Font)
        Me.lvwUpdates.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwUpdates.ImeMode = CType(resources.GetObject("lvwUpdates.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lvwUpdates.LabelWrap = CType(resources.GetObject("lvwUpdates.LabelWrap"), Boolean)
        Me.lvwUpdates.Location = CType(resources.GetObject("lvwUpdates.Location"), System.Drawing.Point)
        Me.lvwUpdates.Name = "lvwUpdates"
        Me.lvwUpdates.RightToLeft = CType(resources.GetObject("lvwUpdates.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lvwUpdates.Size = CType(resources.GetObject("lvwUpdates.Size"), System.Drawing.Size)
        Me.lvwUpdates.TabIndex = CType(resources.GetObject("lvwUpdates.TabIndex"), Integer)
        Me.lvwUpdates.Text = resources.GetString("lvwUpdates.Text")
        Me.lvwUpdates.View = System.Windows.Forms.View.Details
        Me.lvwUpdates.Visible = CType(resources.GetObject("lvwUpdates.Visible"), Boolean)
        '
        'colDescription
        '
        Me.colDescription.Text = resources.GetString("colDescription.Text")
        Me.colDescription.TextAlign = CType(resources.GetObject("colDescription.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.colDescription.Width = CType(resources.GetObject("colDescription.Width"), Integer)
        '
        'lblDescription
        '
        Me.lblDescription.AccessibleDescription = resources.GetString("lblDescription.AccessibleDescription")
        Me.lblDescription.AccessibleName = resources.GetString("lblDescription.AccessibleName")
        Me.lblDescription.Anchor = CType(resources.GetObject("lblDescription.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.AutoSize = CType(resources.GetObject("lblDescription.AutoSize"), Boolean)
        Me.lblDescription.Dock = CType(resources.GetObject("lblDescription.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDescription.Enabled = CType(resources.GetObject("lblDescription.Enabled"), Boolean)
        Me.lblDescription.Font = CType(resources.GetObject("lblDescription.Font"), System.Drawing.Font)
        Me.lblDescription.Image = CType(resources.GetObject("lblDescription.Image"), System.Drawing.Image)
        Me.lblDescription.ImageAlign = CType(resources.GetObject("lblDescription.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblDescription.ImageIndex = CType(resources.GetObject("lblDescription.ImageIndex"), Integer)
        Me.lblDescription.ImeMode = CType(resources.GetObject("lblDescription.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblDescription.Location = CType(resources.GetObject("lblDescription.Location"), System.Drawing.Point)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = CType(resources.GetObject("lblDescription.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblDescription.Size = CType(resources.GetObject("lblDescription.Size"), System.Drawing.Size)
        Me.lblDescription.TabIndex = CType(resources.GetObject("lblDescription.TabIndex"), Integer)
        Me.lblDescription.Text = resources.GetString("lblDescription.Text")
        Me.lblDescription.TextAlign = CType(resources.GetObject("lblDescription.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblDescription.Visible = CType(resources.GetObject("lblDescription.Visible"), Boolean)
        '
        'UpdatesInstallList
        '
        Me.AcceptButton = Me.btnInstall
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.lvwUpdates)
        Me.Controls.Add(Me.lblDescription)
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
        Me.Name = "UpdatesInstallList"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
