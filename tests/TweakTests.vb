''' <summary>
''' Runs the tweak tabs of the form end to end and checks the registry values, backups and external
''' commands they produce. Each test seeds values with SetValue, ticks check boxes on a form from
''' OpenForm, presses an apply button through Click and reads the results back with Value. Dialog
''' replies are set in advance with Answer, and Single requires exactly one dialog to have been
''' shown. The netsh calls are observed either through the file named by WT_STUB_LOG or through a
''' failing netsh script placed first on PATH.
''' </summary>
Public Class TweakTests

    Private Const Desktop = "Control Panel\Desktop"
    Private Const Advanced = "Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced"
    Private Const Tcpip = "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters"

    ''' <summary>
    ''' Returns Nothing both when the key is missing and when the value is absent: the ?. skips
    ''' GetValue, and Using accepts Nothing.
    ''' </summary>
    Private Shared Function Value(hive As RegistryKey, key As String, name As String) As Object
        Using k = hive.OpenSubKey(key)
            Return k?.GetValue(name)
        End Using
    End Function

    <Fact>
    Sub VisualApplyWritesCheckedTweaksAndKeepsOldValues()
        ' The seed gives the backup a known old value ("400") and an absent one to record;
        ' TaskbarAnimations stays unchecked, so it must still be absent after the apply.
        SetValue(Registry.CurrentUser, Desktop, "MenuShowDelay", "400")
        SetValue(Registry.CurrentUser, Advanced, "ListviewShadow", Nothing)
        SetValue(Registry.CurrentUser, Advanced, "TaskbarAnimations", Nothing)
        Using f = OpenForm()
            f.ChkDisableShadows.Checked = True
            f.ChkDisableMenuAnim.Checked = True
            Click(f, f.BtnVisualApply)
            Assert.Equal(0, Value(Registry.CurrentUser, Advanced, "ListviewShadow"))
            Assert.Equal("0", Value(Registry.CurrentUser, Desktop, "MenuShowDelay"))
            Assert.Null(Value(Registry.CurrentUser, Advanced, "TaskbarAnimations"))
            ' With only some boxes checked VisualFXSetting becomes 3, whereas checking all of them
            ' gives 2 in the next test.
            Assert.Equal(3, Value(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\VisualEffects", "VisualFXSetting"))
            ' The backup item whose text starts with session_ holds the backup file's path in its
            ' Tag; the file must keep the old string "400" and also name ListviewShadow, which had
            ' no value before.
            Dim session = IO.File.ReadAllText(CStr(f.LsvBackups.Items.Cast(Of ListViewItem)().First(Function(i) i.Text.StartsWith("session_")).Tag))
            Assert.Contains("""Value"": ""400""", session)
            Assert.Contains("""Name"": ""ListviewShadow""", session)
        End Using
    End Sub

    <Fact>
    Sub SelectAllGivesBestPerformanceAndKeepsOtherMaskBits()
        SetValue(Registry.CurrentUser, Desktop, "UserPreferencesMask", New Byte() {&H9E, &H1E, &H7, &H80})
        Using f = OpenForm()
            Click(f, f.BtnSelectAll)
            Assert.True(f.TabVisual.Controls.OfType(Of CheckBox)().All(Function(c) c.Checked))
            Click(f, f.BtnVisualApply)
        End Using
        Assert.Equal(2, Value(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\VisualEffects", "VisualFXSetting"))
        ' Only the first byte changes, from &H9E to &H9A, which clears bit &H04 and keeps every
        ' other seeded bit of the mask.
        Assert.Equal(New Byte() {&H9A, &H1E, &H7, &H80}, Value(Registry.CurrentUser, Desktop, "UserPreferencesMask"))
        For Each name In {"DisablePreviewDesktop", "DisallowShaking"}
            Assert.Equal(1, Value(Registry.CurrentUser, Advanced, name))
        Next
        For Each name In {"ListviewShadow", "TaskbarAnimations", "EnableSnapAssist", "EnableSnapFlyout", "ListviewAlphaSelect", "EnableBalloonTips"}
            Assert.Equal(0, Value(Registry.CurrentUser, Advanced, name))
        Next
        Assert.Equal(0, Value(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Themes\Personalize", "EnableTransparency"))
        Assert.Equal("0", Value(Registry.CurrentUser, Desktop & "\WindowMetrics", "MinAnimate"))
        Assert.Equal(0, Value(Registry.CurrentUser, Desktop, "SmoothScroll"))
    End Sub

    <Fact>
    Sub NetworkApplyWritesValuesOnEveryInterfaceAndRunsNetsh()
        ' Adding a second interface key means the later count of 2 needs exactly one other
        ' interface in the seeded registry, and both interfaces must receive the per-interface
        ' values.
        SetValue(Registry.LocalMachine, Tcpip & "\Interfaces\{second}", "EnableDHCP", 0)
        Dim stubLog = Environment.GetEnvironmentVariable("WT_STUB_LOG")
        ' Deleting the log first means the comparison sees only the commands this apply issued, in
        ' the order they ran.
        IO.File.Delete(stubLog)
        Using f = OpenForm()
            For Each box In f.TabNetwork.Controls.OfType(Of CheckBox)()
                box.Checked = True
            Next
            Click(f, f.BtnNetworkApply)
            Assert.Contains("Ok.", f.TxtOutput.Text)
        End Using
        Assert.Equal(65534, Value(Registry.LocalMachine, Tcpip, "MaxUserPort"))
        Assert.Equal(Environment.ProcessorCount, Value(Registry.LocalMachine, Tcpip, "MaxNumRssCpus"))
        Assert.Equal(&HFFFFFE, Value(Registry.LocalMachine, Tcpip, "TcpNumConnections"))
        Assert.Equal("46", Value(Registry.LocalMachine, "SOFTWARE\Policies\Microsoft\Windows\QoS", "DSCP Value"))
        Assert.Equal(10, Value(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\Psched\Parameters", "SystemResponsiveness"))
        Assert.Equal(-1, Value(Registry.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Multimedia\SystemProfile", "NetworkThrottlingIndex"))
        Dim interfaces = Registry.LocalMachine.OpenSubKey(Tcpip & "\Interfaces").GetSubKeyNames()
        Assert.Equal(2, interfaces.Length)
        For Each name In interfaces
            Assert.Equal(1, Value(Registry.LocalMachine, Tcpip & "\Interfaces\" & name, "TCPNoDelay"))
            Assert.Equal(1, Value(Registry.LocalMachine, Tcpip & "\Interfaces\" & name, "TcpAckFrequency"))
        Next
        Assert.Equal({"netsh int tcp set global autotuninglevel=normal", "netsh int tcp set global rfc1323=enabled",
                      "netsh int tcp set global fastopen=enabled", "netsh int tcp set global chimney=disabled"}, IO.File.ReadAllLines(stubLog))
    End Sub

    <Fact>
    Sub FailingNetshIsReported()
        Dim bin = Directory.CreateDirectory(IO.Path.Combine(Path.GetTempPath(), "failing-bin")).FullName
        ' The script prints an error and exits with status 1; it is made executable, and its
        ' folder goes first on PATH with the Unix colon separator, so it is found before any other
        ' netsh.
        IO.File.WriteAllText(IO.Path.Combine(bin, "netsh"), "#!/bin/sh" & vbLf & "echo The parameter is incorrect." & vbLf & "exit 1" & vbLf)
        Process.Start("chmod", $"+x {bin}/netsh").WaitForExit()
        Dim searchPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searchPath)
        Try
            Using f = OpenForm()
                f.ChkTcpFastOpen.Checked = True
                Dim seen = Answer(DialogResult.OK)
                Click(f, f.BtnNetworkApply)
                Assert.Contains("netsh could not apply every setting", seen.Single())
                Assert.Contains("The parameter is incorrect.", f.TxtOutput.Text)
            End Using
        Finally
            ' PATH is restored in Finally, so later tests do not pick up the failing script even
            ' when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub

    <Fact>
    Sub NothingCheckedChangesNothing()
        ' Clearing VisualFXSetting first lets the final Null check show that an apply with nothing
        ' checked writes nothing.
        SetValue(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\VisualEffects", "VisualFXSetting", Nothing)
        Using f = OpenForm()
            Dim seen = Answer(DialogResult.OK)
            Click(f, f.BtnVisualApply)
            Assert.Contains("Check at least one option first.", seen.Single())
        End Using
        Assert.Null(Value(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\VisualEffects", "VisualFXSetting"))
    End Sub

End Class
