<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Wizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.ButtonsLayout = New System.Windows.Forms.FlowLayoutPanel
        Me.CancelWizardButton = New System.Windows.Forms.Button
        Me.FinishWizardButton = New System.Windows.Forms.Button
        Me.AdvanceToNextPageInWizardButton = New System.Windows.Forms.Button
        Me.ReturnToPreviousPageInWizardButton = New System.Windows.Forms.Button
        Me.PageDescriptionPanel = New System.Windows.Forms.TableLayoutPanel
        Me.PageTitle = New System.Windows.Forms.Label
        Me.PageDescription = New System.Windows.Forms.Label
        Me.WizardProgressDisplay = New System.Windows.Forms.Label
        Me.PageHost = New System.Windows.Forms.Panel
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.ImageHost = New System.Windows.Forms.PictureBox
        Me.RootPanel = New System.Windows.Forms.Panel
        Me.ButtonsLayout.SuspendLayout()
        Me.PageDescriptionPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        CType(Me.ImageHost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RootPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonsLayout
        '
        Me.ButtonsLayout.Controls.Add(Me.CancelWizardButton)
        Me.ButtonsLayout.Controls.Add(Me.FinishWizardButton)
        Me.ButtonsLayout.Controls.Add(Me.AdvanceToNextPageInWizardButton)
        Me.ButtonsLayout.Controls.Add(Me.ReturnToPreviousPageInWizardButton)
        Me.ButtonsLayout.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsLayout.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonsLayout.Location = New System.Drawing.Point(0, 428)
        Me.ButtonsLayout.Name = "ButtonsLayout"
        Me.ButtonsLayout.Size = New System.Drawing.Size(628, 30)
        Me.ButtonsLayout.TabIndex = 0
        '
        'CancelWizardButton
        '
        Me.CancelWizardButton.Location = New System.Drawing.Point(550, 3)
        Me.CancelWizardButton.Name = "CancelWizardButton"
        Me.CancelWizardButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelWizardButton.TabIndex = 0
        Me.CancelWizardButton.Text = "Cancel"
        Me.CancelWizardButton.UseVisualStyleBackColor = True
        '
        'FinishWizardButton
        '
        Me.FinishWizardButton.Location = New System.Drawing.Point(469, 3)
        Me.FinishWizardButton.Name = "FinishWizardButton"
        Me.FinishWizardButton.Size = New System.Drawing.Size(75, 23)
        Me.FinishWizardButton.TabIndex = 1
        Me.FinishWizardButton.Text = "Finish"
        Me.FinishWizardButton.UseVisualStyleBackColor = True
        '
        'AdvanceToNextPageInWizardButton
        '
        Me.AdvanceToNextPageInWizardButton.Location = New System.Drawing.Point(388, 3)
        Me.AdvanceToNextPageInWizardButton.Name = "AdvanceToNextPageInWizardButton"
        Me.AdvanceToNextPageInWizardButton.Size = New System.Drawing.Size(75, 23)
        Me.AdvanceToNextPageInWizardButton.TabIndex = 2
        Me.AdvanceToNextPageInWizardButton.Text = "Next"
        Me.AdvanceToNextPageInWizardButton.UseVisualStyleBackColor = True
        '
        'ReturnToPreviousPageInWizardButton
        '
        Me.ReturnToPreviousPageInWizardButton.Location = New System.Drawing.Point(307, 3)
        Me.ReturnToPreviousPageInWizardButton.Name = "ReturnToPreviousPageInWizardButton"
        Me.ReturnToPreviousPageInWizardButton.Size = New System.Drawing.Size(75, 23)
        Me.ReturnToPreviousPageInWizardButton.TabIndex = 3
        Me.ReturnToPreviousPageInWizardButton.Text = "Back"
        Me.ReturnToPreviousPageInWizardButton.UseVisualStyleBackColor = True
        '
        'PageDescriptionPanel
        '
        Me.PageDescriptionPanel.BackColor = System.Drawing.Color.White
        Me.PageDescriptionPanel.ColumnCount = 2
        Me.PageDescriptionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PageDescriptionPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.PageDescriptionPanel.Controls.Add(Me.PageTitle, 0, 0)
        Me.PageDescriptionPanel.Controls.Add(Me.PageDescription, 0, 1)
        Me.PageDescriptionPanel.Controls.Add(Me.WizardProgressDisplay, 1, 0)
        Me.PageDescriptionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PageDescriptionPanel.Location = New System.Drawing.Point(0, 0)
        Me.PageDescriptionPanel.Name = "PageDescriptionPanel"
        Me.PageDescriptionPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.PageDescriptionPanel.RowCount = 2
        Me.PageDescriptionPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PageDescriptionPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PageDescriptionPanel.Size = New System.Drawing.Size(628, 54)
        Me.PageDescriptionPanel.TabIndex = 2
        '
        'PageTitle
        '
        Me.PageTitle.AutoSize = True
        Me.PageTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageTitle.Location = New System.Drawing.Point(6, 3)
        Me.PageTitle.Name = "PageTitle"
        Me.PageTitle.Size = New System.Drawing.Size(89, 20)
        Me.PageTitle.TabIndex = 0
        Me.PageTitle.Text = "Page Title"
        '
        'PageDescription
        '
        Me.PageDescription.AutoSize = True
        Me.PageDescription.Location = New System.Drawing.Point(6, 27)
        Me.PageDescription.Name = "PageDescription"
        Me.PageDescription.Size = New System.Drawing.Size(88, 13)
        Me.PageDescription.TabIndex = 1
        Me.PageDescription.Text = "Page Description"
        '
        'WizardProgressDisplay
        '
        Me.WizardProgressDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardProgressDisplay.Location = New System.Drawing.Point(558, 3)
        Me.WizardProgressDisplay.Name = "WizardProgressDisplay"
        Me.WizardProgressDisplay.Size = New System.Drawing.Size(64, 24)
        Me.WizardProgressDisplay.TabIndex = 2
        Me.WizardProgressDisplay.Text = "Step X of Y"
        Me.WizardProgressDisplay.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PageHost
        '
        Me.PageHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageHost.Location = New System.Drawing.Point(0, 54)
        Me.PageHost.Margin = New System.Windows.Forms.Padding(0)
        Me.PageHost.Padding = New System.Windows.Forms.Padding(20)
        Me.PageHost.MinimumSize = New System.Drawing.Size(300, 300)
        Me.PageHost.Name = "PageHost"
        Me.PageHost.Size = New System.Drawing.Size(628, 374)
        Me.PageHost.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.PageHost)
        Me.ContentPanel.Controls.Add(Me.PageDescriptionPanel)
        Me.ContentPanel.Controls.Add(Me.ButtonsLayout)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(100, 0)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(628, 458)
        Me.ContentPanel.TabIndex = 5
        '
        'ImageHost
        '
        Me.ImageHost.Dock = System.Windows.Forms.DockStyle.Left
        Me.ImageHost.Location = New System.Drawing.Point(0, 0)
        Me.ImageHost.Name = "ImageHost"
        Me.ImageHost.Size = New System.Drawing.Size(100, 458)
        Me.ImageHost.TabIndex = 6
        Me.ImageHost.TabStop = False
        Me.ImageHost.Visible = False
        '
        'RootPanel
        '
        Me.RootPanel.Controls.Add(Me.ContentPanel)
        Me.RootPanel.Controls.Add(Me.ImageHost)
        Me.RootPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RootPanel.Location = New System.Drawing.Point(0, 0)
        Me.RootPanel.Name = "RootPanel"
        Me.RootPanel.Size = New System.Drawing.Size(728, 458)
        Me.RootPanel.TabIndex = 7
        '
        'Wizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 458)
        Me.Controls.Add(Me.RootPanel)
        Me.Name = "Wizard"
        Me.Text = "Wizard"
        Me.ButtonsLayout.ResumeLayout(False)
        Me.PageDescriptionPanel.ResumeLayout(False)
        Me.PageDescriptionPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        CType(Me.ImageHost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RootPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonsLayout As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PageDescriptionPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PageTitle As System.Windows.Forms.Label
    Friend WithEvents PageDescription As System.Windows.Forms.Label
    Friend WithEvents WizardProgressDisplay As System.Windows.Forms.Label
    Friend WithEvents CancelWizardButton As System.Windows.Forms.Button
    Friend WithEvents FinishWizardButton As System.Windows.Forms.Button
    Friend WithEvents AdvanceToNextPageInWizardButton As System.Windows.Forms.Button
    Friend WithEvents ReturnToPreviousPageInWizardButton As System.Windows.Forms.Button
    Friend WithEvents PageHost As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ImageHost As System.Windows.Forms.PictureBox
    Friend WithEvents RootPanel As System.Windows.Forms.Panel
End Class
