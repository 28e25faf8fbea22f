Partial Public Class UpdatesInstall
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents prgProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents FormPane1 As Tordezo.Updates.FormPane
    Friend WithEvents FormPane2 As Tordezo.Updates.FormPane
    Friend WithEvents lblInstalling As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesInstall))
        Me.lblDescription = New System.Windows.Forms.Label
        Me.prgProgress = New System.Windows.Forms.ProgressBar
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.FormPane1 = New Tordezo.Updates.FormPane(Me.components)
        Me.FormPane2 = New Tordezo.Updates.FormPane(Me.components)
        Me.lblInstalling = New System.Windows.Forms.Label
        Me.FormPane1.SuspendLayout()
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
        'prgProgress
        '
        Me.prgProgress.AccessibleDescription = resources.GetString("prgProgress.AccessibleDescription")
        Me.prgProgress.AccessibleName = resources.GetString("prgProgress.AccessibleName")
        Me.prgProgress.Anchor = CType(resources.GetObject("prgProgress.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.prgProgress.BackgroundImage = CType(resources.GetObject("prgProgress.BackgroundImage"), System.Drawing.Image)
        Me.prgProgress.Dock = CType(resources.GetObject("prgProgress.Dock"), System.Windows.Forms.DockStyle)
        Me.prgProgress.Enabled = CType(resources.GetObject("prgProgress.Enabled"), Boolean)
        Me.prgProgress.Font = CType(resources.GetObject("prgProgress.Font"), System.Drawing.Font)
        Me.prgProgress.ImeMode = CType(resources.GetObject("prgProgress.ImeMode"), System.Windows.Forms.ImeMode)
        Me.prgProgress.Location = CType(resources.GetObject("prgProgress.Location"), System.Drawing.Point)
        Me.prgProgress.Name = "prgProgress"
        Me.prgProgress.RightToLeft = CType(resources.GetObject("prgProgress.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.prgProgress.Size = CType(resources.GetObject("prgProgress.Size"), System.Drawing.Size)
        Me.prgProgress.TabIndex = CType(resources.GetObject("prgProgress.TabIndex"), Integer)
        Me.prgProgress.Text = resources.GetString("prgProgress.Text")
        Me.prgProgress.Visible = CType(resources.GetObject("prgProgress.Visible"), Boolean)
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = resources.GetString("lblTitle.AccessibleDescription")
        Me.lblTitle.AccessibleName = resources.GetString("lblTitle.AccessibleName")
        Me.lblTitle.Anchor = CType(resources.GetObject("lblTitle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoSize = CType(resources.GetObject("lblTitle.AutoSize"), Boolean)
        Me.lblTitle.BackColor = System.Drawing.Color.White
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
        'FormPane1
        '
        Me.FormPane1.AccessibleDescription = resources.GetString("FormPane1.AccessibleDescription")
        Me.FormPane1.AccessibleName = resources.GetString("FormPane1.AccessibleName")
        Me.FormPane1.Anchor = CType(resources.GetObject("FormPane1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.FormPane1.AutoScroll = CType(resources.GetObject("FormPane1.AutoScroll"), Boolean)
        Me.FormPane1.AutoScrollMargin = CType(resources.GetObject("FormPane1.AutoScrollMargin"), System.Drawing.Size)
        Me.FormPane1.AutoScrollMinSize = CType(resources.GetObject("FormPane1.AutoScrollMinSize"), System.Drawing.Size)
        Me.FormPane1.BackColor = System.Drawing.Color.White
        Me.FormPane1.BackgroundImage = CType(resources.GetObject("FormPane1.BackgroundImage"), System.Drawing.Image)
        Me.FormPane1.BorderSide = System.Windows.Forms.Border3DSide.Bottom
        Me.FormPane1.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.FormPane1.Controls.Add(Me.lblTitle)
        Me.FormPane1.Controls.Add(Me.picLogo)
        Me.FormPane1.Dock = CType(resources.GetObject("FormPane1.Dock"), System.Windows.Forms.DockStyle)
        Me.FormPane1.Enabled = CType(resources.GetObject("FormPane1.Enabled"), Boolean)
        Me.FormPane1.Font = CType(resources.GetObject("FormPane1.Font"), System.Drawing.Font)
        Me.FormPane1.ImeMode = CType(resources.GetObject("FormPane1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.FormPane1.Location = CType(resources.GetObject("FormPane1.Location"), System.Drawing.Point)
        Me.FormPane1.Name = "FormPane1"
        Me.FormPane1.RightToLeft = CType(resources.GetObject("FormPane1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.FormPane1.Size = CType(resources.GetObject("FormPane1.Size"), System.Drawing.Size)
        Me.FormPane1.TabIndex = CType(resources.GetObject("FormPane1.TabIndex"), Integer)
        Me.FormPane1.Text = resources.GetString("FormPane1.Text")
        Me.FormPane1.Visible = CType(resources.GetObject("FormPane1.Visible"), Boolean)
        '
        'FormPane2
        '
        Me.FormPane2.AccessibleDescription = resources.GetString("FormPane2.AccessibleDescription")
        Me.FormPane2.AccessibleName = resources.GetString("FormPane2.AccessibleName")
        Me.FormPane2.Anchor = CType(resources.GetObject("FormPane2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.FormPane2.AutoScroll = CType(resources.GetObject("FormPane2.AutoScroll"), Boolean)
        Me.FormPane2.AutoScrollMargin = CType(resources.GetObject("FormPane2.AutoScrollMargin"), System.Drawing.Size)
        Me.FormPane2.AutoScrollMinSize = CType(resources.GetObject("FormPane2.AutoScrollMinSize"), System.Drawing.Size)
        Me.FormPane2.BackColor = System.Drawing.SystemColors.Control
        Me.FormPane2.BackgroundImage = CType(resources.GetObject("FormPane2.BackgroundImage"), System.Drawing.Image)
        Me.FormPane2.BorderSide = System.Windows.Forms.Border3DSide.Top
        Me.FormPane2.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.FormPane2.Dock = CType(resources.GetObject("FormPane2.Dock"), System.Windows.Forms.DockStyle)
        Me.FormPane2.Enabled = CType(resources.GetObject("FormPane2.Enabled"), Boolean)
        Me.FormPane2.Font = CType(resources.GetObject("FormPane2.Font"), System.Drawing.Font)
        Me.FormPane2.ImeMode = CType(resources.GetObject("FormPane2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.FormPane2.Location = CType(resources.GetObject("FormPane2.Location"), System.Drawing.Point)
        Me.FormPane2.Name = "FormPane2"
        Me.FormPane2.RightToLeft = CType(resources.GetObject("FormPane2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.FormPane2.Size = CType(resources.GetObject("FormPane2.Size"), System.Drawing.Size)
        Me.FormPane2.TabIndex = CType(resources.GetObject("FormPane2.TabIndex"), Integer)
        Me.FormPane2.Text = resources.GetString("FormPane2.Text")
        Me.FormPane2.Visible = CType(resources.GetObject("FormPane2.Visible"), Boolean)
        '
        'lblInstalling
        '
        Me.lblInstalling.AccessibleDescription = resources.GetString("lblInstalling.AccessibleDescription")
        Me.lblInstalling.AccessibleName = resources.GetString("lblInstalling.AccessibleName")
        Me.lblInstalling.Anchor = CType(resources.GetObject("lblInstalling.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblInstalling.AutoSize = CType(resources.GetObject("lblInstalling.AutoSize"), Boolean)
        Me.lblInstalling.BackColor = System.Drawing.SystemColors.Control
        Me.lblInstalling.Dock = CType(resources.GetObject("lblInstalling.Dock"), System.Windows.Forms.DockStyle)
        Me.lblInstalling.Enabled = CType(resources.GetObject("lblInstalling.Enabled"), Boolean)
        Me.lblInstalling.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblInstalling.Font = CType(resources.GetObject("lblInstalling.Font"), System.Drawing.Font)
        Me.lblInstalling.Image = CType(resources.GetObject("lblInstalling.Image"), System.Drawing.Image)
        Me.lblInstalling.ImageAlign = CType(resources.GetObject("lblInstalling.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblInstalling.ImageIndex = CType(resources.GetObject("lblInstalling.ImageIndex"), Integer)
        Me.lblInstalling.ImeMode = CType(resources.GetObject("lblInstalling.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblInstalling.Location = CType(resources.GetObject("lblInstalling.Location"), System.Drawing.Point)
        Me.lblInstalling.Name = "lblInstalling"
        Me.lblInstalling.RightToLeft = CType(resources.GetObject("lblInstalling.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblInstalling.Size = CType(resources.GetObject("lblInstalling.Size"), System.Drawing.Size)
        Me.lblInstalling.TabIndex = CType(resources.GetObject("lblInstalling.TabIndex"), Integer)
        Me.lblInstalling.Text = resources.GetString("lblInstalling.Text")
        Me.lblInstalling.TextAlign = CType(resources.GetObject("lblInstalling.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblInstalling.Visible = CType(resources.GetObject("lblInstalling.Visible"), Boolean)
        '
        'UpdatesInstall
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.FormPane2)
        Me.Controls.Add(Me.FormPane1)
        Me.Controls.Add(Me.prgProgress)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblInstalling)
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
        Me.Name = "UpdatesInstall"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.FormPane1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
