Partial Class UpdatesLater
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblRemindMe As System.Windows.Forms.Label
    Friend WithEvents cboRemindMe As System.Windows.Forms.ComboBox
    Friend WithEvents pnlBottom As Tordezo.Updates.FormPane
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Protected WithEvents pnlTop As Tordezo.Updates.FormPane
    Protected WithEvents picLogo As System.Windows.Forms.PictureBox
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesLater))
        Me.lblRemindMe = New System.Windows.Forms.Label()
        Me.cboRemindMe = New System.Windows.Forms.ComboBox()
        Me.pnlBottom = New Tordezo.Updates.FormPane(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.pnlTop = New Tordezo.Updates.FormPane(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRemindMe
        '
        Me.lblRemindMe.AccessibleDescription = resources.GetString("lblRemindMe.AccessibleDescription")
        Me.lblRemindMe.AccessibleName = resources.GetString("lblRemindMe.AccessibleName")
        Me.lblRemindMe.Anchor = CType(resources.GetObject("lblRemindMe.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblRemindMe.AutoSize = CType(resources.GetObject("lblRemindMe.AutoSize"), Boolean)
        Me.lblRemindMe.Dock = CType(resources.GetObject("lblRemindMe.Dock"), System.Windows.Forms.DockStyle)
        Me.lblRemindMe.Enabled = CType(resources.GetObject("lblRemindMe.Enabled"), Boolean)
        Me.lblRemindMe.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRemindMe.Font = CType(resources.GetObject("lblRemindMe.Font"), System.Drawing.Font)
        Me.lblRemindMe.Image = CType(resources.GetObject("lblRemindMe.Image"), System.Drawing.Image)
        Me.lblRemindMe.ImageAlign = CType(resources.GetObject("lblRemindMe.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblRemindMe.ImageIndex = CType(resources.GetObject("lblRemindMe.ImageIndex"), Integer)
        Me.lblRemindMe.ImeMode = CType(resources.GetObject("lblRemindMe.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblRemindMe.Location = CType(resources.GetObject("lblRemindMe.Location"), System.Drawing.Point)
        Me.lblRemindMe.Name = "lblRemindMe"
        Me.lblRemindMe.RightToLeft = CType(resources.GetObject("lblRemindMe.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblRemindMe.Size = CType(resources.GetObject("lblRemindMe.Size"), System.Drawing.Size)
        Me.lblRemindMe.TabIndex = CType(resources.GetObject("lblRemindMe.TabIndex"), Integer)
        Me.lblRemindMe.Text = resources.GetString("lblRemindMe.Text")
        Me.lblRemindMe.TextAlign = CType(resources.GetObject("lblRemindMe.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblRemindMe.Visible = CType(resources.GetObject("lblRemindMe.Visible"), Boolean)
        '
        'cboRemindMe
        '
        Me.cboRemindMe.AccessibleDescription = resources.GetString("cboRemindMe.AccessibleDescription")
        Me.cboRemindMe.AccessibleName = resources.GetString("cboRemindMe.AccessibleName")
        Me.cboRemindMe.Anchor = CType(resources.GetObject("cboRemindMe.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cboRemindMe.BackgroundImage = CType(resources.GetObject("cboRemindMe.BackgroundImage"), System.Drawing.Image)
        Me.cboRemindMe.Dock = CType(resources.GetObject("cboRemindMe.Dock"), System.Windows.Forms.DockStyle)
        Me.cboRemindMe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRemindMe.Enabled = CType(resources.GetObject("cboRemindMe.Enabled"), Boolean)
        Me.cboRemindMe.Font = CType(resources.GetObject("cboRemindMe.Font"), System.Drawing.Font)
        Me.cboRemindMe.ImeMode = CType(resources.GetObject("cboRemindMe.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cboRemindMe.IntegralHeight = CType(resources.GetObject("cboRemindMe.IntegralHeight"), Boolean)
        Me.cboRemindMe.ItemHeight = CType(resources.GetObject("cboRemindMe.ItemHeight"), Integer)
        Me.cboRemindMe.Location = CType(resources.GetObject("cboRemindMe.Location"), System.Drawing.Point)
        Me.cboRemindMe.MaxDropDownItems = CType(resources.GetObject("cboRemindMe.MaxDropDownItems"), Integer)
        Me.cboRemindMe.MaxLength = CType(resources.GetObject("cboRemindMe.MaxLength"), Integer)
        Me.cboRemindMe.Name = "cboRemindMe"
        Me.cboRemindMe.RightToLeft = CType(resources.GetObject("cboRemindMe.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cboRemindMe.Size = CType(resources.GetObject("cboRemindMe.Size"), System.Drawing.Size)
        Me.cboRemindMe.TabIndex = CType(resources.GetObject("cboRemindMe.TabIndex"), Integer)
        Me.cboRemindMe.Text = resources.GetString("cboRemindMe.Text")
        Me.cboRemindMe.Visible = CType(resources.GetObject("cboRemindMe.Visible"), Boolean)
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
        Me.pnlBottom.Controls.Add(Me.btnOK)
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
        'btnOK
        '
        Me.btnOK.AccessibleDescription = resources.GetString("btnOK.AccessibleDescription")
        Me.btnOK.AccessibleName = resources.GetString("btnOK.AccessibleName")
        Me.btnOK.Anchor = CType(resources.GetObject("btnOK.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackgroundImage = CType(resources.GetObject("btnOK.BackgroundImage"), System.Drawing.Image)
        Me.btnOK.Dock = CType(resources.GetObject("btnOK.Dock"), System.Windows.Forms.DockStyle)
        Me.btnOK.Enabled = CType(resources.GetObject("btnOK.Enabled"), Boolean)
        Me.btnOK.FlatStyle = CType(resources.GetObject("btnOK.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnOK.Font = CType(resources.GetObject("btnOK.Font"), System.Drawing.Font)
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = CType(resources.GetObject("btnOK.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnOK.ImageIndex = CType(resources.GetObject("btnOK.ImageIndex"), Integer)
        Me.btnOK.ImeMode = CType(resources.GetObject("btnOK.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnOK.Location = CType(resources.GetObject("btnOK.Location"), System.Drawing.Point)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = CType(resources.GetObject("btnOK.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnOK.Size = CType(resources.GetObject("btnOK.Size"), System.Drawing.Size)
        Me.btnOK.TabIndex = CType(resources.GetObject("btnOK.TabIndex"), Integer)
        Me.btnOK.Text = resources.GetString("btnOK.Text")
        Me.btnOK.TextAlign = CType(resources.GetObject("btnOK.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnOK.Visible = CType(resources.GetObject("btnOK.Visible"), Boolean)
        '
        'lblDescription
        '
        Me.lblDescription.AccessibleDescription = resources.GetString("lblDescription.AccessibleDescription")
        Me.lblDescription.AccessibleName = resources.GetString("lblDescription.AccessibleName")
        Me.lblDescription.Anchor = CType(resources.GetObject("lblDescription.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.AutoSize = CType(resources.GetObject("lblDescription.AutoSize"), Boolean)
        Me.lblDescription.Dock = CType(resources.GetObject("lblDescription.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDescription.Enabled = CType(resources.GetObject("lblDescription.Enabled"), Boolean)
        Me.lblDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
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
        'UpdatesLater
        '
        Me.AcceptButton = Me.btnOK
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.cboRemindMe)
        Me.Controls.Add(Me.lblRemindMe)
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
        Me.Name = "UpdatesLater"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
