Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Text.Json
Imports Microsoft.Win32

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabMemory As TabPage
    Friend WithEvents GrpMemInfo As GroupBox
    Friend WithEvents GrpProcesses As GroupBox
    Friend WithEvents LblMemTotal As Label
    Friend WithEvents LblMemAvailable As Label
    Friend WithEvents LblMemInUse As Label
    Friend WithEvents LblMemCached As Label
    Friend WithEvents ProgMemUsage As ProgressBar
    Friend WithEvents LsvProcesses As ListView
    Friend WithEvents ColProcessName As ColumnHeader
    Friend WithEvents ColPID As ColumnHeader
    Friend WithEvents ColMemoryMB As ColumnHeader
    Friend WithEvents BtnRefresh As Button
    Friend WithEvents BtnFreeMemory As Button
    Friend WithEvents BtnClearCache As Button
    Friend WithEvents BtnReleaseIdle As Button
    Friend WithEvents BtnKillProcess As Button
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so work done in its handler blocks the
    ''' form until it returns.
    ''' </summary>
    Friend WithEvents TimerMemMonitor As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TabSystem As TabPage
    Friend WithEvents GrpRegistration As GroupBox
    Friend WithEvents LblRegisteredOwner As Label
    Friend WithEvents TxtRegisteredOwner As TextBox
    Friend WithEvents LblRegisteredCompany As Label
    Friend WithEvents TxtRegisteredCompany As TextBox
    Friend WithEvents BtnRegistrationApply As Button
    Private components As System.ComponentModel.IContainer

    Private Const APP_VERSION As String = "2.3.1"
    Private Const UPDATE_URL As String = "https://raw.githubusercontent.com/yourusername/WindowsTweaker/main/version.txt"
    Private Const DOWNLOAD_URL As String = "https://github.com/yourusername/WindowsTweaker/releases/latest"
    ''' <summary>
    ''' This is a relative path and must be joined to a base folder first; used as is, it would
    ''' resolve against the current working directory.
    ''' </summary>
    Private Const BACKUP_DIR As String = "WindowsTweaker\Backups"

    Private BackupDir As String
    Private _actionButtons As Button()

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error read the failure code after a call, before any
    ''' other API call overwrites it.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="UpdatePerUserSystemParameters", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function UpdatePerUserSystemParameters() As Integer
    End Function

    ''' <summary>
    ''' Win32 requires the structure's length field to hold its size before the call; otherwise the
    ''' call returns False and the other fields are not filled.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GlobalMemoryStatusEx", SetLastError:=True)>
    Private Shared Function GlobalMemoryStatusEx(ByRef lpBuffer As MEMORYSTATUSEX) As Boolean
    End Function

    ''' <summary>
    ''' The handle needs query and set-quota access. Trimmed pages are not freed; the process faults
    ''' them back in when it touches them again.
    ''' </summary>
    <DllImport("psapi.dll", EntryPoint:="EmptyWorkingSet", SetLastError:=True)>
    Private Shared Function EmptyWorkingSet(hProcess As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Fills PERFORMANCE_INFORMATION; its cb field and the size argument must both hold the
    ''' structure's size. Page counts are multiplied by PageSize to give bytes.
    ''' </summary>
    <DllImport("psapi.dll", EntryPoint:="GetPerformanceInfo", SetLastError:=True)>
    Private Shared Function GetPerformanceInfo(ByRef pPerformanceInformation As PERFORMANCE_INFORMATION, cb As Integer) As Boolean
    End Function

    ''' <summary>Enables a privilege of the process's token by its number; returns an NTSTATUS.</summary>
    <DllImport("ntdll.dll", EntryPoint:="RtlAdjustPrivilege")>
    Private Shared Function RtlAdjustPrivilege(privilege As Integer, <MarshalAs(UnmanagedType.U1)> enable As Boolean, <MarshalAs(UnmanagedType.U1)> currentThread As Boolean, <MarshalAs(UnmanagedType.U1)> ByRef wasEnabled As Boolean) As Integer
    End Function

    ''' <summary>
    ''' With SystemMemoryListInformation and MemoryPurgeStandbyList it empties the standby list;
    ''' needs SeProfileSingleProcessPrivilege. Returns an NTSTATUS, 0 on success.
    ''' </summary>
    <DllImport("ntdll.dll", EntryPoint:="NtSetSystemInformation")>
    Private Shared Function NtSetSystemInformation(systemInformationClass As Integer, ByRef systemInformation As Integer, systemInformationLength As Integer) As Integer
    End Function

    Private Const WinNtKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>
    ''' The Win32 MEMORYSTATUSEX layout, field for field; dwLength must hold its size before a call.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure MEMORYSTATUSEX
        Public dwLength As UInteger
        Public dwMemoryLoad As UInteger
        Public ullTotalPhys As ULong
        Public ullAvailPhys As ULong
        Public ullTotalPageFile As ULong
        Public ullAvailPageFile As ULong
        Public ullTotalVirtual As ULong
        Public ullAvailVirtual As ULong
        Public ullAvailExtendedVirtual As ULong
    End Structure

    ''' <summary>An item of the language combo: shows the language's name and keeps its code.</summary>
    Private Class LangItem
        Public Property Code As String
        Public Property Name As String

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' One registry value as a backup file records it: hive, key, name, kind and value as text
    ''' (binary as hex bytes "90-12-03"), or Exists = False when the value was absent.
    ''' </summary>
    Public Class BackupEntry
        Public Property Hive As String
        Public Property Key As String
        Public Property Name As String
        Public Property Kind As String
        Public Property Value As String
        Public Property Exists As Boolean
    End Class

    ''' <summary>Adds one timestamped line to the Output Log.</summary>
    Private Sub Log(message As String)
        TxtOutput.AppendText($"[{DateTime.Now:HH:mm:ss}] {message}{vbCrLf}")
    End Sub

    ''' <summary>
    ''' Windows 10 and 11 both have a build number of 10240 or more. It is read from the registry,
    ''' because .NET Framework's Environment.OSVersion says 6.2 without a manifest.
    ''' </summary>
    Friend Shared Function IsWindows10Or11() As Boolean
        Using key = Registry.LocalMachine.OpenSubKey(WinNtKey)
            Dim build As Integer
            Return key IsNot Nothing AndAlso Integer.TryParse(CStr(key.GetValue("CurrentBuildNumber")), build) AndAlso build >= 10240
        End Using
    End Function

    ''' <summary>Reads one registry value as a backup records it: its kind and text, or absent.</summary>
    Private Shared Function ReadEntry(hive As RegistryKey, subKey As String, name As String) As BackupEntry
        Dim entry = New BackupEntry With {.Hive = hive.Name, .Key = subKey, .Name = name}
        Using key = hive.OpenSubKey(subKey)
            Dim value = key?.GetValue(name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
            If value Is Nothing Then Return entry
            entry.Exists = True
            entry.Kind = key.GetValueKind(name).ToString()
            entry.Value = If(TypeOf value Is Byte(), BitConverter.ToString(value), If(TypeOf value Is String(), String.Join(vbLf, value), CStr(value)))
        End Using
        Return entry
    End Function

    ''' <summary>
    ''' Logs the Windows version, whether the program runs as administrator and the current value
    ''' of every KnownRegistryKeys entry, and fills the System tab's registration boxes.
    ''' </summary>
    Private Sub RunStatusCheck()
        Using key = Registry.LocalMachine.OpenSubKey(WinNtKey)
            Log(Tr("msg.status_windows", key?.GetValue("ProductName"), key?.GetValue("CurrentBuildNumber")))
            TxtRegisteredOwner.Text = CStr(key?.GetValue("RegisteredOwner", ""))
            TxtRegisteredCompany.Text = CStr(key?.GetValue("RegisteredCompany", ""))
        End Using
        Log(Tr(If(Program.IsAdmin(), "msg.status_admin", "msg.status_not_admin")))
        For Each known In KnownRegistryKeys
            Dim entry = ReadEntry(known.Item1, known.Item2, known.Item3)
            Log($"{entry.Hive}\{entry.Key}\{entry.Name} = {If(entry.Exists, entry.Value, Tr("msg.not_set"))}")
        Next
        ReportDone(Tr("msg.status_done"))
    End Sub

    Private Sub BtnStatusCheck_Click(sender As Object, e As EventArgs) Handles BtnStatusCheck.Click
        RunStatusCheck()
    End Sub

    ''' <summary>
    ''' Lists every backup file in BackupDir, newest first, with its date, entry count and size,
    ''' and shows their number and the folder in LblBackupInfo.
    ''' </summary>
    Private Sub RefreshBackupList()
        LsvBackups.Items.Clear()
        Dim files = If(Directory.Exists(BackupDir), New DirectoryInfo(BackupDir).GetFiles("*.json"), Array.Empty(Of FileInfo)())
        For Each fi In files.OrderByDescending(Function(f) f.LastWriteTime)
            Dim count = 0
            ' A file that does not hold a backup list shows with no entries.
            Try : count = JsonSerializer.Deserialize(Of List(Of BackupEntry))(File.ReadAllText(fi.FullName)).Count : Catch : End Try
            LsvBackups.Items.Add(New ListViewItem({Path.GetFileNameWithoutExtension(fi.Name), fi.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss"), count.ToString(), $"{fi.Length / 1024.0:0.0} KB"}) With {.Tag = fi.FullName})
        Next
        LblBackupInfo.Text = Tr("msg.backup_info", files.Length, BackupDir)
    End Sub

    ''' <summary>
    ''' The tabs are owner-drawn (DrawMode OwnerDrawFixed), so nothing shows their captions until
    ''' this hooks the drawing: each caption is drawn in its page's colours, which the theme sets.
    ''' </summary>
    Private Sub ApplyModernStyle()
        AddHandler TabControl1.DrawItem, AddressOf TabControl1_DrawItem
        TabControl1.Invalidate()
    End Sub

    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs)
        Dim page = TabControl1.TabPages(e.Index)
        Dim selected = (e.Index = TabControl1.SelectedIndex)
        Using back As New SolidBrush(If(selected, SystemColors.Highlight, page.BackColor))
            e.Graphics.FillRectangle(back, e.Bounds)
        End Using
        TextRenderer.DrawText(e.Graphics, page.Text, TabControl1.Font, e.Bounds, If(selected, SystemColors.HighlightText, page.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

    ''' <summary>
    ''' Loads the chosen language, saves it for the next start, and re-applies the UI text, the
    ''' tooltips and the version label. Filling the combo at load selects the current language,
    ''' which is already applied.
    ''' </summary>
    Private Sub CboLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboLanguage.SelectedIndexChanged
        Dim item = TryCast(CboLanguage.SelectedItem, LangItem)
        If item Is Nothing OrElse item.Code = LanguageManager.CurrentCode Then Return
        LanguageManager.LoadLanguage(item.Code)
        LanguageManager.SaveLanguagePreference(LanguageManager.CurrentCode)
        LanguageManager.ApplyUIText(Me)
        ApplyTooltips()
        ApplyVersionLabel()
    End Sub

    ''' <summary>Loads (and saves) the chosen theme and applies it to the whole form.</summary>
    Private Sub CboTheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboTheme.SelectedIndexChanged
        Dim name = CStr(CboTheme.SelectedItem)
        If name Is Nothing OrElse name.ToLower() = ThemeManager.Current Then Return
        ThemeManager.Load(name)
        ThemeManager.Apply(Me)
    End Sub

    Private Sub BtnAbout_Click(sender As Object, e As EventArgs) Handles BtnAbout.Click
        Using dialog As New AboutDialog(APP_VERSION)
            dialog.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the latest version from UPDATE_URL (WT_UPDATE_URL when set) and compares it with
    ''' APP_VERSION: newer asks whether to open DOWNLOAD_URL, otherwise it says it is up to date.
    ''' </summary>
    Private Sub BtnCheckUpdate_Click(sender As Object, e As EventArgs) Handles BtnCheckUpdate.Click
        Dim url = If(Environment.GetEnvironmentVariable("WT_UPDATE_URL"), UPDATE_URL)
        Try
            Dim latest As String
            Using client As New HttpClient() With {.Timeout = TimeSpan.FromSeconds(15)}
                latest = client.GetStringAsync(url).GetAwaiter().GetResult().Trim()
            End Using
            Log(Tr("msg.update_latest", latest, APP_VERSION))
            If New Version(latest) > New Version(APP_VERSION) Then
                StatusLabel.Text = Tr("msg.update_available", latest, APP_VERSION)
                If MessageBox.Show(StatusLabel.Text, Tr("msg.update_title"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Process.Start(New ProcessStartInfo(DOWNLOAD_URL) With {.UseShellExecute = True})
                End If
            Else
                StatusLabel.Text = Tr("msg.up_to_date", APP_VERSION)
                MessageBox.Show(StatusLabel.Text, Tr("msg.update_title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ReportFailure(Tr("msg.update_failed", ex.GetBaseException().Message))
        End Try
    End Sub

    ''' <summary>The session backup's file name: one file per session, rewritten on each Apply.</summary>
    Private ReadOnly _sessionBackupName As String = $"session_{DateTime.Now:yyyyMMdd_HHmmss_fff}.json"

    ''' <summary>
    ''' Writes one registry value for an Apply. The value's previous state goes into
    ''' SessionBackups first, once per value per session, so the session backup holds what the
    ''' session found before its first change.
    ''' </summary>
    Private Sub WriteRegistryValue(hive As RegistryKey, subKey As String, name As String, value As Object, kind As RegistryValueKind)
        If Not SessionBackups.Any(Function(b) b.Hive = hive.Name AndAlso b.Key = subKey AndAlso b.Name = name) Then
            SessionBackups.Add(ReadEntry(hive, subKey, name))
        End If
        Using key = hive.CreateSubKey(subKey)
            key.SetValue(name, value, kind)
        End Using
        Log(Tr("msg.value_set", $"{hive.Name}\{subKey}\{name}", If(TypeOf value Is Byte(), BitConverter.ToString(value), value)))
    End Sub

    ''' <summary>Saves a list of entries as a backup file in BackupDir (JSON).</summary>
    Private Sub SaveBackup(fileName As String, entries As List(Of BackupEntry))
        Directory.CreateDirectory(BackupDir)
        File.WriteAllText(Path.Combine(BackupDir, fileName), JsonSerializer.Serialize(entries, New JsonSerializerOptions With {.WriteIndented = True}))
    End Sub

    ''' <summary>Saves the session's backup after an Apply, so it shows in the list and can be restored.</summary>
    Private Sub SaveSessionBackup()
        If SessionBackups.Count = 0 Then Return
        SaveBackup(_sessionBackupName, SessionBackups)
        Log(Tr("msg.session_backup_saved", Path.Combine(BackupDir, _sessionBackupName)))
        RefreshBackupList()
    End Sub

    ''' <summary>An entry's value as the registry takes it for the entry's kind.</summary>
    Private Shared Function EntryValue(entry As BackupEntry) As Object
        Select Case entry.Kind
            Case NameOf(RegistryValueKind.DWord) : Return CInt(entry.Value)
            Case NameOf(RegistryValueKind.QWord) : Return CLng(entry.Value)
            Case NameOf(RegistryValueKind.MultiString) : Return entry.Value.Split(CChar(vbLf))
            Case NameOf(RegistryValueKind.Binary)
                Return If(entry.Value = "", Array.Empty(Of Byte)(), entry.Value.Split("-"c).Select(Function(h) Convert.ToByte(h, 16)).ToArray())
            Case Else : Return entry.Value
        End Select
    End Function

    ''' <summary>Says so when no backup is selected in the list.</summary>
    Private Function NoBackupSelected() As Boolean
        If LsvBackups.SelectedItems.Count > 0 Then Return False
        MessageBox.Show(Tr("msg.no_backup_selected"), Tr("msg.backup_title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function

    ''' <summary>The entries of the selected backup file.</summary>
    Private Function SelectedBackupEntries() As List(Of BackupEntry)
        Return JsonSerializer.Deserialize(Of List(Of BackupEntry))(File.ReadAllText(CStr(LsvBackups.SelectedItems(0).Tag)))
    End Function

    Private Sub BtnRegistrationApply_Click(sender As Object, e As EventArgs) Handles BtnRegistrationApply.Click
        Try
            WriteRegistryValue(Registry.LocalMachine, WinNtKey, "RegisteredOwner", TxtRegisteredOwner.Text, RegistryValueKind.String)
            WriteRegistryValue(Registry.LocalMachine, WinNtKey, "RegisteredCompany", TxtRegisteredCompany.Text, RegistryValueKind.String)
            ReportDone(Tr("msg.registration_applied"))
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
        SaveSessionBackup()
    End Sub

    ''' <summary>Saves every KnownRegistryKeys value, or that it is absent, as a new backup file.</summary>
    Private Sub BtnCreateBackup_Click(sender As Object, e As EventArgs) Handles BtnCreateBackup.Click
        Try
            Dim fileName = $"backup_{DateTime.Now:yyyyMMdd_HHmmss_fff}.json"
            SaveBackup(fileName, KnownRegistryKeys.Select(Function(k) ReadEntry(k.Item1, k.Item2, k.Item3)).ToList())
            ReportDone(Tr("msg.backup_created", Path.Combine(BackupDir, fileName)))
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
        RefreshBackupList()
    End Sub

    ''' <summary>Writes every value of the selected backup back with its kind; absent ones are deleted.</summary>
    Private Sub BtnRestoreSelected_Click(sender As Object, e As EventArgs) Handles BtnRestoreSelected.Click
        If NoBackupSelected() OrElse MessageBox.Show(Tr("msg.restore_confirm", LsvBackups.SelectedItems(0).Text), Tr("msg.backup_title"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            For Each entry In SelectedBackupEntries()
                Dim hive = If(entry.Hive = Registry.LocalMachine.Name, Registry.LocalMachine, Registry.CurrentUser)
                Using key = hive.CreateSubKey(entry.Key)
                    If entry.Exists Then key.SetValue(entry.Name, EntryValue(entry), [Enum].Parse(GetType(RegistryValueKind), entry.Kind)) Else key.DeleteValue(entry.Name, False)
                End Using
                Log($"{entry.Hive}\{entry.Key}\{entry.Name} = {If(entry.Exists, entry.Value, Tr("msg.not_set"))}")
            Next
            UpdatePerUserSystemParameters()
            ReportDone(Tr("msg.backup_restored", LsvBackups.SelectedItems(0).Text))
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
    End Sub

    Private Sub BtnDeleteBackup_Click(sender As Object, e As EventArgs) Handles BtnDeleteBackup.Click
        If NoBackupSelected() OrElse MessageBox.Show(Tr("msg.delete_confirm", LsvBackups.SelectedItems(0).Text), Tr("msg.backup_title"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            File.Delete(CStr(LsvBackups.SelectedItems(0).Tag))
            ReportDone(Tr("msg.backup_deleted", LsvBackups.SelectedItems(0).Text))
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
        RefreshBackupList()
    End Sub

    ''' <summary>
    ''' Saves the selected backup as a "Windows Registry Editor Version 5.00" file: one section per
    ''' key, strings quoted, DWORDs as dword:, binary as hex:, absent values as "name"=-.
    ''' </summary>
    Private Sub BtnExportReg_Click(sender As Object, e As EventArgs) Handles BtnExportReg.Click
        If NoBackupSelected() Then Return
        Using dialog As New SaveFileDialog With {.Filter = Tr("msg.reg_filter"), .FileName = LsvBackups.SelectedItems(0).Text & ".reg"}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            Try
                Dim reg As New System.Text.StringBuilder("Windows Registry Editor Version 5.00" & vbCrLf)
                For Each section In SelectedBackupEntries().GroupBy(Function(en) $"{en.Hive}\{en.Key}")
                    reg.Append($"{vbCrLf}[{section.Key}]{vbCrLf}")
                    For Each entry In section
                        reg.Append($"""{entry.Name.Replace("\", "\\").Replace("""", "\""")}""=")
                        If Not entry.Exists Then
                            reg.Append("-")
                        ElseIf entry.Kind = NameOf(RegistryValueKind.DWord) Then
                            reg.Append($"dword:{EntryValue(entry):x8}")
                        ElseIf entry.Kind = NameOf(RegistryValueKind.Binary) Then
                            reg.Append("hex:" & entry.Value.Replace("-", ",").ToLowerInvariant())
                        Else
                            reg.Append($"""{entry.Value.Replace("\", "\\").Replace("""", "\""")}""")
                        End If
                        reg.Append(vbCrLf)
                    Next
                Next
                File.WriteAllText(dialog.FileName, reg.ToString(), System.Text.Encoding.Unicode)
                ReportDone(Tr("msg.reg_exported", dialog.FileName))
            Catch ex As Exception
                ReportFailure(Tr("msg.failed", ex.Message))
            End Try
        End Using
    End Sub

    ''' <summary>Gives a job's one-line result in the status line and the log.</summary>
    Private Sub ReportDone(message As String)
        StatusLabel.Text = message
        Log(message)
    End Sub

    ''' <summary>Says that a job failed, in the log, the status line and a message box.</summary>
    Private Sub ReportFailure(message As String)
        ReportDone(message)
        MessageBox.Show(message, Tr("msg.error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>Writes a KnownRegistryKeys value by its name, as a DWORD, string or binary value.</summary>
    Private Sub WriteKnownValue(name As String, value As Object)
        Dim known = KnownRegistryKeys.First(Function(k) k.Item3 = name)
        WriteRegistryValue(known.Item1, known.Item2, name, value, If(TypeOf value Is String, RegistryValueKind.String, If(TypeOf value Is Byte(), RegistryValueKind.Binary, RegistryValueKind.DWord)))
    End Sub

    ''' <summary>
    ''' Runs a Windows command-line program found on PATH, logs its output, and tells whether it
    ''' exited with 0; a failure to start or a non-zero exit is logged.
    ''' </summary>
    Private Function RunCommand(fileName As String, arguments As String) As Boolean
        Log($"> {fileName} {arguments}")
        Try
            Using p = Process.Start(New ProcessStartInfo(fileName, arguments) With {.UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardOutput = True, .RedirectStandardError = True})
                Dim output = p.StandardOutput.ReadToEnd() & p.StandardError.ReadToEnd()
                p.WaitForExit()
                For Each line In output.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Log(line)
                Next
                If p.ExitCode = 0 Then Return True
                Log(Tr("msg.command_failed", fileName, p.ExitCode))
            End Using
        Catch ex As Exception
            Log(Tr("msg.command_failed", fileName, ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>Says that nothing is checked on a tab, so the job did nothing.</summary>
    Private Function NothingChecked(page As TabPage) As Boolean
        If page.Controls.OfType(Of CheckBox)().Any(Function(c) c.Checked) Then Return False
        MessageBox.Show(Tr("msg.nothing_checked"), page.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function

    ''' <summary>
    ''' Writes the values of every checked visual tweak (all of them for best performance, which
    ''' also sets VisualFXSetting to 2, otherwise 3 for custom), then has Windows reload them.
    ''' </summary>
    Private Sub BtnVisualApply_Click(sender As Object, e As EventArgs) Handles BtnVisualApply.Click
        If NothingChecked(TabVisual) Then Return
        Dim all = ChkBestPerformance.Checked
        Try
            If all OrElse ChkDisableTransparency.Checked Then WriteKnownValue("EnableTransparency", 0)
            If all OrElse ChkDisableAnimations.Checked Then
                WriteKnownValue("DisablePreviewDesktop", 1)
                WriteKnownValue("DisallowShaking", 1)
            End If
            If all OrElse ChkDisableShadows.Checked Then WriteKnownValue("ListviewShadow", 0)
            If all OrElse ChkDisableMenuAnim.Checked Then WriteKnownValue("MenuShowDelay", "0")
            If all OrElse ChkDisableTaskbarAnim.Checked Then WriteKnownValue("TaskbarAnimations", 0)
            If all OrElse ChkDisableWinAnim.Checked Then
                WriteKnownValue("MinAnimate", "0")
                WriteKnownValue("EnableSnapAssist", 0)
                WriteKnownValue("EnableSnapFlyout", 0)
            End If
            If all OrElse ChkDisableListAnim.Checked Then
                WriteKnownValue("ListviewAlphaSelect", 0)
                WriteKnownValue("SmoothScroll", 0)
            End If
            If all OrElse ChkDisableTooltipAnim.Checked Then WriteKnownValue("EnableBalloonTips", 0)
            If all OrElse ChkDisableComboAnim.Checked Then
                ' The combo-box animation is bit 0x04 of the mask's first byte; the other bits stay.
                ' Without a mask, Windows 10's default one is the base.
                Dim mask = If(TryCast(Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")?.GetValue("UserPreferencesMask"), Byte()), New Byte() {&H9E, &H1E, &H7, &H80, &H12, 0, 0, 0})
                mask(0) = mask(0) And Not CByte(&H4)
                WriteKnownValue("UserPreferencesMask", mask)
            End If
            WriteKnownValue("VisualFXSetting", If(all, 2, 3))
            UpdatePerUserSystemParameters()
            ReportDone(Tr("msg.visual_applied"))
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
        SaveSessionBackup()
    End Sub

    Private Sub BtnSelectAll_Click(sender As Object, e As EventArgs) Handles BtnSelectAll.Click
        For Each box In TabVisual.Controls.OfType(Of CheckBox)()
            box.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Writes the values of every checked network tweak (HKLM) and runs netsh for the four global
    ''' TCP settings; a netsh failure is reported once all tweaks have run.
    ''' </summary>
    Private Sub BtnNetworkApply_Click(sender As Object, e As EventArgs) Handles BtnNetworkApply.Click
        If NothingChecked(TabNetwork) Then Return
        Dim netshOk = True
        Try
            If ChkEphemeral.Checked Then
                WriteKnownValue("MaxUserPort", 65534)
                WriteKnownValue("TcpTimedWaitDelay", 30)
            End If
            If ChkRSS.Checked Then
                WriteKnownValue("EnableRSS", 1)
                WriteKnownValue("MaxNumRssCpus", Environment.ProcessorCount)
            End If
            If ChkTCPAck.Checked Then WriteKnownValue("TCPDelAckTicks", 0)
            If ChkSystemResponsiveness.Checked Then WriteKnownValue("SystemResponsiveness", 10)
            If ChkDSCP.Checked Then
                WriteKnownValue("DSCP Value", "46")
                WriteKnownValue("Do not use NLA", "1")
            End If
            If ChkMaxConnections.Checked Then WriteKnownValue("TcpNumConnections", &HFFFFFE)
            If ChkNagle.Checked Then
                Const interfaces = "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces"
                For Each subKeyName In If(Registry.LocalMachine.OpenSubKey(interfaces)?.GetSubKeyNames(), Array.Empty(Of String)())
                    WriteRegistryValue(Registry.LocalMachine, $"{interfaces}\{subKeyName}", "TcpAckFrequency", 1, RegistryValueKind.DWord)
                    WriteRegistryValue(Registry.LocalMachine, $"{interfaces}\{subKeyName}", "TCPNoDelay", 1, RegistryValueKind.DWord)
                Next
            End If
            If ChkDisableThrottling.Checked Then WriteRegistryValue(Registry.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Multimedia\SystemProfile", "NetworkThrottlingIndex", &HFFFFFFFF, RegistryValueKind.DWord)
            If ChkTcpAuto.Checked Then netshOk = RunCommand("netsh", "int tcp set global autotuninglevel=normal") And netshOk
            If ChkTcpWindowScale.Checked Then netshOk = RunCommand("netsh", "int tcp set global rfc1323=enabled") And netshOk
            If ChkTcpFastOpen.Checked Then netshOk = RunCommand("netsh", "int tcp set global fastopen=enabled") And netshOk
            If ChkTcpChimney.Checked Then netshOk = RunCommand("netsh", "int tcp set global chimney=disabled") And netshOk
            If netshOk Then
                ReportDone(Tr("msg.network_applied"))
            Else
                ReportFailure(Tr("msg.netsh_failed"))
            End If
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
        SaveSessionBackup()
    End Sub

    ''' <summary>
    ''' Deletes what it can inside a folder: its files, then its emptied subfolders. A file that is
    ''' locked or cannot be deleted is skipped and counted. Returns the bytes freed.
    ''' </summary>
    Private Function CleanFolder(folder As DirectoryInfo, ByRef skipped As Integer) As Long
        Dim freed As Long = 0
        If Not folder.Exists Then Return 0
        For Each fi In folder.GetFiles()
            Try
                Dim size = fi.Length
                fi.Delete()
                freed += size
            Catch
                skipped += 1
            End Try
        Next
        For Each subFolder In folder.GetDirectories()
            freed += CleanFolder(subFolder, skipped)
            ' A folder that still holds a skipped file stays.
            Try : subFolder.Delete() : Catch : End Try
        Next
        Return freed
    End Function

    ''' <summary>
    ''' Cleans every checked location (its folders found from the environment), logging the bytes
    ''' freed per location and in total, then runs DISM's component cleanup when checked.
    ''' </summary>
    Private Sub BtnCleanupRun_Click(sender As Object, e As EventArgs) Handles BtnCleanupRun.Click
        If NothingChecked(TabCleanup) Then Return
        Dim windows = Environment.GetEnvironmentVariable("SystemRoot")
        Dim local = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim wer = Path.Combine(Environment.GetEnvironmentVariable("ProgramData"), "Microsoft\Windows\WER")
        Dim firefox = New DirectoryInfo(Path.Combine(local, "Mozilla\Firefox\Profiles"))
        Dim locations = {
            (ChkTempFiles, {Path.GetTempPath(), Path.Combine(windows, "Temp")}),
            (ChkInternetFiles, {Path.Combine(local, "Microsoft\Windows\INetCache")}),
            (ChkSoftwareDist, {Path.Combine(windows, "SoftwareDistribution\Download")}),
            (ChkPrefetch, {Path.Combine(windows, "Prefetch")}),
            (ChkRecycleBin, {Environment.GetEnvironmentVariable("SystemDrive") & "\$Recycle.Bin"}),
            (ChkWER, {Path.Combine(wer, "ReportArchive"), Path.Combine(wer, "ReportQueue")}),
            (ChkDeliveryOpt, {Path.Combine(windows, "SoftwareDistribution\DeliveryOptimization")}),
            (ChkBrowserCache, {Path.Combine(local, "Google\Chrome\User Data\Default\Cache"),
                               Path.Combine(local, "Microsoft\Edge\User Data\Default\Cache"),
                               Path.Combine(local, "BraveSoftware\Brave-Browser\User Data\Default\Cache")}.Concat(
                               If(firefox.Exists, firefox.GetDirectories().Select(Function(p) Path.Combine(p.FullName, "cache2")), {})).ToArray())
        }
        Dim total As Long = 0
        Dim skipped = 0
        Try
            For Each place In locations.Where(Function(l) l.Item1.Checked)
                Dim freed = place.Item2.Sum(Function(folder) CleanFolder(New DirectoryInfo(folder), skipped))
                Log(Tr("msg.cleanup_location", place.Item1.Text, freed))
                total += freed
            Next
            ReportDone(Tr("msg.cleanup_total", total, skipped))
        Catch ex As Exception
            ReportFailure(Tr("msg.failed", ex.Message))
        End Try
        If ChkDismBackup.Checked AndAlso Not RunCommand("dism.exe", "/Online /Cleanup-Image /StartComponentCleanup") Then
            ReportFailure(Tr("msg.dism_failed"))
        End If
    End Sub

    Private Const SE_PROF_SINGLE_PROCESS_PRIVILEGE As Integer = 13
    Private Const SystemMemoryListInformation As Integer = 80
    Private Const MemoryPurgeStandbyList As Integer = 4

    ''' <summary>The Win32 PERFORMANCE_INFORMATION layout (SIZE_T fields as IntPtr).</summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure PERFORMANCE_INFORMATION
        Public cb As Integer
        Public CommitTotal, CommitLimit, CommitPeak, PhysicalTotal, PhysicalAvailable As IntPtr
        Public SystemCache, KernelTotal, KernelPaged, KernelNonpaged, PageSize As IntPtr
        Public HandleCount, ProcessCount, ThreadCount As Integer
    End Structure

    ''' <summary>The memory figures from GlobalMemoryStatusEx.</summary>
    Private Shared Function ReadMemoryStatus() As MEMORYSTATUSEX
        Dim status = New MEMORYSTATUSEX With {.dwLength = CUInt(Marshal.SizeOf(GetType(MEMORYSTATUSEX)))}
        If Not GlobalMemoryStatusEx(status) Then Throw New ComponentModel.Win32Exception()
        Return status
    End Function

    ''' <summary>Shows total, available, in use and cached memory, and the memory load.</summary>
    Private Sub RefreshMemoryInfo()
        Dim status = ReadMemoryStatus()
        Dim perf = New PERFORMANCE_INFORMATION With {.cb = Marshal.SizeOf(GetType(PERFORMANCE_INFORMATION))}
        Dim cached = If(GetPerformanceInfo(perf, perf.cb), perf.SystemCache.ToInt64() * perf.PageSize.ToInt64(), 0L)
        LblMemTotal.Text = Tr("msg.mem_total", status.ullTotalPhys / 1048576.0)
        LblMemAvailable.Text = Tr("msg.mem_available", status.ullAvailPhys / 1048576.0)
        LblMemInUse.Text = Tr("msg.mem_in_use", (status.ullTotalPhys - status.ullAvailPhys) / 1048576.0)
        LblMemCached.Text = Tr("msg.mem_cached", cached / 1048576.0)
        ProgMemUsage.Value = CInt(status.dwMemoryLoad)
    End Sub

    ''' <summary>Lists the processes with their working set, largest first.</summary>
    Private Sub RefreshProcessList()
        LsvProcesses.BeginUpdate()
        LsvProcesses.Items.Clear()
        For Each p In Process.GetProcesses().OrderByDescending(Function(x) x.WorkingSet64)
            ' A process that has ended since the list was read is left out.
            Try
                LsvProcesses.Items.Add(New ListViewItem({p.ProcessName, p.Id.ToString(), (p.WorkingSet64 / 1048576.0).ToString("N1")}) With {.Tag = p.Id})
            Catch
            End Try
            p.Dispose()
        Next
        LsvProcesses.EndUpdate()
        BtnKillProcess.Enabled = LsvProcesses.SelectedItems.Count > 0
    End Sub

    ''' <summary>Logs the available memory before a job and now, and refreshes the figures.</summary>
    Private Sub LogAvailableMemory(before As ULong)
        Log(Tr("msg.mem_before_after", before / 1048576.0, ReadMemoryStatus().ullAvailPhys / 1048576.0))
        RefreshMemoryInfo()
    End Sub

    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        RefreshMemoryInfo()
        RefreshProcessList()
    End Sub

    ''' <summary>
    ''' While the Memory tab is shown, refreshes the figures on each tick and the process list on
    ''' every fifth, the first included.
    ''' </summary>
    Private Sub TimerMemMonitor_Tick(sender As Object, e As EventArgs) Handles TimerMemMonitor.Tick
        If TabControl1.SelectedTab IsNot TabMemory Then Return
        RefreshMemoryInfo()
        If _memRefreshSkip = 0 Then RefreshProcessList()
        _memRefreshSkip = (_memRefreshSkip + 1) Mod 5
    End Sub

    Private Sub LsvProcesses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LsvProcesses.SelectedIndexChanged
        BtnKillProcess.Enabled = LsvProcesses.SelectedItems.Count > 0
    End Sub

    ''' <summary>Trims the working set of every process it may open.</summary>
    Private Sub BtnFreeMemory_Click(sender As Object, e As EventArgs) Handles BtnFreeMemory.Click
        Dim before = ReadMemoryStatus().ullAvailPhys
        Dim trimmed = 0
        For Each p In Process.GetProcesses()
            ' A process it may not open, or that has ended, is left alone.
            Try
                If EmptyWorkingSet(p.Handle) Then trimmed += 1
            Catch
            End Try
            p.Dispose()
        Next
        ReportDone(Tr("msg.memory_trimmed", trimmed))
        LogAvailableMemory(before)
    End Sub

    ''' <summary>Empties the standby list of the memory cache, after enabling the privilege it needs.</summary>
    Private Sub BtnClearCache_Click(sender As Object, e As EventArgs) Handles BtnClearCache.Click
        Dim before = ReadMemoryStatus().ullAvailPhys
        Dim wasEnabled As Boolean
        Dim command = MemoryPurgeStandbyList
        Dim status = RtlAdjustPrivilege(SE_PROF_SINGLE_PROCESS_PRIVILEGE, True, False, wasEnabled)
        If status = 0 Then status = NtSetSystemInformation(SystemMemoryListInformation, command, Marshal.SizeOf(command))
        If status = 0 Then
            ReportDone(Tr("msg.standby_cleared"))
        Else
            ReportFailure(Tr("msg.failed", $"NTSTATUS 0x{status:X8}"))
        End If
        LogAvailableMemory(before)
    End Sub

    ''' <summary>Has Windows run the idle tasks it would otherwise run later.</summary>
    Private Sub BtnReleaseIdle_Click(sender As Object, e As EventArgs) Handles BtnReleaseIdle.Click
        Dim before = ReadMemoryStatus().ullAvailPhys
        If RunCommand("rundll32.exe", "advapi32.dll,ProcessIdleTasks") Then
            ReportDone(Tr("msg.idle_released"))
        Else
            ReportFailure(Tr("msg.idle_failed"))
        End If
        LogAvailableMemory(before)
    End Sub

    ''' <summary>Asks, then ends every selected process, and refreshes the list.</summary>
    Private Sub BtnKillProcess_Click(sender As Object, e As EventArgs) Handles BtnKillProcess.Click
        Dim selected = LsvProcesses.SelectedItems.Cast(Of ListViewItem)().ToList()
        Dim names = String.Join(", ", selected.Select(Function(i) $"{i.Text} ({i.Tag})"))
        If MessageBox.Show(Tr("msg.kill_confirm", names), Tr("msg.kill_title"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return
        For Each item In selected
            Try
                Using p = Process.GetProcessById(CInt(item.Tag))
                    p.Kill()
                    p.WaitForExit(5000)
                End Using
                ReportDone(Tr("msg.process_killed", item.Text, item.Tag))
            Catch ex As Exception
                ReportFailure(Tr("msg.failed", ex.Message))
            End Try
        Next
        RefreshProcessList()
    End Sub

End Class
