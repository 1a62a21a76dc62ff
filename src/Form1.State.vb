#Disable Warning BC42105, BC42106, BC42107
#Disable Warning CA1416, CA2101
Imports Microsoft.Win32

Partial Class Form1
    Inherits Global.System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so it can be set before any Form1 exists and read by every instance. It starts as an
    ''' empty array rather than Nothing, so code can read its Length or loop over it with no null
    ''' check.
    ''' </summary>
    Public Shared StartupArgs() As String = System.Array.Empty(Of String)()

    ''' <summary>
    ''' Created with the form and never replaced here, so each Form1 instance starts its session
    ''' with an empty list.
    ''' </summary>
    Private SessionBackups As New List(Of BackupEntry)()

    ''' <summary>
    ''' Registry hive, subkey and value name of every registry entry the program tracks.
    ''' </summary>
    Private ReadOnly KnownRegistryKeys As (RegistryKey, String, String)() = {
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\VisualEffects", "VisualFXSetting"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Themes\Personalize", "EnableTransparency"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Control Panel\Desktop\WindowMetrics", "MinAnimate"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "DisablePreviewDesktop"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "ListviewShadow"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Control Panel\Desktop", "MenuShowDelay"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "TaskbarAnimations"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "ListviewAlphaSelect"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "EnableBalloonTips"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Control Panel\Desktop", "SmoothScroll"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Control Panel\Desktop", "UserPreferencesMask"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "DisallowShaking"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "EnableSnapAssist"),
        (Global.Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "EnableSnapFlyout"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "MaxUserPort"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "TcpTimedWaitDelay"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "TcpNumConnections"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "EnableRSS"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "MaxNumRssCpus"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters", "TCPDelAckTicks"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Psched\Parameters", "SystemResponsiveness"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\Policies\Microsoft\Windows\QoS", "DSCP Value"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\QoS", "Do not use NLA"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion", "RegisteredOwner"),
        (Global.Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion", "RegisteredCompany")
    }
    ''' <summary>
    ''' Starts at zero for each new form; nothing in this part of the class reads or changes it.
    ''' </summary>
    Private _memRefreshSkip As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run before any control is touched, because it creates the controls
    ''' and the components container that Dispose releases.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws, so
        ' the base form still frees its window handle and child controls.
        Try
            ' Components are released only when disposing is True, meaning Dispose was called
            ' explicitly. It is also skipped when the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
