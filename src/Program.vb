Imports System.IO
Imports System.Reflection
Imports System.Security.Principal

Module Program

    ''' <summary>
    ''' Application entry point. Relaunches the app with Administrator
    ''' rights when needed, otherwise opens the main form.
    ''' </summary>
    <STAThread()>
    Friend Sub Main(args As String())
        ' System-aware DPI scaling
#If NETCOREAPP Then
        Application.SetHighDpiMode(HighDpiMode.SystemAware)
#End If
        Application.EnableVisualStyles()
        ' This must run before any window is created, or it throws.
        Application.SetCompatibleTextRenderingDefault(False)

        ' If elevation is declined or fails, the form runs without admin rights.
        If Not IsAdmin() Then
            If TryElevate(args) Then
                Return
            End If
        End If

        Form1.StartupArgs = args
        Application.Run(New Form1())
    End Sub

    ''' <summary>Checks if the current process is running with full Administrator privileges.</summary>
    Friend Function IsAdmin() As Boolean
        Try
            Dim identity = WindowsIdentity.GetCurrent()
            Dim principal = New WindowsPrincipal(identity)
            ' An administrator account running with a filtered UAC token is not in this role, so
            ' it still relaunches. Failure counts as not elevated.
            Return principal.IsInRole(WindowsBuiltInRole.Administrator)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>Relaunches the current exe with admin rights via the UAC prompt.</summary>
    Private Function TryElevate(args As String()) As Boolean
        Try
            Dim exePath = Process.GetCurrentProcess().MainModule.FileName
            Dim arguments = ""

            If args IsNot Nothing AndAlso args.Length > 0 Then
                Dim quotedArgs As New List(Of String)
                For Each arg In args
                    ' Each argument is quoted with inner quotes doubled, so a b becomes "a b".
                    ' Backslashes before a quote or the end are doubled so they escape nothing.
                    quotedArgs.Add("""" & Text.RegularExpressions.Regex.Replace(arg, "(\\+)(?=""|$)", "$1$1").Replace("""", """""") & """")
                Next
                arguments = String.Join(" ", quotedArgs)
            End If

            Dim startInfo = New ProcessStartInfo() With {
                .FileName = exePath,
                .Arguments = arguments,
                .WorkingDirectory = Path.GetDirectoryName(exePath),
                .UseShellExecute = True,
                .Verb = "runas"
            }

            Process.Start(startInfo)
            Return True
        Catch
            ' Declining the UAC prompt throws and lands here.
            Return False
        End Try
    End Function

End Module
