Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        TabControl1 = New TabControl()
        TabVisual = New TabPage()
        BtnVisualApply = New Button()
        ChkDisableTransparency = New CheckBox()
        ChkDisableAnimations = New CheckBox()
        ChkDisableShadows = New CheckBox()
        ChkDisableMenuAnim = New CheckBox()
        ChkDisableTaskbarAnim = New CheckBox()
        ChkDisableWinAnim = New CheckBox()
        ChkDisableListAnim = New CheckBox()
        ChkDisableTooltipAnim = New CheckBox()
        ChkDisableComboAnim = New CheckBox()
        ChkBestPerformance = New CheckBox()
        TabNetwork = New TabPage()
        BtnNetworkApply = New Button()
        ChkTcpAuto = New CheckBox()
        ChkNagle = New CheckBox()
        ChkDSCP = New CheckBox()
        ChkEphemeral = New CheckBox()
        ChkRSS = New CheckBox()
        ChkTCPAck = New CheckBox()
        ChkSystemResponsiveness = New CheckBox()
        ChkTcpWindowScale = New CheckBox()
        ChkTcpFastOpen = New CheckBox()
        ChkMaxConnections = New CheckBox()
        ChkDisableThrottling = New CheckBox()
        ChkTcpChimney = New CheckBox()
        TabCleanup = New TabPage()
        BtnCleanupRun = New Button()
        ChkTempFiles = New CheckBox()
        ChkInternetFiles = New CheckBox()
        ChkSoftwareDist = New CheckBox()
        ChkPrefetch = New CheckBox()
        ChkRecycleBin = New CheckBox()
        ChkWER = New CheckBox()
        ChkDeliveryOpt = New CheckBox()
        ChkDismBackup = New CheckBox()
        ChkBrowserCache = New CheckBox()
        TabOutput = New TabPage()
        TxtOutput = New RichTextBox()
        TabTools = New TabPage()
        GrpStatus = New GroupBox()
        GrpLanguage = New GroupBox()
        GrpTheme = New GroupBox()
        GrpApp = New GroupBox()
        BtnStatusCheck = New Button()
        BtnCheckUpdate = New Button()
        LblVersion = New Label()
        LblLanguage = New Label()
        CboLanguage = New ComboBox()
        CboTheme = New ComboBox()
        BtnAbout = New Button()
        TabBackup = New TabPage()
        LsvBackups = New ListView()
        ColName = New ColumnHeader()
        ColDate = New ColumnHeader()
        ColEntries = New ColumnHeader()
        ColSize = New ColumnHeader()
        BtnCreateBackup = New Button()
        BtnRestoreSelected = New Button()
        BtnDeleteBackup = New Button()
        BtnExportReg = New Button()
        LblBackupInfo = New Label()
        TabMemory = New TabPage()
        GrpMemInfo = New GroupBox()
        GrpProcesses = New GroupBox()
        LblMemTotal = New Label()
        LblMemAvailable = New Label()
        LblMemInUse = New Label()
        LblMemCached = New Label()
        ProgMemUsage = New ProgressBar()
        LsvProcesses = New ListView()
        ColProcessName = New ColumnHeader()
        ColPID = New ColumnHeader()
        ColMemoryMB = New ColumnHeader()
        BtnRefresh = New Button()
        BtnFreeMemory = New Button()
        BtnClearCache = New Button()
        BtnReleaseIdle = New Button()
        BtnKillProcess = New Button()
        TabSystem = New TabPage()
        GrpRegistration = New GroupBox()
        LblRegisteredOwner = New Label()
        TxtRegisteredOwner = New TextBox()
        LblRegisteredCompany = New Label()
        TxtRegisteredCompany = New TextBox()
        BtnRegistrationApply = New Button()
        components = New ComponentModel.Container()
        TimerMemMonitor = New Timer(components)
        ToolTip1 = New ToolTip(components)
        StatusStrip1 = New StatusStrip()
        StatusLabel = New ToolStripStatusLabel()
        BtnSelectAll = New Button()
        TabControl1.SuspendLayout()
        TabVisual.SuspendLayout()
        TabNetwork.SuspendLayout()
        TabCleanup.SuspendLayout()
        TabOutput.SuspendLayout()
        TabMemory.SuspendLayout()
        TabTools.SuspendLayout()
        TabSystem.SuspendLayout()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(TabVisual)
        TabControl1.Controls.Add(TabNetwork)
        TabControl1.Controls.Add(TabCleanup)
        TabControl1.Controls.Add(TabMemory)
        TabControl1.Controls.Add(TabOutput)
        TabControl1.Controls.Add(TabTools)
        TabControl1.Controls.Add(TabSystem)
        TabControl1.Controls.Add(TabBackup)
        TabControl1.Alignment = TabAlignment.Left
        TabControl1.Dock = DockStyle.Fill
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        TabControl1.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        TabControl1.ItemSize = New Size(38, 130)
        TabControl1.Location = New Point(0, 0)
        TabControl1.Name = "TabControl1"
        TabControl1.Padding = New Point(0, 0)
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(830, 500)
        TabControl1.SizeMode = TabSizeMode.Fixed
        TabControl1.TabIndex = 0
        ' 
        ' TabVisual
        ' 
        TabVisual.Controls.Add(BtnSelectAll)
        TabVisual.Controls.Add(BtnVisualApply)
        TabVisual.Controls.Add(ChkDisableTransparency)
        TabVisual.Controls.Add(ChkDisableAnimations)
        TabVisual.Controls.Add(ChkDisableShadows)
        TabVisual.Controls.Add(ChkDisableMenuAnim)
        TabVisual.Controls.Add(ChkDisableTaskbarAnim)
        TabVisual.Controls.Add(ChkDisableWinAnim)
        TabVisual.Controls.Add(ChkDisableListAnim)
        TabVisual.Controls.Add(ChkDisableTooltipAnim)
        TabVisual.Controls.Add(ChkDisableComboAnim)
        TabVisual.Controls.Add(ChkBestPerformance)
        TabVisual.Location = New Point(4, 30)
        TabVisual.Name = "TabVisual"
        TabVisual.Padding = New Padding(3)
        TabVisual.Size = New Size(696, 466)
        TabVisual.TabIndex = 0
        TabVisual.Text = "Visual Performance"
        TabVisual.UseVisualStyleBackColor = True
        ' 
        ' BtnVisualApply
        ' 
        BtnVisualApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnVisualApply.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        BtnVisualApply.Location = New Point(8, 425)
        BtnVisualApply.Name = "BtnVisualApply"
        BtnVisualApply.Size = New Size(200, 35)
        BtnVisualApply.TabIndex = 12
        BtnVisualApply.Text = "Apply Visual Tweaks"
        BtnVisualApply.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableTransparency
        ' 
        ChkDisableTransparency.AutoSize = True
        ChkDisableTransparency.Location = New Point(8, 36)
        ChkDisableTransparency.Name = "ChkDisableTransparency"
        ChkDisableTransparency.Size = New Size(258, 27)
        ChkDisableTransparency.TabIndex = 0
        ChkDisableTransparency.Text = "Disable Transparency Effects"
        ChkDisableTransparency.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableAnimations
        ' 
        ChkDisableAnimations.AutoSize = True
        ChkDisableAnimations.Location = New Point(8, 69)
        ChkDisableAnimations.Name = "ChkDisableAnimations"
        ChkDisableAnimations.Size = New Size(204, 27)
        ChkDisableAnimations.TabIndex = 1
        ChkDisableAnimations.Text = "Disable Animations"
        ChkDisableAnimations.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableShadows
        ' 
        ChkDisableShadows.AutoSize = True
        ChkDisableShadows.Location = New Point(8, 102)
        ChkDisableShadows.Name = "ChkDisableShadows"
        ChkDisableShadows.Size = New Size(265, 27)
        ChkDisableShadows.TabIndex = 2
        ChkDisableShadows.Text = "Disable Window Shadow Effects"
        ChkDisableShadows.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableMenuAnim
        ' 
        ChkDisableMenuAnim.AutoSize = True
        ChkDisableMenuAnim.Location = New Point(8, 135)
        ChkDisableMenuAnim.Name = "ChkDisableMenuAnim"
        ChkDisableMenuAnim.Size = New Size(235, 27)
        ChkDisableMenuAnim.TabIndex = 3
        ChkDisableMenuAnim.Text = "Disable Menu Animations"
        ChkDisableMenuAnim.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableTaskbarAnim
        ' 
        ChkDisableTaskbarAnim.AutoSize = True
        ChkDisableTaskbarAnim.Location = New Point(8, 168)
        ChkDisableTaskbarAnim.Name = "ChkDisableTaskbarAnim"
        ChkDisableTaskbarAnim.Size = New Size(249, 27)
        ChkDisableTaskbarAnim.TabIndex = 4
        ChkDisableTaskbarAnim.Text = "Disable Taskbar Animations"
        ChkDisableTaskbarAnim.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableWinAnim
        ' 
        ChkDisableWinAnim.AutoSize = True
        ChkDisableWinAnim.Location = New Point(8, 201)
        ChkDisableWinAnim.Name = "ChkDisableWinAnim"
        ChkDisableWinAnim.Size = New Size(241, 27)
        ChkDisableWinAnim.TabIndex = 5
        ChkDisableWinAnim.Text = "Disable Window Animations"
        ChkDisableWinAnim.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableListAnim
        ' 
        ChkDisableListAnim.AutoSize = True
        ChkDisableListAnim.Location = New Point(8, 234)
        ChkDisableListAnim.Name = "ChkDisableListAnim"
        ChkDisableListAnim.Size = New Size(256, 27)
        ChkDisableListAnim.TabIndex = 6
        ChkDisableListAnim.Text = "Disable List Box Animations"
        ChkDisableListAnim.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableTooltipAnim
        ' 
        ChkDisableTooltipAnim.AutoSize = True
        ChkDisableTooltipAnim.Location = New Point(8, 267)
        ChkDisableTooltipAnim.Name = "ChkDisableTooltipAnim"
        ChkDisableTooltipAnim.Size = New Size(259, 27)
        ChkDisableTooltipAnim.TabIndex = 7
        ChkDisableTooltipAnim.Text = "Disable Tooltip Animations"
        ChkDisableTooltipAnim.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableComboAnim
        ' 
        ChkDisableComboAnim.AutoSize = True
        ChkDisableComboAnim.Location = New Point(8, 300)
        ChkDisableComboAnim.Name = "ChkDisableComboAnim"
        ChkDisableComboAnim.Size = New Size(276, 27)
        ChkDisableComboAnim.TabIndex = 8
        ChkDisableComboAnim.Text = "Disable Combo Box Animations"
        ChkDisableComboAnim.UseVisualStyleBackColor = True
        ' 
        ' ChkBestPerformance
        ' 
        ChkBestPerformance.AutoSize = True
        ChkBestPerformance.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        ChkBestPerformance.Location = New Point(8, 346)
        ChkBestPerformance.Name = "ChkBestPerformance"
        ChkBestPerformance.Size = New Size(427, 27)
        ChkBestPerformance.TabIndex = 9
        ChkBestPerformance.Text = "Adjust for best performance (disables ALL effects)"
        ChkBestPerformance.UseVisualStyleBackColor = True
        ' 
        ' TabNetwork
        ' 
        TabNetwork.Controls.Add(BtnNetworkApply)
        TabNetwork.Controls.Add(ChkTcpAuto)
        TabNetwork.Controls.Add(ChkNagle)
        TabNetwork.Controls.Add(ChkDSCP)
        TabNetwork.Controls.Add(ChkEphemeral)
        TabNetwork.Controls.Add(ChkRSS)
        TabNetwork.Controls.Add(ChkTCPAck)
        TabNetwork.Controls.Add(ChkSystemResponsiveness)
        TabNetwork.Controls.Add(ChkTcpWindowScale)
        TabNetwork.Controls.Add(ChkTcpFastOpen)
        TabNetwork.Controls.Add(ChkMaxConnections)
        TabNetwork.Controls.Add(ChkDisableThrottling)
        TabNetwork.Controls.Add(ChkTcpChimney)
        TabNetwork.Location = New Point(4, 30)
        TabNetwork.Name = "TabNetwork"
        TabNetwork.Padding = New Padding(3)
        TabNetwork.Size = New Size(696, 466)
        TabNetwork.TabIndex = 1
        TabNetwork.Text = "TCP / UDP Optimization"
        TabNetwork.UseVisualStyleBackColor = True
        ' 
        ' BtnNetworkApply
        ' 
        BtnNetworkApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnNetworkApply.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        BtnNetworkApply.Location = New Point(8, 425)
        BtnNetworkApply.Name = "BtnNetworkApply"
        BtnNetworkApply.Size = New Size(230, 35)
        BtnNetworkApply.TabIndex = 13
        BtnNetworkApply.Text = "Apply Network Tweaks"
        BtnNetworkApply.UseVisualStyleBackColor = True
        ' 
        ' ChkTcpAuto
        ' 
        ChkTcpAuto.AutoSize = True
        ChkTcpAuto.Location = New Point(8, 36)
        ChkTcpAuto.Name = "ChkTcpAuto"
        ChkTcpAuto.Size = New Size(461, 27)
        ChkTcpAuto.TabIndex = 0
        ChkTcpAuto.Text = "Enable TCP Auto-Tuning (normal - default Windows 10/11)"
        ChkTcpAuto.UseVisualStyleBackColor = True
        ' 
        ' ChkNagle
        ' 
        ChkNagle.AutoSize = True
        ChkNagle.Location = New Point(8, 66)
        ChkNagle.Name = "ChkNagle"
        ChkNagle.Size = New Size(477, 27)
        ChkNagle.TabIndex = 1
        ChkNagle.Text = "Disable Nagle's Algorithm (reduces latency for gaming)"
        ChkNagle.UseVisualStyleBackColor = True
        ' 
        ' ChkDSCP
        ' 
        ChkDSCP.AutoSize = True
        ChkDSCP.Location = New Point(8, 96)
        ChkDSCP.Name = "ChkDSCP"
        ChkDSCP.Size = New Size(540, 27)
        ChkDSCP.TabIndex = 2
        ChkDSCP.Text = "Enable QoS DSCP tagging (46 - Expedited Forwarding for gaming)"
        ChkDSCP.UseVisualStyleBackColor = True
        ' 
        ' ChkEphemeral
        ' 
        ChkEphemeral.AutoSize = True
        ChkEphemeral.Location = New Point(8, 126)
        ChkEphemeral.Name = "ChkEphemeral"
        ChkEphemeral.Size = New Size(449, 27)
        ChkEphemeral.TabIndex = 3
        ChkEphemeral.Text = "Increase ephemeral port range (more concurrent connections)"
        ChkEphemeral.UseVisualStyleBackColor = True
        ' 
        ' ChkRSS
        ' 
        ChkRSS.AutoSize = True
        ChkRSS.Location = New Point(8, 156)
        ChkRSS.Name = "ChkRSS"
        ChkRSS.Size = New Size(569, 27)
        ChkRSS.TabIndex = 4
        ChkRSS.Text = "Enable RSS (Receive Side Scaling - better multi-core network load)"
        ChkRSS.UseVisualStyleBackColor = True
        ' 
        ' ChkTCPAck
        ' 
        ChkTCPAck.AutoSize = True
        ChkTCPAck.Location = New Point(8, 186)
        ChkTCPAck.Name = "ChkTCPAck"
        ChkTCPAck.Size = New Size(469, 27)
        ChkTCPAck.TabIndex = 5
        ChkTCPAck.Text = "Enable TCP ACK Frequency (reduces ACK overhead)"
        ChkTCPAck.UseVisualStyleBackColor = True
        ' 
        ' ChkSystemResponsiveness
        ' 
        ChkSystemResponsiveness.AutoSize = True
        ChkSystemResponsiveness.Location = New Point(8, 216)
        ChkSystemResponsiveness.Name = "ChkSystemResponsiveness"
        ChkSystemResponsiveness.Size = New Size(475, 27)
        ChkSystemResponsiveness.TabIndex = 6
        ChkSystemResponsiveness.Text = "Set SystemResponsiveness = 10 (foreground app priority)"
        ChkSystemResponsiveness.UseVisualStyleBackColor = True
        ' 
        ' ChkTcpWindowScale
        ' 
        ChkTcpWindowScale.AutoSize = True
        ChkTcpWindowScale.Location = New Point(8, 246)
        ChkTcpWindowScale.Name = "ChkTcpWindowScale"
        ChkTcpWindowScale.Size = New Size(531, 27)
        ChkTcpWindowScale.TabIndex = 7
        ChkTcpWindowScale.Text = "Enable TCP Window Scaling (better high-latency throughput)"
        ChkTcpWindowScale.UseVisualStyleBackColor = True
        ' 
        ' ChkTcpFastOpen
        ' 
        ChkTcpFastOpen.AutoSize = True
        ChkTcpFastOpen.Location = New Point(8, 276)
        ChkTcpFastOpen.Name = "ChkTcpFastOpen"
        ChkTcpFastOpen.Size = New Size(479, 27)
        ChkTcpFastOpen.TabIndex = 8
        ChkTcpFastOpen.Text = "Enable TCP Fast Open (faster connection establishment)"
        ChkTcpFastOpen.UseVisualStyleBackColor = True
        ' 
        ' ChkMaxConnections
        ' 
        ChkMaxConnections.AutoSize = True
        ChkMaxConnections.Location = New Point(8, 306)
        ChkMaxConnections.Name = "ChkMaxConnections"
        ChkMaxConnections.Size = New Size(506, 27)
        ChkMaxConnections.TabIndex = 9
        ChkMaxConnections.Text = "Increase Max Connections per Server (improved web browsing)"
        ChkMaxConnections.UseVisualStyleBackColor = True
        ' 
        ' ChkDisableThrottling
        ' 
        ChkDisableThrottling.AutoSize = True
        ChkDisableThrottling.Location = New Point(8, 336)
        ChkDisableThrottling.Name = "ChkDisableThrottling"
        ChkDisableThrottling.Size = New Size(510, 27)
        ChkDisableThrottling.TabIndex = 10
        ChkDisableThrottling.Text = "Disable Network Throttling (remove background bandwidth limit)"
        ChkDisableThrottling.UseVisualStyleBackColor = True
        ' 
        ' ChkTcpChimney
        ' 
        ChkTcpChimney.AutoSize = True
        ChkTcpChimney.Location = New Point(8, 366)
        ChkTcpChimney.Name = "ChkTcpChimney"
        ChkTcpChimney.Size = New Size(496, 27)
        ChkTcpChimney.TabIndex = 11
        ChkTcpChimney.Text = "Disable TCP Chimney Offload (reduce network adapter overhead)"
        ChkTcpChimney.UseVisualStyleBackColor = True
        ' 
        ' TabCleanup
        ' 
        TabCleanup.Controls.Add(BtnCleanupRun)
        TabCleanup.Controls.Add(ChkTempFiles)
        TabCleanup.Controls.Add(ChkInternetFiles)
        TabCleanup.Controls.Add(ChkSoftwareDist)
        TabCleanup.Controls.Add(ChkPrefetch)
        TabCleanup.Controls.Add(ChkRecycleBin)
        TabCleanup.Controls.Add(ChkWER)
        TabCleanup.Controls.Add(ChkDeliveryOpt)
        TabCleanup.Controls.Add(ChkDismBackup)
        TabCleanup.Controls.Add(ChkBrowserCache)
        TabCleanup.Location = New Point(4, 30)
        TabCleanup.Name = "TabCleanup"
        TabCleanup.Padding = New Padding(3)
        TabCleanup.Size = New Size(696, 466)
        TabCleanup.TabIndex = 2
        TabCleanup.Text = "Disk Cleanup"
        TabCleanup.UseVisualStyleBackColor = True
        ' 
        ' BtnCleanupRun
        ' 
        BtnCleanupRun.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnCleanupRun.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        BtnCleanupRun.Location = New Point(8, 425)
        BtnCleanupRun.Name = "BtnCleanupRun"
        BtnCleanupRun.Size = New Size(200, 35)
        BtnCleanupRun.TabIndex = 14
        BtnCleanupRun.Text = "Run Cleanup"
        BtnCleanupRun.UseVisualStyleBackColor = True
        ' 
        ' ChkTempFiles
        ' 
        ChkTempFiles.AutoSize = True
        ChkTempFiles.Checked = True
        ChkTempFiles.CheckState = CheckState.Checked
        ChkTempFiles.Location = New Point(8, 36)
        ChkTempFiles.Name = "ChkTempFiles"
        ChkTempFiles.Size = New Size(295, 27)
        ChkTempFiles.TabIndex = 0
        ChkTempFiles.Text = "Clean Windows Temporary Files"
        ChkTempFiles.UseVisualStyleBackColor = True
        ' 
        ' ChkInternetFiles
        ' 
        ChkInternetFiles.AutoSize = True
        ChkInternetFiles.Checked = True
        ChkInternetFiles.CheckState = CheckState.Checked
        ChkInternetFiles.Location = New Point(8, 69)
        ChkInternetFiles.Name = "ChkInternetFiles"
        ChkInternetFiles.Size = New Size(382, 27)
        ChkInternetFiles.TabIndex = 1
        ChkInternetFiles.Text = "Clean Temporary Internet Files (IE/Edge)"
        ChkInternetFiles.UseVisualStyleBackColor = True
        ' 
        ' ChkSoftwareDist
        ' 
        ChkSoftwareDist.AutoSize = True
        ChkSoftwareDist.Checked = True
        ChkSoftwareDist.CheckState = CheckState.Checked
        ChkSoftwareDist.Location = New Point(8, 102)
        ChkSoftwareDist.Name = "ChkSoftwareDist"
        ChkSoftwareDist.Size = New Size(542, 27)
        ChkSoftwareDist.TabIndex = 2
        ChkSoftwareDist.Text = "Clean SoftwareDistribution Download Folder (Windows Update cache)"
        ChkSoftwareDist.UseVisualStyleBackColor = True
        ' 
        ' ChkPrefetch
        ' 
        ChkPrefetch.AutoSize = True
        ChkPrefetch.Location = New Point(8, 135)
        ChkPrefetch.Name = "ChkPrefetch"
        ChkPrefetch.Size = New Size(476, 27)
        ChkPrefetch.TabIndex = 3
        ChkPrefetch.Text = "Clean Prefetch Files (may slow boot briefly on next start)"
        ChkPrefetch.UseVisualStyleBackColor = True
        ' 
        ' ChkRecycleBin
        ' 
        ChkRecycleBin.AutoSize = True
        ChkRecycleBin.Checked = True
        ChkRecycleBin.CheckState = CheckState.Checked
        ChkRecycleBin.Location = New Point(8, 168)
        ChkRecycleBin.Name = "ChkRecycleBin"
        ChkRecycleBin.Size = New Size(195, 27)
        ChkRecycleBin.TabIndex = 4
        ChkRecycleBin.Text = "Empty Recycle Bin"
        ChkRecycleBin.UseVisualStyleBackColor = True
        ' 
        ' ChkWER
        ' 
        ChkWER.AutoSize = True
        ChkWER.Checked = True
        ChkWER.CheckState = CheckState.Checked
        ChkWER.Location = New Point(8, 201)
        ChkWER.Name = "ChkWER"
        ChkWER.Size = New Size(479, 27)
        ChkWER.TabIndex = 5
        ChkWER.Text = "Clean Windows Error Reporting (WER) archives"
        ChkWER.UseVisualStyleBackColor = True
        ' 
        ' ChkDeliveryOpt
        ' 
        ChkDeliveryOpt.AutoSize = True
        ChkDeliveryOpt.Checked = True
        ChkDeliveryOpt.CheckState = CheckState.Checked
        ChkDeliveryOpt.Location = New Point(8, 234)
        ChkDeliveryOpt.Name = "ChkDeliveryOpt"
        ChkDeliveryOpt.Size = New Size(435, 27)
        ChkDeliveryOpt.TabIndex = 6
        ChkDeliveryOpt.Text = "Clean Delivery Optimization Files (Windows Update)"
        ChkDeliveryOpt.UseVisualStyleBackColor = True
        ' 
        ' ChkDismBackup
        ' 
        ChkDismBackup.AutoSize = True
        ChkDismBackup.Location = New Point(8, 267)
        ChkDismBackup.Name = "ChkDismBackup"
        ChkDismBackup.Size = New Size(476, 27)
        ChkDismBackup.TabIndex = 7
        ChkDismBackup.Text = "Clean DISM Backup / WinSxS (reduces system image size)"
        ChkDismBackup.UseVisualStyleBackColor = True
        ' 
        ' ChkBrowserCache
        ' 
        ChkBrowserCache.AutoSize = True
        ChkBrowserCache.Checked = True
        ChkBrowserCache.CheckState = CheckState.Checked
        ChkBrowserCache.Location = New Point(8, 300)
        ChkBrowserCache.Name = "ChkBrowserCache"
        ChkBrowserCache.Size = New Size(455, 27)
        ChkBrowserCache.TabIndex = 8
        ChkBrowserCache.Text = "Clean Browser Caches (Chrome, Edge, Firefox, Brave)"
        ChkBrowserCache.UseVisualStyleBackColor = True
        ' 
        ' TabMemory
        ' 
        TabMemory.Controls.Add(GrpMemInfo)
        TabMemory.Controls.Add(GrpProcesses)
        TabMemory.Controls.Add(BtnRefresh)
        TabMemory.Controls.Add(BtnFreeMemory)
        TabMemory.Controls.Add(BtnClearCache)
        TabMemory.Controls.Add(BtnReleaseIdle)
        TabMemory.Controls.Add(BtnKillProcess)
        TabMemory.Location = New Point(4, 30)
        TabMemory.Name = "TabMemory"
        TabMemory.Padding = New Padding(3)
        TabMemory.Size = New Size(696, 466)
        TabMemory.TabIndex = 6
        TabMemory.Text = "Memory Management"
        TabMemory.UseVisualStyleBackColor = True
        ' 
        ' GrpMemInfo
        ' 
        GrpMemInfo.Controls.Add(LblMemTotal)
        GrpMemInfo.Controls.Add(LblMemAvailable)
        GrpMemInfo.Controls.Add(LblMemInUse)
        GrpMemInfo.Controls.Add(LblMemCached)
        GrpMemInfo.Controls.Add(ProgMemUsage)
        GrpMemInfo.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpMemInfo.Location = New Point(20, 20)
        GrpMemInfo.Name = "GrpMemInfo"
        GrpMemInfo.Size = New Size(652, 140)
        GrpMemInfo.TabIndex = 0
        GrpMemInfo.TabStop = False
        ' 
        ' GrpProcesses
        ' 
        GrpProcesses.Controls.Add(LsvProcesses)
        GrpProcesses.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpProcesses.Location = New Point(20, 170)
        GrpProcesses.Name = "GrpProcesses"
        GrpProcesses.Size = New Size(652, 210)
        GrpProcesses.TabIndex = 1
        GrpProcesses.TabStop = False
        ' 
        ' LblMemTotal
        ' 
        LblMemTotal.AutoSize = True
        LblMemTotal.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblMemTotal.Location = New Point(14, 24)
        LblMemTotal.Name = "LblMemTotal"
        LblMemTotal.Size = New Size(300, 22)
        LblMemTotal.TabIndex = 0
        ' 
        ' LblMemAvailable
        ' 
        LblMemAvailable.AutoSize = True
        LblMemAvailable.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblMemAvailable.Location = New Point(14, 50)
        LblMemAvailable.Name = "LblMemAvailable"
        LblMemAvailable.Size = New Size(300, 22)
        LblMemAvailable.TabIndex = 1
        ' 
        ' LblMemInUse
        ' 
        LblMemInUse.AutoSize = True
        LblMemInUse.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblMemInUse.Location = New Point(320, 24)
        LblMemInUse.Name = "LblMemInUse"
        LblMemInUse.Size = New Size(300, 22)
        LblMemInUse.TabIndex = 2
        ' 
        ' LblMemCached
        ' 
        LblMemCached.AutoSize = True
        LblMemCached.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblMemCached.Location = New Point(320, 50)
        LblMemCached.Name = "LblMemCached"
        LblMemCached.Size = New Size(300, 22)
        LblMemCached.TabIndex = 3
        ' 
        ' ProgMemUsage
        ' 
        ProgMemUsage.Location = New Point(14, 105)
        ProgMemUsage.Name = "ProgMemUsage"
        ProgMemUsage.Size = New Size(620, 22)
        ProgMemUsage.TabIndex = 4
        ' 
        ' LsvProcesses
        ' 
        LsvProcesses.Columns.AddRange(New ColumnHeader() {ColProcessName, ColPID, ColMemoryMB})
        LsvProcesses.Dock = DockStyle.Fill
        LsvProcesses.FullRowSelect = True
        LsvProcesses.GridLines = True
        LsvProcesses.HeaderStyle = ColumnHeaderStyle.Nonclickable
        LsvProcesses.Location = New Point(3, 23)
        LsvProcesses.MultiSelect = True
        LsvProcesses.Name = "LsvProcesses"
        LsvProcesses.Size = New Size(644, 164)
        LsvProcesses.TabIndex = 0
        LsvProcesses.UseCompatibleStateImageBehavior = False
        LsvProcesses.View = View.Details
        ' 
        ' ColProcessName
        ' 
        ColProcessName.Text = "Process Name"
        ColProcessName.Width = 300
        ' 
        ' ColPID
        ' 
        ColPID.Text = "PID"
        ColPID.TextAlign = HorizontalAlignment.Right
        ColPID.Width = 80
        ' 
        ' ColMemoryMB
        ' 
        ColMemoryMB.Text = "Memory (MB)"
        ColMemoryMB.TextAlign = HorizontalAlignment.Right
        ColMemoryMB.Width = 120
        ' 
        ' BtnRefresh
        ' 
        BtnRefresh.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnRefresh.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnRefresh.Location = New Point(22, 395)
        BtnRefresh.Name = "BtnRefresh"
        BtnRefresh.Size = New Size(126, 35)
        BtnRefresh.TabIndex = 2
        BtnRefresh.Text = "Refresh"
        BtnRefresh.UseVisualStyleBackColor = True
        ' 
        ' BtnFreeMemory
        ' 
        BtnFreeMemory.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnFreeMemory.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnFreeMemory.Location = New Point(152, 395)
        BtnFreeMemory.Name = "BtnFreeMemory"
        BtnFreeMemory.Size = New Size(126, 35)
        BtnFreeMemory.TabIndex = 3
        BtnFreeMemory.Text = "Free Up Memory"
        BtnFreeMemory.UseVisualStyleBackColor = True
        ' 
        ' BtnClearCache
        ' 
        BtnClearCache.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnClearCache.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnClearCache.Location = New Point(282, 395)
        BtnClearCache.Name = "BtnClearCache"
        BtnClearCache.Size = New Size(126, 35)
        BtnClearCache.TabIndex = 4
        BtnClearCache.Text = "Clear Standby Cache"
        BtnClearCache.UseVisualStyleBackColor = True
        ' 
        ' BtnReleaseIdle
        ' 
        BtnReleaseIdle.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnReleaseIdle.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnReleaseIdle.Location = New Point(412, 395)
        BtnReleaseIdle.Name = "BtnReleaseIdle"
        BtnReleaseIdle.Size = New Size(126, 35)
        BtnReleaseIdle.TabIndex = 5
        BtnReleaseIdle.Text = "Release Idle Tasks"
        BtnReleaseIdle.UseVisualStyleBackColor = True
        ' 
        ' BtnKillProcess
        ' 
        BtnKillProcess.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnKillProcess.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnKillProcess.Location = New Point(542, 395)
        BtnKillProcess.Name = "BtnKillProcess"
        BtnKillProcess.Size = New Size(126, 35)
        BtnKillProcess.Enabled = False
        BtnKillProcess.TabIndex = 6
        BtnKillProcess.Text = "Kill Process"
        BtnKillProcess.UseVisualStyleBackColor = True
        ' 
        ' TimerMemMonitor
        ' 
        TimerMemMonitor.Interval = 3000
        ' 
        ' TabOutput
        ' 
        TabOutput.Controls.Add(TxtOutput)
        TabOutput.Location = New Point(4, 30)
        TabOutput.Name = "TabOutput"
        TabOutput.Padding = New Padding(3)
        TabOutput.Size = New Size(696, 466)
        TabOutput.TabIndex = 3
        TabOutput.Text = "Output Log"
        TabOutput.UseVisualStyleBackColor = True
        ' 
        ' TxtOutput
        ' 
        TxtOutput.BackColor = Color.Black
        TxtOutput.Dock = DockStyle.Fill
        TxtOutput.Font = New Font("Consolas", 9F, FontStyle.Regular, GraphicsUnit.Point)
        TxtOutput.ForeColor = Color.LimeGreen
        TxtOutput.Location = New Point(3, 3)
        TxtOutput.Name = "TxtOutput"
        TxtOutput.ReadOnly = True
        TxtOutput.Size = New Size(686, 460)
        TxtOutput.TabIndex = 0
        TxtOutput.Text = ""
        TxtOutput.WordWrap = False
        ' 
        ' TabTools
        ' 
        TabTools.Controls.Add(GrpStatus)
        TabTools.Controls.Add(GrpLanguage)
        TabTools.Controls.Add(GrpTheme)
        TabTools.Controls.Add(GrpApp)
        TabTools.Location = New Point(4, 30)
        TabTools.Name = "TabTools"
        TabTools.Padding = New Padding(3)
        TabTools.Size = New Size(696, 466)
        TabTools.TabIndex = 4
        TabTools.Text = "Tools"
        TabTools.UseVisualStyleBackColor = True
        ' 
        ' GrpStatus
        ' 
        GrpStatus.Controls.Add(BtnStatusCheck)
        GrpStatus.Controls.Add(LblVersion)
        GrpStatus.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpStatus.Location = New Point(20, 20)
        GrpStatus.Name = "GrpStatus"
        GrpStatus.Size = New Size(652, 100)
        GrpStatus.TabIndex = 0
        GrpStatus.TabStop = False
        ' 
        ' GrpLanguage
        ' 
        GrpLanguage.Controls.Add(LblLanguage)
        GrpLanguage.Controls.Add(CboLanguage)
        GrpLanguage.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpLanguage.Location = New Point(20, 130)
        GrpLanguage.Name = "GrpLanguage"
        GrpLanguage.Size = New Size(652, 100)
        GrpLanguage.TabIndex = 1
        GrpLanguage.TabStop = False
        ' 
        ' GrpTheme
        ' 
        GrpTheme.Controls.Add(CboTheme)
        GrpTheme.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpTheme.Location = New Point(20, 240)
        GrpTheme.Name = "GrpTheme"
        GrpTheme.Size = New Size(652, 100)
        GrpTheme.TabIndex = 3
        GrpTheme.TabStop = False
        GrpTheme.Text = "Theme"
        ' 
        ' GrpApp
        ' 
        GrpApp.Controls.Add(BtnCheckUpdate)
        GrpApp.Controls.Add(BtnAbout)
        GrpApp.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpApp.Location = New Point(20, 350)
        GrpApp.Name = "GrpApp"
        GrpApp.Size = New Size(652, 100)
        GrpApp.TabIndex = 2
        GrpApp.TabStop = False
        ' 
        ' BtnStatusCheck
        ' 
        BtnStatusCheck.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnStatusCheck.Location = New Point(14, 50)
        BtnStatusCheck.Name = "BtnStatusCheck"
        BtnStatusCheck.Size = New Size(260, 35)
        BtnStatusCheck.TabIndex = 1
        BtnStatusCheck.Text = "Check Current Status"
        BtnStatusCheck.UseVisualStyleBackColor = True
        ' 
        ' BtnCheckUpdate
        ' 
        BtnCheckUpdate.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnCheckUpdate.Location = New Point(14, 30)
        BtnCheckUpdate.Name = "BtnCheckUpdate"
        BtnCheckUpdate.Size = New Size(220, 35)
        BtnCheckUpdate.TabIndex = 0
        BtnCheckUpdate.Text = "Check for Updates"
        BtnCheckUpdate.UseVisualStyleBackColor = True
        ' 
        ' LblVersion
        ' 
        LblVersion.AutoSize = True
        LblVersion.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point)
        LblVersion.Location = New Point(14, 24)
        LblVersion.Name = "LblVersion"
        LblVersion.Size = New Size(0, 20)
        LblVersion.TabIndex = 0
        ' 
        ' LblLanguage
        ' 
        LblLanguage.AutoSize = True
        LblLanguage.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblLanguage.Location = New Point(14, 26)
        LblLanguage.Name = "LblLanguage"
        LblLanguage.Size = New Size(120, 23)
        LblLanguage.TabIndex = 0
        LblLanguage.Text = "Language:"
        ' 
        ' CboLanguage
        ' 
        CboLanguage.DropDownStyle = ComboBoxStyle.DropDownList
        CboLanguage.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        CboLanguage.Location = New Point(14, 55)
        CboLanguage.Name = "CboLanguage"
        CboLanguage.Size = New Size(400, 31)
        CboLanguage.TabIndex = 1
        ' 
        ' CboTheme
        ' 
        CboTheme.DropDownStyle = ComboBoxStyle.DropDownList
        CboTheme.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        CboTheme.Location = New Point(14, 55)
        CboTheme.Name = "CboTheme"
        CboTheme.Size = New Size(400, 31)
        CboTheme.TabIndex = 0
        ' 
        ' BtnAbout
        ' 
        BtnAbout.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnAbout.Location = New Point(248, 30)
        BtnAbout.Name = "BtnAbout"
        BtnAbout.Size = New Size(220, 35)
        BtnAbout.TabIndex = 1
        BtnAbout.Text = "About"
        BtnAbout.UseVisualStyleBackColor = True
        ' 
        ' TabBackup
        ' 
        TabBackup.Controls.Add(LsvBackups)
        TabBackup.Controls.Add(BtnCreateBackup)
        TabBackup.Controls.Add(BtnRestoreSelected)
        TabBackup.Controls.Add(BtnDeleteBackup)
        TabBackup.Controls.Add(BtnExportReg)
        TabBackup.Controls.Add(LblBackupInfo)
        TabBackup.Location = New Point(4, 30)
        TabBackup.Name = "TabBackup"
        TabBackup.Padding = New Padding(3)
        TabBackup.Size = New Size(696, 466)
        TabBackup.TabIndex = 5
        TabBackup.Text = "Backup && Restore"
        TabBackup.UseVisualStyleBackColor = True
        ' 
        ' LsvBackups
        ' 
        LsvBackups.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        LsvBackups.Columns.AddRange(New ColumnHeader() {ColName, ColDate, ColEntries, ColSize})
        LsvBackups.FullRowSelect = True
        LsvBackups.GridLines = True
        LsvBackups.HeaderStyle = ColumnHeaderStyle.Nonclickable
        LsvBackups.Location = New Point(8, 50)
        LsvBackups.MultiSelect = False
        LsvBackups.Name = "LsvBackups"
        LsvBackups.Size = New Size(676, 370)
        LsvBackups.TabIndex = 4
        LsvBackups.UseCompatibleStateImageBehavior = False
        LsvBackups.View = View.Details
        ' 
        ' ColName
        ' 
        ColName.Text = "Backup Name"
        ColName.Width = 220
        ' 
        ' ColDate
        ' 
        ColDate.Text = "Date Created"
        ColDate.Width = 150
        ' 
        ' ColEntries
        ' 
        ColEntries.Text = "Entries"
        ColEntries.TextAlign = HorizontalAlignment.Right
        ColEntries.Width = 80
        ' 
        ' ColSize
        ' 
        ColSize.Text = "Size"
        ColSize.TextAlign = HorizontalAlignment.Right
        ColSize.Width = 90
        ' 
        ' BtnCreateBackup
        ' 
        BtnCreateBackup.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        BtnCreateBackup.Location = New Point(8, 6)
        BtnCreateBackup.Name = "BtnCreateBackup"
        BtnCreateBackup.Size = New Size(160, 35)
        BtnCreateBackup.TabIndex = 0
        BtnCreateBackup.Text = "Create Backup Now"
        BtnCreateBackup.UseVisualStyleBackColor = True
        ' 
        ' BtnRestoreSelected
        ' 
        BtnRestoreSelected.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnRestoreSelected.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        BtnRestoreSelected.Location = New Point(8, 425)
        BtnRestoreSelected.Name = "BtnRestoreSelected"
        BtnRestoreSelected.Size = New Size(170, 35)
        BtnRestoreSelected.TabIndex = 1
        BtnRestoreSelected.Text = "Restore Selected"
        BtnRestoreSelected.UseVisualStyleBackColor = True
        ' 
        ' BtnDeleteBackup
        ' 
        BtnDeleteBackup.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnDeleteBackup.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnDeleteBackup.Location = New Point(184, 425)
        BtnDeleteBackup.Name = "BtnDeleteBackup"
        BtnDeleteBackup.Size = New Size(150, 35)
        BtnDeleteBackup.TabIndex = 2
        BtnDeleteBackup.Text = "Delete Selected"
        BtnDeleteBackup.UseVisualStyleBackColor = True
        ' 
        ' BtnExportReg
        ' 
        BtnExportReg.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnExportReg.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnExportReg.Location = New Point(340, 425)
        BtnExportReg.Name = "BtnExportReg"
        BtnExportReg.Size = New Size(170, 35)
        BtnExportReg.TabIndex = 3
        BtnExportReg.Text = "Export as .reg File"
        BtnExportReg.UseVisualStyleBackColor = True
        ' 
        ' LblBackupInfo
        ' 
        LblBackupInfo.AutoSize = True
        LblBackupInfo.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point)
        LblBackupInfo.ForeColor = SystemColors.GrayText
        LblBackupInfo.Location = New Point(180, 14)
        LblBackupInfo.Name = "LblBackupInfo"
        LblBackupInfo.Size = New Size(0, 20)
        LblBackupInfo.TabIndex = 5
        ' 
        ' TabSystem
        ' 
        TabSystem.Controls.Add(BtnRegistrationApply)
        TabSystem.Controls.Add(GrpRegistration)
        TabSystem.Location = New Point(4, 30)
        TabSystem.Name = "TabSystem"
        TabSystem.Padding = New Padding(3)
        TabSystem.Size = New Size(696, 466)
        TabSystem.TabIndex = 7
        TabSystem.Text = "System Info"
        TabSystem.UseVisualStyleBackColor = True
        ' 
        ' GrpRegistration
        ' 
        GrpRegistration.Controls.Add(LblRegisteredOwner)
        GrpRegistration.Controls.Add(TxtRegisteredOwner)
        GrpRegistration.Controls.Add(LblRegisteredCompany)
        GrpRegistration.Controls.Add(TxtRegisteredCompany)
        GrpRegistration.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        GrpRegistration.Location = New Point(20, 20)
        GrpRegistration.Name = "GrpRegistration"
        GrpRegistration.Size = New Size(652, 180)
        GrpRegistration.TabIndex = 0
        GrpRegistration.TabStop = False
        ' 
        ' LblRegisteredOwner
        ' 
        LblRegisteredOwner.AutoSize = True
        LblRegisteredOwner.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblRegisteredOwner.Location = New Point(14, 26)
        LblRegisteredOwner.Name = "LblRegisteredOwner"
        LblRegisteredOwner.Size = New Size(140, 23)
        LblRegisteredOwner.TabIndex = 0
        LblRegisteredOwner.Text = "Registered Owner:"
        ' 
        ' TxtRegisteredOwner
        ' 
        TxtRegisteredOwner.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        TxtRegisteredOwner.Location = New Point(14, 52)
        TxtRegisteredOwner.Name = "TxtRegisteredOwner"
        TxtRegisteredOwner.Size = New Size(400, 30)
        TxtRegisteredOwner.TabIndex = 1
        ' 
        ' LblRegisteredCompany
        ' 
        LblRegisteredCompany.AutoSize = True
        LblRegisteredCompany.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblRegisteredCompany.Location = New Point(14, 95)
        LblRegisteredCompany.Name = "LblRegisteredCompany"
        LblRegisteredCompany.Size = New Size(178, 23)
        LblRegisteredCompany.TabIndex = 2
        LblRegisteredCompany.Text = "Registered Company:"
        ' 
        ' TxtRegisteredCompany
        ' 
        TxtRegisteredCompany.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        TxtRegisteredCompany.Location = New Point(14, 121)
        TxtRegisteredCompany.Name = "TxtRegisteredCompany"
        TxtRegisteredCompany.Size = New Size(400, 30)
        TxtRegisteredCompany.TabIndex = 3
        ' 
        ' BtnRegistrationApply
        ' 
        BtnRegistrationApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnRegistrationApply.Font = New Font("Segoe UI", 10F, FontStyle.Bold, GraphicsUnit.Point)
        BtnRegistrationApply.Location = New Point(20, 218)
        BtnRegistrationApply.Name = "BtnRegistrationApply"
        BtnRegistrationApply.Size = New Size(260, 35)
        BtnRegistrationApply.TabIndex = 1
        BtnRegistrationApply.Text = "Apply Registration Info"
        BtnRegistrationApply.UseVisualStyleBackColor = True
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        StatusStrip1.Items.AddRange(New ToolStripItem() {StatusLabel})
        StatusStrip1.Location = New Point(0, 500)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Size = New Size(700, 26)
        StatusStrip1.TabIndex = 1
        StatusStrip1.Text = "StatusStrip1"
        ' 
        ' StatusLabel
        ' 
        StatusLabel.Name = "StatusLabel"
        StatusLabel.Size = New Size(158, 20)
        StatusLabel.Text = "Ready — Windows 10/11"
        ' 
        ' BtnSelectAll
        ' 
        BtnSelectAll.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnSelectAll.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnSelectAll.Location = New Point(214, 425)
        BtnSelectAll.Name = "BtnSelectAll"
        BtnSelectAll.Size = New Size(130, 35)
        BtnSelectAll.TabIndex = 13
        BtnSelectAll.Text = "Select All"
        BtnSelectAll.UseVisualStyleBackColor = True
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point)
        ClientSize = New Size(830, 526)
        Controls.Add(TabControl1)
        Controls.Add(StatusStrip1)
        MinimumSize = New Size(700, 526)
        Name = "Form1"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Windows Performance Tweaker 10/11"
        TabControl1.ResumeLayout(False)
        TabVisual.ResumeLayout(False)
        TabVisual.PerformLayout()
        TabNetwork.ResumeLayout(False)
        TabNetwork.PerformLayout()
        TabCleanup.ResumeLayout(False)
        TabCleanup.PerformLayout()
        TabOutput.ResumeLayout(False)
        TabMemory.ResumeLayout(False)
        TabTools.ResumeLayout(False)
        TabTools.PerformLayout()
        TabBackup.ResumeLayout(False)
        TabBackup.PerformLayout()
        TabSystem.ResumeLayout(False)
        TabSystem.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
