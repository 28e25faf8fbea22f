<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FeaturesMode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FeaturesMode))
        Me.OKUIButton = New Janus.Windows.EditControls.UIButton
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MinRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.DefaultRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.MaxRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.CustomRadioButton = New Janus.Windows.EditControls.UIRadioButton
        Me.SuspendLayout()
        '
        'OKUIButton
        '
        Me.OKUIButton.Location = New System.Drawing.Point(588, 343)
        Me.OKUIButton.Name = "OKUIButton"
        Me.OKUIButton.Size = New System.Drawing.Size(77, 22)
        Me.OKUIButton.TabIndex = 4
        Me.OKUIButton.Tag = "Lng=1"
        Me.OKUIButton.Text = "&OK"
        Me.OKUIButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.White
        Me.HeaderLabel.Location = New System.Drawing.Point(166, 13)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(340, 46)
        Me.HeaderLabel.TabIndex = 20
        Me.HeaderLabel.Tag = "Lng=498"
        Me.HeaderLabel.Text = "Saviez-vous que..."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(72, 100)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(355, 76)
        Me.Label1.TabIndex = 21
        Me.Label1.Tag = "Lng=511"
        Me.Label1.Text = "You can establish the degree of expertise of your Tordezo application in functio" & _
            "n of your user level?"
        '
        'MinRadioButton
        '
        Me.MinRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.MinRadioButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinRadioButton.Location = New System.Drawing.Point(77, 215)
        Me.MinRadioButton.Name = "MinRadioButton"
        Me.MinRadioButton.Size = New System.Drawing.Size(323, 20)
        Me.MinRadioButton.TabIndex = 0
        Me.MinRadioButton.Tag = "lng=517"
        Me.MinRadioButton.Text = "Beginner"
        Me.MinRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'DefaultRadioButton
        '
        Me.DefaultRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.DefaultRadioButton.Checked = True
        Me.DefaultRadioButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DefaultRadioButton.Location = New System.Drawing.Point(77, 241)
        Me.DefaultRadioButton.Name = "DefaultRadioButton"
        Me.DefaultRadioButton.Size = New System.Drawing.Size(246, 20)
        Me.DefaultRadioButton.TabIndex = 1
        Me.DefaultRadioButton.TabStop = True
        Me.DefaultRadioButton.Tag = "lng=518"
        Me.DefaultRadioButton.Text = "Intermediate"
        Me.DefaultRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'MaxRadioButton
        '
        Me.MaxRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.MaxRadioButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxRadioButton.Location = New System.Drawing.Point(77, 267)
        Me.MaxRadioButton.Name = "MaxRadioButton"
        Me.MaxRadioButton.Size = New System.Drawing.Size(323, 20)
        Me.MaxRadioButton.TabIndex = 2
        Me.MaxRadioButton.Tag = "lng=520"
        Me.MaxRadioButton.Text = "Expert"
        Me.MaxRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(318, 241)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 20)
        Me.Label5.TabIndex = 26
        Me.Label5.Tag = "Lng=519"
        Me.Label5.Text = "Recommended!"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(435, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 60)
        Me.Label6.TabIndex = 27
        Me.Label6.Tag = "Lng=521"
        Me.Label6.Text = "Would you like to have more functionality?"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(433, 165)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(173, 80)
        Me.Label7.TabIndex = 28
        Me.Label7.Tag = "Lng=522"
        Me.Label7.Text = "You can modify your selection of functionality at any time by clicking on the Mor" & _
            "e Power button and setting up your software in function of your needs."
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(74, 185)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(326, 20)
        Me.Label8.TabIndex = 29
        Me.Label8.Tag = "Lng=512"
        Me.Label8.Text = "Niveaud d'utilisateur"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomRadioButton
        '
        Me.CustomRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.CustomRadioButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomRadioButton.Location = New System.Drawing.Point(77, 293)
        Me.CustomRadioButton.Name = "CustomRadioButton"
        Me.CustomRadioButton.Size = New System.Drawing.Size(323, 20)
        Me.CustomRadioButton.TabIndex = 3
        Me.CustomRadioButton.Tag = "lng=527"
        Me.CustomRadioButton.Text = "Custom"
        Me.CustomRadioButton.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'FeaturesMode
        '
        Me.AcceptButton = Me.OKUIButton
        Me.KeyPreview = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(671, 369)
        Me.Controls.Add(Me.CustomRadioButton)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MaxRadioButton)
        Me.Controls.Add(Me.DefaultRadioButton)
        Me.Controls.Add(Me.MinRadioButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.OKUIButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FeaturesMode"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKUIButton As Janus.Windows.EditControls.UIButton
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MinRadioButton As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents DefaultRadioButton As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents MaxRadioButton As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CustomRadioButton As Janus.Windows.EditControls.UIRadioButton

End Class
