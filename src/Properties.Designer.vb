Partial Public Class Properties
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

    Friend WithEvents Scroll_Icons As System.Windows.Forms.HScrollBar
    Friend WithEvents Btn_Date As System.Windows.Forms.Button
    Friend WithEvents Text_Name As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Hilighter As System.Windows.Forms.Panel
    Friend WithEvents Lbl_Icon As System.Windows.Forms.Label
    Friend WithEvents Btn_Okay As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Scroll_Icons = New System.Windows.Forms.HScrollBar
        Me.Btn_Date = New System.Windows.Forms.Button
        Me.Text_Name = New System.Windows.Forms.TextBox
        Me.Lbl_Name = New System.Windows.Forms.Label
        Me.Hilighter = New System.Windows.Forms.Panel
        Me.Lbl_Icon = New System.Windows.Forms.Label
        Me.Btn_Okay = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Scroll_Icons
        '
        Me.Scroll_Icons.LargeChange = 12
        Me.Scroll_Icons.Location = New System.Drawing.Point(16, 112)
        Me.Scroll_Icons.Maximum = 68
        Me.Scroll_Icons.Name = "Scroll_Icons"
        Me.Scroll_Icons.Size = New System.Drawing.Size(200, 13)
        Me.Scroll_Icons.TabIndex = 3
        '
        'Btn_Date
        '
        Me.Btn_Date.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Btn_Date.Location = New System.Drawing.Point(192, 37)
        Me.Btn_Date.Name = "Btn_Date"
        Me.Btn_Date.Size = New System.Drawing.Size(24, 22)
        Me.Btn_Date.TabIndex = 2
        Me.Btn_Date.Text = "D"
        '
        'Text_Name
        '
        Me.Text_Name.Location = New System.Drawing.Point(16, 37)
        Me.Text_Name.Name = "Text_Name"
        Me.Text_Name.Size = New System.Drawing.Size(177, 20)
        Me.Text_Name.TabIndex = 1
        Me.Text_Name.Text = ""
        '
        'Lbl_Name
        '
        Me.Lbl_Name.Location = New System.Drawing.Point(16, 16)
        Me.Lbl_Name.Name = "Lbl_Name"
        Me.Lbl_Name.Size = New System.Drawing.Size(64, 16)
        Me.Lbl_Name.TabIndex = 9
        Me.Lbl_Name.Text = "Note Title:"
        '
        'Hilighter
        '
        Me.Hilighter.BackColor = System.Drawing.Color.ForestGreen
        Me.Hilighter.Location = New System.Drawing.Point(0, 0)
        Me.Hilighter.Name = "Hilighter"
        Me.Hilighter.Size = New System.Drawing.Size(20, 20)
        Me.Hilighter.TabIndex = 10
        Me.Hilighter.Visible = False
        '
        'Lbl_Icon
        '
        Me.Lbl_Icon.Location = New System.Drawing.Point(16, 66)
        Me.Lbl_Icon.Name = "Lbl_Icon"
        Me.Lbl_Icon.Size = New System.Drawing.Size(64, 16)
        Me.Lbl_Icon.TabIndex = 11
        Me.Lbl_Icon.Text = "Note Icon:"
        '
        'Btn_Okay
        '
        Me.Btn_Okay.Location = New System.Drawing.Point(144, 152)
        Me.Btn_Okay.Name = "Btn_Okay"
        Me.Btn_Okay.TabIndex = 4
        Me.Btn_Okay.Text = "Okay"
        '
        'Properties
        '
        Me.AcceptButton = Me.Btn_Okay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(238, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_Okay)
        Me.Controls.Add(Me.Scroll_Icons)
        Me.Controls.Add(Me.Btn_Date)
        Me.Controls.Add(Me.Text_Name)
        Me.Controls.Add(Me.Lbl_Name)
        Me.Controls.Add(Me.Hilighter)
        Me.Controls.Add(Me.Lbl_Icon)
        Me.MaximumSize = New System.Drawing.Size(246, 216)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(246, 216)
        Me.Name = "Properties"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Properties"
        Me.ResumeLayout(False)

    End Sub

End Class
