Partial Class UpdatesComplete

#Region " Form Definition "

    Protected WithEvents lblDescription As System.Windows.Forms.Label
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents pnlBottom As Tordezo.Updates.FormPane
    Protected WithEvents pnlRight As Tordezo.Updates.FormPane
    Protected WithEvents picLeft As System.Windows.Forms.PictureBox
    Protected WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents chkLaunch As System.Windows.Forms.CheckBox

    Private components As System.ComponentModel.IContainer

#End Region

#Region " Windows Form Designer generated code "

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesComplete))
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlBottom = New Tordezo.Updates.FormPane(Me.components)
        Me.pnlRight = New Tordezo.Updates.FormPane(Me.components)
        Me.chkLaunch = New System.Windows.Forms.CheckBox
        Me.picLeft = New System.Windows.Forms.PictureBox
        Me.pnlBottom.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.SuspendLayout()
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
        'btnClose
        '
        Me.btnClose.AccessibleDescription = resources.GetString("btnClose.AccessibleDescription")
        Me.btnClose.AccessibleName = resources.GetString("btnClose.AccessibleName")
        Me.btnClose.Anchor = CType(resources.GetObject("btnClose.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackgroundImage = CType(resources.GetObject("btnClose.BackgroundImage"), System.Drawing.Image)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = CType(resources.GetObject("btnClose.Dock"), System.Windows.Forms.DockStyle)
        Me.btnClose.Enabled = CType(resources.GetObject("btnClose.Enabled"), Boolean)
        Me.btnClose.FlatStyle = CType(resources.GetObject("btnClose.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnClose.Font = CType(resources.GetObject("btnClose.Font"), System.Drawing.Font)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = CType(resources.GetObject("btnClose.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnClose.ImageIndex = CType(resources.GetObject("btnClose.ImageIndex"), Integer)
        Me.btnClose.ImeMode = CType(resources.GetObject("btnClose.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnClose.Location = CType(resources.GetObject("btnClose.Location"), System.Drawing.Point)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = CType(resources.GetObject("btnClose.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnClose.Size = CType(resources.GetObject("btnClose.Size"), System.Drawing.Size)
        Me.btnClose.TabIndex = CType(resources.GetObject("btnClose.TabIndex"), Integer)
        Me.btnClose.Text = resources.GetString("btnClose.Text")
        Me.btnClose.TextAlign = CType(resources.GetObject("btnClose.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnClose.Visible = CType(resources.GetObject("btnClose.Visible"), Boolean)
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
        Me.pnlBottom.Controls.Add(Me.btnClose)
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
        'pnlRight
        '
        Me.pnlRight.AccessibleDescription = resources.GetString("pnlRight.AccessibleDescription")
        Me.pnlRight.AccessibleName = resources.GetString("pnlRight.AccessibleName")
        Me.pnlRight.Anchor = CType(resources.GetObject("pnlRight.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlRight.AutoScroll = CType(resources.GetObject("pnlRight.AutoScroll"), Boolean)
        Me.pnlRight.AutoScrollMargin = CType(resources.GetObject("pnlRight.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlRight.AutoScrollMinSize = CType(resources.GetObject("pnlRight.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlRight.BackColor = System.Drawing.Color.White
        Me.pnlRight.BackgroundImage = CType(resources.GetObject("pnlRight.BackgroundImage"), System.Drawing.Image)
        Me.pnlRight.BorderSide = System.Windows.Forms.Border3DSide.Left
        Me.pnlRight.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.pnlRight.Controls.Add(Me.chkLaunch)
        Me.pnlRight.Controls.Add(Me.lblTitle)
        Me.pnlRight.Controls.Add(Me.lblDescription)
        Me.pnlRight.Dock = CType(resources.GetObject("pnlRight.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlRight.Enabled = CType(resources.GetObject("pnlRight.Enabled"), Boolean)
        Me.pnlRight.Font = CType(resources.GetObject("pnlRight.Font"), System.Drawing.Font)
        Me.pnlRight.ImeMode = CType(resources.GetObject("pnlRight.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlRight.Location = CType(resources.GetObject("pnlRight.Location"), System.Drawing.Point)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.RightToLeft = CType(resources.GetObject("pnlRight.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlRight.Size = CType(resources.GetObject("pnlRight.Size"), System.Drawing.Size)
        Me.pnlRight.TabIndex = CType(resources.GetObject("pnlRight.TabIndex"), Integer)
        Me.pnlRight.Text = resources.GetString("pnlRight.Text")
        Me.pnlRight.Visible = CType(resources.GetObject("pnlRight.Visible"), Boolean)
        '
        'chkLaunch
        '
        Me.chkLaunch.AccessibleDescription = resources.GetString("chkLaunch.AccessibleDescription")
        Me.chkLaunch.AccessibleName = resources.GetString("chkLaunch.AccessibleName")
        Me.chkLaunch.Anchor = CType(resources.GetObject("chkLaunch.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkLaunch.Appearance = CType(resources.GetObject("chkLaunch.Appearance"), System.Windows.Forms.Appearance)
        Me.chkLaunch.BackgroundImage = CType(resources.GetObject("chkLaunch.BackgroundImage"), System.Drawing.Image)
        Me.chkLaunch.CheckAlign = CType(resources.GetObject("chkLaunch.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkLaunch.Checked = True
        Me.chkLaunch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLaunch.Dock = CType(resources.GetObject("chkLaunch.Dock"), System.Windows.Forms.DockStyle)
        Me.chkLaunch.Enabled = CType(resources.GetObject("chkLaunch.Enabled"), Boolean)
        Me.chkLaunch.FlatStyle = CType(resources.GetObject("chkLaunch.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkLaunch.Font = CType(resources.GetObject("chkLaunch.Font"), System.Drawing.Font)
        Me.chkLaunch.Image = CType(resources.GetObject("chkLaunch.Image"), System.Drawing.Image)
        Me.chkLaunch.ImageAlign = CType(resources.GetObject("chkLaunch.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkLaunch.ImageIndex = CType(resources.GetObject("chkLaunch.ImageIndex"), Integer)
        Me.chkLaunch.ImeMode = CType(resources.GetObject("chkLaunch.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkLaunch.Location = CType(resources.GetObject("chkLaunch.Location"), System.Drawing.Point)
        Me.chkLaunch.Name = "chkLaunch"
        Me.chkLaunch.RightToLeft = CType(resources.GetObject("chkLaunch.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkLaunch.Size = CType(resources.GetObject("chkLaunch.Size"), System.Drawing.Size)
        Me.chkLaunch.TabIndex = CType(resources.GetObject("chkLaunch.TabIndex"), Integer)
        Me.chkLaunch.Text = resources.GetString("chkLaunch.Text")
        Me.chkLaunch.TextAlign = CType(resources.GetObject("chkLaunch.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkLaunch.Visible = CType(resources.GetObject("chkLaunch.Visible"), Boolean)
        '
        'picLeft
        '
        Me.picLeft.AccessibleDescription = resources.GetString("picLeft.AccessibleDescription")
        Me.picLeft.AccessibleName = resources.GetString("picLeft.AccessibleName")
        Me.picLeft.Anchor = CType(resources.GetObject("picLeft.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picLeft.BackgroundImage = CType(resources.GetObject("picLeft.BackgroundImage"), System.Drawing.Image)
        Me.picLeft.Dock = CType(resources.GetObject("picLeft.Dock"), System.Windows.Forms.DockStyle)
        Me.picLeft.Enabled = CType(resources.GetObject("picLeft.Enabled"), Boolean)
        Me.picLeft.Font = CType(resources.GetObject("picLeft.Font"), System.Drawing.Font)
        Me.picLeft.Image = CType(resources.GetObject("picLeft.Image"), System.Drawing.Image)
        Me.picLeft.ImeMode = CType(resources.GetObject("picLeft.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picLeft.Location = CType(resources.GetObject("picLeft.Location"), System.Drawing.Point)
        Me.picLeft.Name = "picLeft"
        Me.picLeft.RightToLeft = CType(resources.GetObject("picLeft.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picLeft.Size = CType(resources.GetObject("picLeft.Size"), System.Drawing.Size)
        Me.picLeft.SizeMode = CType(resources.GetObject("picLeft.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picLeft.TabIndex = CType(resources.GetObject("picLeft.TabIndex"), Integer)
        Me.picLeft.TabStop = False
        Me.picLeft.Text = resources.GetString("picLeft.Text")
        Me.picLeft.Visible = CType(resources.GetObject("picLeft.Visible"), Boolean)
        '
        'UpdatesComplete
        '
        Me.AcceptButton = Me.btnClose
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.picLeft)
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
        Me.Name = "UpdatesComplete"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
