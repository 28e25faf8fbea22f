<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Manager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Manager))
        Me.OKUIButton = New Janus.Windows.EditControls.UIButton
        Me.CancelUIButton = New Janus.Windows.EditControls.UIButton
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PriceLabel = New System.Windows.Forms.Label
        Me.PriceTextBox = New System.Windows.Forms.TextBox
        Me.UpdatePriceUIButton = New Janus.Windows.EditControls.UIButton
        Me.VersionUiComboBox = New Janus.Windows.EditControls.UIComboBox
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.FeaturesGrid = New Janus.Windows.GridEX.GridEX
        Me.ChangeLevelLinkLabel = New System.Windows.Forms.LinkLabel
        Me.LnkHelp = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.FeaturesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKUIButton
        '
        Me.OKUIButton.Location = New System.Drawing.Point(603, 446)
        Me.OKUIButton.Name = "OKUIButton"
        Me.OKUIButton.Size = New System.Drawing.Size(77, 22)
        Me.OKUIButton.TabIndex = 3
        Me.OKUIButton.Tag = "Lng=1"
        Me.OKUIButton.Text = "&OK"
        Me.OKUIButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'CancelUIButton
        '
        Me.CancelUIButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelUIButton.Location = New System.Drawing.Point(686, 446)
        Me.CancelUIButton.Name = "CancelUIButton"
        Me.CancelUIButton.Size = New System.Drawing.Size(77, 22)
        Me.CancelUIButton.TabIndex = 4
        Me.CancelUIButton.Tag = "Lng=2"
        Me.CancelUIButton.Text = "&Cancel"
        Me.CancelUIButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.White
        Me.HeaderLabel.Location = New System.Drawing.Point(132, 14)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(571, 46)
        Me.HeaderLabel.TabIndex = 18
        Me.HeaderLabel.Tag = "Lng=488"
        Me.HeaderLabel.Text = "Donnez davantage de puissance et de flexibilité à votre application en lui ajoutan" & _
            "t des fonctionnalités supplémentaires."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(19, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 38)
        Me.Label1.TabIndex = 19
        Me.Label1.Tag = "Lng=491"
        Me.Label1.Text = "Aucune fonctionnalité ne répond à vos besoins?"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(19, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(199, 59)
        Me.Label2.TabIndex = 20
        Me.Label2.Tag = "Lng=492"
        Me.Label2.Text = "Tordezo possède un vaste réseau de développeurs qui peuvent aisément et rapidement" & _
            " concevoir et développer un plug-in selon vos spécifications."
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(19, 197)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(199, 59)
        Me.Label3.TabIndex = 21
        Me.Label3.Tag = "Lng=493"
        Me.Label3.Text = "Lancez un appel d'offre auprès des développeurs Tordezo et obtenez rapidement la f" & _
            "onctionnalité qui vous convient selon votre budget."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.LinkColor = System.Drawing.Color.DimGray
        Me.LinkLabel1.Location = New System.Drawing.Point(19, 252)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(199, 13)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "Lng=494"
        Me.LinkLabel1.Text = "Plus d'infos..."
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.LinkColor = System.Drawing.Color.DimGray
        Me.LinkLabel2.Location = New System.Drawing.Point(19, 343)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(199, 13)
        Me.LinkLabel2.TabIndex = 6
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = "Lng=497"
        Me.LinkLabel2.Text = "Contactez-nous"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Gray
        Me.Label4.Location = New System.Drawing.Point(19, 289)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(199, 59)
        Me.Label4.TabIndex = 23
        Me.Label4.Tag = "Lng=496"
        Me.Label4.Text = "Vous aimeriez nous transmettre des suggestions de fonctionnalités que vous aimeri" & _
            "ez voir incluses dans Comptabilité Tordezo?"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(19, 270)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(199, 17)
        Me.Label5.TabIndex = 25
        Me.Label5.Tag = "Lng=495"
        Me.Label5.Text = "Vous avez des suggestions?"
        '
        'PriceLabel
        '
        Me.PriceLabel.AutoSize = True
        Me.PriceLabel.BackColor = System.Drawing.Color.Transparent
        Me.PriceLabel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PriceLabel.ForeColor = System.Drawing.Color.DimGray
        Me.PriceLabel.Location = New System.Drawing.Point(612, 415)
        Me.PriceLabel.Name = "PriceLabel"
        Me.PriceLabel.Size = New System.Drawing.Size(51, 18)
        Me.PriceLabel.TabIndex = 26
        Me.PriceLabel.Tag = "Lng=490"
        Me.PriceLabel.Text = "Total:"
        '
        'PriceTextBox
        '
        Me.PriceTextBox.BackColor = System.Drawing.Color.White
        Me.PriceTextBox.Location = New System.Drawing.Point(669, 415)
        Me.PriceTextBox.Name = "PriceTextBox"
        Me.PriceTextBox.ReadOnly = True
        Me.PriceTextBox.Size = New System.Drawing.Size(81, 20)
        Me.PriceTextBox.TabIndex = 1
        Me.PriceTextBox.TabStop = False
        Me.PriceTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UpdatePriceUIButton
        '
        Me.UpdatePriceUIButton.Enabled = False
        Me.UpdatePriceUIButton.Location = New System.Drawing.Point(520, 446)
        Me.UpdatePriceUIButton.Name = "UpdatePriceUIButton"
        Me.UpdatePriceUIButton.Size = New System.Drawing.Size(77, 22)
        Me.UpdatePriceUIButton.TabIndex = 2
        Me.UpdatePriceUIButton.Tag = "Lng=489"
        Me.UpdatePriceUIButton.Text = "&Calculer"
        Me.UpdatePriceUIButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'VersionUiComboBox
        '
        Me.VersionUiComboBox.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.VersionUiComboBox.Location = New System.Drawing.Point(589, 93)
        Me.VersionUiComboBox.Name = "VersionUiComboBox"
        Me.VersionUiComboBox.Size = New System.Drawing.Size(161, 20)
        Me.VersionUiComboBox.TabIndex = 27
        Me.VersionUiComboBox.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Location = New System.Drawing.Point(535, 96)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(48, 13)
        Me.VersionLabel.TabIndex = 28
        Me.VersionLabel.Text = "Version :"
        '
        'FeaturesGrid
        '
        Me.FeaturesGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FeaturesGrid.BorderStyle = Janus.Windows.GridEX.BorderStyle.Sunken
        Me.FeaturesGrid.CardBorders = False
        Me.FeaturesGrid.Location = New System.Drawing.Point(244, 119)
        Me.FeaturesGrid.Name = "FeaturesGrid"
        Me.FeaturesGrid.Size = New System.Drawing.Size(506, 290)
        Me.FeaturesGrid.TabIndex = 0
        '
        'ChangeLevelLinkLabel
        '
        Me.ChangeLevelLinkLabel.AutoSize = True
        Me.ChangeLevelLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.ChangeLevelLinkLabel.LinkColor = System.Drawing.Color.DimGray
        Me.ChangeLevelLinkLabel.Location = New System.Drawing.Point(244, 96)
        Me.ChangeLevelLinkLabel.Name = "ChangeLevelLinkLabel"
        Me.ChangeLevelLinkLabel.Size = New System.Drawing.Size(272, 13)
        Me.ChangeLevelLinkLabel.TabIndex = 29
        Me.ChangeLevelLinkLabel.TabStop = True
        Me.ChangeLevelLinkLabel.Tag = "Lng=531"
        Me.ChangeLevelLinkLabel.Text = "Modifier le niveau de fonctionnalités de votre application"
        '
        'LnkHelp
        '
        Me.LnkHelp.BackColor = System.Drawing.Color.Transparent
        Me.LnkHelp.LinkColor = System.Drawing.Color.DimGray
        Me.LnkHelp.Location = New System.Drawing.Point(19, 422)
        Me.LnkHelp.Name = "LnkHelp"
        Me.LnkHelp.Size = New System.Drawing.Size(199, 13)
        Me.LnkHelp.TabIndex = 30
        Me.LnkHelp.TabStop = True
        Me.LnkHelp.Tag = "Lng=533"
        Me.LnkHelp.Text = "Ouvrir l'aide"
        Me.LnkHelp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Gray
        Me.Label6.Location = New System.Drawing.Point(19, 382)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(199, 44)
        Me.Label6.TabIndex = 31
        Me.Label6.Tag = "Lng=532"
        Me.Label6.Text = "L'aide regorge d'informations concernant le fonctionnement de ""Plus de puissance" & _
            """"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(19, 363)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(199, 22)
        Me.Label7.TabIndex = 32
        Me.Label7.Tag = "Lng=537"
        Me.Label7.Text = "Pour en savoir plus"
        '
        'Manager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(769, 470)
        Me.Controls.Add(Me.LnkHelp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ChangeLevelLinkLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.VersionUiComboBox)
        Me.Controls.Add(Me.UpdatePriceUIButton)
        Me.Controls.Add(Me.PriceTextBox)
        Me.Controls.Add(Me.PriceLabel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.CancelUIButton)
        Me.Controls.Add(Me.OKUIButton)
        Me.Controls.Add(Me.FeaturesGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(647, 456)
        Me.Name = "Manager"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.FeaturesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKUIButton As Janus.Windows.EditControls.UIButton
    Friend WithEvents CancelUIButton As Janus.Windows.EditControls.UIButton
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PriceLabel As System.Windows.Forms.Label
    Friend WithEvents PriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdatePriceUIButton As Janus.Windows.EditControls.UIButton
    Friend WithEvents VersionUiComboBox As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents FeaturesGrid As Janus.Windows.GridEX.GridEX
    Friend WithEvents ChangeLevelLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
