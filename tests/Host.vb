<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: Form1 opened as Program opens it, clicks as a user makes them, and
''' answers to the modal dialogs a click opens. Run through stubs/windows-host.sh.
''' </summary>
Module Host

    ''' <summary>Opens Form1 as Program.Main does, with the given command line.</summary>
    Function OpenForm(ParamArray args() As String) As Form1
        Form1.StartupArgs = args
        Dim f = New Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Shows the control's tab, then clicks it.</summary>
    Sub Click(f As Form1, button As Button)
        Dim page = button.Parent
        While TypeOf page IsNot TabPage
            page = page.Parent
        End While
        f.TabControl1.SelectedTab = page
        Application.DoEvents()
        button.PerformClick()
        Application.DoEvents()
    End Sub

    Private _answering As Timer

    ''' <summary>
    ''' Answers every modal dialog that opens with the given result; the returned list collects
    ''' each dialog's caption, message and control texts. A file dialog is filled in by fill.
    ''' </summary>
    Function Answer(result As DialogResult, Optional fill As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        ' Only the latest call answers.
        _answering?.Dispose()
        _answering = New Timer With {.Interval = 100}
        AddHandler _answering.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToList()
                    Dim message = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    seen.Add(dialog.Text & ": " & If(message?.GetValue(dialog), "") & " " & String.Join(" ", dialog.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                    If fill Is Nothing Then dialog.DialogResult = result Else fill(dialog)
                Next
            End Sub
        _answering.Start()
        Return seen
    End Function

    ''' <summary>A control and every control inside it.</summary>
    Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return {parent}.Concat(parent.Controls.Cast(Of Control)().SelectMany(AddressOf Descendants))
    End Function

    ''' <summary>Sets (or, with Nothing, deletes) a value in the sandbox registry.</summary>
    Sub SetValue(hive As RegistryKey, key As String, name As String, value As Object)
        Using k = hive.CreateSubKey(key)
            If value Is Nothing Then k.DeleteValue(name, False) Else k.SetValue(name, value)
        End Using
    End Sub

End Module
