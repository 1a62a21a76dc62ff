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
        StatusLabel.Text = Tr("msg.status_done")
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
            StatusLabel.Text = Tr("msg.update_failed", ex.GetBaseException().Message)
            Log(StatusLabel.Text)
            MessageBox.Show(StatusLabel.Text, Tr("msg.error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
