Public Class PrefWin

    Dim prefHandler As Prefs
    Private mwin As NoteView
    Dim ignoreChanges As Boolean    'a lazy hack -- when the window is first populated (from a call to Populate), events
                                    'are fired to update the NoteView once for every control in the Pref window.  Because
                                    'NoteView tries to fire a save event and repaint each time, this causes weirdness and
                                    'inefficiency.  So, ignoreChanges is set to true once a populate event occurs, to
                                    'disable note firing.

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property MainWindow() As NoteView
        Get
            Return mwin
        End Get
        Set(ByVal Value As NoteView)
            mwin = Value
        End Set
    End Property

    ''' <summary>
    ''' MainWindow must be set first. This must run before the form closes, since Closing writes
    ''' through prefHandler.
    ''' </summary>
    Public Sub populate(ByVal ph As Prefs)

        prefHandler = ph

        ' Setting Checked raises CheckStateChanged. The flag stops the handlers pushing back
        ' values MainWindow already has.
        ignoreChanges = True

        Check_Checks.Checked = MainWindow.DocCheckboxes
        Check_Icons.Checked = MainWindow.DocIcons

        ' Only the two document checkboxes are guarded; the preference checkboxes below have no
        ' change handlers.
        ignoreChanges = False

        'Set the state of the tree lines checkbox from saved preference value.
        If prefHandler.GetVal("TreeLines", "Yes") = "Yes" Then Check_Lines.Checked = True

        'The default is "No" instead of "Yes" because "-is better"  And we have to provide a default value anyway.
        If prefHandler.GetVal("SmallListFont", "No") = "Yes" Then Check_ListFont.Checked = True
        ' These boxes are only ever set, never cleared, so they rely on starting unchecked.
        If prefHandler.GetVal("SmallNoteFont", "No") = "Yes" Then Check_NoteFont.Checked = True

        ' An unknown value checks no radio button. Closing then skips OnLaunchAction and the
        ' stored value is kept.
        Dim launchAction As String = prefHandler.GetVal("OnLaunchAction", "OpenLast")

        If launchAction = "OpenLast" Then

            Me.Radio_LastFile.Checked = True

        ElseIf launchAction = "EmptyFile" Then

            Me.Radio_NewFile.Checked = True

        ElseIf launchAction = "OpenFile" Then

            Me.Radio_OpenFile.Checked = True

        End If

    End Sub

    'This is the document save prefrence function.  The preference settings are saved when Prefwin closes.  If this is ever
    'made separate thing and able to be deployed as a separate form, there had better be a save button. I is a big 
    'stoopid if you ever loose your settings :)  Not that you would ever have anything to do with stupid software like that.
    'Okay, enough of that.

    Public Sub PrefWin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' This updates the table in memory only; nothing in this class calls WritePrefs.
        If Me.Check_Lines.Checked Then
            prefHandler.SetVal("TreeLines", "Yes")
        Else
            prefHandler.SetVal("TreeLines", "No")
        End If

        If Me.Check_ListFont.Checked Then
            prefHandler.SetVal("SmallListFont", "Yes")
        Else
            prefHandler.SetVal("SmallListFont", "No")
        End If

        If Me.Check_NoteFont.Checked Then
            prefHandler.SetVal("SmallNoteFont", "Yes")
        Else
            prefHandler.SetVal("SmallNoteFont", "No")
        End If

        'PREFERENCES

        If Me.Radio_LastFile.Checked Then
            prefHandler.SetVal("OnLaunchAction", "OpenLast")
        ElseIf Me.Radio_NewFile.Checked Then
            prefHandler.SetVal("OnLaunchAction", "EmptyFile")
        ElseIf Me.Radio_OpenFile.Checked Then
            prefHandler.SetVal("OnLaunchAction", "OpenFile")
        End If

        ' Runs after every SetVal above, so the table already holds this dialog's values.
        MainWindow.ActOnPrefSettings()

    End Sub

    ''' <summary>
    ''' Document checkboxes apply straight to MainWindow and are not stored through Prefs here.
    ''' </summary>
    Private Sub Check_Checks_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check_Checks.CheckStateChanged
        If Not Me.ignoreChanges Then
            MainWindow.DocCheckboxes = Check_Checks.Checked
        End If
    End Sub

    Private Sub Check_Icons_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check_Icons.CheckStateChanged
        If Not Me.ignoreChanges Then
            MainWindow.DocIcons = Check_Icons.Checked
        End If
    End Sub

    Private Sub Btn_Okay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Okay.Click
        ' Closing stores the settings. With no control box, this button is the visible way to
        ' close the form.
        Me.Close()
    End Sub


End Class
