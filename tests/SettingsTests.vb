''' <summary>
''' Checks the settings dialog, the About box, the Prefs store and the file association written at
''' start. The settings test answers PrefWin inside its modal step, so it can read the controls and
''' the tree while the dialog is still open.
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    <Fact>
    Public Sub SettingsShowStoredValuesAndApplyChanges()
        WritePrefs("TreeLines", "Yes", "SmallListFont", "No", "OnLaunchAction", "EmptyFile")
        Dim view = Start()
        Dim shown As Boolean() = Nothing
        Dim atOnce As Boolean
        Answer(Sub(f)
                   Dim settings As PrefWin = f
                   ' EmptyFile shows as the new-file radio button being checked.
                   shown = {settings.Check_Lines.Checked, settings.Check_ListFont.Checked, settings.Radio_NewFile.Checked}
                   settings.Check_Lines.Checked = False
                   settings.Check_ListFont.Checked = True
                   settings.Check_NoteFont.Checked = True
                   settings.Radio_OpenFile.Checked = True
                   ' As a click does: under Mono setting Checked raises no CheckStateChanged.
                   settings.Check_Checks.CheckState = CheckState.Checked
                   settings.Check_Icons.CheckState = CheckState.Unchecked
                   ' The checkbox and icon changes reach the tree before Okay is pressed.
                   atOnce = view.NoteList.CheckBoxes AndAlso view.NoteList.ImageList Is Nothing
                   settings.Btn_Okay.PerformClick()
               End Sub)
        view.MMI_Settings.PerformClick()
        Assert.Equal({True, False, True}, shown)
        Assert.True(atOnce)
        Assert.False(view.NoteList.ShowLines)
        ' Choosing small fonts sets both the list and the preview to 8 points.
        Assert.Equal({8.0F, 8.0F}, {view.NoteList.Font.Size, view.NotePreview.Font.Size})
        ' The option changes left the document modified, so No answers the save prompt and the
        ' window closes; the stored values are then read back from the file.
        Answer(Press(DialogResult.No))
        view.Close()
        Dim stored As New Prefs()
        Assert.Equal({"No", "Yes", "Yes", "OpenFile"}, {"TreeLines", "SmallListFont", "SmallNoteFont", "OnLaunchAction"}.Select(Function(k) stored.GetVal(k, "")))
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndCopyright()
        Dim view = Start()
        Answer(Press(DialogResult.OK))
        view.MMI_About.PerformClick()
        Assert.Equal({"Noterrific v0.53" & vbCrLf & "Copyright (C) 2004 Alex Sample"}, Said)
    End Sub

    <Fact>
    Public Sub PreferencesStartFromDefaultsAndAreWrittenAndReadBack()
        Dim prefs As New Prefs()
        ' With no file, the first GetVal keeps its default, so a later call with another default
        ' still returns Yes, and WritePrefs writes both values.
        Assert.Equal("Yes", prefs.GetVal("TreeLines", "Yes"))
        Assert.Equal("Yes", prefs.GetVal("TreeLines", "No"))
        prefs.SetVal("SmallListFont", "Yes")
        prefs.WritePrefs()
        prefs = New Prefs()
        Assert.Equal({"Yes", "Yes"}, {prefs.GetVal("TreeLines", "No"), prefs.GetVal("SmallListFont", "No")})
    End Sub

    <Fact>
    Public Sub PreferencesSkipAValueLackingAnAttribute()
        ' The entries lacking key or val are skipped, so TreeLines falls back to its default Yes.
        File.WriteAllText(PrefsFile, "<NoterrificPrefs><Value key=""TreeLines"" /><Value val=""No"" /><Value key=""SmallListFont"" val=""Yes"" /></NoterrificPrefs>")
        Dim prefs As New Prefs()
        Assert.Equal({"Yes", "Yes"}, {prefs.GetVal("TreeLines", "Yes"), prefs.GetVal("SmallListFont", "No")})
    End Sub

    <Fact>
    Public Sub EachStartRegistersTheNtnAssociation()
        ' The class key is deleted without failing when it is absent, so the checks below show
        ' that Start writes the association.
        Registry.ClassesRoot.DeleteSubKeyTree("ntnfile", False)
        Start()
        Assert.Equal("ntnfile", Registry.ClassesRoot.OpenSubKey(".ntn").GetValue(Nothing))
        Dim command As RegistryKey = Registry.ClassesRoot.OpenSubKey("ntnfile\shell\open\command")
        ' The open command quotes both the executable path and the %1 file argument.
        Assert.Equal("""" & Application.ExecutablePath & """ ""%1""", command.GetValue(Nothing))
    End Sub

End Class
