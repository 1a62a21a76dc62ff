''' <summary>
''' Checks the Cleanup tab: only checked locations are emptied, their sizes are added up, an
''' undeletable file is counted as locked while the rest still go, and the DISM option runs its
''' command. OpenWith sets the check boxes and NewFile plants files of known sizes.
''' </summary>
Public Class CleanupTests

    Private ReadOnly Windows As String = Environment.GetEnvironmentVariable("SystemRoot")

    ''' <summary>Opens the form with only the given cleanup boxes checked.</summary>
    Private Function OpenWith(ParamArray boxes() As String) As Form1
        Dim f = OpenForm()
        For Each box In f.TabCleanup.Controls.OfType(Of CheckBox)()
            ' Every other box on the tab is unchecked, so only the named locations are cleaned.
            box.Checked = boxes.Contains(box.Name)
        Next
        Return f
    End Function

    Private Shared Function NewFile(folder As String, name As String, size As Integer) As String
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, name)
        ' New Byte(size - 1) makes exactly size bytes, e.g. 300 for 300.
        IO.File.WriteAllBytes(file, New Byte(size - 1) {})
        Return file
    End Function

    <Fact>
    Sub CheckedLocationsAreEmptiedAndCounted()
        Dim prefetch = NewFile(Path.Combine(Windows, "Prefetch"), "APP.pf", 300)
        Dim report = NewFile(Path.Combine(Environment.GetEnvironmentVariable("ProgramData"), "Microsoft", "Windows", "WER", "ReportQueue", "Report1"), "Report.wer", 200)
        Dim download = NewFile(Path.Combine(Windows, "SoftwareDistribution", "Download"), "update.cab", 100)
        Using f = OpenWith("ChkPrefetch", "ChkWER")
            Click(f, f.BtnCleanupRun)
            ' 300 + 200 = 500; the 100-byte download is not counted because its box is unchecked.
            Assert.Contains("Cleanup done: 500 bytes freed, 0 locked", f.TxtOutput.Text)
        End Using
        Assert.False(IO.File.Exists(prefetch))
        ' The report's own folder is removed, not just its file.
        Assert.False(Directory.Exists(Path.GetDirectoryName(report)))
        Assert.True(IO.File.Exists(download))
        ' The unchecked location was left alone, so the test removes its file itself.
        IO.File.Delete(download)
    End Sub

    <Fact>
    Sub UndeletableFileIsSkippedAndTheRestGo()
        Dim locked = NewFile(Path.Combine(Windows, "Prefetch"), "LOCKED.pf", 10)
        Dim other = NewFile(Path.Combine(Windows, "Prefetch"), "OTHER.pf", 20)
        ' The immutable flag makes the delete fail for this one file.
        Process.Start("chattr", $"+i ""{locked}""").WaitForExit()
        Try
            Using f = OpenWith("ChkPrefetch")
                Click(f, f.BtnCleanupRun)
                ' Only OTHER.pf's 20 bytes count as freed, and LOCKED.pf is the one locked file.
                Assert.Contains("Cleanup done: 20 bytes freed, 1 locked", f.TxtOutput.Text)
            End Using
            Assert.True(IO.File.Exists(locked))
            Assert.False(IO.File.Exists(other))
        Finally
            ' The flag must be cleared before the file can be deleted, or later runs would meet
            ' it.
            Process.Start("chattr", $"-i ""{locked}""").WaitForExit()
            IO.File.Delete(locked)
        End Try
    End Sub

    <Fact>
    Sub DismCleanupReachesDism()
        Using f = OpenWith("ChkDismBackup")
            Click(f, f.BtnCleanupRun)
            Assert.Contains("The operation completed successfully.", f.TxtOutput.Text)
        End Using
        ' The stub log must hold this exact command line.
        Assert.Contains("dism.exe /Online /Cleanup-Image /StartComponentCleanup", IO.File.ReadAllLines(Environment.GetEnvironmentVariable("WT_STUB_LOG")))
    End Sub

End Class
