Imports System.Reflection

'Drives frmMain as a user would: under Mono each dialog is a form in Application.OpenForms,
'answered here from a timer that ticks inside the dialog's own message loop.
Module Ui

    Function Shown() As EaGLeCheck2.frmMain
        'as on a desktop: a file dialog with no folder of its own starts at the Desktop folder,
        'and DB Compare keeps its working copies in the application data folder
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        Dim f As New EaGLeCheck2.frmMain()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    'Runs act, answering the dialogs it opens in turn; returns the titles of the dialogs answered
    Function Run(ByVal act As Action, ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim done As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        Dim ticks As Integer = 0
        AddHandler t.Tick, Sub()
                               ticks += 1
                               For Each o As Form In Application.OpenForms
                                   'after 20 seconds every dialog still open is closed, so that a test fails rather than hangs
                                   If TypeOf o IsNot EaGLeCheck2.frmMain AndAlso o.Visible AndAlso ticks > 200 Then
                                       o.Close()
                                       Exit For
                                   ElseIf TypeOf o IsNot EaGLeCheck2.frmMain AndAlso o.Visible AndAlso Not done.Contains(o) Then
                                       done.Add(o)
                                       seen.Add(o.Text)
                                       'a dialog past those expected is closed, and shows in what is returned
                                       If seen.Count > answers.Length Then o.Close() Else answers(seen.Count - 1)(o)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Stop()
        End Try
        Return seen
    End Function

    Function Press(ByVal button As String) As Action(Of Form)
        Return Sub(dlg) Find(Of Button)(dlg, button).PerformClick()
    End Function

    'Types into a file dialog's name box (quoted names for several files), then Open or Save
    Function Pick(ByVal ParamArray paths() As String) As Action(Of Form)
        Return Sub(dlg)
                   dlg.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = If(paths.Length = 1, paths(0), """" & String.Join(""" """, paths) & """")
                   dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    'Answers an InputBox
    Function Enter(ByVal text As String) As Action(Of Form)
        Return Sub(dlg)
                   dlg.Controls.OfType(Of TextBox)().First().Text = text
                   Find(Of Button)(dlg, "OK").PerformClick()
               End Sub
    End Function

    Function Find(Of T As Control)(ByVal dlg As Form, ByVal text As String) As T
        Return dlg.Controls.OfType(Of T)().First(Function(c) c.Text = text)
    End Function

    'Calls one of the form's own event handlers, as the control's event does
    Sub Raise(ByVal f As Form, ByVal handler As String, ByVal e As EventArgs)
        f.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {f, e})
    End Sub

    Function Dropped(ByVal ParamArray paths() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
    End Function

    'A fresh folder with the given files (relative names, "sub/c.txt" in a subfolder) and contents
    Function Tree(ByVal ParamArray files() As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        For i As Integer = 0 To files.Length - 1 Step 2
            Dim p As String = Path.Combine(dir, files(i))
            Directory.CreateDirectory(Path.GetDirectoryName(p))
            File.WriteAllText(p, files(i + 1))
        Next
        Return dir
    End Function

    'Holds a file open so that no one else can read it
    Function Locked(ByVal dir As String, ByVal name As String) As FileStream
        Return New FileStream(Path.Combine(dir, name), FileMode.Open, FileAccess.Read, FileShare.None)
    End Function

    'Rows of the signature list as "name type signature"
    Function Rows(ByVal f As EaGLeCheck2.frmMain) As List(Of String)
        Return f.lstSigs.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(2).Text).ToList()
    End Function
End Module
