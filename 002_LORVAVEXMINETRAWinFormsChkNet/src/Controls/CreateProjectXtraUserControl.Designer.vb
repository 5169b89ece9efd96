Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateProjectXtraUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl
        Me.AllowSelectDatabaseCheckEdit = New DevExpress.XtraEditors.CheckEdit
        Me.AllowSelectStructureRadioGroup = New DevExpress.XtraEditors.RadioGroup
        Me.CreateeBookDatabaseCheckEdit = New DevExpress.XtraEditors.CheckEdit
        Me.CreateWelraviaDatabaseCheckEdit = New DevExpress.XtraEditors.CheckEdit
        Me.CreatePassDatabaseCheckEdit = New DevExpress.XtraEditors.CheckEdit
        Me.eBookDatabaseTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.WelraviaDatabaseTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.PassDatabaseTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.UserNameTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.ServerTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.ProjectCodeTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.ProjectNameTextEdit = New DevExpress.XtraEditors.TextEdit
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True, GetType(System.Windows.Forms.UserControl))
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.AllowSelectDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllowSelectStructureRadioGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreateeBookDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreateWelraviaDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreatePassDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eBookDatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WelraviaDatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PassDatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServerTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectCodeTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.AllowSelectDatabaseCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.AllowSelectStructureRadioGroup)
        Me.LayoutControl1.Controls.Add(Me.CreateeBookDatabaseCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.CreateWelraviaDatabaseCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.CreatePassDatabaseCheckEdit)
        Me.LayoutControl1.Controls.Add(Me.eBookDatabaseTextEdit)
        Me.LayoutControl1.Controls.Add(Me.WelraviaDatabaseTextEdit)
        Me.LayoutControl1.Controls.Add(Me.PassDatabaseTextEdit)
        Me.LayoutControl1.Controls.Add(Me.PasswordTextEdit)
        Me.LayoutControl1.Controls.Add(Me.UserNameTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ServerTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ProjectCodeTextEdit)
        Me.LayoutControl1.Controls.Add(Me.ProjectNameTextEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(467, 334)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'AllowSelectDatabaseCheckEdit
        '
        Me.AllowSelectDatabaseCheckEdit.Location = New System.Drawing.Point(351, 168)
        Me.AllowSelectDatabaseCheckEdit.Name = "AllowSelectDatabaseCheckEdit"
        Me.AllowSelectDatabaseCheckEdit.Properties.Caption = "Autenticacion de Windows"
        Me.AllowSelectDatabaseCheckEdit.Size = New System.Drawing.Size(92, 19)
        Me.AllowSelectDatabaseCheckEdit.StyleController = Me.LayoutControl1
        Me.AllowSelectDatabaseCheckEdit.TabIndex = 16
        '
        'AllowSelectStructureRadioGroup
        '
        Me.AllowSelectStructureRadioGroup.Location = New System.Drawing.Point(24, 132)
        Me.AllowSelectStructureRadioGroup.Name = "AllowSelectStructureRadioGroup"
        Me.AllowSelectStructureRadioGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "SQL Server Express"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Servidor predeterminado"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Guardata", False)})
        Me.AllowSelectStructureRadioGroup.Size = New System.Drawing.Size(419, 32)
        Me.AllowSelectStructureRadioGroup.StyleController = Me.LayoutControl1
        Me.AllowSelectStructureRadioGroup.TabIndex = 15
        '
        'CreateeBookDatabaseCheckEdit
        '
        Me.CreateeBookDatabaseCheckEdit.Location = New System.Drawing.Point(351, 288)
        Me.CreateeBookDatabaseCheckEdit.Name = "CreateeBookDatabaseCheckEdit"
        Me.CreateeBookDatabaseCheckEdit.Properties.Caption = "Generar"
        Me.CreateeBookDatabaseCheckEdit.Size = New System.Drawing.Size(92, 19)
        Me.CreateeBookDatabaseCheckEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Generar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = ""
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = ""
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.CreateeBookDatabaseCheckEdit.SuperTip = SuperToolTip1
        Me.CreateeBookDatabaseCheckEdit.TabIndex = 14
        '
        'CreateWelraviaDatabaseCheckEdit
        '
        Me.CreateWelraviaDatabaseCheckEdit.Location = New System.Drawing.Point(351, 264)
        Me.CreateWelraviaDatabaseCheckEdit.Name = "CreateWelraviaDatabaseCheckEdit"
        Me.CreateWelraviaDatabaseCheckEdit.Properties.Caption = "Generar"
        Me.CreateWelraviaDatabaseCheckEdit.Size = New System.Drawing.Size(92, 19)
        Me.CreateWelraviaDatabaseCheckEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem3.Text = "Generar"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = ""
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = ""
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.CreateWelraviaDatabaseCheckEdit.SuperTip = SuperToolTip2
        Me.CreateWelraviaDatabaseCheckEdit.TabIndex = 13
        '
        'CreatePassDatabaseCheckEdit
        '
        Me.CreatePassDatabaseCheckEdit.Location = New System.Drawing.Point(351, 240)
        Me.CreatePassDatabaseCheckEdit.Name = "CreatePassDatabaseCheckEdit"
        Me.CreatePassDatabaseCheckEdit.Properties.Caption = "Generar"
        Me.CreatePassDatabaseCheckEdit.Size = New System.Drawing.Size(92, 19)
        Me.CreatePassDatabaseCheckEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Generar"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = ""
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = ""
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.CreatePassDatabaseCheckEdit.SuperTip = SuperToolTip3
        Me.CreatePassDatabaseCheckEdit.TabIndex = 12
        '
        'eBookDatabaseTextEdit
        '
        Me.eBookDatabaseTextEdit.Location = New System.Drawing.Point(189, 288)
        Me.eBookDatabaseTextEdit.Name = "eBookDatabaseTextEdit"
        Me.eBookDatabaseTextEdit.Properties.MaxLength = 50
        Me.eBookDatabaseTextEdit.Size = New System.Drawing.Size(158, 20)
        Me.eBookDatabaseTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = ""
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = ""
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = ""
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.eBookDatabaseTextEdit.SuperTip = SuperToolTip4
        Me.eBookDatabaseTextEdit.TabIndex = 11
        '
        'WelraviaDatabaseTextEdit
        '
        Me.WelraviaDatabaseTextEdit.Location = New System.Drawing.Point(189, 264)
        Me.WelraviaDatabaseTextEdit.Name = "WelraviaDatabaseTextEdit"
        Me.WelraviaDatabaseTextEdit.Properties.MaxLength = 50
        Me.WelraviaDatabaseTextEdit.Size = New System.Drawing.Size(158, 20)
        Me.WelraviaDatabaseTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem9.Text = ""
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = ""
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = ""
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.WelraviaDatabaseTextEdit.SuperTip = SuperToolTip5
        Me.WelraviaDatabaseTextEdit.TabIndex = 10
        '
        'PassDatabaseTextEdit
        '
        Me.PassDatabaseTextEdit.Location = New System.Drawing.Point(189, 240)
        Me.PassDatabaseTextEdit.Name = "PassDatabaseTextEdit"
        Me.PassDatabaseTextEdit.Properties.MaxLength = 50
        Me.PassDatabaseTextEdit.Size = New System.Drawing.Size(158, 20)
        Me.PassDatabaseTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem11.Text = ""
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = ""
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = ""
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.PassDatabaseTextEdit.SuperTip = SuperToolTip6
        Me.PassDatabaseTextEdit.TabIndex = 9
        '
        'PasswordTextEdit
        '
        Me.PasswordTextEdit.Location = New System.Drawing.Point(189, 216)
        Me.PasswordTextEdit.Name = "PasswordTextEdit"
        Me.PasswordTextEdit.Properties.MaxLength = 50
        Me.PasswordTextEdit.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextEdit.Size = New System.Drawing.Size(158, 20)
        Me.PasswordTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem13.Text = ""
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = ""
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = ""
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.PasswordTextEdit.SuperTip = SuperToolTip7
        Me.PasswordTextEdit.TabIndex = 8
        '
        'UserNameTextEdit
        '
        Me.UserNameTextEdit.Location = New System.Drawing.Point(189, 192)
        Me.UserNameTextEdit.Name = "UserNameTextEdit"
        Me.UserNameTextEdit.Properties.MaxLength = 50
        Me.UserNameTextEdit.Size = New System.Drawing.Size(158, 20)
        Me.UserNameTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem15.Text = ""
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = ""
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = ""
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.UserNameTextEdit.SuperTip = SuperToolTip8
        Me.UserNameTextEdit.TabIndex = 7
        '
        'ServerTextEdit
        '
        Me.ServerTextEdit.EditValue = String.Empty
        Me.ServerTextEdit.Location = New System.Drawing.Point(189, 168)
        Me.ServerTextEdit.Name = "ServerTextEdit"
        Me.ServerTextEdit.Properties.MaxLength = 150
        Me.ServerTextEdit.Size = New System.Drawing.Size(158, 20)
        Me.ServerTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem17.Text = ""
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = ""
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = ""
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.ServerTextEdit.SuperTip = SuperToolTip9
        Me.ServerTextEdit.TabIndex = 6
        '
        'ProjectCodeTextEdit
        '
        Me.ProjectCodeTextEdit.Location = New System.Drawing.Point(189, 66)
        Me.ProjectCodeTextEdit.Name = "ProjectCodeTextEdit"
        Me.ProjectCodeTextEdit.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ProjectCodeTextEdit.Properties.MaxLength = 4
        Me.ProjectCodeTextEdit.Size = New System.Drawing.Size(178, 20)
        Me.ProjectCodeTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem19.Text = ""
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = ""
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = ""
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.ProjectCodeTextEdit.SuperTip = SuperToolTip10
        Me.ProjectCodeTextEdit.TabIndex = 5
        '
        'ProjectNameTextEdit
        '
        Me.ProjectNameTextEdit.Location = New System.Drawing.Point(189, 42)
        Me.ProjectNameTextEdit.Name = "ProjectNameTextEdit"
        Me.ProjectNameTextEdit.Properties.MaxLength = 50
        Me.ProjectNameTextEdit.Size = New System.Drawing.Size(178, 20)
        Me.ProjectNameTextEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem21.Text = ""
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = ""
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = ""
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.ProjectNameTextEdit.SuperTip = SuperToolTip11
        Me.ProjectNameTextEdit.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2, Me.LayoutControlGroup3})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(467, 334)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "Informacion del Proyecto"
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem3, Me.EmptySpaceItem1})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(447, 90)
        Me.LayoutControlGroup2.Text = "Informacion del Proyecto"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem2.Control = Me.ProjectNameTextEdit
        Me.LayoutControlItem2.CustomizationFormText = "Nombre"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem1"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(347, 24)
        Me.LayoutControlItem2.Text = "Nombre"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem3.Control = Me.ProjectCodeTextEdit
        Me.LayoutControlItem3.CustomizationFormText = "Codigo"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem3.Name = "LayoutControlItem2"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(347, 24)
        Me.LayoutControlItem3.Text = "Codigo"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(162, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(347, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(76, 48)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "Datos de Conexion"
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem7, Me.LayoutControlItem1, Me.LayoutControlItem10, Me.LayoutControlItem9, Me.LayoutControlItem8, Me.LayoutControlItem17, Me.LayoutControlItem16, Me.LayoutControlItem15, Me.EmptySpaceItem4, Me.LayoutControlItem18, Me.LayoutControlItem19})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 90)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(447, 224)
        Me.LayoutControlGroup3.Text = "Datos de Conexion"
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem5.Control = Me.ServerTextEdit
        Me.LayoutControlItem5.CustomizationFormText = "Servidor"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 36)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(327, 24)
        Me.LayoutControlItem5.Text = "Servidor"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem7.Control = Me.UserNameTextEdit
        Me.LayoutControlItem7.CustomizationFormText = "Usuario"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 60)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(327, 24)
        Me.LayoutControlItem7.Text = "Usuario"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem1.Control = Me.PasswordTextEdit
        Me.LayoutControlItem1.CustomizationFormText = "Contraseña"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem1.Name = "LayoutControlItem3"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(327, 24)
        Me.LayoutControlItem1.Text = "Contraseña"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem10.Control = Me.PassDatabaseTextEdit
        Me.LayoutControlItem10.CustomizationFormText = "BD. de Seguridad"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 108)
        Me.LayoutControlItem10.Name = "LayoutControlItem12"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(327, 24)
        Me.LayoutControlItem10.Text = "BD. de Seguridad"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem9.Control = Me.WelraviaDatabaseTextEdit
        Me.LayoutControlItem9.CustomizationFormText = "BD de Datos"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 132)
        Me.LayoutControlItem9.Name = "LayoutControlItem11"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(327, 24)
        Me.LayoutControlItem9.Text = "BD de Datos"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem8.Control = Me.eBookDatabaseTextEdit
        Me.LayoutControlItem8.CustomizationFormText = "BD de eBook"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 156)
        Me.LayoutControlItem8.Name = "LayoutControlItem13"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(327, 26)
        Me.LayoutControlItem8.Text = "BD de eBook"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(162, 13)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.CreateeBookDatabaseCheckEdit
        Me.LayoutControlItem17.CustomizationFormText = "LayoutControlItem17"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(327, 156)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(96, 26)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.CreateWelraviaDatabaseCheckEdit
        Me.LayoutControlItem16.CustomizationFormText = "LayoutControlItem16"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(327, 132)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(96, 24)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CreatePassDatabaseCheckEdit
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(327, 108)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(96, 24)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(327, 59)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(96, 49)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.AllowSelectStructureRadioGroup
        Me.LayoutControlItem18.CustomizationFormText = "LayoutControlItem18"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(0, 36)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(220, 36)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(423, 36)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.AllowSelectDatabaseCheckEdit
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(327, 36)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(96, 23)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'CreateProjectXtraUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControl1)
        Me.Name = "CreateProjectXtraUserControl"
        Me.Size = New System.Drawing.Size(467, 334)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.AllowSelectDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllowSelectStructureRadioGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreateeBookDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreateWelraviaDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreatePassDatabaseCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eBookDatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WelraviaDatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PassDatabaseTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServerTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectCodeTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Public WithEvents ProjectNameTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents ProjectCodeTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents ServerTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents PasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents UserNameTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents PassDatabaseTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents WelraviaDatabaseTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents eBookDatabaseTextEdit As DevExpress.XtraEditors.TextEdit
    Public WithEvents CreateeBookDatabaseCheckEdit As DevExpress.XtraEditors.CheckEdit
    Public WithEvents CreateWelraviaDatabaseCheckEdit As DevExpress.XtraEditors.CheckEdit
    Public WithEvents CreatePassDatabaseCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents AllowSelectStructureRadioGroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AllowSelectDatabaseCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
End Namespace
