' Runs the main form's startup when it loads. It sets the icon and the backup folder, loads
' language and theme, fills their combo boxes and then translates and themes the controls. It
' stops the process on an unsupported OS, then shows the version, refreshes backups and status,
' picks a tab from the command line, starts the memory timer and adds tooltips. The order matters:
' the language and theme managers are loaded before anything reads their current values or calls
' Tr. BackupDir is set before the version label displays it.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set form icon from Resources\app.ico.
        Dim icoPath = System.IO.Path.Combine(Application.StartupPath, "Resources\app.ico")
        If System.IO.File.Exists(icoPath) Then
            ' Any failure to read the icon file is swallowed, so the form keeps its default icon.
            Try : Me.Icon = New System.Drawing.Icon(icoPath) : Catch : End Try
        End If

        ' Init backup directory, language manager, theme manager
        BackupDir = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), BACKUP_DIR)
        ' Loaded before the combos are filled and before any Tr call, because both read
        ' LanguageManager's current state.
        LanguageManager.LoadLanguage(Nothing)
        ThemeManager.Load(Nothing)

        ' The combos are filled before ApplyUIText and Apply run, so their items exist when text
        ' and colors are set.
        PopulateLanguageCombo()
        PopulateThemeCombo()
        LanguageManager.ApplyUIText(Me)
        ThemeManager.Apply(Me)

        ' Require Windows 10/11
        If Not IsWindows10Or11() Then
            MessageBox.Show(Tr("msg.unsupported_os", Environment.OSVersion.Version.ToString()), Tr("msg.unsupported_os_title"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Exit code 1 ends the process here, so nothing after this line runs on an unsupported
            ' OS.
            Environment.Exit(1)
        End If

        ' This depends on BackupDir being assigned earlier in this handler, because the label
        ' shows that path.
        ApplyVersionLabel()

        ' Startup initialization
        RefreshBackupList()
        RunStatusCheck()

        ' Process command-line tab
        SelectStartupTab()
        ' The memory timer starts only after the startup checks and tab selection are done.
        TimerMemMonitor.Start()

        ApplyTooltips()
        ApplyModernStyle()

    End Sub

    ''' <summary>The version label: version, title and the backup folder, in the current language.</summary>
    Private Sub ApplyVersionLabel()
        ' Three lines joined with vbCrLf: a fixed English name with APP_VERSION, then two
        ' translated strings, the second formatted with BackupDir.
        LblVersion.Text = $"Windows Performance Tweaker v{APP_VERSION}" & vbCrLf &
                          Tr("app.title") & vbCrLf &
                          Tr("msg.backups_path", BackupDir)
    End Sub

    ''' <summary>
    ''' Selects the startup tab from the first recognized command-line argument: /tab:name or /name.
    ''' </summary>
    Private Sub SelectStartupTab()
        ' With no arguments the designer's default tab stays selected.
        If StartupArgs Is Nothing OrElse StartupArgs.Length = 0 Then Return
        For Each arg In StartupArgs
            ' Matching ignores case and surrounding spaces, so " /TAB:Network " becomes
            ' "/tab:network".
            Dim a = arg.Trim().ToLowerInvariant()
            If a.StartsWith("/tab:") OrElse a.StartsWith("--tab:") Then
                ' Everything after the first colon is kept. "/tab:network" gives "network" and
                ' "--tab:disk" gives "disk".
                a = a.Substring(a.IndexOf(":"c) + 1)
            ElseIf a = "/visual" OrElse a = "--visual" Then : a = "visual"
            ElseIf a = "/network" OrElse a = "--network" Then : a = "network"
            ElseIf a = "/cleanup" OrElse a = "--cleanup" Then : a = "cleanup"
            ElseIf a = "/tools" OrElse a = "--tools" Then : a = "tools"
            ElseIf a = "/system" OrElse a = "--system" OrElse a = "/registration" OrElse a = "--registration" Then : a = "system"
            ElseIf a = "/backup" OrElse a = "--backup" Then : a = "backup"
            ElseIf a = "/output" OrElse a = "--output" Then : a = "output"
            ElseIf a = "/memory" OrElse a = "--memory" Then : a = "memory"
            Else : Continue For : End If
            ' Aliases are accepted here. "disk" selects TabCleanup, "tcp" selects TabNetwork and
            ' "log" selects TabOutput. A /tab: value that matches no case selects nothing.
            Select Case a
                Case "visual", "performance" : TabControl1.SelectTab(TabVisual)
                Case "network", "tcp" : TabControl1.SelectTab(TabNetwork)
                Case "cleanup", "disk" : TabControl1.SelectTab(TabCleanup)
                Case "memory" : TabControl1.SelectTab(TabMemory)
                Case "tools" : TabControl1.SelectTab(TabTools)
                Case "system", "registration" : TabControl1.SelectTab(TabSystem)
                Case "backup", "restore" : TabControl1.SelectTab(TabBackup)
                Case "output", "log" : TabControl1.SelectTab(TabOutput)
            End Select
            ' Only the first recognized argument counts. Given "/foo /network /tools", "/foo" is
            ' skipped, TabNetwork is chosen and the loop ends. An unmatched /tab: value still ends
            ' the loop here.
            Exit For
        Next
    End Sub

    Private Function Tr(key As String, ParamArray args() As Object) As String
        ' When called without extra arguments, a ParamArray arrives as an empty array. This branch
        ' then picks the key-only overload of LanguageManager.Tr.
        If args Is Nothing OrElse args.Length = 0 Then
            Return LanguageManager.Tr(key)
        Else
            Return LanguageManager.Tr(key, args)
        End If
    End Function

    ''' <summary>
    ''' Each tuple from GetAvailableLanguages is wrapped in a LangItem: Item1 becomes Code and Item2
    ''' becomes Name.
    ''' </summary>
    Private Sub PopulateLanguageCombo()
        CboLanguage.Items.Clear()
        Dim langs = LanguageManager.GetAvailableLanguages()
        Dim current = -1
        For i = 0 To langs.Count - 1
            Dim item = New LangItem With {.Code = langs(i).Item1, .Name = langs(i).Item2}
            CboLanguage.Items.Add(item)
            ' The code comparison is exact, so the current language is selected only if
            ' CurrentCode matches the stored code precisely.
            If item.Code = LanguageManager.CurrentCode Then current = i
        Next
        ' If nothing matched, SelectedIndex stays at its value after Clear and nothing is
        ' selected.
        If current >= 0 Then CboLanguage.SelectedIndex = current
    End Sub

    Private Sub PopulateThemeCombo()
        CboTheme.Items.Clear()
        Dim themes = ThemeManager.GetThemes()
        Dim current = -1
        For i = 0 To themes.Length - 1
            CboTheme.Items.Add(themes(i))
            ' Only the theme name is lowercased, so this matches only when ThemeManager.Current
            ' already holds the lowercase form.
            If themes(i).ToLower() = ThemeManager.Current Then current = i
        Next
        ' Setting SelectedIndex here can raise the combo's selection-changed event during startup.
        If current >= 0 Then CboTheme.SelectedIndex = current
    End Sub

    ''' <summary>
    ''' Every tooltip comes from a "tip." key followed by the control's name, so a renamed control
    ''' needs a matching key in each language.
    ''' </summary>
    Private Sub ApplyTooltips()
        ToolTip1.SetToolTip(ChkBestPerformance, Tr("tip.ChkBestPerformance"))
        ToolTip1.SetToolTip(ChkDisableTransparency, Tr("tip.ChkDisableTransparency"))
        ToolTip1.SetToolTip(ChkDisableAnimations, Tr("tip.ChkDisableAnimations"))
        ToolTip1.SetToolTip(ChkDisableShadows, Tr("tip.ChkDisableShadows"))
        ToolTip1.SetToolTip(ChkDisableMenuAnim, Tr("tip.ChkDisableMenuAnim"))
        ToolTip1.SetToolTip(ChkDisableTaskbarAnim, Tr("tip.ChkDisableTaskbarAnim"))
        ToolTip1.SetToolTip(ChkDisableWinAnim, Tr("tip.ChkDisableWinAnim"))
        ToolTip1.SetToolTip(ChkDisableListAnim, Tr("tip.ChkDisableListAnim"))
        ToolTip1.SetToolTip(ChkDisableTooltipAnim, Tr("tip.ChkDisableTooltipAnim"))
        ToolTip1.SetToolTip(ChkDisableComboAnim, Tr("tip.ChkDisableComboAnim"))
        ToolTip1.SetToolTip(BtnVisualApply, Tr("tip.BtnVisualApply"))
        ToolTip1.SetToolTip(BtnSelectAll, Tr("tip.BtnSelectAll"))
        ToolTip1.SetToolTip(ChkTcpAuto, Tr("tip.ChkTcpAuto"))
        ToolTip1.SetToolTip(ChkNagle, Tr("tip.ChkNagle"))
        ToolTip1.SetToolTip(ChkDSCP, Tr("tip.ChkDSCP"))
        ToolTip1.SetToolTip(ChkEphemeral, Tr("tip.ChkEphemeral"))
        ToolTip1.SetToolTip(ChkRSS, Tr("tip.ChkRSS"))
        ToolTip1.SetToolTip(ChkTCPAck, Tr("tip.ChkTCPAck"))
        ToolTip1.SetToolTip(ChkSystemResponsiveness, Tr("tip.ChkSystemResponsiveness"))
        ToolTip1.SetToolTip(ChkTcpWindowScale, Tr("tip.ChkTcpWindowScale"))
        ToolTip1.SetToolTip(ChkTcpFastOpen, Tr("tip.ChkTcpFastOpen"))
        ToolTip1.SetToolTip(ChkMaxConnections, Tr("tip.ChkMaxConnections"))
        ToolTip1.SetToolTip(ChkDisableThrottling, Tr("tip.ChkDisableThrottling"))
        ToolTip1.SetToolTip(ChkTcpChimney, Tr("tip.ChkTcpChimney"))
        ToolTip1.SetToolTip(BtnNetworkApply, Tr("tip.BtnNetworkApply"))
        ToolTip1.SetToolTip(ChkTempFiles, Tr("tip.ChkTempFiles"))
        ToolTip1.SetToolTip(ChkInternetFiles, Tr("tip.ChkInternetFiles"))
        ToolTip1.SetToolTip(ChkSoftwareDist, Tr("tip.ChkSoftwareDist"))
        ToolTip1.SetToolTip(ChkPrefetch, Tr("tip.ChkPrefetch"))
        ToolTip1.SetToolTip(ChkRecycleBin, Tr("tip.ChkRecycleBin"))
        ToolTip1.SetToolTip(ChkWER, Tr("tip.ChkWER"))
        ToolTip1.SetToolTip(ChkDeliveryOpt, Tr("tip.ChkDeliveryOpt"))
        ToolTip1.SetToolTip(ChkDismBackup, Tr("tip.ChkDismBackup"))
        ToolTip1.SetToolTip(ChkBrowserCache, Tr("tip.ChkBrowserCache"))
        ToolTip1.SetToolTip(BtnCleanupRun, Tr("tip.BtnCleanupRun"))
        ToolTip1.SetToolTip(BtnCreateBackup, Tr("tip.BtnCreateBackup"))
        ToolTip1.SetToolTip(BtnRestoreSelected, Tr("tip.BtnRestoreSelected"))
        ToolTip1.SetToolTip(BtnDeleteBackup, Tr("tip.BtnDeleteBackup"))
        ToolTip1.SetToolTip(BtnExportReg, Tr("tip.BtnExportReg"))
        ToolTip1.SetToolTip(BtnFreeMemory, Tr("tip.BtnFreeMemory"))
        ToolTip1.SetToolTip(BtnClearCache, Tr("tip.BtnClearCache"))
        ToolTip1.SetToolTip(BtnReleaseIdle, Tr("tip.BtnReleaseIdle"))
        ToolTip1.SetToolTip(BtnKillProcess, Tr("tip.BtnKillProcess"))
        ToolTip1.SetToolTip(BtnRefresh, Tr("tip.BtnRefresh"))
        ToolTip1.SetToolTip(BtnStatusCheck, Tr("tip.BtnStatusCheck"))
        ToolTip1.SetToolTip(BtnCheckUpdate, Tr("tip.BtnCheckUpdate"))
        ToolTip1.SetToolTip(BtnAbout, Tr("tip.BtnAbout"))
        ToolTip1.SetToolTip(TxtRegisteredOwner, Tr("tip.TxtRegisteredOwner"))
        ToolTip1.SetToolTip(TxtRegisteredCompany, Tr("tip.TxtRegisteredCompany"))
        ToolTip1.SetToolTip(BtnRegistrationApply, Tr("tip.BtnRegistrationApply"))
    End Sub

End Class
