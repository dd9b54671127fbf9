<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formAddMacColl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formAddMacColl))
        Me.gbServerSite = New System.Windows.Forms.GroupBox()
        Me.btnUnconnect = New System.Windows.Forms.Button()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.cbSiteName = New System.Windows.Forms.ComboBox()
        Me.cbServerName = New System.Windows.Forms.ComboBox()
        Me.lblSiteName = New System.Windows.Forms.Label()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.gbCollData = New System.Windows.Forms.GroupBox()
        Me.btnSelectMacFile = New System.Windows.Forms.Button()
        Me.btnSelectCollection = New System.Windows.Forms.Button()
        Me.tbMacFile = New System.Windows.Forms.TextBox()
        Me.tbCollection = New System.Windows.Forms.TextBox()
        Me.lblMacFile = New System.Windows.Forms.Label()
        Me.lblCollection = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.ofdMacDataFile = New System.Windows.Forms.OpenFileDialog()
        Me.gbServerSite.SuspendLayout()
        Me.gbCollData.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbServerSite
        '
        Me.gbServerSite.Controls.Add(Me.btnUnconnect)
        Me.gbServerSite.Controls.Add(Me.btnConnect)
        Me.gbServerSite.Controls.Add(Me.cbSiteName)
        Me.gbServerSite.Controls.Add(Me.cbServerName)
        Me.gbServerSite.Controls.Add(Me.lblSiteName)
        Me.gbServerSite.Controls.Add(Me.lblServerName)
        Me.gbServerSite.Location = New System.Drawing.Point(12, 12)
        Me.gbServerSite.Name = "gbServerSite"
        Me.gbServerSite.Size = New System.Drawing.Size(393, 114)
        Me.gbServerSite.TabIndex = 0
        Me.gbServerSite.TabStop = False
        Me.gbServerSite.Text = "SCCM Server and Site Information"
        '
        'btnUnconnect
        '
        Me.btnUnconnect.Location = New System.Drawing.Point(304, 77)
        Me.btnUnconnect.Name = "btnUnconnect"
        Me.btnUnconnect.Size = New System.Drawing.Size(75, 23)
        Me.btnUnconnect.TabIndex = 5
        Me.btnUnconnect.Text = "&Disconnect"
        Me.btnUnconnect.UseVisualStyleBackColor = True
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(304, 77)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 4
        Me.btnConnect.Text = "Connec&t"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'cbSiteName
        '
        Me.cbSiteName.FormattingEnabled = True
        Me.cbSiteName.Location = New System.Drawing.Point(153, 50)
        Me.cbSiteName.Name = "cbSiteName"
        Me.cbSiteName.Size = New System.Drawing.Size(226, 21)
        Me.cbSiteName.TabIndex = 3
        '
        'cbServerName
        '
        Me.cbServerName.FormattingEnabled = True
        Me.cbServerName.Location = New System.Drawing.Point(153, 26)
        Me.cbServerName.Name = "cbServerName"
        Me.cbServerName.Size = New System.Drawing.Size(226, 21)
        Me.cbServerName.TabIndex = 2
        '
        'lblSiteName
        '
        Me.lblSiteName.AutoSize = True
        Me.lblSiteName.Location = New System.Drawing.Point(6, 58)
        Me.lblSiteName.Name = "lblSiteName"
        Me.lblSiteName.Size = New System.Drawing.Size(114, 13)
        Me.lblSiteName.TabIndex = 1
        Me.lblSiteName.Text = "Enter SCCM Site Code"
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Location = New System.Drawing.Point(6, 34)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(130, 13)
        Me.lblServerName.TabIndex = 0
        Me.lblServerName.Text = "Enter SCCM Server Name"
        '
        'gbCollData
        '
        Me.gbCollData.Controls.Add(Me.btnSelectMacFile)
        Me.gbCollData.Controls.Add(Me.btnSelectCollection)
        Me.gbCollData.Controls.Add(Me.tbMacFile)
        Me.gbCollData.Controls.Add(Me.tbCollection)
        Me.gbCollData.Controls.Add(Me.lblMacFile)
        Me.gbCollData.Controls.Add(Me.lblCollection)
        Me.gbCollData.Location = New System.Drawing.Point(12, 136)
        Me.gbCollData.Name = "gbCollData"
        Me.gbCollData.Size = New System.Drawing.Size(393, 95)
        Me.gbCollData.TabIndex = 1
        Me.gbCollData.TabStop = False
        Me.gbCollData.Text = "Collection and Machine Data File Information"
        '
        'btnSelectMacFile
        '
        Me.btnSelectMacFile.Location = New System.Drawing.Point(363, 47)
        Me.btnSelectMacFile.Name = "btnSelectMacFile"
        Me.btnSelectMacFile.Size = New System.Drawing.Size(24, 23)
        Me.btnSelectMacFile.TabIndex = 7
        Me.btnSelectMacFile.Text = "..."
        Me.btnSelectMacFile.UseVisualStyleBackColor = True
        '
        'btnSelectCollection
        '
        Me.btnSelectCollection.Location = New System.Drawing.Point(363, 22)
        Me.btnSelectCollection.Name = "btnSelectCollection"
        Me.btnSelectCollection.Size = New System.Drawing.Size(24, 23)
        Me.btnSelectCollection.TabIndex = 5
        Me.btnSelectCollection.Text = "..."
        Me.btnSelectCollection.UseVisualStyleBackColor = True
        '
        'tbMacFile
        '
        Me.tbMacFile.Location = New System.Drawing.Point(153, 48)
        Me.tbMacFile.Name = "tbMacFile"
        Me.tbMacFile.Size = New System.Drawing.Size(208, 20)
        Me.tbMacFile.TabIndex = 6
        '
        'tbCollection
        '
        Me.tbCollection.Location = New System.Drawing.Point(153, 24)
        Me.tbCollection.Name = "tbCollection"
        Me.tbCollection.Size = New System.Drawing.Size(208, 20)
        Me.tbCollection.TabIndex = 2
        '
        'lblMacFile
        '
        Me.lblMacFile.AutoSize = True
        Me.lblMacFile.Location = New System.Drawing.Point(6, 55)
        Me.lblMacFile.Name = "lblMacFile"
        Me.lblMacFile.Size = New System.Drawing.Size(93, 13)
        Me.lblMacFile.TabIndex = 1
        Me.lblMacFile.Text = "Machine Data File"
        '
        'lblCollection
        '
        Me.lblCollection.AutoSize = True
        Me.lblCollection.Location = New System.Drawing.Point(6, 31)
        Me.lblCollection.Name = "lblCollection"
        Me.lblCollection.Size = New System.Drawing.Size(117, 13)
        Me.lblCollection.TabIndex = 0
        Me.lblCollection.Text = "SCCM Collection Name"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(249, 243)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 6
        Me.btnApply.Text = "&Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(330, 243)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 7
        Me.btnQuit.Text = "&Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'pbLogo
        '
        Me.pbLogo.ErrorImage = Nothing
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.InitialImage = CType(resources.GetObject("pbLogo.InitialImage"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(12, 241)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(121, 25)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbLogo.TabIndex = 8
        Me.pbLogo.TabStop = False
        '
        'ofdMacDataFile
        '
        Me.ofdMacDataFile.Filter = "Text Files|*.txt|All Files|*.*"
        '
        'formAddMacColl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 272)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.gbCollData)
        Me.Controls.Add(Me.gbServerSite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "formAddMacColl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melreren - SCCM Add Machines to Collection"
        Me.gbServerSite.ResumeLayout(False)
        Me.gbServerSite.PerformLayout()
        Me.gbCollData.ResumeLayout(False)
        Me.gbCollData.PerformLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbServerSite As System.Windows.Forms.GroupBox
    Friend WithEvents cbSiteName As System.Windows.Forms.ComboBox
    Friend WithEvents cbServerName As System.Windows.Forms.ComboBox
    Friend WithEvents lblSiteName As System.Windows.Forms.Label
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents gbCollData As System.Windows.Forms.GroupBox
    Friend WithEvents lblMacFile As System.Windows.Forms.Label
    Friend WithEvents lblCollection As System.Windows.Forms.Label
    Friend WithEvents btnSelectCollection As System.Windows.Forms.Button
    Friend WithEvents tbMacFile As System.Windows.Forms.TextBox
    Friend WithEvents tbCollection As System.Windows.Forms.TextBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnUnconnect As System.Windows.Forms.Button
    Friend WithEvents btnSelectMacFile As System.Windows.Forms.Button
    Friend WithEvents ofdMacDataFile As System.Windows.Forms.OpenFileDialog

End Class
