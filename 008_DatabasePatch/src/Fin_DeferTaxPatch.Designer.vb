<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fin_DeferTaxPatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fin_DeferTaxPatch))
        Me.pnlBase = New System.Windows.Forms.Panel
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.chkDefault = New System.Windows.Forms.CheckBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblDesc = New System.Windows.Forms.Label
        Me.pnlImage = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.pbDeferLogo = New System.Windows.Forms.PictureBox
        Me.pbImage = New System.Windows.Forms.PictureBox
        Me.progressFinDeferTax = New System.Windows.Forms.ProgressBar
        Me.pbSideImange = New System.Windows.Forms.PictureBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnPatch = New System.Windows.Forms.Button
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.pnlBase.SuspendLayout()
        Me.pnlImage.SuspendLayout()
        CType(Me.pbDeferLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSideImange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBase
        '
        Me.pnlBase.BackColor = System.Drawing.Color.White
        Me.pnlBase.Controls.Add(Me.txtLocation)
        Me.pnlBase.Controls.Add(Me.chkDefault)
        Me.pnlBase.Controls.Add(Me.btnBrowse)
        Me.pnlBase.Controls.Add(Me.lblLocation)
        Me.pnlBase.Controls.Add(Me.lblDesc)
        Me.pnlBase.Controls.Add(Me.pnlImage)
        Me.pnlBase.Controls.Add(Me.progressFinDeferTax)
        Me.pnlBase.Controls.Add(Me.pbSideImange)
        Me.pnlBase.Controls.Add(Me.btnClose)
        Me.pnlBase.Controls.Add(Me.btnPatch)
        Me.pnlBase.Location = New System.Drawing.Point(1, 1)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(557, 485)
        Me.pnlBase.TabIndex = 2
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(186, 174)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(329, 20)
        Me.txtLocation.TabIndex = 16
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.Location = New System.Drawing.Point(440, 201)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(104, 17)
        Me.chkDefault.TabIndex = 15
        Me.chkDefault.Text = "Default Location"
        Me.chkDefault.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(514, 172)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 13
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(183, 156)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(88, 15)
        Me.lblLocation.TabIndex = 12
        Me.lblLocation.Text = "Patch Location"
        '
        'lblDesc
        '
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(178, 97)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(374, 47)
        Me.lblDesc.TabIndex = 11
        Me.lblDesc.Text = "FinDeferTax System Patch provide the update of FinDeferTax System and Database"
        '
        'pnlImage
        '
        Me.pnlImage.BackColor = System.Drawing.Color.White
        Me.pnlImage.Controls.Add(Me.Label1)
        Me.pnlImage.Controls.Add(Me.pbDeferLogo)
        Me.pnlImage.Controls.Add(Me.pbImage)
        Me.pnlImage.Location = New System.Drawing.Point(2, 2)
        Me.pnlImage.Name = "pnlImage"
        Me.pnlImage.Size = New System.Drawing.Size(554, 92)
        Me.pnlImage.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(271, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(285, 33)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "System Patch 3.1.0"
        '
        'pbDeferLogo
        '
        Me.pbDeferLogo.BackgroundImage = CType(resources.GetObject("pbDeferLogo.BackgroundImage"), System.Drawing.Image)
        Me.pbDeferLogo.Location = New System.Drawing.Point(3, 3)
        Me.pbDeferLogo.Name = "pbDeferLogo"
        Me.pbDeferLogo.Size = New System.Drawing.Size(270, 55)
        Me.pbDeferLogo.TabIndex = 8
        Me.pbDeferLogo.TabStop = False
        '
        'pbImage
        '
        Me.pbImage.BackgroundImage = My.Resources.Resources.FinLogo1
        Me.pbImage.Location = New System.Drawing.Point(371, 57)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(179, 35)
        Me.pbImage.TabIndex = 9
        Me.pbImage.TabStop = False
        '
        'progressFinDeferTax
        '
        Me.progressFinDeferTax.Location = New System.Drawing.Point(173, 458)
        Me.progressFinDeferTax.Name = "progressFinDeferTax"
        Me.progressFinDeferTax.Size = New System.Drawing.Size(381, 23)
        Me.progressFinDeferTax.TabIndex = 6
        '
        'pbSideImange
        '
        Me.pbSideImange.BackgroundImage = My.Resources.Resources.Patch
        Me.pbSideImange.Location = New System.Drawing.Point(2, 94)
        Me.pbSideImange.Name = "pbSideImange"
        Me.pbSideImange.Size = New System.Drawing.Size(170, 389)
        Me.pbSideImange.TabIndex = 5
        Me.pbSideImange.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(397, 429)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPatch
        '
        Me.btnPatch.Location = New System.Drawing.Point(478, 429)
        Me.btnPatch.Name = "btnPatch"
        Me.btnPatch.Size = New System.Drawing.Size(75, 23)
        Me.btnPatch.TabIndex = 2
        Me.btnPatch.Text = "Patch"
        Me.btnPatch.UseVisualStyleBackColor = True
        '
        'Fin_DeferTaxPatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 485)
        Me.Controls.Add(Me.pnlBase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Fin_DeferTaxPatch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FinDeferTax Application Patch"
        Me.pnlBase.ResumeLayout(False)
        Me.pnlBase.PerformLayout()
        Me.pnlImage.ResumeLayout(False)
        Me.pnlImage.PerformLayout()
        CType(Me.pbDeferLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSideImange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBase As System.Windows.Forms.Panel
    Friend WithEvents pbSideImange As System.Windows.Forms.PictureBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPatch As System.Windows.Forms.Button
    Friend WithEvents progressFinDeferTax As System.Windows.Forms.ProgressBar
    Friend WithEvents pbDeferLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents pnlImage As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox

End Class
