<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataImportForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents ConnectionPagePanel As System.Windows.Forms.Panel
    Friend WithEvents ConnectionTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ConnectionHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ConnectionBackButton As System.Windows.Forms.Button
    Friend WithEvents ConnectionCancelButton As System.Windows.Forms.Button
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusTextPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusProgressPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DatabaseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TestConnectionButton As System.Windows.Forms.Button
    Friend WithEvents ServerIcon As System.Windows.Forms.PictureBox
    Friend WithEvents FilePagePanel As System.Windows.Forms.Panel
    Friend WithEvents FileGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SheetIcon As System.Windows.Forms.PictureBox
    Friend WithEvents FileTitleLabel As System.Windows.Forms.Label
    Friend WithEvents FileDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents FileHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents FileHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents FileButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FileBackButton As System.Windows.Forms.Button
    Friend WithEvents FileCancelButton As System.Windows.Forms.Button
    Friend WithEvents FileLoadButton As System.Windows.Forms.Button
    Friend WithEvents SheetListBox As System.Windows.Forms.ListBox
    Friend WithEvents GridPagePanel As System.Windows.Forms.Panel
    Friend WithEvents GridGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GridTitleLabel As System.Windows.Forms.Label
    Friend WithEvents GridDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents GridHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents GridHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents GridButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GridBackButton As System.Windows.Forms.Button
    Friend WithEvents GridCancelButton As System.Windows.Forms.Button
    Friend WithEvents GridNextButton As System.Windows.Forms.Button
    Friend WithEvents ColumnCheckedList As System.Windows.Forms.CheckedListBox
    Friend WithEvents TableNameGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ColumnDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ColumnHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents ColumnButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TableNameLabel As System.Windows.Forms.Label
    Friend WithEvents TableNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ColumnBackButton As System.Windows.Forms.Button
    Friend WithEvents ColumnCancelButton As System.Windows.Forms.Button
    Friend WithEvents ColumnImportButton As System.Windows.Forms.Button
    Friend WithEvents ColumnPagePanel As System.Windows.Forms.Panel
    Friend WithEvents OverwriteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PreviewGrid As System.Windows.Forms.DataGrid
    Friend WithEvents HiddenItemsListBox As System.Windows.Forms.ListBox
    Friend WithEvents FileModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents FilePathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilePathLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DataImportForm))
        Me.ConnectionPagePanel = New System.Windows.Forms.Panel
        Me.ServerGroup = New System.Windows.Forms.GroupBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.FilePathLabel = New System.Windows.Forms.Label
        Me.FilePathTextBox = New System.Windows.Forms.TextBox
        Me.FileModeCheckBox = New System.Windows.Forms.CheckBox
        Me.ServerIcon = New System.Windows.Forms.PictureBox
        Me.DatabaseTextBox = New System.Windows.Forms.TextBox
        Me.DatabaseLabel = New System.Windows.Forms.Label
        Me.PasswordTextBox = New System.Windows.Forms.TextBox
        Me.ServerTextBox = New System.Windows.Forms.TextBox
        Me.ServerLabel = New System.Windows.Forms.Label
        Me.UserLabel = New System.Windows.Forms.Label
        Me.UserTextBox = New System.Windows.Forms.TextBox
        Me.PasswordLabel = New System.Windows.Forms.Label
        Me.TestConnectionButton = New System.Windows.Forms.Button
        Me.ConnectionTitleLabel = New System.Windows.Forms.Label
        Me.ConnectionDescriptionLabel = New System.Windows.Forms.Label
        Me.ConnectionHeaderPanel = New System.Windows.Forms.Panel
        Me.ConnectionHeaderLabel = New System.Windows.Forms.Label
        Me.ConnectionButtonGroup = New System.Windows.Forms.GroupBox
        Me.ConnectionBackButton = New System.Windows.Forms.Button
        Me.ConnectionCancelButton = New System.Windows.Forms.Button
        Me.ConnectButton = New System.Windows.Forms.Button
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.StatusTextPanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusProgressPanel = New System.Windows.Forms.StatusBarPanel
        Me.FilePagePanel = New System.Windows.Forms.Panel
        Me.FileHeaderPanel = New System.Windows.Forms.Panel
        Me.FileHeaderLabel = New System.Windows.Forms.Label
        Me.FileGroup = New System.Windows.Forms.GroupBox
        Me.SheetListBox = New System.Windows.Forms.ListBox
        Me.SheetIcon = New System.Windows.Forms.PictureBox
        Me.FileTitleLabel = New System.Windows.Forms.Label
        Me.FileDescriptionLabel = New System.Windows.Forms.Label
        Me.FileButtonGroup = New System.Windows.Forms.GroupBox
        Me.FileBackButton = New System.Windows.Forms.Button
        Me.FileCancelButton = New System.Windows.Forms.Button
        Me.FileLoadButton = New System.Windows.Forms.Button
        Me.GridPagePanel = New System.Windows.Forms.Panel
        Me.GridGroup = New System.Windows.Forms.GroupBox
        Me.PreviewGrid = New System.Windows.Forms.DataGrid
        Me.ColumnCheckedList = New System.Windows.Forms.CheckedListBox
        Me.GridTitleLabel = New System.Windows.Forms.Label
        Me.GridDescriptionLabel = New System.Windows.Forms.Label
        Me.GridHeaderPanel = New System.Windows.Forms.Panel
        Me.GridHeaderLabel = New System.Windows.Forms.Label
        Me.GridButtonGroup = New System.Windows.Forms.GroupBox
        Me.GridBackButton = New System.Windows.Forms.Button
        Me.GridCancelButton = New System.Windows.Forms.Button
        Me.GridNextButton = New System.Windows.Forms.Button
        Me.ColumnPagePanel = New System.Windows.Forms.Panel
        Me.HiddenItemsListBox = New System.Windows.Forms.ListBox
        Me.TableNameGroup = New System.Windows.Forms.GroupBox
        Me.OverwriteCheckBox = New System.Windows.Forms.CheckBox
        Me.TableNameTextBox = New System.Windows.Forms.TextBox
        Me.TableNameLabel = New System.Windows.Forms.Label
        Me.ColumnTitleLabel = New System.Windows.Forms.Label
        Me.ColumnDescriptionLabel = New System.Windows.Forms.Label
        Me.ColumnHeaderPanel = New System.Windows.Forms.Panel
        Me.ColumnHeaderLabel = New System.Windows.Forms.Label
        Me.ColumnButtonGroup = New System.Windows.Forms.GroupBox
        Me.ColumnBackButton = New System.Windows.Forms.Button
        Me.ColumnCancelButton = New System.Windows.Forms.Button
        Me.ColumnImportButton = New System.Windows.Forms.Button
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ConnectionPagePanel.SuspendLayout()
        Me.ServerGroup.SuspendLayout()
        Me.ConnectionHeaderPanel.SuspendLayout()
        Me.ConnectionButtonGroup.SuspendLayout()
        CType(Me.StatusTextPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusProgressPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilePagePanel.SuspendLayout()
        Me.FileHeaderPanel.SuspendLayout()
        Me.FileGroup.SuspendLayout()
        Me.FileButtonGroup.SuspendLayout()
        Me.GridPagePanel.SuspendLayout()
        Me.GridGroup.SuspendLayout()
        CType(Me.PreviewGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridHeaderPanel.SuspendLayout()
        Me.GridButtonGroup.SuspendLayout()
        Me.ColumnPagePanel.SuspendLayout()
        Me.TableNameGroup.SuspendLayout()
        Me.ColumnHeaderPanel.SuspendLayout()
        Me.ColumnButtonGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConnectionPagePanel
        '
        Me.ConnectionPagePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                Or System.Windows.Forms.AnchorStyles.Left) _
                               Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionPagePanel.Controls.Add(Me.ServerGroup)
        Me.ConnectionPagePanel.Controls.Add(Me.ConnectionTitleLabel)
        Me.ConnectionPagePanel.Controls.Add(Me.ConnectionDescriptionLabel)
        Me.ConnectionPagePanel.Controls.Add(Me.ConnectionHeaderPanel)
        Me.ConnectionPagePanel.Controls.Add(Me.ConnectionButtonGroup)
        Me.ConnectionPagePanel.Location = New System.Drawing.Point(8, 8)
        Me.ConnectionPagePanel.Name = ResourceStrings.GetString(566391045)
        Me.ConnectionPagePanel.Size = New System.Drawing.Size(768, 526)
        Me.ConnectionPagePanel.TabIndex = 49
        '
        'ServerGroup
        '
        Me.ServerGroup.Controls.Add(Me.BrowseButton)
        Me.ServerGroup.Controls.Add(Me.FilePathLabel)
        Me.ServerGroup.Controls.Add(Me.FilePathTextBox)
        Me.ServerGroup.Controls.Add(Me.FileModeCheckBox)
        Me.ServerGroup.Controls.Add(Me.ServerIcon)
        Me.ServerGroup.Controls.Add(Me.DatabaseTextBox)
        Me.ServerGroup.Controls.Add(Me.DatabaseLabel)
        Me.ServerGroup.Controls.Add(Me.PasswordTextBox)
        Me.ServerGroup.Controls.Add(Me.ServerTextBox)
        Me.ServerGroup.Controls.Add(Me.ServerLabel)
        Me.ServerGroup.Controls.Add(Me.UserLabel)
        Me.ServerGroup.Controls.Add(Me.UserTextBox)
        Me.ServerGroup.Controls.Add(Me.PasswordLabel)
        Me.ServerGroup.Controls.Add(Me.TestConnectionButton)
        Me.ServerGroup.Location = New System.Drawing.Point(32, 96)
        Me.ServerGroup.Name = ResourceStrings.GetString(566404704)
        Me.ServerGroup.Size = New System.Drawing.Size(728, 360)
        Me.ServerGroup.TabIndex = 0
        Me.ServerGroup.TabStop = False
        '
        'BrowseButton
        '
        Me.BrowseButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.Location = New System.Drawing.Point(494, 202)
        Me.BrowseButton.Name = ResourceStrings.GetString(566387118)
        Me.BrowseButton.TabIndex = 63
        Me.BrowseButton.Text = ResourceStrings.GetString(566387134)
        '
        'FilePathLabel
        '
        Me.FilePathLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilePathLabel.Location = New System.Drawing.Point(94, 204)
        Me.FilePathLabel.Name = ResourceStrings.GetString(566486078)
        Me.FilePathLabel.Size = New System.Drawing.Size(96, 16)
        Me.FilePathLabel.TabIndex = 62
        Me.FilePathLabel.Text = ResourceStrings.GetString(566387087)
        Me.FilePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FilePathTextBox
        '
        Me.FilePathTextBox.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilePathTextBox.Location = New System.Drawing.Point(192, 202)
        Me.FilePathTextBox.Name = ResourceStrings.GetString(566486226)
        Me.FilePathTextBox.Size = New System.Drawing.Size(298, 20)
        Me.FilePathTextBox.TabIndex = 61
        Me.FilePathTextBox.Text = String.Empty
        '
        'FileModeCheckBox
        '
        Me.FileModeCheckBox.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileModeCheckBox.Location = New System.Drawing.Point(94, 164)
        Me.FileModeCheckBox.Name = ResourceStrings.GetString(566486246)
        Me.FileModeCheckBox.Size = New System.Drawing.Size(246, 24)
        Me.FileModeCheckBox.TabIndex = 60
        Me.FileModeCheckBox.Text = ResourceStrings.GetString(566486261)
        '
        'ServerIcon
        '
        Me.ServerIcon.Image = CType(resources.GetObject(ResourceStrings.GetString(566423742)), System.Drawing.Image)
        Me.ServerIcon.Location = New System.Drawing.Point(56, 32)
        Me.ServerIcon.Name = ResourceStrings.GetString(566424406)
        Me.ServerIcon.Size = New System.Drawing.Size(32, 40)
        Me.ServerIcon.TabIndex = 59
        Me.ServerIcon.TabStop = False
        '
        'DatabaseTextBox
        '
        Me.DatabaseTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DatabaseTextBox.Location = New System.Drawing.Point(192, 118)
        Me.DatabaseTextBox.MaxLength = 50
        Me.DatabaseTextBox.Name = ResourceStrings.GetString(566486179)
        Me.DatabaseTextBox.Size = New System.Drawing.Size(300, 20)
        Me.DatabaseTextBox.TabIndex = 3
        Me.DatabaseTextBox.Text = String.Empty
        '
        'DatabaseLabel
        '
        Me.DatabaseLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatabaseLabel.Location = New System.Drawing.Point(94, 120)
        Me.DatabaseLabel.Name = ResourceStrings.GetString(566486191)
        Me.DatabaseLabel.Size = New System.Drawing.Size(96, 16)
        Me.DatabaseLabel.TabIndex = 58
        Me.DatabaseLabel.Text = ResourceStrings.GetString(566485351)
        Me.DatabaseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PasswordTextBox.Location = New System.Drawing.Point(192, 92)
        Me.PasswordTextBox.MaxLength = 50
        Me.PasswordTextBox.Name = ResourceStrings.GetString(566427293)
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(300, 20)
        Me.PasswordTextBox.TabIndex = 2
        Me.PasswordTextBox.Text = String.Empty
        '
        'ServerTextBox
        '
        Me.ServerTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ServerTextBox.Location = New System.Drawing.Point(192, 40)
        Me.ServerTextBox.MaxLength = 150
        Me.ServerTextBox.Name = ResourceStrings.GetString(566427279)
        Me.ServerTextBox.Size = New System.Drawing.Size(300, 20)
        Me.ServerTextBox.TabIndex = 0
        Me.ServerTextBox.Text = String.Empty
        '
        'ServerLabel
        '
        Me.ServerLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerLabel.Location = New System.Drawing.Point(126, 42)
        Me.ServerLabel.Name = ResourceStrings.GetString(566485370)
        Me.ServerLabel.Size = New System.Drawing.Size(64, 16)
        Me.ServerLabel.TabIndex = 54
        Me.ServerLabel.Text = ResourceStrings.GetString(566424049)
        Me.ServerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UserLabel
        '
        Me.UserLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserLabel.Location = New System.Drawing.Point(118, 68)
        Me.UserLabel.Name = ResourceStrings.GetString(566485256)
        Me.UserLabel.Size = New System.Drawing.Size(72, 16)
        Me.UserLabel.TabIndex = 55
        Me.UserLabel.Text = ResourceStrings.GetString(566425131)
        Me.UserLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UserTextBox
        '
        Me.UserTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UserTextBox.Location = New System.Drawing.Point(192, 66)
        Me.UserTextBox.MaxLength = 50
        Me.UserTextBox.Name = ResourceStrings.GetString(566406223)
        Me.UserTextBox.Size = New System.Drawing.Size(300, 20)
        Me.UserTextBox.TabIndex = 1
        Me.UserTextBox.Text = String.Empty
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordLabel.Location = New System.Drawing.Point(118, 94)
        Me.PasswordLabel.Name = ResourceStrings.GetString(566406259)
        Me.PasswordLabel.Size = New System.Drawing.Size(72, 16)
        Me.PasswordLabel.TabIndex = 56
        Me.PasswordLabel.Text = ResourceStrings.GetString(566423968)
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TestConnectionButton
        '
        Me.TestConnectionButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestConnectionButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566485279)), System.Drawing.Image)
        Me.TestConnectionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TestConnectionButton.Location = New System.Drawing.Point(510, 98)
        Me.TestConnectionButton.Name = ResourceStrings.GetString(566424328)
        Me.TestConnectionButton.Size = New System.Drawing.Size(146, 40)
        Me.TestConnectionButton.TabIndex = 4
        Me.TestConnectionButton.Text = ResourceStrings.GetString(566424351)
        '
        'ConnectionTitleLabel
        '
        Me.ConnectionTitleLabel.AutoSize = True
        Me.ConnectionTitleLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionTitleLabel.Location = New System.Drawing.Point(16, 40)
        Me.ConnectionTitleLabel.Name = ResourceStrings.GetString(566409541)
        Me.ConnectionTitleLabel.Size = New System.Drawing.Size(381, 21)
        Me.ConnectionTitleLabel.TabIndex = 46
        Me.ConnectionTitleLabel.Text = ResourceStrings.GetString(566427217)
        '
        'ConnectionDescriptionLabel
        '
        Me.ConnectionDescriptionLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionDescriptionLabel.ForeColor = System.Drawing.Color.Navy
        Me.ConnectionDescriptionLabel.Location = New System.Drawing.Point(32, 64)
        Me.ConnectionDescriptionLabel.Name = ResourceStrings.GetString(566486203)
        Me.ConnectionDescriptionLabel.Size = New System.Drawing.Size(568, 72)
        Me.ConnectionDescriptionLabel.TabIndex = 45
        Me.ConnectionDescriptionLabel.Text = ResourceStrings.GetString(566488813)
        '
        'ConnectionHeaderPanel
        '
        Me.ConnectionHeaderPanel.BackgroundImage = CType(resources.GetObject(ResourceStrings.GetString(566389473)), System.Drawing.Image)
        Me.ConnectionHeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConnectionHeaderPanel.Controls.Add(Me.ConnectionHeaderLabel)
        Me.ConnectionHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ConnectionHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.ConnectionHeaderPanel.Name = ResourceStrings.GetString(566424727)
        Me.ConnectionHeaderPanel.Size = New System.Drawing.Size(768, 32)
        Me.ConnectionHeaderPanel.TabIndex = 0
        '
        'ConnectionHeaderLabel
        '
        Me.ConnectionHeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.ConnectionHeaderLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionHeaderLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionHeaderLabel.ForeColor = System.Drawing.Color.White
        Me.ConnectionHeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.ConnectionHeaderLabel.Name = ResourceStrings.GetString(566390152)
        Me.ConnectionHeaderLabel.Size = New System.Drawing.Size(766, 30)
        Me.ConnectionHeaderLabel.TabIndex = 0
        Me.ConnectionHeaderLabel.Text = ResourceStrings.GetString(566486863)
        Me.ConnectionHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ConnectionButtonGroup
        '
        Me.ConnectionButtonGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionButtonGroup.Controls.Add(Me.ConnectionBackButton)
        Me.ConnectionButtonGroup.Controls.Add(Me.ConnectionCancelButton)
        Me.ConnectionButtonGroup.Controls.Add(Me.ConnectButton)
        Me.ConnectionButtonGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ConnectionButtonGroup.Location = New System.Drawing.Point(400, 462)
        Me.ConnectionButtonGroup.Name = ResourceStrings.GetString(566391146)
        Me.ConnectionButtonGroup.Size = New System.Drawing.Size(360, 56)
        Me.ConnectionButtonGroup.TabIndex = 1
        Me.ConnectionButtonGroup.TabStop = False
        '
        'ConnectionBackButton
        '
        Me.ConnectionBackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionBackButton.Enabled = False
        Me.ConnectionBackButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionBackButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486896)), System.Drawing.Image)
        Me.ConnectionBackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConnectionBackButton.Location = New System.Drawing.Point(8, 16)
        Me.ConnectionBackButton.Name = ResourceStrings.GetString(566486799)
        Me.ConnectionBackButton.Size = New System.Drawing.Size(112, 32)
        Me.ConnectionBackButton.TabIndex = 1
        Me.ConnectionBackButton.Text = ResourceStrings.GetString(566486812)
        '
        'ConnectionCancelButton
        '
        Me.ConnectionCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ConnectionCancelButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionCancelButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566391104)), System.Drawing.Image)
        Me.ConnectionCancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConnectionCancelButton.Location = New System.Drawing.Point(248, 16)
        Me.ConnectionCancelButton.Name = ResourceStrings.GetString(566391130)
        Me.ConnectionCancelButton.Size = New System.Drawing.Size(104, 32)
        Me.ConnectionCancelButton.TabIndex = 2
        Me.ConnectionCancelButton.Text = ResourceStrings.GetString(566376774)
        '
        'ConnectButton
        '
        Me.ConnectButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486838)), System.Drawing.Image)
        Me.ConnectButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConnectButton.Location = New System.Drawing.Point(128, 16)
        Me.ConnectButton.Name = ResourceStrings.GetString(566486988)
        Me.ConnectButton.Size = New System.Drawing.Size(112, 32)
        Me.ConnectButton.TabIndex = 0
        Me.ConnectButton.Text = ResourceStrings.GetString(566371983)
        '
        'StatusBar
        '
        Me.StatusBar.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar.Location = New System.Drawing.Point(0, 532)
        Me.StatusBar.Name = ResourceStrings.GetString(566413747)
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusTextPanel, Me.StatusProgressPanel})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(784, 24)
        Me.StatusBar.TabIndex = 50
        '
        'StatusTextPanel
        '
        Me.StatusTextPanel.MinWidth = 50
        Me.StatusTextPanel.Text = ResourceStrings.GetString(566487008)
        Me.StatusTextPanel.Width = 150
        '
        'StatusProgressPanel
        '
        Me.StatusProgressPanel.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusProgressPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusProgressPanel.Width = 10
        '
        'FilePagePanel
        '
        Me.FilePagePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                 Or System.Windows.Forms.AnchorStyles.Left) _
                                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilePagePanel.Controls.Add(Me.FileHeaderPanel)
        Me.FilePagePanel.Controls.Add(Me.FileGroup)
        Me.FilePagePanel.Controls.Add(Me.FileTitleLabel)
        Me.FilePagePanel.Controls.Add(Me.FileDescriptionLabel)
        Me.FilePagePanel.Controls.Add(Me.FileButtonGroup)
        Me.FilePagePanel.Location = New System.Drawing.Point(8, 8)
        Me.FilePagePanel.Name = ResourceStrings.GetString(566487038)
        Me.FilePagePanel.Size = New System.Drawing.Size(768, 526)
        Me.FilePagePanel.TabIndex = 51
        '
        'FileHeaderPanel
        '
        Me.FileHeaderPanel.BackgroundImage = CType(resources.GetObject(ResourceStrings.GetString(566369789)), System.Drawing.Image)
        Me.FileHeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FileHeaderPanel.Controls.Add(Me.FileHeaderLabel)
        Me.FileHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FileHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.FileHeaderPanel.Name = ResourceStrings.GetString(566390269)
        Me.FileHeaderPanel.Size = New System.Drawing.Size(768, 32)
        Me.FileHeaderPanel.TabIndex = 0
        '
        'FileHeaderLabel
        '
        Me.FileHeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileHeaderLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileHeaderLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileHeaderLabel.ForeColor = System.Drawing.Color.White
        Me.FileHeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.FileHeaderLabel.Name = ResourceStrings.GetString(566386783)
        Me.FileHeaderLabel.Size = New System.Drawing.Size(766, 30)
        Me.FileHeaderLabel.TabIndex = 0
        Me.FileHeaderLabel.Text = ResourceStrings.GetString(566486863)
        Me.FileHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FileGroup
        '
        Me.FileGroup.Controls.Add(Me.SheetListBox)
        Me.FileGroup.Controls.Add(Me.SheetIcon)
        Me.FileGroup.Location = New System.Drawing.Point(32, 96)
        Me.FileGroup.Name = ResourceStrings.GetString(566406384)
        Me.FileGroup.Size = New System.Drawing.Size(728, 352)
        Me.FileGroup.TabIndex = 47
        Me.FileGroup.TabStop = False
        '
        'SheetListBox
        '
        Me.SheetListBox.Location = New System.Drawing.Point(176, 56)
        Me.SheetListBox.Name = ResourceStrings.GetString(566424852)
        Me.SheetListBox.Size = New System.Drawing.Size(256, 251)
        Me.SheetListBox.TabIndex = 20
        '
        'SheetIcon
        '
        Me.SheetIcon.Image = CType(resources.GetObject(ResourceStrings.GetString(566424868)), System.Drawing.Image)
        Me.SheetIcon.Location = New System.Drawing.Point(112, 24)
        Me.SheetIcon.Name = ResourceStrings.GetString(566424892)
        Me.SheetIcon.Size = New System.Drawing.Size(32, 40)
        Me.SheetIcon.TabIndex = 59
        Me.SheetIcon.TabStop = False
        '
        'FileTitleLabel
        '
        Me.FileTitleLabel.AutoSize = True
        Me.FileTitleLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileTitleLabel.Location = New System.Drawing.Point(16, 40)
        Me.FileTitleLabel.Name = ResourceStrings.GetString(566387682)
        Me.FileTitleLabel.Size = New System.Drawing.Size(180, 21)
        Me.FileTitleLabel.TabIndex = 46
        Me.FileTitleLabel.Text = ResourceStrings.GetString(566424135)
        '
        'FileDescriptionLabel
        '
        Me.FileDescriptionLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileDescriptionLabel.ForeColor = System.Drawing.Color.Navy
        Me.FileDescriptionLabel.Location = New System.Drawing.Point(32, 64)
        Me.FileDescriptionLabel.Name = ResourceStrings.GetString(566388129)
        Me.FileDescriptionLabel.Size = New System.Drawing.Size(568, 72)
        Me.FileDescriptionLabel.TabIndex = 45
        Me.FileDescriptionLabel.Text = ResourceStrings.GetString(566424542)
        '
        'FileButtonGroup
        '
        Me.FileButtonGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileButtonGroup.Controls.Add(Me.FileBackButton)
        Me.FileButtonGroup.Controls.Add(Me.FileCancelButton)
        Me.FileButtonGroup.Controls.Add(Me.FileLoadButton)
        Me.FileButtonGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FileButtonGroup.Location = New System.Drawing.Point(400, 462)
        Me.FileButtonGroup.Name = ResourceStrings.GetString(566406626)
        Me.FileButtonGroup.Size = New System.Drawing.Size(360, 56)
        Me.FileButtonGroup.TabIndex = 43
        Me.FileButtonGroup.TabStop = False
        '
        'FileBackButton
        '
        Me.FileBackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileBackButton.Enabled = False
        Me.FileBackButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileBackButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486927)), System.Drawing.Image)
        Me.FileBackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FileBackButton.Location = New System.Drawing.Point(8, 16)
        Me.FileBackButton.Name = ResourceStrings.GetString(566486950)
        Me.FileBackButton.Size = New System.Drawing.Size(112, 32)
        Me.FileBackButton.TabIndex = 22
        Me.FileBackButton.Text = ResourceStrings.GetString(566486812)
        '
        'FileCancelButton
        '
        Me.FileCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.FileCancelButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileCancelButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566390216)), System.Drawing.Image)
        Me.FileCancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FileCancelButton.Location = New System.Drawing.Point(248, 16)
        Me.FileCancelButton.Name = ResourceStrings.GetString(566390242)
        Me.FileCancelButton.Size = New System.Drawing.Size(104, 32)
        Me.FileCancelButton.TabIndex = 23
        Me.FileCancelButton.Text = ResourceStrings.GetString(566376774)
        '
        'FileLoadButton
        '
        Me.FileLoadButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileLoadButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486971)), System.Drawing.Image)
        Me.FileLoadButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FileLoadButton.Location = New System.Drawing.Point(128, 16)
        Me.FileLoadButton.Name = ResourceStrings.GetString(566486609)
        Me.FileLoadButton.Size = New System.Drawing.Size(112, 32)
        Me.FileLoadButton.TabIndex = 21
        Me.FileLoadButton.Text = ResourceStrings.GetString(566371983)
        '
        'GridPagePanel
        '
        Me.GridPagePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                 Or System.Windows.Forms.AnchorStyles.Left) _
                                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridPagePanel.Controls.Add(Me.GridGroup)
        Me.GridPagePanel.Controls.Add(Me.GridTitleLabel)
        Me.GridPagePanel.Controls.Add(Me.GridDescriptionLabel)
        Me.GridPagePanel.Controls.Add(Me.GridHeaderPanel)
        Me.GridPagePanel.Controls.Add(Me.GridButtonGroup)
        Me.GridPagePanel.Location = New System.Drawing.Point(8, 8)
        Me.GridPagePanel.Name = ResourceStrings.GetString(566486629)
        Me.GridPagePanel.Size = New System.Drawing.Size(768, 526)
        Me.GridPagePanel.TabIndex = 52
        '
        'GridGroup
        '
        Me.GridGroup.Controls.Add(Me.PreviewGrid)
        Me.GridGroup.Controls.Add(Me.ColumnCheckedList)
        Me.GridGroup.Location = New System.Drawing.Point(32, 104)
        Me.GridGroup.Name = ResourceStrings.GetString(566389854)
        Me.GridGroup.Size = New System.Drawing.Size(728, 352)
        Me.GridGroup.TabIndex = 47
        Me.GridGroup.TabStop = False
        '
        'PreviewGrid
        '
        Me.PreviewGrid.BackColor = System.Drawing.Color.White
        Me.PreviewGrid.BackgroundColor = System.Drawing.Color.White
        Me.PreviewGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PreviewGrid.CaptionVisible = False
        Me.PreviewGrid.DataMember = String.Empty
        Me.PreviewGrid.FlatMode = True
        Me.PreviewGrid.GridLineColor = System.Drawing.Color.Navy
        Me.PreviewGrid.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.PreviewGrid.HeaderBackColor = System.Drawing.Color.Navy
        Me.PreviewGrid.HeaderFont = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewGrid.HeaderForeColor = System.Drawing.Color.White
        Me.PreviewGrid.Location = New System.Drawing.Point(184, 16)
        Me.PreviewGrid.Name = ResourceStrings.GetString(566424754)
        Me.PreviewGrid.ReadOnly = True
        Me.PreviewGrid.RowHeaderWidth = 25
        Me.PreviewGrid.Size = New System.Drawing.Size(528, 320)
        Me.PreviewGrid.TabIndex = 34
        '
        'ColumnCheckedList
        '
        Me.ColumnCheckedList.CheckOnClick = True
        Me.ColumnCheckedList.Location = New System.Drawing.Point(8, 16)
        Me.ColumnCheckedList.Name = ResourceStrings.GetString(566424738)
        Me.ColumnCheckedList.Size = New System.Drawing.Size(168, 319)
        Me.ColumnCheckedList.TabIndex = 30
        '
        'GridTitleLabel
        '
        Me.GridTitleLabel.AutoSize = True
        Me.GridTitleLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridTitleLabel.Location = New System.Drawing.Point(16, 40)
        Me.GridTitleLabel.Name = ResourceStrings.GetString(566390585)
        Me.GridTitleLabel.Size = New System.Drawing.Size(236, 21)
        Me.GridTitleLabel.TabIndex = 46
        Me.GridTitleLabel.Text = ResourceStrings.GetString(566424627)
        '
        'GridDescriptionLabel
        '
        Me.GridDescriptionLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridDescriptionLabel.ForeColor = System.Drawing.Color.Navy
        Me.GridDescriptionLabel.Location = New System.Drawing.Point(32, 64)
        Me.GridDescriptionLabel.Name = ResourceStrings.GetString(566390732)
        Me.GridDescriptionLabel.Size = New System.Drawing.Size(568, 72)
        Me.GridDescriptionLabel.TabIndex = 45
        Me.GridDescriptionLabel.Text = ResourceStrings.GetString(566425042)
        '
        'GridHeaderPanel
        '
        Me.GridHeaderPanel.BackgroundImage = CType(resources.GetObject(ResourceStrings.GetString(566367084)), System.Drawing.Image)
        Me.GridHeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridHeaderPanel.Controls.Add(Me.GridHeaderLabel)
        Me.GridHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GridHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.GridHeaderPanel.Name = ResourceStrings.GetString(566390574)
        Me.GridHeaderPanel.Size = New System.Drawing.Size(768, 32)
        Me.GridHeaderPanel.TabIndex = 0
        '
        'GridHeaderLabel
        '
        Me.GridHeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.GridHeaderLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridHeaderLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridHeaderLabel.ForeColor = System.Drawing.Color.White
        Me.GridHeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.GridHeaderLabel.Name = ResourceStrings.GetString(566391230)
        Me.GridHeaderLabel.Size = New System.Drawing.Size(766, 30)
        Me.GridHeaderLabel.TabIndex = 0
        Me.GridHeaderLabel.Text = ResourceStrings.GetString(566486863)
        Me.GridHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GridButtonGroup
        '
        Me.GridButtonGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridButtonGroup.Controls.Add(Me.GridBackButton)
        Me.GridButtonGroup.Controls.Add(Me.GridCancelButton)
        Me.GridButtonGroup.Controls.Add(Me.GridNextButton)
        Me.GridButtonGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GridButtonGroup.Location = New System.Drawing.Point(400, 462)
        Me.GridButtonGroup.Name = ResourceStrings.GetString(566389960)
        Me.GridButtonGroup.Size = New System.Drawing.Size(360, 56)
        Me.GridButtonGroup.TabIndex = 43
        Me.GridButtonGroup.TabStop = False
        '
        'GridBackButton
        '
        Me.GridBackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridBackButton.Enabled = False
        Me.GridBackButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridBackButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486646)), System.Drawing.Image)
        Me.GridBackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GridBackButton.Location = New System.Drawing.Point(8, 16)
        Me.GridBackButton.Name = ResourceStrings.GetString(566486541)
        Me.GridBackButton.Size = New System.Drawing.Size(112, 32)
        Me.GridBackButton.TabIndex = 32
        Me.GridBackButton.Text = ResourceStrings.GetString(566486812)
        '
        'GridCancelButton
        '
        Me.GridCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.GridCancelButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridCancelButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566390598)), System.Drawing.Image)
        Me.GridCancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GridCancelButton.Location = New System.Drawing.Point(248, 16)
        Me.GridCancelButton.Name = ResourceStrings.GetString(566390616)
        Me.GridCancelButton.Size = New System.Drawing.Size(104, 32)
        Me.GridCancelButton.TabIndex = 33
        Me.GridCancelButton.Text = ResourceStrings.GetString(566376774)
        '
        'GridNextButton
        '
        Me.GridNextButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridNextButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486562)), System.Drawing.Image)
        Me.GridNextButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GridNextButton.Location = New System.Drawing.Point(128, 16)
        Me.GridNextButton.Name = ResourceStrings.GetString(566486584)
        Me.GridNextButton.Size = New System.Drawing.Size(112, 32)
        Me.GridNextButton.TabIndex = 31
        Me.GridNextButton.Text = ResourceStrings.GetString(566371983)
        '
        'ColumnPagePanel
        '
        Me.ColumnPagePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                 Or System.Windows.Forms.AnchorStyles.Left) _
                                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnPagePanel.Controls.Add(Me.HiddenItemsListBox)
        Me.ColumnPagePanel.Controls.Add(Me.TableNameGroup)
        Me.ColumnPagePanel.Controls.Add(Me.ColumnTitleLabel)
        Me.ColumnPagePanel.Controls.Add(Me.ColumnDescriptionLabel)
        Me.ColumnPagePanel.Controls.Add(Me.ColumnHeaderPanel)
        Me.ColumnPagePanel.Controls.Add(Me.ColumnButtonGroup)
        Me.ColumnPagePanel.Location = New System.Drawing.Point(8, 8)
        Me.ColumnPagePanel.Name = ResourceStrings.GetString(566385079)
        Me.ColumnPagePanel.Size = New System.Drawing.Size(768, 526)
        Me.ColumnPagePanel.TabIndex = 53
        '
        'HiddenItemsListBox
        '
        Me.HiddenItemsListBox.Items.AddRange(New Object() {ResourceStrings.GetString(566401565), ResourceStrings.GetString(566420379), ResourceStrings.GetString(566426538), ResourceStrings.GetString(566401583), ResourceStrings.GetString(566401592), ResourceStrings.GetString(566413584), ResourceStrings.GetString(566401743), ResourceStrings.GetString(566401759), ResourceStrings.GetString(566401773), ResourceStrings.GetString(566401667), ResourceStrings.GetString(566384833), ResourceStrings.GetString(566401676), ResourceStrings.GetString(566401698), ResourceStrings.GetString(566384845)})
        Me.HiddenItemsListBox.Location = New System.Drawing.Point(32, 488)
        Me.HiddenItemsListBox.Name = ResourceStrings.GetString(566384884)
        Me.HiddenItemsListBox.Size = New System.Drawing.Size(56, 17)
        Me.HiddenItemsListBox.TabIndex = 57
        Me.HiddenItemsListBox.Visible = False
        '
        'TableNameGroup
        '
        Me.TableNameGroup.Controls.Add(Me.OverwriteCheckBox)
        Me.TableNameGroup.Controls.Add(Me.TableNameTextBox)
        Me.TableNameGroup.Controls.Add(Me.TableNameLabel)
        Me.TableNameGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TableNameGroup.Location = New System.Drawing.Point(0, 96)
        Me.TableNameGroup.Name = ResourceStrings.GetString(566390632)
        Me.TableNameGroup.Size = New System.Drawing.Size(768, 360)
        Me.TableNameGroup.TabIndex = 47
        Me.TableNameGroup.TabStop = False
        '
        'OverwriteCheckBox
        '
        Me.OverwriteCheckBox.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OverwriteCheckBox.Location = New System.Drawing.Point(152, 80)
        Me.OverwriteCheckBox.Name = ResourceStrings.GetString(566425588)
        Me.OverwriteCheckBox.Size = New System.Drawing.Size(280, 16)
        Me.OverwriteCheckBox.TabIndex = 2
        Me.OverwriteCheckBox.Text = ResourceStrings.GetString(566425487)
        Me.OverwriteCheckBox.Visible = False
        '
        'TableNameTextBox
        '
        Me.TableNameTextBox.Location = New System.Drawing.Point(240, 48)
        Me.TableNameTextBox.MaxLength = 20
        Me.TableNameTextBox.Name = ResourceStrings.GetString(566425534)
        Me.TableNameTextBox.Size = New System.Drawing.Size(168, 20)
        Me.TableNameTextBox.TabIndex = 40
        Me.TableNameTextBox.Text = String.Empty
        '
        'TableNameLabel
        '
        Me.TableNameLabel.AutoSize = True
        Me.TableNameLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableNameLabel.Location = New System.Drawing.Point(88, 48)
        Me.TableNameLabel.Name = ResourceStrings.GetString(566425170)
        Me.TableNameLabel.Size = New System.Drawing.Size(141, 17)
        Me.TableNameLabel.TabIndex = 0
        Me.TableNameLabel.Text = ResourceStrings.GetString(566425180)
        '
        'ColumnTitleLabel
        '
        Me.ColumnTitleLabel.AutoSize = True
        Me.ColumnTitleLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnTitleLabel.Location = New System.Drawing.Point(16, 40)
        Me.ColumnTitleLabel.Name = ResourceStrings.GetString(566384745)
        Me.ColumnTitleLabel.Size = New System.Drawing.Size(302, 21)
        Me.ColumnTitleLabel.TabIndex = 46
        Me.ColumnTitleLabel.Text = ResourceStrings.GetString(566425392)
        '
        'ColumnDescriptionLabel
        '
        Me.ColumnDescriptionLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566413367), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnDescriptionLabel.ForeColor = System.Drawing.Color.Navy
        Me.ColumnDescriptionLabel.Location = New System.Drawing.Point(32, 64)
        Me.ColumnDescriptionLabel.Name = ResourceStrings.GetString(566386801)
        Me.ColumnDescriptionLabel.Size = New System.Drawing.Size(568, 72)
        Me.ColumnDescriptionLabel.TabIndex = 45
        Me.ColumnDescriptionLabel.Text = ResourceStrings.GetString(566425410)
        '
        'ColumnHeaderPanel
        '
        Me.ColumnHeaderPanel.BackgroundImage = CType(resources.GetObject(ResourceStrings.GetString(566376658)), System.Drawing.Image)
        Me.ColumnHeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColumnHeaderPanel.Controls.Add(Me.ColumnHeaderLabel)
        Me.ColumnHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ColumnHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.ColumnHeaderPanel.Name = ResourceStrings.GetString(566387663)
        Me.ColumnHeaderPanel.Size = New System.Drawing.Size(768, 32)
        Me.ColumnHeaderPanel.TabIndex = 0
        '
        'ColumnHeaderLabel
        '
        Me.ColumnHeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.ColumnHeaderLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnHeaderLabel.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnHeaderLabel.ForeColor = System.Drawing.Color.White
        Me.ColumnHeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.ColumnHeaderLabel.Name = ResourceStrings.GetString(566387197)
        Me.ColumnHeaderLabel.Size = New System.Drawing.Size(766, 30)
        Me.ColumnHeaderLabel.TabIndex = 0
        Me.ColumnHeaderLabel.Text = ResourceStrings.GetString(566486863)
        Me.ColumnHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColumnButtonGroup
        '
        Me.ColumnButtonGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnButtonGroup.Controls.Add(Me.ColumnBackButton)
        Me.ColumnButtonGroup.Controls.Add(Me.ColumnCancelButton)
        Me.ColumnButtonGroup.Controls.Add(Me.ColumnImportButton)
        Me.ColumnButtonGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ColumnButtonGroup.Location = New System.Drawing.Point(400, 462)
        Me.ColumnButtonGroup.Name = ResourceStrings.GetString(566384756)
        Me.ColumnButtonGroup.Size = New System.Drawing.Size(360, 56)
        Me.ColumnButtonGroup.TabIndex = 43
        Me.ColumnButtonGroup.TabStop = False
        '
        'ColumnBackButton
        '
        Me.ColumnBackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnBackButton.Enabled = False
        Me.ColumnBackButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnBackButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486732)), System.Drawing.Image)
        Me.ColumnBackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColumnBackButton.Location = New System.Drawing.Point(8, 16)
        Me.ColumnBackButton.Name = ResourceStrings.GetString(566486763)
        Me.ColumnBackButton.Size = New System.Drawing.Size(112, 32)
        Me.ColumnBackButton.TabIndex = 42
        Me.ColumnBackButton.Text = ResourceStrings.GetString(566486812)
        '
        'ColumnCancelButton
        '
        Me.ColumnCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ColumnCancelButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnCancelButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566386859)), System.Drawing.Image)
        Me.ColumnCancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColumnCancelButton.Location = New System.Drawing.Point(248, 16)
        Me.ColumnCancelButton.Name = ResourceStrings.GetString(566386877)
        Me.ColumnCancelButton.Size = New System.Drawing.Size(104, 32)
        Me.ColumnCancelButton.TabIndex = 43
        Me.ColumnCancelButton.Text = ResourceStrings.GetString(566376774)
        '
        'ColumnImportButton
        '
        Me.ColumnImportButton.Font = New System.Drawing.Font(ResourceStrings.GetString(566404720), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnImportButton.Image = CType(resources.GetObject(ResourceStrings.GetString(566486776)), System.Drawing.Image)
        Me.ColumnImportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColumnImportButton.Location = New System.Drawing.Point(128, 16)
        Me.ColumnImportButton.Name = ResourceStrings.GetString(566486678)
        Me.ColumnImportButton.Size = New System.Drawing.Size(112, 32)
        Me.ColumnImportButton.TabIndex = 41
        Me.ColumnImportButton.Text = ResourceStrings.GetString(566371983)
        '
        'DataImportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(784, 556)
        Me.Controls.Add(Me.ColumnPagePanel)
        Me.Controls.Add(Me.GridPagePanel)
        Me.Controls.Add(Me.ConnectionPagePanel)
        Me.Controls.Add(Me.FilePagePanel)
        Me.Controls.Add(Me.StatusBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = ResourceStrings.GetString(566486698)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ResourceStrings.GetString(566491456)
        Me.ConnectionPagePanel.ResumeLayout(False)
        Me.ServerGroup.ResumeLayout(False)
        Me.ConnectionHeaderPanel.ResumeLayout(False)
        Me.ConnectionButtonGroup.ResumeLayout(False)
        CType(Me.StatusTextPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusProgressPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilePagePanel.ResumeLayout(False)
        Me.FileHeaderPanel.ResumeLayout(False)
        Me.FileGroup.ResumeLayout(False)
        Me.FileButtonGroup.ResumeLayout(False)
        Me.GridPagePanel.ResumeLayout(False)
        Me.GridGroup.ResumeLayout(False)
        CType(Me.PreviewGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridHeaderPanel.ResumeLayout(False)
        Me.GridButtonGroup.ResumeLayout(False)
        Me.ColumnPagePanel.ResumeLayout(False)
        Me.TableNameGroup.ResumeLayout(False)
        Me.ColumnHeaderPanel.ResumeLayout(False)
        Me.ColumnButtonGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
