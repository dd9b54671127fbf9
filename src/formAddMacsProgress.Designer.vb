<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formAddMacsProgress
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
        Me.pbAddMacsProgress = New System.Windows.Forms.ProgressBar()
        Me.lblMacNameAdded = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pbAddMacsProgress
        '
        Me.pbAddMacsProgress.Location = New System.Drawing.Point(12, 20)
        Me.pbAddMacsProgress.Name = "pbAddMacsProgress"
        Me.pbAddMacsProgress.Size = New System.Drawing.Size(305, 15)
        Me.pbAddMacsProgress.TabIndex = 0
        '
        'lblMacNameAdded
        '
        Me.lblMacNameAdded.AutoSize = True
        Me.lblMacNameAdded.Location = New System.Drawing.Point(12, 4)
        Me.lblMacNameAdded.Name = "lblMacNameAdded"
        Me.lblMacNameAdded.Size = New System.Drawing.Size(0, 13)
        Me.lblMacNameAdded.TabIndex = 1
        '
        'formAddMacsProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 44)
        Me.Controls.Add(Me.lblMacNameAdded)
        Me.Controls.Add(Me.pbAddMacsProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "formAddMacsProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adding Machines to Collection:"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbAddMacsProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMacNameAdded As System.Windows.Forms.Label
End Class
