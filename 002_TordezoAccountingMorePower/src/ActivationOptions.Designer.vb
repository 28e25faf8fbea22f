<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivationOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationOptions))
        Me.CancelUIButton = New Janus.Windows.EditControls.UIButton
        Me.OKUIButton = New Janus.Windows.EditControls.UIButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TrialRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.UseFreeOnlyRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.BuyNowRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelUIButton
        '
        Me.CancelUIButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelUIButton.Location = New System.Drawing.Point(588, 343)
        Me.CancelUIButton.Name = "CancelUIButton"
        Me.CancelUIButton.Size = New System.Drawing.Size(77, 22)
        Me.CancelUIButton.TabIndex = 4
        Me.CancelUIButton.Tag = "Lng=2"
        Me.CancelUIButton.Text = "&Cancel"
        Me.CancelUIButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'OKUIButton
        '
        Me.OKUIButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUIButton.Location = New System.Drawing.Point(505, 343)
        Me.OKUIButton.Name = "OKUIButton"
        Me.OKUIButton.Size = New System.Drawing.Size(77, 22)
        Me.OKUIButton.TabIndex = 3
        Me.OKUIButton.Tag = "Lng=1"
        Me.OKUIButton.Text = "&OK"
        Me.OKUIButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TrialRadioButton)
        Me.Panel1.Controls.Add(Me.UseFreeOnlyRadioButton)
        Me.Panel1.Controls.Add(Me.BuyNowRadioButton)
        Me.Panel1.Location = New System.Drawing.Point(74, 95)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(521, 232)
        Me.Panel1.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(29, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(379, 28)
        Me.Label1.TabIndex = 22
        Me.Label1.Tag = "Lng=503"
        Me.Label1.Text = "Que voulez-vous faire?"
        '
        'TrialRadioButton
        '
        Me.TrialRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.TrialRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrialRadioButton.Location = New System.Drawing.Point(81, 115)
        Me.TrialRadioButton.Name = "TrialRadioButton"
        Me.TrialRadioButton.Size = New System.Drawing.Size(284, 20)
        Me.TrialRadioButton.TabIndex = 2
        Me.TrialRadioButton.Tag = "Lng=506"
        Me.TrialRadioButton.Text = "Essayer"
        Me.TrialRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UseFreeOnlyRadioButton
        '
        Me.UseFreeOnlyRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.UseFreeOnlyRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseFreeOnlyRadioButton.Location = New System.Drawing.Point(81, 89)
        Me.UseFreeOnlyRadioButton.Name = "UseFreeOnlyRadioButton"
        Me.UseFreeOnlyRadioButton.Size = New System.Drawing.Size(284, 20)
        Me.UseFreeOnlyRadioButton.TabIndex = 1
        Me.UseFreeOnlyRadioButton.Tag = "Lng=505"
        Me.UseFreeOnlyRadioButton.Text = "Activer uniquement les fonctionnalités gratuite"
        Me.UseFreeOnlyRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BuyNowRadioButton
        '
        Me.BuyNowRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.BuyNowRadioButton.Checked = True
        Me.BuyNowRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyNowRadioButton.Location = New System.Drawing.Point(81, 63)
        Me.BuyNowRadioButton.Name = "BuyNowRadioButton"
        Me.BuyNowRadioButton.Size = New System.Drawing.Size(284, 20)
        Me.BuyNowRadioButton.TabIndex = 0
        Me.BuyNowRadioButton.TabStop = True
        Me.BuyNowRadioButton.Tag = "Lng=504"
        Me.BuyNowRadioButton.Text = "Acheter les fonctionnalités maintenant"
        Me.BuyNowRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'ActivationOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(670, 368)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CancelUIButton)
        Me.Controls.Add(Me.OKUIButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivationOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CancelUIButton As Janus.Windows.EditControls.UIButton
    Friend WithEvents OKUIButton As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BuyNowRadioButton As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents TrialRadioButton As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UseFreeOnlyRadioButton As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
