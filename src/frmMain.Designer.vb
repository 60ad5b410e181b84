<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkLogErrors = New System.Windows.Forms.CheckBox()
        Me.btnKlasorSecGoogleDrive = New System.Windows.Forms.Button()
        Me.label_HedefKlasorGoogleDrive = New System.Windows.Forms.Label()
        Me.txtHedefKlasorGoogleDrive = New System.Windows.Forms.TextBox()
        Me.chkAutoLaunch = New System.Windows.Forms.CheckBox()
        Me.chkAutoStartWatchers = New System.Windows.Forms.CheckBox()
        Me.btnKlasorSecOneDrive = New System.Windows.Forms.Button()
        Me.label_HedefKlasorOneDrive = New System.Windows.Forms.Label()
        Me.txtHedefKlasorOneDrive = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelKayitSayisi_Klasor = New System.Windows.Forms.Label()
        Me.btnSilKlasor = New System.Windows.Forms.Button()
        Me.btnEkleKlasor = New System.Windows.Forms.Button()
        Me.DataGridView_Klasor = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelCompanyName = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.btnBaslat = New System.Windows.Forms.Button()
        Me.LabelKayitSayisi_Watcher = New System.Windows.Forms.Label()
        Me.btnDurdur = New System.Windows.Forms.Button()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripNotifyArea = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÇıkışToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView_Klasor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStripNotifyArea.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkLogErrors)
        Me.GroupBox3.Controls.Add(Me.btnKlasorSecGoogleDrive)
        Me.GroupBox3.Controls.Add(Me.label_HedefKlasorGoogleDrive)
        Me.GroupBox3.Controls.Add(Me.txtHedefKlasorGoogleDrive)
        Me.GroupBox3.Controls.Add(Me.chkAutoLaunch)
        Me.GroupBox3.Controls.Add(Me.chkAutoStartWatchers)
        Me.GroupBox3.Controls.Add(Me.btnKlasorSecOneDrive)
        Me.GroupBox3.Controls.Add(Me.label_HedefKlasorOneDrive)
        Me.GroupBox3.Controls.Add(Me.txtHedefKlasorOneDrive)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(606, 328)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'chkLogErrors
        '
        Me.chkLogErrors.AutoSize = True
        Me.chkLogErrors.Location = New System.Drawing.Point(9, 163)
        Me.chkLogErrors.Name = "chkLogErrors"
        Me.chkLogErrors.Size = New System.Drawing.Size(73, 17)
        Me.chkLogErrors.TabIndex = 16
        Me.chkLogErrors.Text = "Log errors"
        Me.chkLogErrors.UseVisualStyleBackColor = True
        '
        'btnKlasorSecGoogleDrive
        '
        Me.btnKlasorSecGoogleDrive.Location = New System.Drawing.Point(321, 78)
        Me.btnKlasorSecGoogleDrive.Name = "btnKlasorSecGoogleDrive"
        Me.btnKlasorSecGoogleDrive.Size = New System.Drawing.Size(68, 23)
        Me.btnKlasorSecGoogleDrive.TabIndex = 15
        Me.btnKlasorSecGoogleDrive.Text = "Browse..."
        Me.btnKlasorSecGoogleDrive.UseVisualStyleBackColor = True
        '
        'label_HedefKlasorGoogleDrive
        '
        Me.label_HedefKlasorGoogleDrive.AutoSize = True
        Me.label_HedefKlasorGoogleDrive.Location = New System.Drawing.Point(6, 64)
        Me.label_HedefKlasorGoogleDrive.Name = "label_HedefKlasorGoogleDrive"
        Me.label_HedefKlasorGoogleDrive.Size = New System.Drawing.Size(129, 13)
        Me.label_HedefKlasorGoogleDrive.TabIndex = 14
        Me.label_HedefKlasorGoogleDrive.Text = "Google Drive Folder Path:"
        '
        'txtHedefKlasorGoogleDrive
        '
        Me.txtHedefKlasorGoogleDrive.Location = New System.Drawing.Point(9, 80)
        Me.txtHedefKlasorGoogleDrive.Name = "txtHedefKlasorGoogleDrive"
        Me.txtHedefKlasorGoogleDrive.ReadOnly = True
        Me.txtHedefKlasorGoogleDrive.Size = New System.Drawing.Size(306, 20)
        Me.txtHedefKlasorGoogleDrive.TabIndex = 13
        '
        'chkAutoLaunch
        '
        Me.chkAutoLaunch.AutoSize = True
        Me.chkAutoLaunch.Location = New System.Drawing.Point(9, 140)
        Me.chkAutoLaunch.Name = "chkAutoLaunch"
        Me.chkAutoLaunch.Size = New System.Drawing.Size(205, 17)
        Me.chkAutoLaunch.TabIndex = 12
        Me.chkAutoLaunch.Text = "Automatically launch at system startup"
        Me.chkAutoLaunch.UseVisualStyleBackColor = True
        '
        'chkAutoStartWatchers
        '
        Me.chkAutoStartWatchers.AutoSize = True
        Me.chkAutoStartWatchers.Location = New System.Drawing.Point(9, 117)
        Me.chkAutoStartWatchers.Name = "chkAutoStartWatchers"
        Me.chkAutoStartWatchers.Size = New System.Drawing.Size(200, 17)
        Me.chkAutoStartWatchers.TabIndex = 11
        Me.chkAutoStartWatchers.Text = "Automatically start monitoring on start"
        Me.chkAutoStartWatchers.UseVisualStyleBackColor = True
        '
        'btnKlasorSecOneDrive
        '
        Me.btnKlasorSecOneDrive.Location = New System.Drawing.Point(321, 30)
        Me.btnKlasorSecOneDrive.Name = "btnKlasorSecOneDrive"
        Me.btnKlasorSecOneDrive.Size = New System.Drawing.Size(68, 23)
        Me.btnKlasorSecOneDrive.TabIndex = 10
        Me.btnKlasorSecOneDrive.Text = "Browse..."
        Me.btnKlasorSecOneDrive.UseVisualStyleBackColor = True
        '
        'label_HedefKlasorOneDrive
        '
        Me.label_HedefKlasorOneDrive.AutoSize = True
        Me.label_HedefKlasorOneDrive.Location = New System.Drawing.Point(6, 16)
        Me.label_HedefKlasorOneDrive.Name = "label_HedefKlasorOneDrive"
        Me.label_HedefKlasorOneDrive.Size = New System.Drawing.Size(112, 13)
        Me.label_HedefKlasorOneDrive.TabIndex = 9
        Me.label_HedefKlasorOneDrive.Text = "OneDrive Folder Path:"
        '
        'txtHedefKlasorOneDrive
        '
        Me.txtHedefKlasorOneDrive.Location = New System.Drawing.Point(9, 32)
        Me.txtHedefKlasorOneDrive.Name = "txtHedefKlasorOneDrive"
        Me.txtHedefKlasorOneDrive.ReadOnly = True
        Me.txtHedefKlasorOneDrive.Size = New System.Drawing.Size(306, 20)
        Me.txtHedefKlasorOneDrive.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(7, 35)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(626, 362)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(618, 336)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Settings"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.LabelKayitSayisi_Klasor)
        Me.TabPage2.Controls.Add(Me.btnSilKlasor)
        Me.TabPage2.Controls.Add(Me.btnEkleKlasor)
        Me.TabPage2.Controls.Add(Me.DataGridView_Klasor)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(618, 336)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Folders to Watch"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 320)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label1.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(347, 13)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "All sub directories are included. Files with "".tmp"" extension are excluded."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKayitSayisi_Klasor
        '
        Me.LabelKayitSayisi_Klasor.AutoSize = True
        Me.LabelKayitSayisi_Klasor.Location = New System.Drawing.Point(552, 11)
        Me.LabelKayitSayisi_Klasor.Name = "LabelKayitSayisi_Klasor"
        Me.LabelKayitSayisi_Klasor.Size = New System.Drawing.Size(58, 13)
        Me.LabelKayitSayisi_Klasor.TabIndex = 121
        Me.LabelKayitSayisi_Klasor.Text = "Kayıt sayısı"
        Me.LabelKayitSayisi_Klasor.Visible = False
        '
        'btnSilKlasor
        '
        Me.btnSilKlasor.Location = New System.Drawing.Point(169, 6)
        Me.btnSilKlasor.Name = "btnSilKlasor"
        Me.btnSilKlasor.Size = New System.Drawing.Size(157, 23)
        Me.btnSilKlasor.TabIndex = 12
        Me.btnSilKlasor.Text = "Remove Selected Folder"
        Me.btnSilKlasor.UseVisualStyleBackColor = True
        '
        'btnEkleKlasor
        '
        Me.btnEkleKlasor.Location = New System.Drawing.Point(6, 6)
        Me.btnEkleKlasor.Name = "btnEkleKlasor"
        Me.btnEkleKlasor.Size = New System.Drawing.Size(157, 23)
        Me.btnEkleKlasor.TabIndex = 11
        Me.btnEkleKlasor.Text = "Add New Folder"
        Me.btnEkleKlasor.UseVisualStyleBackColor = True
        '
        'DataGridView_Klasor
        '
        Me.DataGridView_Klasor.AllowUserToAddRows = False
        Me.DataGridView_Klasor.AllowUserToDeleteRows = False
        Me.DataGridView_Klasor.AllowUserToResizeRows = False
        Me.DataGridView_Klasor.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView_Klasor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Klasor.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView_Klasor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Klasor.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridView_Klasor.Location = New System.Drawing.Point(6, 34)
        Me.DataGridView_Klasor.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridView_Klasor.Name = "DataGridView_Klasor"
        Me.DataGridView_Klasor.ReadOnly = True
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Klasor.RowHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridView_Klasor.RowHeadersVisible = False
        Me.DataGridView_Klasor.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView_Klasor.RowTemplate.Height = 24
        Me.DataGridView_Klasor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Klasor.Size = New System.Drawing.Size(604, 280)
        Me.DataGridView_Klasor.TabIndex = 10
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(618, 336)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "About"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelCompanyName)
        Me.GroupBox1.Controls.Add(Me.LabelCopyright)
        Me.GroupBox1.Controls.Add(Me.LabelProductName)
        Me.GroupBox1.Controls.Add(Me.LabelVersion)
        Me.GroupBox1.Controls.Add(Me.TextBoxDescription)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(606, 328)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'LabelCompanyName
        '
        Me.LabelCompanyName.AutoSize = True
        Me.LabelCompanyName.Location = New System.Drawing.Point(9, 84)
        Me.LabelCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCompanyName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCompanyName.Name = "LabelCompanyName"
        Me.LabelCompanyName.Size = New System.Drawing.Size(272, 13)
        Me.LabelCompanyName.TabIndex = 6
        Me.LabelCompanyName.Text = "© QuateTro Computer Co. Ltd.          www.quatetro.example"
        Me.LabelCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(9, 60)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCopyright.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(214, 13)
        Me.LabelCopyright.TabIndex = 3
        Me.LabelCopyright.Text = "2016, Jane Roe (jane.roe@example.com)"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(9, 16)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelProductName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(139, 13)
        Me.LabelProductName.TabIndex = 4
        Me.LabelProductName.Text = "QuateTro CloudFolderSync"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(9, 37)
        Me.LabelVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(37, 13)
        Me.LabelVersion.TabIndex = 5
        Me.LabelVersion.Text = "v1.0.0"
        Me.LabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Location = New System.Drawing.Point(12, 111)
        Me.TextBoxDescription.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDescription.Size = New System.Drawing.Size(403, 201)
        Me.TextBoxDescription.TabIndex = 2
        Me.TextBoxDescription.TabStop = False
        Me.TextBoxDescription.Text = resources.GetString("TextBoxDescription.Text")
        '
        'btnBaslat
        '
        Me.btnBaslat.Location = New System.Drawing.Point(7, 6)
        Me.btnBaslat.Name = "btnBaslat"
        Me.btnBaslat.Size = New System.Drawing.Size(133, 23)
        Me.btnBaslat.TabIndex = 11
        Me.btnBaslat.Text = "Start Monitoring"
        Me.btnBaslat.UseVisualStyleBackColor = True
        '
        'LabelKayitSayisi_Watcher
        '
        Me.LabelKayitSayisi_Watcher.Location = New System.Drawing.Point(315, 9)
        Me.LabelKayitSayisi_Watcher.Name = "LabelKayitSayisi_Watcher"
        Me.LabelKayitSayisi_Watcher.Size = New System.Drawing.Size(318, 23)
        Me.LabelKayitSayisi_Watcher.TabIndex = 11
        Me.LabelKayitSayisi_Watcher.Text = "Watcher count"
        Me.LabelKayitSayisi_Watcher.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDurdur
        '
        Me.btnDurdur.Enabled = False
        Me.btnDurdur.Location = New System.Drawing.Point(146, 6)
        Me.btnDurdur.Name = "btnDurdur"
        Me.btnDurdur.Size = New System.Drawing.Size(133, 23)
        Me.btnDurdur.TabIndex = 12
        Me.btnDurdur.Text = "Stop Monitoring"
        Me.btnDurdur.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStripNotifyArea
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "CloudFolderSync"
        '
        'ContextMenuStripNotifyArea
        '
        Me.ContextMenuStripNotifyArea.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ÇıkışToolStripMenuItem})
        Me.ContextMenuStripNotifyArea.Name = "ContextMenuStripNotifyArea"
        Me.ContextMenuStripNotifyArea.Size = New System.Drawing.Size(112, 48)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.OpenToolStripMenuItem.Text = "Ayarlar"
        '
        'ÇıkışToolStripMenuItem
        '
        Me.ÇıkışToolStripMenuItem.Name = "ÇıkışToolStripMenuItem"
        Me.ÇıkışToolStripMenuItem.Size = New System.Drawing.Size(111, 22)
        Me.ÇıkışToolStripMenuItem.Text = "Çıkış"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 402)
        Me.Controls.Add(Me.btnDurdur)
        Me.Controls.Add(Me.btnBaslat)
        Me.Controls.Add(Me.LabelKayitSayisi_Watcher)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QuateTro CloudFolderSync"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView_Klasor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStripNotifyArea.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnSilKlasor As System.Windows.Forms.Button
    Friend WithEvents btnEkleKlasor As System.Windows.Forms.Button
    Friend WithEvents DataGridView_Klasor As System.Windows.Forms.DataGridView
    Friend WithEvents LabelKayitSayisi_Klasor As System.Windows.Forms.Label
    Friend WithEvents label_HedefKlasorOneDrive As System.Windows.Forms.Label
    Friend WithEvents txtHedefKlasorOneDrive As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnKlasorSecOneDrive As System.Windows.Forms.Button
    Friend WithEvents btnBaslat As System.Windows.Forms.Button
    Friend WithEvents LabelKayitSayisi_Watcher As System.Windows.Forms.Label
    Friend WithEvents btnDurdur As System.Windows.Forms.Button
    Friend WithEvents chkAutoStartWatchers As System.Windows.Forms.CheckBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStripNotifyArea As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÇıkışToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkAutoLaunch As System.Windows.Forms.CheckBox
    Friend WithEvents btnKlasorSecGoogleDrive As System.Windows.Forms.Button
    Friend WithEvents label_HedefKlasorGoogleDrive As System.Windows.Forms.Label
    Friend WithEvents txtHedefKlasorGoogleDrive As System.Windows.Forms.TextBox
    Friend WithEvents chkLogErrors As System.Windows.Forms.CheckBox
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
