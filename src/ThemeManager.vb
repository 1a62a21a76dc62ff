Imports System.Text.Json

''' <summary>
''' Manages the application's colour themes, "Light" and "Dark".
'''
''' The chosen theme is saved beside the language preference in:
'''   %LocalAppData%\WindowsTweaker\theme.json   ({ "theme": "dark" })
'''
''' Usage:
'''   ThemeManager.Load(Nothing)   ' the saved theme, or light
'''   ThemeManager.Apply(form)
''' </summary>
Public Module ThemeManager

    Private Const ThemeFileName As String = "theme.json"

    Private ReadOnly DarkBack As Color = Color.FromArgb(32, 32, 32)
    Private ReadOnly DarkInput As Color = Color.FromArgb(45, 45, 48)
    Private ReadOnly DarkText As Color = Color.Gainsboro

    Private _current As String = "light"

    ''' <summary>The current theme's lower-case name ("light" or "dark").</summary>
    Public ReadOnly Property Current As String
        Get
            Return _current
        End Get
    End Property

    ''' <summary>The theme names the combo lists.</summary>
    Public Function GetThemes() As String()
        Return {"Light", "Dark"}
    End Function

    ''' <summary>Returns the full path to the theme.json file.</summary>
    Private Function ThemeFile() As String
        Return Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "WindowsTweaker", ThemeFileName)
    End Function

    ''' <summary>
    ''' Load(Nothing) takes the saved theme; Load(name) makes that theme current and saves it.
    ''' A missing, unreadable or unknown theme gives light.
    ''' </summary>
    Public Sub Load(name As String)
        Try
            If name Is Nothing Then
                name = JsonSerializer.Deserialize(Of Dictionary(Of String, String))(File.ReadAllText(ThemeFile()))("theme")
            Else
                Directory.CreateDirectory(Path.GetDirectoryName(ThemeFile()))
                File.WriteAllText(ThemeFile(), JsonSerializer.Serialize(New Dictionary(Of String, String) From {{"theme", name.ToLowerInvariant()}}))
            End If
        Catch
        End Try
        _current = If(String.Equals(name, "dark", StringComparison.OrdinalIgnoreCase), "dark", "light")
    End Sub

    ''' <summary>
    ''' Colours the form and all its controls for the current theme, and redraws it so the
    ''' owner-drawn tab captions take their pages' new colours.
    ''' </summary>
    Public Sub Apply(form As Form)
        Dim dark = (_current = "dark")
        form.BackColor = If(dark, DarkBack, SystemColors.Control)
        form.ForeColor = If(dark, DarkText, SystemColors.ControlText)
        ApplyToControls(form, dark)
        form.Invalidate(True)
    End Sub

    ''' <summary>Recursively colours a control's children: input controls in window colours.</summary>
    Private Sub ApplyToControls(parent As Control, dark As Boolean)
        For Each ctrl As Control In parent.Controls
            ' The Output Log keeps its console colours in both themes.
            If TypeOf ctrl Is RichTextBox Then Continue For
            Dim input = TypeOf ctrl Is TextBoxBase OrElse TypeOf ctrl Is ListView OrElse TypeOf ctrl Is ComboBox
            ctrl.BackColor = If(dark, If(input, DarkInput, DarkBack), If(input, SystemColors.Window, SystemColors.Control))
            ctrl.ForeColor = If(dark, DarkText, If(input, SystemColors.WindowText, SystemColors.ControlText))
            If ctrl.HasChildren Then ApplyToControls(ctrl, dark)
        Next
    End Sub

End Module
