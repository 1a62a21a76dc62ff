''' <summary>
''' Checks the Memory tab: the total shown against this machine's memory, the process list, the log
''' lines of the three memory jobs, and killing a selected process, including one that has already
''' exited. Row finds a process row by the PID in its second column.
''' </summary>
Public Class MemoryTests

    Private Shared Function Row(f As Form1, pid As Integer) As ListViewItem
        Return f.LsvProcesses.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems(1).Text = pid.ToString())
    End Function

    <Fact>
    Sub RefreshShowsThisMachinesTotalAndOwnProcess()
        ' MemTotal is in kB, and its number is the second field after splitting on spaces.
        Dim kb = CLng(IO.File.ReadAllLines("/proc/meminfo").First(Function(l) l.StartsWith("MemTotal:")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
        Using f = OpenForm()
            Click(f, f.BtnRefresh)
            ' kB / 1024 is shown with no decimals, e.g. 16384000 kB gives "16,000 MB".
            Assert.Equal($"Total: {kb / 1024.0:N0} MB", f.LblMemTotal.Text)
            Assert.NotNull(Row(f, Process.GetCurrentProcess().Id))
        End Using
    End Sub

    <Fact>
    Sub MemoryJobsLogTheirResult()
        Using f = OpenForm()
            Click(f, f.BtnFreeMemory)
            Click(f, f.BtnClearCache)
            Click(f, f.BtnReleaseIdle)
            ' The count must start with a digit from 1 to 9, so zero trimmed processes fails.
            Assert.Matches("Working sets trimmed: [1-9]", f.TxtOutput.Text)
            Assert.Contains("Standby cache cleared", f.TxtOutput.Text)
            Assert.Contains("Idle tasks released", f.TxtOutput.Text)
            ' Each of the three jobs logs its own before-figure.
            Assert.Equal(3, Text.RegularExpressions.Regex.Matches(f.TxtOutput.Text, "Available memory: .* MB before").Count)
        End Using
        Assert.Contains("rundll32.exe advapi32.dll,ProcessIdleTasks", IO.File.ReadAllLines(Environment.GetEnvironmentVariable("WT_STUB_LOG")))
    End Sub

    <Fact>
    Sub KillEndsSelectedProcessAndFailureIsReported()
        Using sleeper = Process.Start("sleep", "60"), f = OpenForm()
            Click(f, f.BtnRefresh)
            ' The kill button stays disabled until a row is selected.
            Assert.False(f.BtnKillProcess.Enabled)
            Row(f, sleeper.Id).Selected = True
            Assert.True(f.BtnKillProcess.Enabled)
            Answer(DialogResult.Yes)
            Click(f, f.BtnKillProcess)
            Assert.True(sleeper.HasExited)
            Assert.Null(Row(f, sleeper.Id))
        End Using
        Using gone = Process.Start("sleep", "60"), f = OpenForm()
            Click(f, f.BtnRefresh)
            Row(f, gone.Id).Selected = True
            ' The process exits after it is listed but before the kill, so the kill must fail.
            gone.Kill()
            gone.WaitForExit()
            Dim seen = Answer(DialogResult.Yes)
            Click(f, f.BtnKillProcess)
            Assert.Contains($"{gone.Id}", seen.Last())
            ' The error box is the last dialog seen, and it names the PID.
            Assert.StartsWith("Error", seen.Last())
        End Using
    End Sub

End Class
