Partial Class UpdatesReady
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents lblDescription As System.Windows.Forms.Label
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents pnlBottom As FormPane
    Protected WithEvents pnlRight As FormPane
    Protected WithEvents picLeft As System.Windows.Forms.PictureBox
    Protected WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblLater As System.Windows.Forms.Label
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents lblInstall As System.Windows.Forms.Label
    Friend WithEvents picInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblClosePrograms As System.Windows.Forms.Label
    Friend WithEvents btnDetails As System.Windows.Forms.Button
    Friend WithEvents btnLater As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesReady))
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlBottom = New FormPane(Me.components)
        Me.btnDetails = New System.Windows.Forms.Button
        Me.btnLater = New System.Windows.Forms.Button
        Me.pnlRight = New FormPane(Me.components)
        Me.lblLater = New System.Windows.Forms.Label
        Me.lblDetails = New System.Windows.Forms.Label
        Me.lblInstall = New System.Windows.Forms.Label
        Me.picInfo = New System.Windows.Forms.PictureBox
        Me.lblClosePrograms = New System.Windows.Forms.Label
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
        Me.pnlBottom.Controls.Add(Me.btnDetails)
        Me.pnlBottom.Controls.Add(Me.btnLater)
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
        'btnDetails
        '
        Me.btnDetails.AccessibleDescription = resources.GetString("btnDetails.AccessibleDescription")
        Me.btnDetails.AccessibleName = resources.GetString("btnDetails.AccessibleName")
        Me.btnDetails.Anchor = CType(resources.GetObject("btnDetails.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnDetails.BackgroundImage = CType(resources.GetObject("btnDetails.BackgroundImage"), System.Drawing.Image)
        Me.btnDetails.Dock = CType(resources.GetObject("btnDetails.Dock"), System.Windows.Forms.DockStyle)
        Me.btnDetails.Enabled = CType(resources.GetObject("btnDetails.Enabled"), Boolean)
        Me.btnDetails.FlatStyle = CType(resources.GetObject("btnDetails.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnDetails.Font = CType(resources.GetObject("btnDetails.Font"), System.Drawing.Font)
        Me.btnDetails.Image = CType(resources.GetObject("btnDetails.Image"), System.Drawing.Image)
        Me.btnDetails.ImageAlign = CType(resources.GetObject("btnDetails.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnDetails.ImageIndex = CType(resources.GetObject("btnDetails.ImageIndex"), Integer)
        Me.btnDetails.ImeMode = CType(resources.GetObject("btnDetails.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnDetails.Location = CType(resources.GetObject("btnDetails.Location"), System.Drawing.Point)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.RightToLeft = CType(resources.GetObject("btnDetails.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnDetails.Size = CType(resources.GetObject("btnDetails.Size"), System.Drawing.Size)
        Me.btnDetails.TabIndex = CType(resources.GetObject("btnDetails.TabIndex"), Integer)
        Me.btnDetails.Text = resources.GetString("btnDetails.Text")
        Me.btnDetails.TextAlign = CType(resources.GetObject("btnDetails.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnDetails.Visible = CType(resources.GetObject("btnDetails.Visible"), Boolean)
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
        Me.pnlRight.Controls.Add(Me.lblLater)
        Me.pnlRight.Controls.Add(Me.lblDetails)
        Me.pnlRight.Controls.Add(Me.lblInstall)
        Me.pnlRight.Controls.Add(Me.picInfo)
        Me.pnlRight.Controls.Add(Me.lblClosePrograms)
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
        'lblLater
        '
        Me.lblLater.AccessibleDescription = resources.GetString("lblLater.AccessibleDescription")
        Me.lblLater.AccessibleName = resources.GetString("lblLater.AccessibleName")
        Me.lblLater.Anchor = CType(resources.GetObject("lblLater.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblLater.AutoSize = CType(resources.GetObject("lblLater.AutoSize"), Boolean)
        Me.lblLater.Dock = CType(resources.GetObject("lblLater.Dock"), System.Windows.Forms.DockStyle)
        Me.lblLater.Enabled = CType(resources.GetObject("lblLater.Enabled"), Boolean)
        Me.lblLater.Font = CType(resources.GetObject("lblLater.Font"), System.Drawing.Font)
        Me.lblLater.Image = CType(resources.GetObject("lblLater.Image"), System.Drawing.Image)
        Me.lblLater.ImageAlign = CType(resources.GetObject("lblLater.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblLater.ImageIndex = CType(resources.GetObject("lblLater.ImageIndex"), Integer)
        Me.lblLater.ImeMode = CType(resources.GetObject("lblLater.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblLater.Location = CType(resources.GetObject("lblLater.Location"), System.Drawing.Point)
        Me.lblLater.Name = "lblLater"
        Me.lblLater.RightToLeft = CType(resources.GetObject("lblLater.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblLater.Size = CType(resources.GetObject("lblLater.Size"), System.Drawing.Size)
        Me.lblLater.TabIndex = CType(resources.GetObject("lblLater.TabIndex"), Integer)
        Me.lblLater.Text = resources.GetString("lblLater.Text")
        Me.lblLater.TextAlign = CType(resources.GetObject("lblLater.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblLater.Visible = CType(resources.GetObject("lblLater.Visible"), Boolean)
        '
        'lblDetails
        '
        Me.lblDetails.AccessibleDescription = resources.GetString("lblDetails.AccessibleDescription")
        Me.lblDetails.AccessibleName = resources.GetString("lblDetails.AccessibleName")
        Me.lblDetails.Anchor = CType(resources.GetObject("lblDetails.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDetails.AutoSize = CType(resources.GetObject("lblDetails.AutoSize"), Boolean)
        Me.lblDetails.Dock = CType(resources.GetObject("lblDetails.Dock"), System.Windows.Forms.DockStyle)
        Me.lblDetails.Enabled = CType(resources.GetObject("lblDetails.Enabled"), Boolean)
        Me.lblDetails.Font = CType(resources.GetObject("lblDetails.Font"), System.Drawing.Font)
        Me.lblDetails.Image = CType(resources.GetObject("lblDetails.Image"), System.Drawing.Image)
        Me.lblDetails.ImageAlign = CType(resources.GetObject("lblDetails.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblDetails.ImageIndex = CType(resources.GetObject("lblDetails.ImageIndex"), Integer)
        Me.lblDetails.ImeMode = CType(resources.GetObject("lblDetails.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblDetails.Location = CType(resources.GetObject("lblDetails.Location"), System.Drawing.Point)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.RightToLeft = CType(resources.GetObject("lblDetails.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblDetails.Size = CType(resources.GetObject("lblDetails.Size"), System.Drawing.Size)
        Me.lblDetails.TabIndex = CType(resources.GetObject("lblDetails.TabIndex"), Integer)
        Me.lblDetails.Text = resources.GetString("lblDetails.Text")
        Me.lblDetails.TextAlign = CType(resources.GetObject("lblDetails.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblDetails.Visible = CType(resources.GetObject("lblDetails.Visible"), Boolean)
        '
        'lblInstall
        '
        Me.lblInstall.AccessibleDescription = resources.GetString("lblInstall.AccessibleDescription")
        Me.lblInstall.AccessibleName = resources.GetString("lblInstall.AccessibleName")
        Me.lblInstall.Anchor = CType(resources.GetObject("lblInstall.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblInstall.AutoSize = CType(resources.GetObject("lblInstall.AutoSize"), Boolean)
        Me.lblInstall.Dock = CType(resources.GetObject("lblInstall.Dock"), System.Windows.Forms.DockStyle)
        Me.lblInstall.Enabled = CType(resources.GetObject("lblInstall.Enabled"), Boolean)
        Me.lblInstall.Font = CType(resources.GetObject("lblInstall.Font"), System.Drawing.Font)
        Me.lblInstall.Image = CType(resources.GetObject("lblInstall.Image"), System.Drawing.Image)
        Me.lblInstall.ImageAlign = CType(resources.GetObject("lblInstall.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblInstall.ImageIndex = CType(resources.GetObject("lblInstall.ImageIndex"), Integer)
        Me.lblInstall.ImeMode = CType(resources.GetObject("lblInstall.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblInstall.Location = CType(resources.GetObject("lblInstall.Location"), System.Drawing.Point)
        Me.lblInstall.Name = "lblInstall"
        Me.lblInstall.RightToLeft = CType(resources.GetObject("lblInstall.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblInstall.Size = CType(resources.GetObject("lblInstall.Size"), System.Drawing.Size)
        Me.lblInstall.TabIndex = CType(resources.GetObject("lblInstall.TabIndex"), Integer)
        Me.lblInstall.Text = resources.GetString("lblInstall.Text")
        Me.lblInstall.TextAlign = CType(resources.GetObject("lblInstall.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblInstall.Visible = CType(resources.GetObject("lblInstall.Visible"), Boolean)
        '
        'picInfo
        '
        Me.picInfo.AccessibleDescription = resources.GetString("picInfo.AccessibleDescription")
        Me.picInfo.AccessibleName = resources.GetString("picInfo.AccessibleName")
        Me.picInfo.Anchor = CType(resources.GetObject("picInfo.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picInfo.BackgroundImage = CType(resources.GetObject("picInfo.BackgroundImage"), System.Drawing.Image)
        Me.picInfo.Dock = CType(resources.GetObject("picInfo.Dock"), System.Windows.Forms.DockStyle)
        Me.picInfo.Enabled = CType(resources.GetObject("picInfo.Enabled"), Boolean)
        Me.picInfo.Font = CType(resources.GetObject("picInfo.Font"), System.Drawing.Font)
        Me.picInfo.Image = CType(resources.GetObject("picInfo.Image"), System.Drawing.Image)
        Me.picInfo.ImeMode = CType(resources.GetObject("picInfo.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picInfo.Location = CType(resources.GetObject("picInfo.Location"), System.Drawing.Point)
        Me.picInfo.Name = "picInfo"
        Me.picInfo.RightToLeft = CType(resources.GetObject("picInfo.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picInfo.Size = CType(resources.GetObject("picInfo.Size"), System.Drawing.Size)
        Me.picInfo.SizeMode = CType(resources.GetObject("picInfo.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picInfo.TabIndex = CType(resources.GetObject("picInfo.TabIndex"), Integer)
        Me.picInfo.TabStop = False
        Me.picInfo.Text = resources.GetString("picInfo.Text")
        Me.picInfo.Visible = CType(resources.GetObject("picInfo.Visible"), Boolean)
        '
        'lblClosePrograms
        '
        Me.lblClosePrograms.AccessibleDescription = resources.GetString("lblClosePrograms.AccessibleDescription")
        Me.lblClosePrograms.AccessibleName = resources.GetString("lblClosePrograms.AccessibleName")
        Me.lblClosePrograms.Anchor = CType(resources.GetObject("lblClosePrograms.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblClosePrograms.AutoSize = CType(resources.GetObject("lblClosePrograms.AutoSize"), Boolean)
        Me.lblClosePrograms.Dock = CType(resources.GetObject("lblClosePrograms.Dock"), System.Windows.Forms.DockStyle)
        Me.lblClosePrograms.Enabled = CType(resources.GetObject("lblClosePrograms.Enabled"), Boolean)
        Me.lblClosePrograms.Font = CType(resources.GetObject("lblClosePrograms.Font"), System.Drawing.Font)
        Me.lblClosePrograms.Image = CType(resources.GetObject("lblClosePrograms.Image"), System.Drawing.Image)
        Me.lblClosePrograms.ImageAlign = CType(resources.GetObject("lblClosePrograms.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblClosePrograms.ImageIndex = CType(resources.GetObject("lblClosePrograms.ImageIndex"), Integer)
        Me.lblClosePrograms.ImeMode = CType(resources.GetObject("lblClosePrograms.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblClosePrograms.Location = CType(resources.GetObject("lblClosePrograms.Location"), System.Drawing.Point)
        Me.lblClosePrograms.Name = "lblClosePrograms"
        Me.lblClosePrograms.RightToLeft = CType(resources.GetObject("lblClosePrograms.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblClosePrograms.Size = CType(resources.GetObject("lblClosePrograms.Size"), System.Drawing.Size)
        Me.lblClosePrograms.TabIndex = CType(resources.GetObject("lblClosePrograms.TabIndex"), Integer)
        Me.lblClosePrograms.Text = resources.GetString("lblClosePrograms.Text")
        Me.lblClosePrograms.TextAlign = CType(resources.GetObject("lblClosePrograms.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblClosePrograms.Visible = CType(resources.GetObject("lblClosePrograms.Visible"), Boolean)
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
        'UpdatesReady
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
        Me.Name = "UpdatesReady"
        Me.Opacity = 0
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
