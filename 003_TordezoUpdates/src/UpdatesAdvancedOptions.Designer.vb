Option Explicit On 
Option Strict On

Partial Class UpdatesAdvancedOptions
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected WithEvents lblTitle As System.Windows.Forms.Label
    Protected WithEvents pnlBottom As FormPane
    Protected WithEvents pnlRight As FormPane
    Protected WithEvents picLeft As System.Windows.Forms.PictureBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Protected WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lnkView As System.Windows.Forms.LinkLabel
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents lblManualUpdate As System.Windows.Forms.Label
    Protected WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents grpBackgroundTransfer As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseBackgroundTransfer As System.Windows.Forms.CheckBox
    Friend WithEvents grpUpdatesCopy As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UpdatesAdvancedOptions))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlBottom = New Tordezo.Updates.FormPane(Me.components)
        Me.btnOK = New System.Windows.Forms.Button
        Me.pnlRight = New Tordezo.Updates.FormPane(Me.components)
        Me.grpUpdatesCopy = New System.Windows.Forms.GroupBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblManualUpdate = New System.Windows.Forms.Label
        Me.lnkView = New System.Windows.Forms.LinkLabel
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.chkCopy = New System.Windows.Forms.CheckBox
        Me.grpBackgroundTransfer = New System.Windows.Forms.GroupBox
        Me.chkUseBackgroundTransfer = New System.Windows.Forms.CheckBox
        Me.picLeft = New System.Windows.Forms.PictureBox
        Me.pnlBottom.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.grpUpdatesCopy.SuspendLayout()
        Me.grpBackgroundTransfer.SuspendLayout()
        Me.SuspendLayout()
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
        Me.pnlBottom.Controls.Add(Me.btnOK)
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
        Me.pnlRight.Controls.Add(Me.grpUpdatesCopy)
        Me.pnlRight.Controls.Add(Me.grpBackgroundTransfer)
        Me.pnlRight.Controls.Add(Me.lblTitle)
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
        'grpUpdatesCopy
        '
        Me.grpUpdatesCopy.AccessibleDescription = resources.GetString("grpUpdatesCopy.AccessibleDescription")
        Me.grpUpdatesCopy.AccessibleName = resources.GetString("grpUpdatesCopy.AccessibleName")
        Me.grpUpdatesCopy.Anchor = CType(resources.GetObject("grpUpdatesCopy.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpUpdatesCopy.BackgroundImage = CType(resources.GetObject("grpUpdatesCopy.BackgroundImage"), System.Drawing.Image)
        Me.grpUpdatesCopy.Controls.Add(Me.lblDescription)
        Me.grpUpdatesCopy.Controls.Add(Me.lblManualUpdate)
        Me.grpUpdatesCopy.Controls.Add(Me.lnkView)
        Me.grpUpdatesCopy.Controls.Add(Me.btnBrowse)
        Me.grpUpdatesCopy.Controls.Add(Me.txtLocation)
        Me.grpUpdatesCopy.Controls.Add(Me.chkCopy)
        Me.grpUpdatesCopy.Dock = CType(resources.GetObject("grpUpdatesCopy.Dock"), System.Windows.Forms.DockStyle)
        Me.grpUpdatesCopy.Enabled = CType(resources.GetObject("grpUpdatesCopy.Enabled"), Boolean)
        Me.grpUpdatesCopy.Font = CType(resources.GetObject("grpUpdatesCopy.Font"), System.Drawing.Font)
        Me.grpUpdatesCopy.ImeMode = CType(resources.GetObject("grpUpdatesCopy.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpUpdatesCopy.Location = CType(resources.GetObject("grpUpdatesCopy.Location"), System.Drawing.Point)
        Me.grpUpdatesCopy.Name = "grpUpdatesCopy"
        Me.grpUpdatesCopy.RightToLeft = CType(resources.GetObject("grpUpdatesCopy.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpUpdatesCopy.Size = CType(resources.GetObject("grpUpdatesCopy.Size"), System.Drawing.Size)
        Me.grpUpdatesCopy.TabIndex = CType(resources.GetObject("grpUpdatesCopy.TabIndex"), Integer)
        Me.grpUpdatesCopy.TabStop = False
        Me.grpUpdatesCopy.Text = resources.GetString("grpUpdatesCopy.Text")
        Me.grpUpdatesCopy.Visible = CType(resources.GetObject("grpUpdatesCopy.Visible"), Boolean)
        '
        'lblDescription
        '
        Me.lblDescription.AccessibleDescription = resources.GetString("lblDescription.AccessibleDescription")
        Me.lblDescription.AccessibleName = resources.GetString("lblDescription.AccessibleName")
        Me.lblDescription.Anchor = CType(resources.GetObject("lblDescription.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.AutoSize = CType(resources.GetObject("lblDescription.AutoSize"), Boolean)
        Me.lblDescription.BackColor = System.Drawing.Color.White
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
        'lblManualUpdate
        '
        Me.lblManualUpdate.AccessibleDescription = resources.GetString("lblManualUpdate.AccessibleDescription")
        Me.lblManualUpdate.AccessibleName = resources.GetString("lblManualUpdate.AccessibleName")
        Me.lblManualUpdate.Anchor = CType(resources.GetObject("lblManualUpdate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblManualUpdate.AutoSize = CType(resources.GetObject("lblManualUpdate.AutoSize"), Boolean)
        Me.lblManualUpdate.BackColor = System.Drawing.Color.White
        Me.lblManualUpdate.Dock = CType(resources.GetObject("lblManualUpdate.Dock"), System.Windows.Forms.DockStyle)
        Me.lblManualUpdate.Enabled = CType(resources.GetObject("lblManualUpdate.Enabled"), Boolean)
        Me.lblManualUpdate.Font = CType(resources.GetObject("lblManualUpdate.Font"), System.Drawing.Font)
        Me.lblManualUpdate.Image = CType(resources.GetObject("lblManualUpdate.Image"), System.Drawing.Image)
        Me.lblManualUpdate.ImageAlign = CType(resources.GetObject("lblManualUpdate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblManualUpdate.ImageIndex = CType(resources.GetObject("lblManualUpdate.ImageIndex"), Integer)
        Me.lblManualUpdate.ImeMode = CType(resources.GetObject("lblManualUpdate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblManualUpdate.Location = CType(resources.GetObject("lblManualUpdate.Location"), System.Drawing.Point)
        Me.lblManualUpdate.Name = "lblManualUpdate"
        Me.lblManualUpdate.RightToLeft = CType(resources.GetObject("lblManualUpdate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblManualUpdate.Size = CType(resources.GetObject("lblManualUpdate.Size"), System.Drawing.Size)
        Me.lblManualUpdate.TabIndex = CType(resources.GetObject("lblManualUpdate.TabIndex"), Integer)
        Me.lblManualUpdate.Text = resources.GetString("lblManualUpdate.Text")
        Me.lblManualUpdate.TextAlign = CType(resources.GetObject("lblManualUpdate.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblManualUpdate.Visible = CType(resources.GetObject("lblManualUpdate.Visible"), Boolean)
        '
        'lnkView
        '
        Me.lnkView.AccessibleDescription = resources.GetString("lnkView.AccessibleDescription")
        Me.lnkView.AccessibleName = resources.GetString("lnkView.AccessibleName")
        Me.lnkView.Anchor = CType(resources.GetObject("lnkView.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lnkView.AutoSize = CType(resources.GetObject("lnkView.AutoSize"), Boolean)
        Me.lnkView.BackColor = System.Drawing.Color.White
        Me.lnkView.Dock = CType(resources.GetObject("lnkView.Dock"), System.Windows.Forms.DockStyle)
        Me.lnkView.Enabled = CType(resources.GetObject("lnkView.Enabled"), Boolean)
        Me.lnkView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lnkView.Font = CType(resources.GetObject("lnkView.Font"), System.Drawing.Font)
        Me.lnkView.Image = CType(resources.GetObject("lnkView.Image"), System.Drawing.Image)
        Me.lnkView.ImageAlign = CType(resources.GetObject("lnkView.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lnkView.ImageIndex = CType(resources.GetObject("lnkView.ImageIndex"), Integer)
        Me.lnkView.ImeMode = CType(resources.GetObject("lnkView.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lnkView.LinkArea = CType(resources.GetObject("lnkView.LinkArea"), System.Windows.Forms.LinkArea)
        Me.lnkView.Location = CType(resources.GetObject("lnkView.Location"), System.Drawing.Point)
        Me.lnkView.Name = "lnkView"
        Me.lnkView.RightToLeft = CType(resources.GetObject("lnkView.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lnkView.Size = CType(resources.GetObject("lnkView.Size"), System.Drawing.Size)
        Me.lnkView.TabIndex = CType(resources.GetObject("lnkView.TabIndex"), Integer)
        Me.lnkView.TabStop = True
        Me.lnkView.Text = resources.GetString("lnkView.Text")
        Me.lnkView.TextAlign = CType(resources.GetObject("lnkView.TextAlign"), System.Drawing.ContentAlignment)
        Me.lnkView.Visible = CType(resources.GetObject("lnkView.Visible"), Boolean)
        '
        'btnBrowse
        '
        Me.btnBrowse.AccessibleDescription = resources.GetString("btnBrowse.AccessibleDescription")
        Me.btnBrowse.AccessibleName = resources.GetString("btnBrowse.AccessibleName")
        Me.btnBrowse.Anchor = CType(resources.GetObject("btnBrowse.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.BackgroundImage = CType(resources.GetObject("btnBrowse.BackgroundImage"), System.Drawing.Image)
        Me.btnBrowse.Dock = CType(resources.GetObject("btnBrowse.Dock"), System.Windows.Forms.DockStyle)
        Me.btnBrowse.Enabled = CType(resources.GetObject("btnBrowse.Enabled"), Boolean)
        Me.btnBrowse.FlatStyle = CType(resources.GetObject("btnBrowse.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnBrowse.Font = CType(resources.GetObject("btnBrowse.Font"), System.Drawing.Font)
        Me.btnBrowse.Image = CType(resources.GetObject("btnBrowse.Image"), System.Drawing.Image)
        Me.btnBrowse.ImageAlign = CType(resources.GetObject("btnBrowse.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnBrowse.ImageIndex = CType(resources.GetObject("btnBrowse.ImageIndex"), Integer)
        Me.btnBrowse.ImeMode = CType(resources.GetObject("btnBrowse.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnBrowse.Location = CType(resources.GetObject("btnBrowse.Location"), System.Drawing.Point)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.RightToLeft = CType(resources.GetObject("btnBrowse.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnBrowse.Size = CType(resources.GetObject("btnBrowse.Size"), System.Drawing.Size)
        Me.btnBrowse.TabIndex = CType(resources.GetObject("btnBrowse.TabIndex"), Integer)
        Me.btnBrowse.Text = resources.GetString("btnBrowse.Text")
        Me.btnBrowse.TextAlign = CType(resources.GetObject("btnBrowse.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnBrowse.Visible = CType(resources.GetObject("btnBrowse.Visible"), Boolean)
        '
        'txtLocation
        '
        Me.txtLocation.AccessibleDescription = resources.GetString("txtLocation.AccessibleDescription")
        Me.txtLocation.AccessibleName = resources.GetString("txtLocation.AccessibleName")
        Me.txtLocation.Anchor = CType(resources.GetObject("txtLocation.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtLocation.AutoSize = CType(resources.GetObject("txtLocation.AutoSize"), Boolean)
        Me.txtLocation.BackgroundImage = CType(resources.GetObject("txtLocation.BackgroundImage"), System.Drawing.Image)
        Me.txtLocation.Dock = CType(resources.GetObject("txtLocation.Dock"), System.Windows.Forms.DockStyle)
        Me.txtLocation.Enabled = CType(resources.GetObject("txtLocation.Enabled"), Boolean)
        Me.txtLocation.Font = CType(resources.GetObject("txtLocation.Font"), System.Drawing.Font)
        Me.txtLocation.ImeMode = CType(resources.GetObject("txtLocation.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtLocation.Location = CType(resources.GetObject("txtLocation.Location"), System.Drawing.Point)
        Me.txtLocation.MaxLength = CType(resources.GetObject("txtLocation.MaxLength"), Integer)
        Me.txtLocation.Multiline = CType(resources.GetObject("txtLocation.Multiline"), Boolean)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.PasswordChar = CType(resources.GetObject("txtLocation.PasswordChar"), Char)
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.RightToLeft = CType(resources.GetObject("txtLocation.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtLocation.ScrollBars = CType(resources.GetObject("txtLocation.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtLocation.Size = CType(resources.GetObject("txtLocation.Size"), System.Drawing.Size)
        Me.txtLocation.TabIndex = CType(resources.GetObject("txtLocation.TabIndex"), Integer)
        Me.txtLocation.Text = resources.GetString("txtLocation.Text")
        Me.txtLocation.TextAlign = CType(resources.GetObject("txtLocation.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtLocation.Visible = CType(resources.GetObject("txtLocation.Visible"), Boolean)
        Me.txtLocation.WordWrap = CType(resources.GetObject("txtLocation.WordWrap"), Boolean)
        '
        'chkCopy
        '
        Me.chkCopy.AccessibleDescription = resources.GetString("chkCopy.AccessibleDescription")
        Me.chkCopy.AccessibleName = resources.GetString("chkCopy.AccessibleName")
        Me.chkCopy.Anchor = CType(resources.GetObject("chkCopy.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkCopy.Appearance = CType(resources.GetObject("chkCopy.Appearance"), System.Windows.Forms.Appearance)
        Me.chkCopy.BackColor = System.Drawing.Color.White
        Me.chkCopy.BackgroundImage = CType(resources.GetObject("chkCopy.BackgroundImage"), System.Drawing.Image)
        Me.chkCopy.CheckAlign = CType(resources.GetObject("chkCopy.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkCopy.Dock = CType(resources.GetObject("chkCopy.Dock"), System.Windows.Forms.DockStyle)
        Me.chkCopy.Enabled = CType(resources.GetObject("chkCopy.Enabled"), Boolean)
        Me.chkCopy.FlatStyle = CType(resources.GetObject("chkCopy.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkCopy.Font = CType(resources.GetObject("chkCopy.Font"), System.Drawing.Font)
        Me.chkCopy.Image = CType(resources.GetObject("chkCopy.Image"), System.Drawing.Image)
        Me.chkCopy.ImageAlign = CType(resources.GetObject("chkCopy.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkCopy.ImageIndex = CType(resources.GetObject("chkCopy.ImageIndex"), Integer)
        Me.chkCopy.ImeMode = CType(resources.GetObject("chkCopy.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkCopy.Location = CType(resources.GetObject("chkCopy.Location"), System.Drawing.Point)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.RightToLeft = CType(resources.GetObject("chkCopy.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkCopy.Size = CType(resources.GetObject("chkCopy.Size"), System.Drawing.Size)
        Me.chkCopy.TabIndex = CType(resources.GetObject("chkCopy.TabIndex"), Integer)
        Me.chkCopy.Text = resources.GetString("chkCopy.Text")
        Me.chkCopy.TextAlign = CType(resources.GetObject("chkCopy.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkCopy.Visible = CType(resources.GetObject("chkCopy.Visible"), Boolean)
        '
        'grpBackgroundTransfer
        '
        Me.grpBackgroundTransfer.AccessibleDescription = resources.GetString("grpBackgroundTransfer.AccessibleDescription")
        Me.grpBackgroundTransfer.AccessibleName = resources.GetString("grpBackgroundTransfer.AccessibleName")
        Me.grpBackgroundTransfer.Anchor = CType(resources.GetObject("grpBackgroundTransfer.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpBackgroundTransfer.BackgroundImage = CType(resources.GetObject("grpBackgroundTransfer.BackgroundImage"), System.Drawing.Image)
        Me.grpBackgroundTransfer.Controls.Add(Me.chkUseBackgroundTransfer)
        Me.grpBackgroundTransfer.Dock = CType(resources.GetObject("grpBackgroundTransfer.Dock"), System.Windows.Forms.DockStyle)
        Me.grpBackgroundTransfer.Enabled = CType(resources.GetObject("grpBackgroundTransfer.Enabled"), Boolean)
        Me.grpBackgroundTransfer.Font = CType(resources.GetObject("grpBackgroundTransfer.Font"), System.Drawing.Font)
        Me.grpBackgroundTransfer.ImeMode = CType(resources.GetObject("grpBackgroundTransfer.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpBackgroundTransfer.Location = CType(resources.GetObject("grpBackgroundTransfer.Location"), System.Drawing.Point)
        Me.grpBackgroundTransfer.Name = "grpBackgroundTransfer"
        Me.grpBackgroundTransfer.RightToLeft = CType(resources.GetObject("grpBackgroundTransfer.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpBackgroundTransfer.Size = CType(resources.GetObject("grpBackgroundTransfer.Size"), System.Drawing.Size)
        Me.grpBackgroundTransfer.TabIndex = CType(resources.GetObject("grpBackgroundTransfer.TabIndex"), Integer)
        Me.grpBackgroundTransfer.TabStop = False
        Me.grpBackgroundTransfer.Text = resources.GetString("grpBackgroundTransfer.Text")
        Me.grpBackgroundTransfer.Visible = CType(resources.GetObject("grpBackgroundTransfer.Visible"), Boolean)
        '
        'chkUseBackgroundTransfer
        '
        Me.chkUseBackgroundTransfer.AccessibleDescription = resources.GetString("chkUseBackgroundTransfer.AccessibleDescription")
        Me.chkUseBackgroundTransfer.AccessibleName = resources.GetString("chkUseBackgroundTransfer.AccessibleName")
        Me.chkUseBackgroundTransfer.Anchor = CType(resources.GetObject("chkUseBackgroundTransfer.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkUseBackgroundTransfer.Appearance = CType(resources.GetObject("chkUseBackgroundTransfer.Appearance"), System.Windows.Forms.Appearance)
        Me.chkUseBackgroundTransfer.BackgroundImage = CType(resources.GetObject("chkUseBackgroundTransfer.BackgroundImage"), System.Drawing.Image)
        Me.chkUseBackgroundTransfer.CheckAlign = CType(resources.GetObject("chkUseBackgroundTransfer.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkUseBackgroundTransfer.Checked = True
        Me.chkUseBackgroundTransfer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseBackgroundTransfer.Dock = CType(resources.GetObject("chkUseBackgroundTransfer.Dock"), System.Windows.Forms.DockStyle)
        Me.chkUseBackgroundTransfer.Enabled = CType(resources.GetObject("chkUseBackgroundTransfer.Enabled"), Boolean)
        Me.chkUseBackgroundTransfer.FlatStyle = CType(resources.GetObject("chkUseBackgroundTransfer.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkUseBackgroundTransfer.Font = CType(resources.GetObject("chkUseBackgroundTransfer.Font"), System.Drawing.Font)
        Me.chkUseBackgroundTransfer.Image = CType(resources.GetObject("chkUseBackgroundTransfer.Image"), System.Drawing.Image)
        Me.chkUseBackgroundTransfer.ImageAlign = CType(resources.GetObject("chkUseBackgroundTransfer.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkUseBackgroundTransfer.ImageIndex = CType(resources.GetObject("chkUseBackgroundTransfer.ImageIndex"), Integer)
        Me.chkUseBackgroundTransfer.ImeMode = CType(resources.GetObject("chkUseBackgroundTransfer.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkUseBackgroundTransfer.Location = CType(resources.GetObject("chkUseBackgroundTransfer.Location"), System.Drawing.Point)
        Me.chkUseBackgroundTransfer.Name = "chkUseBackgroundTransfer"
        Me.chkUseBackgroundTransfer.RightToLeft = CType(resources.GetObject("chkUseBackgroundTransfer.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkUseBackgroundTransfer.Size = CType(resources.GetObject("chkUseBackgroundTransfer.Size"), System.Drawing.Size)
        Me.chkUseBackgroundTransfer.TabIndex = CType(resources.GetObject("chkUseBackgroundTransfer.TabIndex"), Integer)
        Me.chkUseBackgroundTransfer.Text = resources.GetString("chkUseBackgroundTransfer.Text")
        Me.chkUseBackgroundTransfer.TextAlign = CType(resources.GetObject("chkUseBackgroundTransfer.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkUseBackgroundTransfer.Visible = CType(resources.GetObject("chkUseBackgroundTransfer.Visible"), Boolean)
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
        'UpdatesAdvancedOptions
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
        Me.Name = "UpdatesAdvancedOptions"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.grpUpdatesCopy.ResumeLayout(False)
        Me.grpBackgroundTransfer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
