<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProgBar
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
        Me.components = New System.ComponentModel.Container()
        Me.pbGetCollectionData = New System.Windows.Forms.ProgressBar()
        Me.lblGetCollectionData = New System.Windows.Forms.Label()
        Me.TimerGetCollData = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'pbGetCollectionData
        '
        Me.pbGetCollectionData.Location = New System.Drawing.Point(12, 30)
        Me.pbGetCollectionData.Name = "pbGetCollectionData"
        Me.pbGetCollectionData.Size = New System.Drawing.Size(303, 17)
        Me.pbGetCollectionData.TabIndex = 0
        '
        'lblGetCollectionData
        '
        Me.lblGetCollectionData.AutoSize = True
        Me.lblGetCollectionData.Location = New System.Drawing.Point(12, 9)
        Me.lblGetCollectionData.Name = "lblGetCollectionData"
        Me.lblGetCollectionData.Size = New System.Drawing.Size(0, 13)
        Me.lblGetCollectionData.TabIndex = 1
        '
        'FormProgBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 60)
        Me.Controls.Add(Me.lblGetCollectionData)
        Me.Controls.Add(Me.pbGetCollectionData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormProgBar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Get Collection Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbGetCollectionData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblGetCollectionData As System.Windows.Forms.Label
    Friend WithEvents TimerGetCollData As System.Windows.Forms.Timer
End Class
