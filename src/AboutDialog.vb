' Shows an about box with the version text and an optional logo, and offers buttons that share a
' fixed project address through the default browser, the mail client or the clipboard. The version
' passed to the constructor is stored and only displayed when the form loads.
Imports System.IO

Public Class AboutDialog
    Private Const PROJECT_URL As String = "https://github.com/yourusername/WindowsTweaker"
    Private ReadOnly _version As String

    Public Sub New(version As String)
        InitializeComponent()
        _version = version
    End Sub

    Private Sub AboutDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load logo
        Dim logoPath As String = Path.Combine(Application.StartupPath, "Resources\logo.png")
        If File.Exists(logoPath) Then
            ' Image.FromFile throws on unreadable or non-image files, so the picture box simply
            ' stays empty in that case.
            Try
                PicLogo.Image = Image.FromFile(logoPath)
            Catch
            End Try
        End If

        ' Runs before the version label is set, so the version text wins over anything this
        ' applies to that label.
        LanguageManager.ApplyUIText(Me)

        ' Set version text
        LblVersion.Text = $"v{_version}"
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Close()
    End Sub

    Private Sub BtnShareTwitter_Click(sender As Object, e As EventArgs) Handles BtnShareTwitter.Click
        ' Each value is escaped so spaces, colons and slashes cannot break the query string.
        Dim twitterUrl As String = $"https://twitter.com/intent/tweet?text={Uri.EscapeDataString("Check out Windows Performance Tweaker!")}&url={Uri.EscapeDataString(PROJECT_URL)}"
        ' UseShellExecute lets the shell open the address with its default handler instead of
        ' treating it as an executable.
        Process.Start(New ProcessStartInfo(twitterUrl) With {.UseShellExecute = True})
    End Sub

    Private Sub BtnShareFacebook_Click(sender As Object, e As EventArgs) Handles BtnShareFacebook.Click
        Dim facebookUrl As String = $"https://www.facebook.com/sharer/sharer.php?u={Uri.EscapeDataString(PROJECT_URL)}"
        Process.Start(New ProcessStartInfo(facebookUrl) With {.UseShellExecute = True})
    End Sub

    Private Sub BtnShareEmail_Click(sender As Object, e As EventArgs) Handles BtnShareEmail.Click
        Dim subject As String = Uri.EscapeDataString("Check out Windows Performance Tweaker!")
        ' The escaped vbCrLf pairs put the address two lines below the sentence in the mail body.
        Dim body As String = Uri.EscapeDataString($"I use Windows Performance Tweaker to optimize my system. Check it out:{vbCrLf}{vbCrLf}{PROJECT_URL}")
        Dim mailtoUrl As String = $"mailto:?subject={subject}&body={body}"
        Process.Start(New ProcessStartInfo(mailtoUrl) With {.UseShellExecute = True})
    End Sub

    Private Sub BtnShareCopyLink_Click(sender As Object, e As EventArgs) Handles BtnShareCopyLink.Click
        ' Clipboard access can fail while another process holds it, so the error is shown instead
        ' of thrown.
        Try
            Clipboard.SetText(PROJECT_URL)
            MessageBox.Show(LanguageManager.Tr("msg.link_copied"), LanguageManager.Tr("msg.link_copied_title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show($"{LanguageManager.Tr("msg.link_copy_failed")}: {ex.Message}", LanguageManager.Tr("msg.error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
