Imports System.Globalization
Imports System.IO
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Threading

''' <summary>
''' Manages the application's multi-language UI system
''' using JSON language files stored in the Lang\ folder.
'''
''' File structure:
'''   Lang/
'''     en.json       -- English (default fallback)
'''
''' JSON format:
'''   {
'''     "meta": { "code": "en", "language": "English" },
'''     "ui": { "btnDefault": "Default", ... }
'''   }
'''
''' The active language preference is saved in:
'''   %LocalAppData%\WindowsTweaker\settings.json
'''
''' Usage:
'''   LanguageManager.LoadLanguage()
'''   Dim text = LanguageManager.Tr("ui.btnDefault")   ' => "Default"
''' </summary>
Public Module LanguageManager

    ''' <summary>
    ''' Resolved against the application base directory, not the working directory.
    ''' </summary>
    Private Const LangFolder As String = "Lang"
    Private Const SettingsFileName As String = "settings.json"

    ''' <summary>Flattened language dictionary: "ui.btnDefault" => "Default"</summary>
    Private LangData As Dictionary(Of String, String)

    Private _loaded As Boolean = False
    Private _currentCode As String = "en"

    ''' <summary>The currently loaded language code (e.g. "en").</summary>
    Public ReadOnly Property CurrentCode As String
        Get
            Return _currentCode
        End Get
    End Property

    ''' <summary>Whether a language file has been successfully loaded.</summary>
    Public ReadOnly Property IsLoaded As Boolean
        Get
            Return _loaded
        End Get
    End Property

    ''' <summary>
    ''' Returns the path to the user settings directory:
    '''   %LocalAppData%\WindowsTweaker
    ''' </summary>
    Private Function SettingsDir() As String
        Return Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "WindowsTweaker")
    End Function

    ''' <summary>Returns the full path to the settings.json file.</summary>
    Private Function SettingsFile() As String
        Return Path.Combine(SettingsDir(), SettingsFileName)
    End Function

    ''' <summary>
    ''' Saves the selected language code to the user settings file.
    ''' This persists the language preference across app restarts.
    ''' </summary>
    Public Sub SaveLanguagePreference(code As String)
        ' Any IO or serialization failure is swallowed, and the caller is not told whether the
        ' preference was saved.
        Try
            Dim dir = SettingsDir()
            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

            Dim settings = New SettingsData With {
                .Language = code
            }
            Dim json = JsonSerializer.Serialize(settings, New JsonSerializerOptions With {
                .WriteIndented = True
            })
            File.WriteAllText(SettingsFile(), json)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads the user's saved language preference from settings.json.
    ''' Returns Nothing if no preference exists or the file is invalid.
    ''' </summary>
    Public Function LoadLanguagePreference() As String
        ' A missing or malformed file, or an empty language value, all return Nothing, so
        ' LoadLanguage moves on to the system culture.
        Try
            Dim path = SettingsFile()
            If File.Exists(path) Then
                Dim json = File.ReadAllText(path)
                Dim settings = JsonSerializer.Deserialize(Of SettingsData)(json)
                If settings IsNot Nothing AndAlso Not String.IsNullOrEmpty(settings.Language) Then
                    Return settings.Language
                End If
            End If
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Scans the Lang\ folder and returns a list of available languages.
    ''' Each entry is a ValueTuple(Of String code, String displayName).
    ''' </summary>
    Public Function GetAvailableLanguages() As List(Of (code As String, name As String))
        Dim result As New List(Of (code As String, name As String))

        Try
            Dim baseDir = AppDomain.CurrentDomain.BaseDirectory
            Dim langDir = Path.Combine(baseDir, LangFolder)

            If Not Directory.Exists(langDir) Then
                Return result
            End If

            ' The order of the list follows GetFiles, which is not sorted here. Two files sharing
            ' a code are both listed.
            Dim files = Directory.GetFiles(langDir, "*.json")

            For Each filePath In files
                Try
                    Dim json = File.ReadAllText(filePath)
                    ' Quick extraction of meta fields for listing
                    Dim doc = JsonSerializer.Deserialize(Of Dictionary(Of String, JsonElement))(json)
                    ' A meta value that is not an object, or that lacks a string code or language,
                    ' makes GetProperty or GetString throw. The inner Catch then skips only that
                    ' file.
                    If doc IsNot Nothing AndAlso doc.ContainsKey("meta") Then
                        Dim metaElem = doc("meta")
                        Dim code = metaElem.GetProperty("code").GetString()
                        Dim name = metaElem.GetProperty("language").GetString()
                        ' Entries with an empty code or display name are left out.
                        If Not String.IsNullOrEmpty(code) AndAlso Not String.IsNullOrEmpty(name) Then
                            result.Add((code, name))
                        End If
                    End If
                Catch
                    ' Skip invalid JSON files
                End Try
            Next
        Catch
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads a language file by its code (e.g. "en").
    ''' Falls back to the user's saved preference, then to the
    ''' system's culture, then finally falls back to en.json.
    ''' Returns True if the language was loaded successfully.
    ''' </summary>
    Public Function LoadLanguage(Optional code As String = Nothing) As Boolean
        Try
            ' Determine which language to load (priority order):
            '   1. Explicit code parameter
            '   2. Saved user preference
            '   3. System culture
            '   4. Fallback to "en"
            If code Is Nothing Then
                Dim saved = LoadLanguagePreference()
                If saved IsNot Nothing Then
                    code = saved
                Else
                    Dim culture = Thread.CurrentThread.CurrentUICulture
                    ' The invariant culture has an empty name, so no file matches and the length
                    ' check below sends it to English.
                    code = culture.Name  ' e.g. "tr-TR", "en-US"
                End If
            End If

            Dim baseDir = AppDomain.CurrentDomain.BaseDirectory
            Dim langDir = Path.Combine(baseDir, LangFolder)
            Dim filePath = Path.Combine(langDir, $"{code}.json")

            ' If the requested language file doesn't exist, try fallbacks
            If Not File.Exists(filePath) Then
                ' If full code doesn't match (e.g. "tr-TR"), try language part ("tr")
                If code.Length > 2 Then
                    Dim langOnly As String
                    Try
                        langOnly = New CultureInfo(code).TwoLetterISOLanguageName
                    Catch
                        langOnly = code.Substring(0, 2)
                    End Try
                    filePath = Path.Combine(langDir, $"{langOnly}.json")
                    If File.Exists(filePath) Then
                        code = langOnly
                    Else
                        ' Final fallback to English
                        filePath = Path.Combine(langDir, "en.json")
                        code = "en"
                    End If
                Else
                    ' Final fallback to English
                    filePath = Path.Combine(langDir, "en.json")
                    code = "en"
                End If
            End If

            ' This is reached only when en.json is also missing.
            If Not File.Exists(filePath) Then
                _loaded = False
                Return False
            End If

            Dim json = File.ReadAllText(filePath)
            Dim doc = JsonSerializer.Deserialize(Of Dictionary(Of String, JsonElement))(json)

            ' A file holding only null deserializes to Nothing, and this path leaves _loaded
            ' untouched, so a language that was loaded earlier stays active.
            If doc Is Nothing Then
                Return False
            End If

            ' Flatten the nested JSON into a dictionary: "ui.btnDefault" => "Default"
            LangData = New Dictionary(Of String, String)()
            FlattenJson("", doc, LangData)

            ' This stores the code actually loaded after fallback, not the one requested. For
            ' example, a request for "tr-TR" can end up as "tr" or "en". The preference file is
            ' not written here.
            _currentCode = code
            _loaded = True
            Return True
        Catch
            ' Malformed JSON or unreadable files end up here. Because _loaded is cleared, Tr and
            ' ApplyUIText stop using any previously loaded dictionary.
            _loaded = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recursively flattens a nested JSON dictionary into dot-separated keys.
    ''' "ui" + {"btnDefault": "Default"} + output => output("ui.btnDefault") = "Default"
    ''' </summary>
    Private Sub FlattenJson(prefix As String, dict As Dictionary(Of String, JsonElement), output As Dictionary(Of String, String))
        For Each kvp In dict
            Dim key = If(String.IsNullOrEmpty(prefix), kvp.Key, $"{prefix}.{kvp.Key}")
            ' Arrays and null values produce no key, so Tr falls back to the derived text for
            ' them.
            Select Case kvp.Value.ValueKind
                Case JsonValueKind.String
                    ' Assignment rather than Add, so a dotted key such as "a.b" and a nested a
                    ' then b map to the same entry, and one overwrites the other instead of
                    ' throwing.
                    output(key) = kvp.Value.GetString()

                Case JsonValueKind.Object
                    Dim nested = JsonSerializer.Deserialize(Of Dictionary(Of String, JsonElement))(kvp.Value.GetRawText())
                    If nested IsNot Nothing Then
                        FlattenJson(key, nested, output)
                    End If

                Case JsonValueKind.Number,
                     JsonValueKind.True,
                     JsonValueKind.False
                    ' Numbers keep their raw JSON text, so 1.50 stays "1.50".
                    output(key) = kvp.Value.ToString()
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Translates a key to the current language text.
    ''' Supports {0}, {1}, ... format placeholders.
    ''' </summary>
    Public Function Tr(key As String, ParamArray args() As Object) As String
        ' Until a successful load, every key gets derived text.
        If Not _loaded OrElse LangData Is Nothing Then
            Return FallbackText(key)
        End If

        If LangData.ContainsKey(key) Then
            Dim text = LangData(key)
            If args IsNot Nothing AndAlso args.Length > 0 Then
                ' String.Format throws if the text has malformed braces or more placeholders than
                ' arguments. Without arguments, braces are returned as-is.
                Return String.Format(text, args)
            End If
            Return text
        End If

        Return FallbackText(key)
    End Function

    ''' <summary>Returns a reasonable display text from the last segment of a key.</summary>
    Private Function FallbackText(key As String) As String
        ' The window title has a fixed fallback so it stays readable when no file loads.
        If key = "app.title" Then
            Return "Windows Performance Tweaker 10/11"
        End If
        ' A key without dots is returned whole. "ui.btn_apply_all" gives "btn apply all". A
        ' Nothing key is not accepted here or in Tr.
        Dim parts = key.Split("."c)
        Dim last = parts(parts.Length - 1)
        Return last.Replace("_", " ")
    End Function

    ''' <summary>
    ''' Applies translations to UI control text properties using the
    ''' naming convention: Control.Name = "btnDefault" => reads key "ui.btnDefault".
    ''' Recursively processes all child controls.
    ''' </summary>
    Public Sub ApplyUIText(form As Form)
        ' When nothing is loaded, the designer text is kept rather than replaced by derived text.
        If Not _loaded Then Return
        ApplyTextToControl(form)
    End Sub

    ''' <summary>Recursively translates a control's Text and all child controls.</summary>
    Private Sub ApplyTextToControl(parent As Control)
        For Each ctrl As Control In parent.Controls
            Dim key = $"ui.{ctrl.Name}"
            If LangData IsNot Nothing AndAlso LangData.ContainsKey(key) Then
                ctrl.Text = LangData(key)
            End If

            ' Recurse into child containers, and into list views and status strips, whose
            ' columns and items are not child controls
            If ctrl.HasChildren OrElse TypeOf ctrl Is ListView OrElse TypeOf ctrl Is StatusStrip Then
                ApplyTextToControl(ctrl)
            End If
        Next

        ' Handle ListView columns (they have Text but are not Controls)
        If TypeOf parent Is ListView Then
            Dim lv = CType(parent, ListView)
            For Each col As ColumnHeader In lv.Columns
                ' Columns are keyed by index, for example "ui.lvTweaks.col_0", so reordering
                ' columns changes which text each column gets.
                Dim colKey = $"ui.{lv.Name}.col_{col.Index}"
                If LangData IsNot Nothing AndAlso LangData.ContainsKey(colKey) Then
                    col.Text = LangData(colKey)
                End If
            Next
        End If

        ' Handle form itself
        If TypeOf parent Is Form Then
            Dim f = CType(parent, Form)
            ' The form title comes from "app.title", not from "ui." plus the form name.
            Dim formKey = "app.title"
            If LangData IsNot Nothing AndAlso LangData.ContainsKey(formKey) Then
                f.Text = LangData(formKey)
            End If
        End If

        ' Handle status strip items separately (they're children of the strip, not the form)
        If TypeOf parent Is StatusStrip Then
            Dim ss = CType(parent, StatusStrip)
            ' Only top-level strip items are visited. Drop-down children are not.
            For Each item As ToolStripItem In ss.Items
                Dim itemKey = $"ui.{item.Name}"
                If LangData IsNot Nothing AndAlso LangData.ContainsKey(itemKey) Then
                    item.Text = LangData(itemKey)
                End If
            Next
        End If

        ' Handle TabPage titles
        If TypeOf parent Is TabControl Then
            Dim tc = CType(parent, TabControl)
            For Each tp As TabPage In tc.TabPages
                Dim tabKey = $"ui.{tp.Name}"
                If LangData IsNot Nothing AndAlso LangData.ContainsKey(tabKey) Then
                    tp.Text = LangData(tabKey)
                End If
            Next
        End If
    End Sub

    ''' <summary>Personal user settings data model.</summary>
    Private Class SettingsData
        ''' <summary>
        ''' An empty value here is treated as "no preference" when loading.
        ''' </summary>
        <JsonPropertyName("language")>
        Public Property Language As String = ""
    End Class

End Module
