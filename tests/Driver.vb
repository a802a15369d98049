''' <summary>
''' Drives the program as a user does: the main window shown as Main shows it, modal dialogs
''' answered from a timer, documents and preferences written to disk beforehand.
''' </summary>
Public Module Driver

    Public ReadOnly PrefsFile As String = Path.Combine(Application.StartupPath, "Noterrific Prefs.xml")

    ' A document with nesting, icons, checked and expanded notes; A2 and B follow the deeper A1a.
    Public Const Sample As String = "<NoterrificDocument version=""0.5"" checkboxes=""Yes"" icons=""Yes"" uidx=""7"">" &
        "<NoteList><Note icon=""5"" name=""A"" uid=""1"" checked=""Yes"" expanded=""Yes"">" &
        "<Note icon=""0"" name=""A1"" uid=""2"" checked=""No"" expanded=""No""><Note name=""A1a"" uid=""3"" /></Note>" &
        "<Note name=""A2"" uid=""5"" /></Note><Note name=""B"" uid=""4"" /></NoteList>" &
        "<NoteContent><Content uid=""1"">alpha</Content><Content uid=""4"">beta</Content></NoteContent></NoterrificDocument>"

    ' What each answered dialog said: a message box's text, else the form's title.
    Public ReadOnly Said As New List(Of String)
    Private ReadOnly Steps As New Queue(Of Action(Of Form))
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Function Start(ParamArray args As String()) As NoteView
        Dim view As New NoteView()
        view.CommandLineArgs = args
        view.Show()
        Return view
    End Function

    ' Writes a file in a fresh temporary folder and returns its path.
    Public Function Doc(Optional xml As String = Sample) As String
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString(), "doc.ntn")
        Directory.CreateDirectory(Path.GetDirectoryName(name))
        File.WriteAllText(name, xml)
        Return name
    End Function

    ' The preferences file the program reads at start, from key and value pairs.
    Public Sub WritePrefs(ParamArray pairs As String())
        Dim xml As String = "<NoterrificPrefs>"
        For i As Integer = 0 To pairs.Length - 1 Step 2
            xml &= "<Value key=""" & pairs(i) & """ val=""" & pairs(i + 1) & """ />"
        Next
        File.WriteAllText(PrefsFile, xml & "</NoterrificPrefs>")
    End Sub

    ' The tree as text: "A(A1(A1a),A2),B".
    Public Function Titles(nodes As TreeNodeCollection) As String
        Return String.Join(",", nodes.Cast(Of TreeNode)().Select(
            Function(n) n.Text & If(n.Nodes.Count > 0, "(" & Titles(n.Nodes) & ")", "")))
    End Function

    ' Answers the next modal dialogs in order, each with one step.
    Public Sub Answer(ParamArray answers As Action(Of Form)())
        Said.Clear()
        Steps.Clear()
        For Each a As Action(Of Form) In answers
            Steps.Enqueue(a)
        Next
        Ticker.Stop()
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse Steps.Count = 0 Then Return
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Said.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
        Steps.Dequeue()(f)
    End Sub

    Public Function Press(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ' Types a name into an open or save dialog and clicks its Open or Save button.
    Public Function Choose(name As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox))(1).Text = name
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ' Titles a note in its Properties dialog and clicks Okay.
    Public Function Title(name As String) As Action(Of Form)
        Return Sub(f)
                   Dim props As Properties = f
                   props.Text_Name.Text = name
                   props.Btn_Okay.PerformClick()
               End Sub
    End Function

    ' Clicks a toolbar button by position, as the toolbar does.
    Public Sub Tool(view As NoteView, index As Integer)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(
            view.ToolBar, {New ToolBarButtonClickEventArgs(view.ToolBar.Buttons(index))})
    End Sub

    ' Whether the document counts as modified: Open File then asks to save first, else it shows
    ' the open dialog; either is cancelled.
    Public Function Modified(view As NoteView) As Boolean
        Answer(Press(DialogResult.Cancel))
        view.MMI_Open.PerformClick()
        Return Said(0) <> "Open"
    End Function

End Module

''' <summary>
''' Each test starts with no preferences file and leaves none, nor any window, behind.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        File.Delete(PrefsFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        File.Delete(PrefsFile)
    End Sub

End Class
