Partial Public Class PrefWin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Radio_OpenFile As System.Windows.Forms.RadioButton
    Friend WithEvents Radio_NewFile As System.Windows.Forms.RadioButton
    Friend WithEvents Radio_LastFile As System.Windows.Forms.RadioButton
    Friend WithEvents Lbl_OnLaunch As System.Windows.Forms.Label
    Friend WithEvents Check_NoteFont As System.Windows.Forms.CheckBox
    Friend WithEvents Check_ListFont As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Lines As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Icons As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Checks As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl_Settings As System.Windows.Forms.Label
    Friend WithEvents Btn_Okay As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Radio_OpenFile = New System.Windows.Forms.RadioButton
        Me.Radio_NewFile = New System.Windows.Forms.RadioButton
        Me.Radio_LastFile = New System.Windows.Forms.RadioButton
        Me.Lbl_OnLaunch = New System.Windows.Forms.Label
        Me.Check_NoteFont = New System.Windows.Forms.CheckBox
        Me.Check_ListFont = New System.Windows.Forms.CheckBox
        Me.Check_Lines = New System.Windows.Forms.CheckBox
        Me.Check_Icons = New System.Windows.Forms.CheckBox
        Me.Check_Checks = New System.Windows.Forms.CheckBox
        Me.Lbl_Settings = New System.Windows.Forms.Label
        Me.Btn_Okay = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Radio_OpenFile
        '
        Me.Radio_OpenFile.Location = New System.Drawing.Point(24, 192)
        Me.Radio_OpenFile.Name = "Radio_OpenFile"
        Me.Radio_OpenFile.Size = New System.Drawing.Size(176, 20)
        Me.Radio_OpenFile.TabIndex = 7
        Me.Radio_OpenFile.Text = "Show open file dialog"
        '
        'Radio_NewFile
        '
        Me.Radio_NewFile.Location = New System.Drawing.Point(24, 168)
        Me.Radio_NewFile.Name = "Radio_NewFile"
        Me.Radio_NewFile.Size = New System.Drawing.Size(176, 20)
        Me.Radio_NewFile.TabIndex = 6
        Me.Radio_NewFile.Text = "Start with empty document"
        '
        'Radio_LastFile
        '
        Me.Radio_LastFile.Location = New System.Drawing.Point(24, 144)
        Me.Radio_LastFile.Name = "Radio_LastFile"
        Me.Radio_LastFile.Size = New System.Drawing.Size(176, 20)
        Me.Radio_LastFile.TabIndex = 6
        Me.Radio_LastFile.Text = "Auto-open most recent file"
        '
        'Lbl_OnLaunch
        '
        Me.Lbl_OnLaunch.Location = New System.Drawing.Point(16, 120)
        Me.Lbl_OnLaunch.Name = "Lbl_OnLaunch"
        Me.Lbl_OnLaunch.Size = New System.Drawing.Size(120, 16)
        Me.Lbl_OnLaunch.TabIndex = 13
        Me.Lbl_OnLaunch.Text = "On program launch:"
        '
        'Check_NoteFont
        '
        Me.Check_NoteFont.Location = New System.Drawing.Point(24, 88)
        Me.Check_NoteFont.Name = "Check_NoteFont"
        Me.Check_NoteFont.Size = New System.Drawing.Size(184, 20)
        Me.Check_NoteFont.TabIndex = 5
        Me.Check_NoteFont.Text = "Use smaller note display font"
        '
        'Check_ListFont
        '
        Me.Check_ListFont.Location = New System.Drawing.Point(24, 64)
        Me.Check_ListFont.Name = "Check_ListFont"
        Me.Check_ListFont.Size = New System.Drawing.Size(184, 20)
        Me.Check_ListFont.TabIndex = 4
        Me.Check_ListFont.Text = "Use smaller note list font"
        '
        'Check_Lines
        '
        Me.Check_Lines.Location = New System.Drawing.Point(24, 40)
        Me.Check_Lines.Name = "Check_Lines"
        Me.Check_Lines.Size = New System.Drawing.Size(184, 20)
        Me.Check_Lines.TabIndex = 3
        Me.Check_Lines.Text = "Display lines between notes"
        '
        'Check_Icons
        '
        Me.Check_Icons.Location = New System.Drawing.Point(232, 64)
        Me.Check_Icons.Name = "Check_Icons"
        Me.Check_Icons.Size = New System.Drawing.Size(176, 20)
        Me.Check_Icons.TabIndex = 2
        Me.Check_Icons.Text = "Display icons for notes"
        '
        'Check_Checks
        '
        Me.Check_Checks.Location = New System.Drawing.Point(232, 40)
        Me.Check_Checks.Name = "Check_Checks"
        Me.Check_Checks.Size = New System.Drawing.Size(176, 20)
        Me.Check_Checks.TabIndex = 1
        Me.Check_Checks.Text = "Display checkboxes for notes"
        '
        'Lbl_Settings
        '
        Me.Lbl_Settings.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Settings.Location = New System.Drawing.Point(16, 16)
        Me.Lbl_Settings.Name = "Lbl_Settings"
        Me.Lbl_Settings.Size = New System.Drawing.Size(120, 16)
        Me.Lbl_Settings.TabIndex = 19
        Me.Lbl_Settings.Text = "Program Settings"
        '
        'Btn_Okay
        '
        Me.Btn_Okay.Location = New System.Drawing.Point(336, 200)
        Me.Btn_Okay.Name = "Btn_Okay"
        Me.Btn_Okay.TabIndex = 8
        Me.Btn_Okay.Text = "Okay"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(216, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Document Settings"
        '
        'PrefWin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(416, 229)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Btn_Okay)
        Me.Controls.Add(Me.Radio_OpenFile)
        Me.Controls.Add(Me.Radio_NewFile)
        Me.Controls.Add(Me.Radio_LastFile)
        Me.Controls.Add(Me.Lbl_OnLaunch)
        Me.Controls.Add(Me.Check_NoteFont)
        Me.Controls.Add(Me.Check_ListFont)
        Me.Controls.Add(Me.Check_Lines)
        Me.Controls.Add(Me.Check_Icons)
        Me.Controls.Add(Me.Check_Checks)
        Me.Controls.Add(Me.Lbl_Settings)
        Me.Name = "PrefWin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub

End Class
