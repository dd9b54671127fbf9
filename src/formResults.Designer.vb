<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formResults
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
        Me.lbAdded = New System.Windows.Forms.ListBox()
        Me.lbNotAdded = New System.Windows.Forms.ListBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblAdded = New System.Windows.Forms.Label()
        Me.lblNotAdded = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbAdded
        '
        Me.lbAdded.FormattingEnabled = True
        Me.lbAdded.Location = New System.Drawing.Point(12, 25)
        Me.lbAdded.Name = "lbAdded"
        Me.lbAdded.Size = New System.Drawing.Size(268, 134)
        Me.lbAdded.TabIndex = 0
        '
        'lbNotAdded
        '
        Me.lbNotAdded.FormattingEnabled = True
        Me.lbNotAdded.Location = New System.Drawing.Point(12, 186)
        Me.lbNotAdded.Name = "lbNotAdded"
        Me.lbNotAdded.Size = New System.Drawing.Size(268, 95)
        Me.lbNotAdded.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(205, 287)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblAdded
        '
        Me.lblAdded.AutoSize = True
        Me.lblAdded.Location = New System.Drawing.Point(12, 9)
        Me.lblAdded.Name = "lblAdded"
        Me.lblAdded.Size = New System.Drawing.Size(128, 13)
        Me.lblAdded.TabIndex = 2
        Me.lblAdded.Text = "Computer Objects Added:"
        '
        'lblNotAdded
        '
        Me.lblNotAdded.AutoSize = True
        Me.lblNotAdded.Location = New System.Drawing.Point(12, 170)
        Me.lblNotAdded.Name = "lblNotAdded"
        Me.lblNotAdded.Size = New System.Drawing.Size(148, 13)
        Me.lblNotAdded.TabIndex = 2
        Me.lblNotAdded.Text = "Computer Objects Not Added:"
        '
        'formResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 320)
        Me.Controls.Add(Me.lblNotAdded)
        Me.Controls.Add(Me.lblAdded)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lbNotAdded)
        Me.Controls.Add(Me.lbAdded)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "formResults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Results:"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbAdded As System.Windows.Forms.ListBox
    Friend WithEvents lbNotAdded As System.Windows.Forms.ListBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblAdded As System.Windows.Forms.Label
    Friend WithEvents lblNotAdded As System.Windows.Forms.Label
End Class
