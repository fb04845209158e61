<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits Form

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage6 As TabPage
    Friend Tab6_GrpArray(5) As GroupBox
    Friend MainForm_ButtonsListTab6(2) As Button
    Friend MainForm_RadioButtonListTab6(1) As RadioButton
    Friend WithEvents Combo6_1 As ComboBox
    Friend WithEvents Text6 As TextBox
    Friend WithEvents _Opt6_3_0 As RadioButton
    Friend WithEvents _Opt6_3_1 As RadioButton
    Friend _Label6_3_0 As Label
    Friend WithEvents _HScroll6_0 As HScrollBar
    Friend WithEvents _Label6_3_2 As Label
    Friend _Label6_3_1 As Label
    Friend WithEvents Combo6_2 As ComboBox
    Friend WithEvents _Opt6_4_0 As RadioButton
    Friend WithEvents _Opt6_4_1 As RadioButton
    Friend WithEvents _Cmd6_4 As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TabControl1 = New TabControl()
        Me.TabPage6 = New TabPage()
        Me.Tab6_GrpArray(0) = New GroupBox()
        Me.Tab6_GrpArray(1) = New GroupBox()
        Me.Tab6_GrpArray(2) = New GroupBox()
        Me.Tab6_GrpArray(3) = New GroupBox()
        Me.Tab6_GrpArray(4) = New GroupBox()
        Me.Tab6_GrpArray(5) = New GroupBox()
        Me.MainForm_ButtonsListTab6(0) = New Button()
        Me.MainForm_ButtonsListTab6(1) = New Button()
        Me.MainForm_ButtonsListTab6(2) = New Button()
        Me.MainForm_RadioButtonListTab6(0) = New RadioButton()
        Me.MainForm_RadioButtonListTab6(1) = New RadioButton()
        Me.Combo6_1 = New ComboBox()
        Me.Text6 = New TextBox()
        Me._Opt6_3_0 = New RadioButton()
        Me._Opt6_3_1 = New RadioButton()
        Me._Label6_3_0 = New Label()
        Me._HScroll6_0 = New HScrollBar()
        Me._Label6_3_2 = New Label()
        Me._Label6_3_1 = New Label()
        Me.Combo6_2 = New ComboBox()
        Me._Opt6_4_0 = New RadioButton()
        Me._Opt6_4_1 = New RadioButton()
        Me._Cmd6_4 = New Button()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Dock = DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Tab6_GrpArray(0))
        Me.TabPage6.Controls.Add(Me.Tab6_GrpArray(2))
        Me.TabPage6.Controls.Add(Me.Tab6_GrpArray(5))
        Me.TabPage6.Controls.Add(Me.Tab6_GrpArray(1))
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "Others"
        '
        'Tab6_GrpArray(0) Test Print
        '
        Me.Tab6_GrpArray(0).Controls.Add(Me.Combo6_1)
        Me.Tab6_GrpArray(0).Controls.Add(Me.MainForm_RadioButtonListTab6(0))
        Me.Tab6_GrpArray(0).Controls.Add(Me.MainForm_RadioButtonListTab6(1))
        Me.Tab6_GrpArray(0).Controls.Add(Me.MainForm_ButtonsListTab6(2))
        Me.Tab6_GrpArray(0).Location = New Point(8, 8)
        Me.Tab6_GrpArray(0).Size = New Size(440, 80)
        Me.Tab6_GrpArray(0).Text = "Test Print"
        '
        'Combo6_1
        '
        Me.Combo6_1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Combo6_1.Location = New Point(12, 20)
        Me.Combo6_1.Name = "Combo6_1"
        Me.Combo6_1.Size = New Size(300, 21)
        '
        'MainForm_RadioButtonListTab6
        '
        Me.MainForm_RadioButtonListTab6(0).Location = New Point(12, 48)
        Me.MainForm_RadioButtonListTab6(0).Size = New Size(100, 24)
        Me.MainForm_RadioButtonListTab6(0).Text = "Single Pass"
        Me.MainForm_RadioButtonListTab6(1).Location = New Point(120, 48)
        Me.MainForm_RadioButtonListTab6(1).Size = New Size(100, 24)
        Me.MainForm_RadioButtonListTab6(1).Text = "Both Pass"
        '
        'MainForm_ButtonsListTab6(2) Test Print
        '
        Me.MainForm_ButtonsListTab6(2).Location = New Point(330, 18)
        Me.MainForm_ButtonsListTab6(2).Size = New Size(96, 25)
        Me.MainForm_ButtonsListTab6(2).Text = "Test Print"
        '
        'Tab6_GrpArray(2) File Download
        '
        Me.Tab6_GrpArray(2).Controls.Add(Me.Text6)
        Me.Tab6_GrpArray(2).Controls.Add(Me.MainForm_ButtonsListTab6(1))
        Me.Tab6_GrpArray(2).Location = New Point(8, 96)
        Me.Tab6_GrpArray(2).Size = New Size(372, 60)
        Me.Tab6_GrpArray(2).Text = "File Download"
        '
        'Text6
        '
        Me.Text6.Location = New Point(12, 24)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New Size(244, 20)
        '
        'Tab6_GrpArray(5) File Select (admin only)
        '
        Me.Tab6_GrpArray(5).Controls.Add(Me.MainForm_ButtonsListTab6(0))
        Me.Tab6_GrpArray(5).Location = New Point(388, 96)
        Me.Tab6_GrpArray(5).Size = New Size(60, 60)
        Me.Tab6_GrpArray(5).Text = "Select"
        '
        'MainForm_ButtonsListTab6(0) File Select
        '
        Me.MainForm_ButtonsListTab6(0).Location = New Point(10, 22)
        Me.MainForm_ButtonsListTab6(0).Size = New Size(40, 25)
        Me.MainForm_ButtonsListTab6(0).Text = "..."
        '
        'MainForm_ButtonsListTab6(1) Download
        '
        Me.MainForm_ButtonsListTab6(1).Location = New Point(264, 22)
        Me.MainForm_ButtonsListTab6(1).Size = New Size(96, 25)
        Me.MainForm_ButtonsListTab6(1).Text = "Download"
        '
        'Tab6_GrpArray(1) LCD Settings
        '
        Me.Tab6_GrpArray(1).Controls.Add(Me.Tab6_GrpArray(3))
        Me.Tab6_GrpArray(1).Controls.Add(Me.Tab6_GrpArray(4))
        Me.Tab6_GrpArray(1).Controls.Add(Me._Label6_3_0)
        Me.Tab6_GrpArray(1).Controls.Add(Me._HScroll6_0)
        Me.Tab6_GrpArray(1).Controls.Add(Me._Label6_3_2)
        Me.Tab6_GrpArray(1).Controls.Add(Me._Label6_3_1)
        Me.Tab6_GrpArray(1).Controls.Add(Me.Combo6_2)
        Me.Tab6_GrpArray(1).Controls.Add(Me._Cmd6_4)
        Me.Tab6_GrpArray(1).Location = New Point(8, 164)
        Me.Tab6_GrpArray(1).Size = New Size(440, 170)
        Me.Tab6_GrpArray(1).Text = "LCD Settings"
        '
        'Tab6_GrpArray(3) Buzzer
        '
        Me.Tab6_GrpArray(3).Controls.Add(Me._Opt6_3_0)
        Me.Tab6_GrpArray(3).Controls.Add(Me._Opt6_3_1)
        Me.Tab6_GrpArray(3).Location = New Point(12, 20)
        Me.Tab6_GrpArray(3).Size = New Size(200, 48)
        Me.Tab6_GrpArray(3).Text = "Buzzer"
        '
        '_Opt6_3_0
        '
        Me._Opt6_3_0.Location = New Point(12, 18)
        Me._Opt6_3_0.Name = "_Opt6_3_0"
        Me._Opt6_3_0.Size = New Size(80, 24)
        Me._Opt6_3_0.Text = "On"
        '
        '_Opt6_3_1
        '
        Me._Opt6_3_1.Location = New Point(100, 18)
        Me._Opt6_3_1.Name = "_Opt6_3_1"
        Me._Opt6_3_1.Size = New Size(80, 24)
        Me._Opt6_3_1.Text = "Off"
        '
        'Tab6_GrpArray(4) LCD Font
        '
        Me.Tab6_GrpArray(4).Controls.Add(Me._Opt6_4_0)
        Me.Tab6_GrpArray(4).Controls.Add(Me._Opt6_4_1)
        Me.Tab6_GrpArray(4).Location = New Point(226, 20)
        Me.Tab6_GrpArray(4).Size = New Size(200, 48)
        Me.Tab6_GrpArray(4).Text = "LCD Font"
        '
        '_Opt6_4_0
        '
        Me._Opt6_4_0.Location = New Point(12, 18)
        Me._Opt6_4_0.Name = "_Opt6_4_0"
        Me._Opt6_4_0.Size = New Size(80, 24)
        Me._Opt6_4_0.Text = "Standard"
        '
        '_Opt6_4_1
        '
        Me._Opt6_4_1.Location = New Point(100, 18)
        Me._Opt6_4_1.Name = "_Opt6_4_1"
        Me._Opt6_4_1.Size = New Size(80, 24)
        Me._Opt6_4_1.Text = "Large"
        '
        '_Label6_3_0
        '
        Me._Label6_3_0.Location = New Point(12, 84)
        Me._Label6_3_0.Name = "_Label6_3_0"
        Me._Label6_3_0.Size = New Size(76, 20)
        Me._Label6_3_0.Text = "Backlight"
        '
        '_HScroll6_0
        '
        Me._HScroll6_0.LargeChange = 1
        Me._HScroll6_0.Location = New Point(90, 82)
        Me._HScroll6_0.Maximum = 255
        Me._HScroll6_0.Name = "_HScroll6_0"
        Me._HScroll6_0.Size = New Size(260, 17)
        '
        '_Label6_3_2
        '
        Me._Label6_3_2.Location = New Point(360, 84)
        Me._Label6_3_2.Name = "_Label6_3_2"
        Me._Label6_3_2.Size = New Size(60, 20)
        '
        '_Label6_3_1
        '
        Me._Label6_3_1.Location = New Point(12, 116)
        Me._Label6_3_1.Name = "_Label6_3_1"
        Me._Label6_3_1.Size = New Size(76, 20)
        Me._Label6_3_1.Text = "Counter"
        '
        'Combo6_2
        '
        Me.Combo6_2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Combo6_2.Location = New Point(90, 112)
        Me.Combo6_2.Name = "Combo6_2"
        Me.Combo6_2.Size = New Size(200, 21)
        '
        '_Cmd6_4
        '
        Me._Cmd6_4.Location = New Point(330, 134)
        Me._Cmd6_4.Name = "_Cmd6_4"
        Me._Cmd6_4.Size = New Size(96, 25)
        Me._Cmd6_4.Text = "Apply"
        '
        'MainForm
        '
        Me.ClientSize = New Size(464, 370)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.Text = STR_TITLE
        Me.ResumeLayout(False)

    End Sub

End Class
