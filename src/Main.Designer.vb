<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnStartService = New System.Windows.Forms.Button()
        Me.btnStopService = New System.Windows.Forms.Button()
        Me.lblApacheService = New System.Windows.Forms.Label()
        Me.lblMySQLService = New System.Windows.Forms.Label()
        Me.picOutputTimeApache = New System.Windows.Forms.PictureBox()
        Me.picOutputTimeMySQL = New System.Windows.Forms.PictureBox()
        Me.lnkStatus = New System.Windows.Forms.LinkLabel()
        Me.btnRecover = New System.Windows.Forms.Button()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlBanner = New System.Windows.Forms.Panel()
        Me.pnlBannerContainer = New System.Windows.Forms.Panel()
        Me.lblFullStatus = New System.Windows.Forms.Label()
        Me.pnlServices = New System.Windows.Forms.Panel()
        Me.pnlMySqlService = New System.Windows.Forms.Panel()
        Me.lblMySQLServiceStatus = New System.Windows.Forms.Label()
        Me.pnlApacheService = New System.Windows.Forms.Panel()
        Me.lblApacheServiceStatus = New System.Windows.Forms.Label()
        Me.picStart = New System.Windows.Forms.PictureBox()
        Me.picStop = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblSep1 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOutputTimeApache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOutputTimeMySQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHead.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlBanner.SuspendLayout()
        Me.pnlBannerContainer.SuspendLayout()
        Me.pnlServices.SuspendLayout()
        Me.pnlMySqlService.SuspendLayout()
        Me.pnlApacheService.SuspendLayout()
        CType(Me.picStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(412, 98)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(52, 21)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.outputtime_server_transparency
        Me.PictureBox1.Location = New System.Drawing.Point(96, 76)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(183, 206)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'btnStartService
        '
        Me.btnStartService.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartService.Location = New System.Drawing.Point(702, 280)
        Me.btnStartService.Name = "btnStartService"
        Me.btnStartService.Size = New System.Drawing.Size(89, 44)
        Me.btnStartService.TabIndex = 6
        Me.btnStartService.Text = "Start Services"
        Me.btnStartService.UseVisualStyleBackColor = True
        Me.btnStartService.Visible = False
        '
        'btnStopService
        '
        Me.btnStopService.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopService.Location = New System.Drawing.Point(797, 280)
        Me.btnStopService.Name = "btnStopService"
        Me.btnStopService.Size = New System.Drawing.Size(89, 44)
        Me.btnStopService.TabIndex = 7
        Me.btnStopService.Text = "Stop Services"
        Me.btnStopService.UseVisualStyleBackColor = True
        Me.btnStopService.Visible = False
        '
        'lblApacheService
        '
        Me.lblApacheService.AutoSize = True
        Me.lblApacheService.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApacheService.ForeColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblApacheService.Location = New System.Drawing.Point(18, 19)
        Me.lblApacheService.Name = "lblApacheService"
        Me.lblApacheService.Size = New System.Drawing.Size(152, 21)
        Me.lblApacheService.TabIndex = 8
        Me.lblApacheService.Text = "Output Time Apache"
        '
        'lblMySQLService
        '
        Me.lblMySQLService.AutoSize = True
        Me.lblMySQLService.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMySQLService.ForeColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblMySQLService.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMySQLService.Location = New System.Drawing.Point(18, 20)
        Me.lblMySQLService.Name = "lblMySQLService"
        Me.lblMySQLService.Size = New System.Drawing.Size(156, 21)
        Me.lblMySQLService.TabIndex = 9
        Me.lblMySQLService.Text = "Output Time My SQL"
        Me.lblMySQLService.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picOutputTimeApache
        '
        Me.picOutputTimeApache.Image = My.Resources.Resources.close
        Me.picOutputTimeApache.Location = New System.Drawing.Point(277, 14)
        Me.picOutputTimeApache.Name = "picOutputTimeApache"
        Me.picOutputTimeApache.Size = New System.Drawing.Size(30, 33)
        Me.picOutputTimeApache.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picOutputTimeApache.TabIndex = 10
        Me.picOutputTimeApache.TabStop = False
        '
        'picOutputTimeMySQL
        '
        Me.picOutputTimeMySQL.Image = My.Resources.Resources.close
        Me.picOutputTimeMySQL.Location = New System.Drawing.Point(277, 15)
        Me.picOutputTimeMySQL.Name = "picOutputTimeMySQL"
        Me.picOutputTimeMySQL.Size = New System.Drawing.Size(30, 33)
        Me.picOutputTimeMySQL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picOutputTimeMySQL.TabIndex = 11
        Me.picOutputTimeMySQL.TabStop = False
        '
        'lnkStatus
        '
        Me.lnkStatus.AutoSize = True
        Me.lnkStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkStatus.Location = New System.Drawing.Point(412, 126)
        Me.lnkStatus.Name = "lnkStatus"
        Me.lnkStatus.Size = New System.Drawing.Size(39, 21)
        Me.lnkStatus.TabIndex = 12
        Me.lnkStatus.TabStop = True
        Me.lnkStatus.Text = "Link"
        Me.lnkStatus.Visible = False
        '
        'btnRecover
        '
        Me.btnRecover.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRecover.Location = New System.Drawing.Point(797, 330)
        Me.btnRecover.Name = "btnRecover"
        Me.btnRecover.Size = New System.Drawing.Size(89, 44)
        Me.btnRecover.TabIndex = 13
        Me.btnRecover.Text = "Recover"
        Me.btnRecover.UseVisualStyleBackColor = True
        Me.btnRecover.Visible = False
        '
        'pnlHead
        '
        Me.pnlHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.pnlHead.Controls.Add(Me.lblTitle)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlHead.Size = New System.Drawing.Size(899, 78)
        Me.pnlHead.TabIndex = 14
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(423, 58)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = "Output Time Server Manager"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.pnlBanner)
        Me.pnlLeft.Controls.Add(Me.lblFullStatus)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 78)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlLeft.Size = New System.Drawing.Size(377, 419)
        Me.pnlLeft.TabIndex = 15
        '
        'pnlBanner
        '
        Me.pnlBanner.BackColor = System.Drawing.Color.White
        Me.pnlBanner.Controls.Add(Me.pnlBannerContainer)
        Me.pnlBanner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBanner.Location = New System.Drawing.Point(10, 0)
        Me.pnlBanner.Name = "pnlBanner"
        Me.pnlBanner.Padding = New System.Windows.Forms.Padding(0, 10, 0, 10)
        Me.pnlBanner.Size = New System.Drawing.Size(357, 376)
        Me.pnlBanner.TabIndex = 6
        '
        'pnlBannerContainer
        '
        Me.pnlBannerContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.pnlBannerContainer.Controls.Add(Me.PictureBox1)
        Me.pnlBannerContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBannerContainer.Location = New System.Drawing.Point(0, 10)
        Me.pnlBannerContainer.Name = "pnlBannerContainer"
        Me.pnlBannerContainer.Size = New System.Drawing.Size(357, 356)
        Me.pnlBannerContainer.TabIndex = 20
        '
        'lblFullStatus
        '
        Me.lblFullStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.lblFullStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFullStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullStatus.ForeColor = System.Drawing.Color.White
        Me.lblFullStatus.Location = New System.Drawing.Point(10, 376)
        Me.lblFullStatus.Name = "lblFullStatus"
        Me.lblFullStatus.Size = New System.Drawing.Size(357, 33)
        Me.lblFullStatus.TabIndex = 6
        Me.lblFullStatus.Text = "Active"
        Me.lblFullStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlServices
        '
        Me.pnlServices.BackColor = System.Drawing.Color.White
        Me.pnlServices.Controls.Add(Me.pnlMySqlService)
        Me.pnlServices.Controls.Add(Me.lblSep1)
        Me.pnlServices.Controls.Add(Me.pnlApacheService)
        Me.pnlServices.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlServices.Location = New System.Drawing.Point(377, 365)
        Me.pnlServices.Name = "pnlServices"
        Me.pnlServices.Padding = New System.Windows.Forms.Padding(0, 2, 10, 10)
        Me.pnlServices.Size = New System.Drawing.Size(522, 132)
        Me.pnlServices.TabIndex = 16
        '
        'pnlMySqlService
        '
        Me.pnlMySqlService.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.pnlMySqlService.Controls.Add(Me.lblMySQLServiceStatus)
        Me.pnlMySqlService.Controls.Add(Me.lblMySQLService)
        Me.pnlMySqlService.Controls.Add(Me.picOutputTimeMySQL)
        Me.pnlMySqlService.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMySqlService.Location = New System.Drawing.Point(0, -6)
        Me.pnlMySqlService.Name = "pnlMySqlService"
        Me.pnlMySqlService.Size = New System.Drawing.Size(512, 63)
        Me.pnlMySqlService.TabIndex = 20
        '
        'lblMySQLServiceStatus
        '
        Me.lblMySQLServiceStatus.AutoSize = True
        Me.lblMySQLServiceStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMySQLServiceStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblMySQLServiceStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMySQLServiceStatus.Location = New System.Drawing.Point(313, 20)
        Me.lblMySQLServiceStatus.Name = "lblMySQLServiceStatus"
        Me.lblMySQLServiceStatus.Size = New System.Drawing.Size(67, 21)
        Me.lblMySQLServiceStatus.TabIndex = 13
        Me.lblMySQLServiceStatus.Text = "Stopped"
        Me.lblMySQLServiceStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlApacheService
        '
        Me.pnlApacheService.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.pnlApacheService.Controls.Add(Me.lblApacheService)
        Me.pnlApacheService.Controls.Add(Me.lblApacheServiceStatus)
        Me.pnlApacheService.Controls.Add(Me.picOutputTimeApache)
        Me.pnlApacheService.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlApacheService.Location = New System.Drawing.Point(0, 59)
        Me.pnlApacheService.Name = "pnlApacheService"
        Me.pnlApacheService.Size = New System.Drawing.Size(512, 63)
        Me.pnlApacheService.TabIndex = 21
        '
        'lblApacheServiceStatus
        '
        Me.lblApacheServiceStatus.AutoSize = True
        Me.lblApacheServiceStatus.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApacheServiceStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblApacheServiceStatus.Location = New System.Drawing.Point(313, 21)
        Me.lblApacheServiceStatus.Name = "lblApacheServiceStatus"
        Me.lblApacheServiceStatus.Size = New System.Drawing.Size(67, 21)
        Me.lblApacheServiceStatus.TabIndex = 12
        Me.lblApacheServiceStatus.Text = "Stopped"
        '
        'picStart
        '
        Me.picStart.Image = My.Resources.Resources.start_active
        Me.picStart.Location = New System.Drawing.Point(588, 195)
        Me.picStart.Name = "picStart"
        Me.picStart.Size = New System.Drawing.Size(60, 60)
        Me.picStart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picStart.TabIndex = 17
        Me.picStart.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picStart, "Start")
        '
        'picStop
        '
        Me.picStop.Image = My.Resources.Resources.stop_active
        Me.picStop.Location = New System.Drawing.Point(654, 195)
        Me.picStop.Name = "picStop"
        Me.picStop.Size = New System.Drawing.Size(60, 60)
        Me.picStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picStop.TabIndex = 19
        Me.picStop.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picStop, "Stop")
        '
        'lblSep1
        '
        Me.lblSep1.BackColor = System.Drawing.Color.White
        Me.lblSep1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSep1.Location = New System.Drawing.Point(0, 57)
        Me.lblSep1.Name = "lblSep1"
        Me.lblSep1.Size = New System.Drawing.Size(512, 2)
        Me.lblSep1.TabIndex = 0
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(899, 497)
        Me.Controls.Add(Me.picStop)
        Me.Controls.Add(Me.picStart)
        Me.Controls.Add(Me.pnlServices)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.btnRecover)
        Me.Controls.Add(Me.lnkStatus)
        Me.Controls.Add(Me.btnStopService)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnStartService)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.Text = "Output Time Server Manager"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOutputTimeApache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOutputTimeMySQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHead.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlBanner.ResumeLayout(False)
        Me.pnlBannerContainer.ResumeLayout(False)
        Me.pnlServices.ResumeLayout(False)
        Me.pnlMySqlService.ResumeLayout(False)
        Me.pnlMySqlService.PerformLayout()
        Me.pnlApacheService.ResumeLayout(False)
        Me.pnlApacheService.PerformLayout()
        CType(Me.picStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnStartService As System.Windows.Forms.Button
    Friend WithEvents btnStopService As System.Windows.Forms.Button
    Friend WithEvents lblApacheService As System.Windows.Forms.Label
    Friend WithEvents lblMySQLService As System.Windows.Forms.Label
    Friend WithEvents picOutputTimeApache As System.Windows.Forms.PictureBox
    Friend WithEvents picOutputTimeMySQL As System.Windows.Forms.PictureBox
    Friend WithEvents lnkStatus As System.Windows.Forms.LinkLabel
    Friend WithEvents btnRecover As System.Windows.Forms.Button
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlBanner As System.Windows.Forms.Panel
    Friend WithEvents lblFullStatus As System.Windows.Forms.Label
    Friend WithEvents pnlServices As System.Windows.Forms.Panel
    Friend WithEvents lblMySQLServiceStatus As System.Windows.Forms.Label
    Friend WithEvents lblApacheServiceStatus As System.Windows.Forms.Label
    Friend WithEvents picStart As System.Windows.Forms.PictureBox
    Friend WithEvents picStop As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlMySqlService As System.Windows.Forms.Panel
    Friend WithEvents pnlApacheService As System.Windows.Forms.Panel
    Friend WithEvents pnlBannerContainer As System.Windows.Forms.Panel
    Friend WithEvents lblSep1 As System.Windows.Forms.Label
End Class
