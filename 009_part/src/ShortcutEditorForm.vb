''' <summary>
''' Makes or changes one of the user's shortcuts: its caption, hint and descriptions, and what it
''' runs, a menu option the user has or a file. Aceptar stores it (ReturnValue is then the
''' shortcut); Cancelar leaves ReturnValue Nothing.
''' </summary>
Public Class ShortcutEditorForm

    ''' <summary>
    ''' Where the dialog opens, in the main window's client coordinates; Point.Empty centres it.
    ''' </summary>
    Public m_point As Point

    ''' <summary>
    ''' Holds the shortcut given to SetCurrentOption. OnLoad fills the fields from it and Aceptar
    ''' saves into this same object, so Nothing here makes Aceptar create and insert a new shortcut.
    ''' </summary>
    Private m_currentOption As ShortcutEntry

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The stored shortcut, or Nothing when the dialog was cancelled.
    ''' </summary>
    Public ReadOnly Property ReturnValue As ShortcutEntry

    ''' <summary>
    ''' The shortcut to change; Nothing makes a new one.
    ''' </summary>
    Public Sub SetCurrentOption(ByVal value As ShortcutEntry)
        Me.m_currentOption = value
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim main As MainForm = Application.OpenForms.OfType(Of MainForm)().FirstOrDefault()
        ' This needs both a point and an open MainForm; otherwise the designer's start position
        ' stays. Example: m_point (20, 40) on a main window whose client area starts at screen
        ' (100, 150) opens the dialog at (120, 190).
        If Not Me.m_point.IsEmpty AndAlso main IsNot Nothing Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = main.PointToScreen(Me.m_point)
        End If
        Me.MenuOptionComboBox.DisplayMember = "DescCt01"
        Me.MenuOptionComboBox.ValueMember = "ID"
        ' The options are bound by ID and shown by DescCt01. The selection is cleared after
        ' binding so a new shortcut starts with no option chosen.
        Me.MenuOptionComboBox.DataSource = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU_FILE().GetOptionTableForUser(LORVAVEX.EVRERA.GLOBAL.gUsuario)
        Me.MenuOptionComboBox.SelectedIndex = -1
        If Me.m_currentOption IsNot Nothing Then
            Me.CaptionTextBox.Text = Me.m_currentOption.GetCaption()
            Me.HintTextBox.Text = Me.m_currentOption.GetHint()
            Me.ShortDescriptionTextBox.Text = Me.m_currentOption.GetShortDescription()
            Me.LongDescriptionTextBox.Text = Me.m_currentOption.GetLongDescription()
            Me.ExecuteFileTextBox.Text = Me.m_currentOption.GetExecuteFile()
            ' A menu id of 0 means the shortcut starts a file, so the list is left without a
            ' selection.
            If Me.m_currentOption.GetMenuOptionID() > 0 Then Me.MenuOptionComboBox.SelectedValue = Me.m_currentOption.GetMenuOptionID()
        End If
        ' An empty file path selects the menu option mode. Each change fires
        ' TargetRadioButton_CheckedChanged, which enables only the inputs of the chosen mode.
        Me.MenuOptionRadioButton.Checked = Me.ExecuteFileTextBox.Text.Length = 0
        Me.ExecuteFileRadioButton.Checked = Not Me.MenuOptionRadioButton.Checked
    End Sub

    Private Sub TargetRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MenuOptionRadioButton.CheckedChanged, ExecuteFileRadioButton.CheckedChanged
        Me.MenuOptionComboBox.Enabled = Me.MenuOptionRadioButton.Checked
        Me.ExecuteFileTextBox.Enabled = Me.ExecuteFileRadioButton.Checked
        Me.BrowseButton.Enabled = Me.ExecuteFileRadioButton.Checked
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        Using dialog As New OpenFileDialog With {.FileName = Me.ExecuteFileTextBox.Text}
            If dialog.ShowDialog(Me) = DialogResult.OK Then Me.ExecuteFileTextBox.Text = dialog.FileName
        End Using
    End Sub

    Private Sub AcceptButtonControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptButtonControl.Click
        ' Checks run in order and stop at the first failure, leaving the dialog open with nothing
        ' saved.
        If Me.CaptionTextBox.Text.Trim().Length = 0 Then
            MessageBox.Show("Escriba el nombre del acceso directo.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Me.MenuOptionRadioButton.Checked AndAlso Me.MenuOptionComboBox.SelectedValue Is Nothing Then
            MessageBox.Show("Seleccione la opción del menú que abre el acceso directo.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Me.ExecuteFileRadioButton.Checked AndAlso Me.ExecuteFileTextBox.Text.Trim().Length = 0 Then
            MessageBox.Show("Seleccione el archivo que abre el acceso directo.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Editing changes the given object itself, so the caller's reference sees the new values
        ' even before ReturnValue is read.
        Dim entry As ShortcutEntry = If(Me.m_currentOption, New ShortcutEntry())
        entry.SetCaption(Me.CaptionTextBox.Text.Trim())
        entry.SetHint(Me.HintTextBox.Text.Trim())
        entry.SetShortDescription(Me.ShortDescriptionTextBox.Text.Trim())
        entry.SetLongDescription(Me.LongDescriptionTextBox.Text.Trim())
        ' Only the chosen mode's value is kept. For example, switching a shortcut with menu id 12
        ' to a file stores menu id 0 and the path, and the reverse stores an empty path.
        entry.SetMenuOptionID(If(Me.MenuOptionRadioButton.Checked, CInt(Me.MenuOptionComboBox.SelectedValue), 0))
        entry.SetExecuteFile(If(Me.ExecuteFileRadioButton.Checked, Me.ExecuteFileTextBox.Text.Trim(), String.Empty))
        ' Save writes to the database before the dialog closes; setting DialogResult to OK then
        ' closes the modal dialog.
        entry.Save()
        Me._ReturnValue = entry
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
