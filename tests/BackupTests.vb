''' <summary>
''' Drives the Backup tab through the form as a user would: creating a backup of the tracked
''' registry values, restoring it, deleting it, exporting it as a .reg file, and restoring the
''' session backup taken by the registration apply. The constructor empties the backup folder, so
''' each test sees only the backups it makes. CreateBackup is the shared first step, and its row's
''' Tag gives the file path that the assertions read or check.
''' </summary>
Public Class BackupTests

    ''' <summary>
    ''' Must name the same folder the form's BackupDir resolves to, or the clean-up below misses the
    ''' form's backup files.
    ''' </summary>
    Private ReadOnly BackupDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "WindowsTweaker\Backups")
    Private Const Desktop = "Control Panel\Desktop"

    Sub New()
        ' xUnit builds a new instance for each test, so this runs before every test and the "1
        ' backup(s)" count stays exact.
        If Directory.Exists(BackupDir) Then Directory.Delete(BackupDir, True)
    End Sub

    Private Function CreateBackup(f As Form1) As ListViewItem
        Click(f, f.BtnCreateBackup)
        ' Row 0 is taken as the new backup, which holds because no earlier backup files remain.
        Return f.LsvBackups.Items(0)
    End Function

    <Fact>
    Sub CreateSavesEveryKnownValueAndListsIt()
        Using f = OpenForm()
            Dim item = CreateBackup(f)
            ' The third column counts the saved values: 25, one per entry of KnownRegistryKeys, so
            ' adding a tracked key changes this number.
            Assert.Equal("25", item.SubItems(2).Text)
            Dim saved = IO.File.ReadAllText(CStr(item.Tag))
            ' These are the first and last entries of KnownRegistryKeys, so the whole list was
            ' written.
            Assert.Contains("""VisualFXSetting""", saved)
            Assert.Contains("""RegisteredCompany""", saved)
            Assert.Contains("1 backup(s)", f.LblBackupInfo.Text)
        End Using
    End Sub

    <Fact>
    Sub RestorePutsBackOldValuesAndAbsence()
        ' One value is present and one is absent before the backup, so the restore must both
        ' rewrite a value and delete a value.
        SetValue(Registry.CurrentUser, Desktop, "MenuShowDelay", "400")
        SetValue(Registry.CurrentUser, Desktop, "SmoothScroll", Nothing)
        Using f = OpenForm()
            CreateBackup(f).Selected = True
            SetValue(Registry.CurrentUser, Desktop, "MenuShowDelay", "0")
            SetValue(Registry.CurrentUser, Desktop, "SmoothScroll", 1)
            ' Confirms the restore prompt.
            Answer(DialogResult.Yes)
            Click(f, f.BtnRestoreSelected)
        End Using
        Using key = Registry.CurrentUser.OpenSubKey(Desktop)
            Assert.Equal("400", key.GetValue("MenuShowDelay"))
            ' A value that was absent when the backup was taken is removed again, not left at 1.
            Assert.Null(key.GetValue("SmoothScroll"))
        End Using
    End Sub

    <Fact>
    Sub DeleteRemovesFileAndRow()
        Using f = OpenForm()
            Dim item = CreateBackup(f)
            item.Selected = True
            ' Confirms the delete prompt.
            Answer(DialogResult.Yes)
            Click(f, f.BtnDeleteBackup)
            Assert.False(IO.File.Exists(CStr(item.Tag)))
            Assert.Equal(0, f.LsvBackups.Items.Count)
        End Using
    End Sub

    <Fact>
    Sub NothingSelectedIsSaid()
        Using f = OpenForm()
            CreateBackup(f)
            ' Answering OK closes the message, and Single also proves that only one dialog opened.
            Dim seen = Answer(DialogResult.OK)
            Click(f, f.BtnRestoreSelected)
            Assert.Contains("Select a backup in the list first.", seen.Single())
        End Using
    End Sub

    <Fact>
    Sub ExportWritesRegFile()
        Dim regFile = Path.Combine(Path.GetTempPath(), "export.reg")
        SetValue(Registry.CurrentUser, Desktop, "MenuShowDelay", "400")
        ' A string, a binary and a numeric value cover the three .reg value formats checked below.
        SetValue(Registry.CurrentUser, Desktop, "UserPreferencesMask", New Byte() {&H90, &H12, &H3})
        SetValue(Registry.CurrentUser, Desktop, "SmoothScroll", 10)
        Using f = OpenForm()
            CreateBackup(f).Selected = True
            Answer(DialogResult.OK,
                   Sub(dialog)
                       Dim all = Descendants(dialog).ToList()
                       ' The file-name box of the save dialog is found by its default text ending
                       ' in ".reg" and is pointed at the temp file.
                       all.OfType(Of ComboBox)().First(Function(c) c.Text.EndsWith(".reg")).Text = regFile
                       all.OfType(Of Button)().First(Function(b) b.Text.Contains("Save")).PerformClick()
                   End Sub)
            Click(f, f.BtnExportReg)
        End Using
        ' The export is read as UTF-16, so the form must write it in that encoding.
        Dim reg = IO.File.ReadAllText(regFile, Text.Encoding.Unicode)
        Assert.StartsWith("Windows Registry Editor Version 5.00", reg)
        Assert.Contains("[HKEY_CURRENT_USER\Control Panel\Desktop]" & vbCrLf & """MenuShowDelay""=""400""", reg)
        ' 10 becomes 0000000a: hex, padded to eight digits.
        Assert.Contains("""SmoothScroll""=dword:0000000a", reg)
        Assert.Contains("""UserPreferencesMask""=hex:90,12,03", reg)
    End Sub

    <Fact>
    Sub RegistrationApplyWritesBothAndKeepsSessionBackup()
        Const key = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        Using f = OpenForm()
            f.TxtRegisteredOwner.Text = "Alice"
            f.TxtRegisteredCompany.Text = "Example Ltd"
            Click(f, f.BtnRegistrationApply)
            Assert.Equal("Alice", Registry.LocalMachine.OpenSubKey(key).GetValue("RegisteredOwner"))
            Assert.Equal("Example Ltd", Registry.LocalMachine.OpenSubKey(key).GetValue("RegisteredCompany"))
            ' Applying the registration first saves a session backup whose name starts with
            ' "session_"; Single proves there is exactly one.
            Dim session = f.LsvBackups.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text.StartsWith("session_"))
            session.Selected = True
            Answer(DialogResult.Yes)
            Click(f, f.BtnRestoreSelected)
        End Using
        Assert.Equal("User", Registry.LocalMachine.OpenSubKey(key).GetValue("RegisteredOwner"))
        ' The sandbox starts with owner "User" and an empty-string company, so the restore must
        ' write back an empty string rather than delete the value.
        Assert.Equal("", Registry.LocalMachine.OpenSubKey(key).GetValue("RegisteredCompany"))
    End Sub

End Class
