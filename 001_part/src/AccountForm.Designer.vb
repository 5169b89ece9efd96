<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountForm
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EntryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EntryList As System.Windows.Forms.ListBox
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Public WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Public WithEvents NameTextBox As System.Windows.Forms.TextBox
    Public WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Public WithEvents SecretTextBox As System.Windows.Forms.TextBox
    Public WithEvents SearchTextBox As System.Windows.Forms.TextBox
    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.EntryGroup = New System.Windows.Forms.GroupBox()
        Me.EntryList = New System.Windows.Forms.ListBox()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.SecretTextBox = New System.Windows.Forms.TextBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.ButtonGroup = New System.Windows.Forms.GroupBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.EntryGroup.SuspendLayout()
        Me.ButtonGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'EntryGroup
        '
        Me.EntryGroup.Controls.Add(Me.EntryList)
        Me.EntryGroup.Controls.Add(Me.TypeComboBox)
        Me.EntryGroup.Controls.Add(Me.CodeTextBox)
        Me.EntryGroup.Controls.Add(Me.FirstLabel)
        Me.EntryGroup.Controls.Add(Me.SecondLabel)
        Me.EntryGroup.Controls.Add(Me.ThirdLabel)
        Me.EntryGroup.Controls.Add(Me.FourthLabel)
        Me.EntryGroup.Controls.Add(Me.NameTextBox)
        Me.EntryGroup.Controls.Add(Me.TitleTextBox)
        Me.EntryGroup.Controls.Add(Me.SecretTextBox)
        Me.EntryGroup.Controls.Add(Me.FifthLabel)
        Me.EntryGroup.Controls.Add(Me.SearchTextBox)
        Me.EntryGroup.Location = New System.Drawing.Point(8, 0)
        Me.EntryGroup.Name = "calDb"
        Me.EntryGroup.Size = New System.Drawing.Size(424, 221)
        Me.EntryGroup.TabIndex = 17
        Me.EntryGroup.TabStop = False
        '
        'EntryList
        '
        Me.EntryList.Location = New System.Drawing.Point(8, 13)
        Me.EntryList.Name = "calDd"
        Me.EntryList.Size = New System.Drawing.Size(152, 199)
        Me.EntryList.TabIndex = 0
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.Enabled = False
        Me.TypeComboBox.Items.AddRange(New Object() {"帳戶(Account)", "角色(Role)", "群組(Group)", "環境(Env)"})
        Me.TypeComboBox.Location = New System.Drawing.Point(168, 184)
        Me.TypeComboBox.Name = "calDl"
        Me.TypeComboBox.Size = New System.Drawing.Size(120, 21)
        Me.TypeComboBox.TabIndex = 9
        '
        'CodeTextBox
        '
        Me.CodeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodeTextBox.Enabled = False
        Me.CodeTextBox.Location = New System.Drawing.Point(168, 112)
        Me.CodeTextBox.Name = "calDm"
        Me.CodeTextBox.Size = New System.Drawing.Size(120, 20)
        Me.CodeTextBox.TabIndex = 3
        Me.CodeTextBox.Text = ""
        '
        'FirstLabel
        '
        Me.FirstLabel.Location = New System.Drawing.Point(168, 56)
        Me.FirstLabel.Name = "calDe"
        Me.FirstLabel.Size = New System.Drawing.Size(100, 16)
        Me.FirstLabel.TabIndex = 14
        Me.FirstLabel.Text = "刪除字串(Replace)"
        '
        'SecondLabel
        '
        Me.SecondLabel.Location = New System.Drawing.Point(168, 136)
        Me.SecondLabel.Name = "calDf"
        Me.SecondLabel.Size = New System.Drawing.Size(72, 16)
        Me.SecondLabel.TabIndex = 18
        Me.SecondLabel.Text = "資料庫密碼:"
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Location = New System.Drawing.Point(168, 16)
        Me.ThirdLabel.Name = "calDg"
        Me.ThirdLabel.Size = New System.Drawing.Size(56, 16)
        Me.ThirdLabel.TabIndex = 12
        Me.ThirdLabel.Text = "資料庫名:"
        '
        'FourthLabel
        '
        Me.FourthLabel.Location = New System.Drawing.Point(168, 96)
        Me.FourthLabel.Name = "calDh"
        Me.FourthLabel.Size = New System.Drawing.Size(56, 16)
        Me.FourthLabel.TabIndex = 16
        Me.FourthLabel.Text = "登入帳號:"
        '
        'NameTextBox
        '
        Me.NameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NameTextBox.Enabled = False
        Me.NameTextBox.Location = New System.Drawing.Point(168, 32)
        Me.NameTextBox.Name = "calDn"
        Me.NameTextBox.Size = New System.Drawing.Size(120, 20)
        Me.NameTextBox.TabIndex = 1
        Me.NameTextBox.Text = ""
        '
        'TitleTextBox
        '
        Me.TitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleTextBox.Enabled = False
        Me.TitleTextBox.Location = New System.Drawing.Point(168, 72)
        Me.TitleTextBox.Name = "calDo"
        Me.TitleTextBox.Size = New System.Drawing.Size(120, 20)
        Me.TitleTextBox.TabIndex = 2
        Me.TitleTextBox.Text = ""
        '
        'SecretTextBox
        '
        Me.SecretTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecretTextBox.Enabled = False
        Me.SecretTextBox.Location = New System.Drawing.Point(168, 152)
        Me.SecretTextBox.Name = "calDp"
        Me.SecretTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SecretTextBox.Size = New System.Drawing.Size(120, 20)
        Me.SecretTextBox.TabIndex = 4
        Me.SecretTextBox.Text = ""
        '
        'FifthLabel
        '
        Me.FifthLabel.Location = New System.Drawing.Point(296, 16)
        Me.FifthLabel.Name = "calDi"
        Me.FifthLabel.Size = New System.Drawing.Size(40, 16)
        Me.FifthLabel.TabIndex = 0
        Me.FifthLabel.Text = "來源:"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SearchTextBox.Location = New System.Drawing.Point(296, 32)
        Me.SearchTextBox.Name = "calDq"
        Me.SearchTextBox.Size = New System.Drawing.Size(120, 20)
        Me.SearchTextBox.TabIndex = 5
        Me.SearchTextBox.Text = ""
        '
        'ButtonGroup
        '
        Me.ButtonGroup.Controls.Add(Me.CancelButton)
        Me.ButtonGroup.Controls.Add(Me.SaveButton)
        Me.ButtonGroup.Location = New System.Drawing.Point(8, 224)
        Me.ButtonGroup.Name = "calDc"
        Me.ButtonGroup.Size = New System.Drawing.Size(424, 48)
        Me.ButtonGroup.TabIndex = 18
        Me.ButtonGroup.TabStop = False
        '
        'CancelButton
        '
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelButton.Location = New System.Drawing.Point(352, 16)
        Me.CancelButton.Name = "calDj"
        Me.CancelButton.Size = New System.Drawing.Size(64, 24)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "取消(&C)"
        '
        'SaveButton
        '
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaveButton.Location = New System.Drawing.Point(288, 16)
        Me.SaveButton.Name = "calDk"
        Me.SaveButton.Size = New System.Drawing.Size(64, 24)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Text = "確定(&O)"
        '
        'AccountForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(442, 280)
        Me.Controls.Add(Me.ButtonGroup)
        Me.Controls.Add(Me.EntryGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "calCc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "輸入資料庫參數"
        Me.EntryGroup.ResumeLayout(False)
        Me.ButtonGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
