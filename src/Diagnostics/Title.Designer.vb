Namespace Diagnostics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Title
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Title))
        Me.ServiceLabel = New System.Windows.Forms.Label()
        Me.ExpansionButton = New System.Windows.Forms.PictureBox()
        Me.AutoUpdateCheckbox = New System.Windows.Forms.CheckBox()
        Me.ExpansionImages = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.TotalCurrentConnectionsLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RefreshButton = New System.Windows.Forms.Button()
        CType(Me.ExpansionButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ServiceLabel
        '
        Me.ServiceLabel.AutoSize = True
        Me.ServiceLabel.BackColor = System.Drawing.Color.Transparent
        Me.ServiceLabel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServiceLabel.Location = New System.Drawing.Point(3, 7)
        Me.ServiceLabel.Name = "ServiceLabel"
        Me.ServiceLabel.Size = New System.Drawing.Size(105, 16)
        Me.ServiceLabel.TabIndex = 0
        Me.ServiceLabel.Text = "Service Name"
        '
        'ExpansionButton
        '
        Me.ExpansionButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ExpansionButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ExpansionButton.InitialImage = CType(resources.GetObject("ExpansionButton.InitialImage"), System.Drawing.Image)
        Me.ExpansionButton.Location = New System.Drawing.Point(282, 6)
        Me.ExpansionButton.Margin = New System.Windows.Forms.Padding(3, 6, 6, 6)
        Me.ExpansionButton.Name = "ExpansionButton"
        Me.ExpansionButton.Size = New System.Drawing.Size(19, 19)
        Me.ExpansionButton.TabIndex = 2
        Me.ExpansionButton.TabStop = False
        '
        'AutoUpdateCheckbox
        '
        Me.AutoUpdateCheckbox.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AutoUpdateCheckbox.AutoSize = True
        Me.AutoUpdateCheckbox.BackColor = System.Drawing.Color.Transparent
        Me.AutoUpdateCheckbox.Checked = True
        Me.AutoUpdateCheckbox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoUpdateCheckbox.Location = New System.Drawing.Point(69, 8)
        Me.AutoUpdateCheckbox.Margin = New System.Windows.Forms.Padding(3, 8, 3, 6)
        Me.AutoUpdateCheckbox.Name = "AutoUpdateCheckbox"
        Me.AutoUpdateCheckbox.Size = New System.Drawing.Size(126, 17)
        Me.AutoUpdateCheckbox.TabIndex = 3
        Me.AutoUpdateCheckbox.Text = "Update Automatically"
        Me.AutoUpdateCheckbox.UseVisualStyleBackColor = False
        '
        'ExpansionImages
        '
        Me.ExpansionImages.ImageStream = CType(resources.GetObject("ExpansionImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ExpansionImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ExpansionImages.Images.SetKeyName(0, "bttn_up2.bmp")
        Me.ExpansionImages.Images.SetKeyName(1, "bttn_down2.bmp")
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(173, 9)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(47, 13)
        Me.StatusLabel.TabIndex = 4
        Me.StatusLabel.Text = "Stopped"
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.Location = New System.Drawing.Point(260, 9)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(0, 13)
        Me.ErrorLabel.TabIndex = 5
        '
        'TotalCurrentConnectionsLabel
        '
        Me.TotalCurrentConnectionsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalCurrentConnectionsLabel.AutoSize = True
        Me.TotalCurrentConnectionsLabel.BackColor = System.Drawing.Color.Transparent
        Me.TotalCurrentConnectionsLabel.Location = New System.Drawing.Point(194, 40)
        Me.TotalCurrentConnectionsLabel.Margin = New System.Windows.Forms.Padding(3, 9, 10, 9)
        Me.TotalCurrentConnectionsLabel.Name = "TotalCurrentConnectionsLabel"
        Me.TotalCurrentConnectionsLabel.Size = New System.Drawing.Size(103, 13)
        Me.TotalCurrentConnectionsLabel.TabIndex = 6
        Me.TotalCurrentConnectionsLabel.Text = "Current Connections"
        Me.TotalCurrentConnectionsLabel.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.ExpansionButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.RefreshButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.AutoUpdateCheckbox)
        Me.FlowLayoutPanel1.Controls.Add(Me.TotalCurrentConnectionsLabel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(299, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(307, 31)
        Me.FlowLayoutPanel1.TabIndex = 7
        '
        'RefreshButton
        '
        Me.RefreshButton.Location = New System.Drawing.Point(201, 3)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(75, 23)
        Me.RefreshButton.TabIndex = 7
        Me.RefreshButton.Text = "Refresh"
        Me.RefreshButton.UseVisualStyleBackColor = True
        Me.RefreshButton.Visible = False
        '
        'Title
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ServiceLabel)
        Me.MinimumSize = New System.Drawing.Size(200, 31)
        Me.Name = "Title"
        Me.Size = New System.Drawing.Size(606, 31)
        CType(Me.ExpansionButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ServiceLabel As System.Windows.Forms.Label
    Friend WithEvents ExpansionButton As System.Windows.Forms.PictureBox
    Friend WithEvents AutoUpdateCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents ExpansionImages As System.Windows.Forms.ImageList
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents TotalCurrentConnectionsLabel As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RefreshButton As System.Windows.Forms.Button

End Class
End Namespace
