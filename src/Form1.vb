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
    ''' <summary>
    ''' ReadOnly fixes only the array reference, which can be set only in a declaration or
    ''' constructor; its elements can still be replaced.
    ''' </summary>
    Private ReadOnly KnownRegistryKeys As (RegistryKey, String, String)()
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

End Class
