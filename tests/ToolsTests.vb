Imports System.Net

Public Class ToolsTests

    <Fact>
    Sub ChosenLanguageChangesTextsAndIsSaved()
        ' The language file is written next to the test binaries so the app's language list picks
        ' it up; the combo shows its meta name "Test", while its meta code "xx" is what must be
        ' saved as the preference.
        Dim file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Lang", "xx.json")
        IO.File.WriteAllText(file, "{""meta"": {""code"": ""xx"", ""language"": ""Test""}, ""ui"": {""BtnAbout"": ""Info"", ""StatusLabel"": ""Bereit"", ""LsvProcesses"": {""col_0"": ""Prozess""}}}")
        Try
            Using f = OpenForm()
                f.CboLanguage.SelectedItem = f.CboLanguage.Items.Cast(Of Object)().First(Function(i) i.ToString() = "Test")
                Assert.Equal("Info", f.BtnAbout.Text)
                Assert.Equal("Prozess", f.ColProcessName.Text)
                Assert.Equal("Bereit", f.StatusLabel.Text)
                Assert.Equal("xx", LanguageManager.LoadLanguagePreference())
            End Using
        Finally
            ' Deleting the file and switching back to English keeps later tests, which assert
            ' English message texts, independent of this one.
            IO.File.Delete(file)
            LanguageManager.SaveLanguagePreference("en")
            LanguageManager.LoadLanguage("en")
        End Try
    End Sub

    <Fact>
    Sub ChosenThemeColoursFormAndIsKept()
        Using f = OpenForm()
            f.CboTheme.SelectedItem = "Dark"
            Dim dark = f.TabVisual.BackColor
            Assert.NotEqual(SystemColors.Control, dark)
            ' A second form reads the stored theme when it opens, so matching colours show the
            ' choice was persisted and not only applied to the open form.
            Using again = OpenForm()
                Assert.Equal(dark, again.TabVisual.BackColor)
                Assert.Equal("Dark", again.CboTheme.SelectedItem)
            End Using
            ' Switching back to Light and then opening a fresh form leaves the stored theme at its
            ' default for the other tests.
            f.CboTheme.SelectedItem = "Light"
            Assert.Equal(SystemColors.Control, f.TabVisual.BackColor)
        End Using
        Using f = OpenForm()
            Assert.Equal(SystemColors.Control, f.TabVisual.BackColor)
        End Using
    End Sub

    <Fact>
    Sub AboutShowsVersion()
        Using f = OpenForm()
            Dim seen = Answer(DialogResult.OK)
            Click(f, f.BtnAbout)
            Assert.Contains("v2.3.1", seen.Single())
            Assert.Contains("Copy Link", seen.Single())
        End Using
    End Sub

    <Theory>
    <InlineData("9.9.9", "Version 9.9.9 is available")>
    <InlineData("2.3.1", "You have the latest version")>
    <InlineData(Nothing, "The update check failed")>
    Sub UpdateCheckComparesServedVersion(served As String, expected As String)
        ' WT_UPDATE_URL points the update check at this local port; when served is Nothing no
        ' listener is started, so the request goes unanswered and the failure text is expected.
        Const url = "http://127.0.0.1:18765/"
        Environment.SetEnvironmentVariable("WT_UPDATE_URL", url & "version.txt")
        Using listener As New HttpListener(), f = OpenForm()
            If served IsNot Nothing Then
                listener.Prefixes.Add(url)
                listener.Start()
                listener.BeginGetContext(
                    Sub(ar)
                        Dim context = listener.EndGetContext(ar)
                        ' The version is sent with a trailing line feed, so "2.3.1" must still be
                        ' compared as equal to the running version that the about test also
                        ' expects.
                        Dim body = Text.Encoding.ASCII.GetBytes(served & vbLf)
                        context.Response.OutputStream.Write(body, 0, body.Length)
                        context.Response.Close()
                    End Sub, Nothing)
            End If
            Dim seen = Answer(DialogResult.No)
            Click(f, f.BtnCheckUpdate)
            Assert.Contains(expected, seen.Single())
        End Using
    End Sub

End Class
