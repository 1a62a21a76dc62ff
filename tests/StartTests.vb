''' <summary>
''' Checks startup: the English interface text, the first status report, tab selection from the
''' command line, the status check's wording for present and absent values, and the Windows version
''' gate. The tests change sandbox registry values and put them back afterwards.
''' </summary>
Public Class StartTests

    <Fact>
    Sub StartShowsEnglishTextAndFirstStatusReport()
        Using f = OpenForm()
            Assert.Equal("Memory Management", f.TabMemory.Text)
            Assert.Equal("System Status", f.GrpStatus.Text)
            Assert.Equal("Backup Name", f.ColName.Text)
            Assert.Equal("Windows Performance Tweaker 10/11", f.Text)
            ' Written by the status check that runs during load, from the sandbox's build 19045.
            Assert.Contains("Windows: Windows 10 Pro, build 19045", f.TxtOutput.Text)
            Assert.Equal("User", f.TxtRegisteredOwner.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("TabNetwork", "/tab:network")>
    <InlineData("TabMemory", "--memory")>
    <InlineData("TabVisual", "/tab:nosuch", "/memory")>
    Sub CommandLineSelectsStartTab(expected As String, ParamArray args() As String)
        Using f = OpenForm(args)
            Assert.Equal(expected, f.TabControl1.SelectedTab.Name)
        End Using
    End Sub

    <Fact>
    Sub StatusCheckReportsValuesAndAbsentOnes()
        SetValue(Registry.CurrentUser, "Control Panel\Desktop", "MenuShowDelay", "123")
        SetValue(Registry.CurrentUser, "Control Panel\Desktop", "SmoothScroll", Nothing)
        Using f = OpenForm()
            ' Clears the startup report so only the button's output is matched.
            f.TxtOutput.Clear()
            Click(f, f.BtnStatusCheck)
            Assert.Contains("HKEY_CURRENT_USER\Control Panel\Desktop\MenuShowDelay = 123", f.TxtOutput.Text)
            Assert.Contains("HKEY_CURRENT_USER\Control Panel\Desktop\SmoothScroll = (not set)", f.TxtOutput.Text)
        End Using
        ' Removes the value again so later tests do not see 123.
        SetValue(Registry.CurrentUser, "Control Panel\Desktop", "MenuShowDelay", Nothing)
    End Sub

    <Fact>
    Sub OldWindowsBuildIsNotSupported()
        Const key = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        ' 9600 makes the version check fail; the Finally restores 19045, which the start test
        ' expects.
        SetValue(Registry.LocalMachine, key, "CurrentBuildNumber", "9600")
        Try
            Assert.False(Form1.IsWindows10Or11())
        Finally
            SetValue(Registry.LocalMachine, key, "CurrentBuildNumber", "19045")
        End Try
    End Sub

End Class
