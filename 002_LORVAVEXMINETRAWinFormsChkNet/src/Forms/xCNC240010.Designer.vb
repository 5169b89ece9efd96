Imports Procnasa.Data
Imports Procnasa.Data.Chk_Net
Imports Procnasa.Data.Chk_Net.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC240010
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim CLS_LicenseServiceProxy1 As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblamcMessage = New DevExpress.XtraEditors.LabelControl()
        Me.dxeSatelliteProvider = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.ValidateSerial1 = New LORVAVEX.MINETRA.WinForms.Chk_Net.Controls.ValidateSatelliteSerialKeyXtraUserControl()
        CType(Me.dxeSatelliteProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.OK_16x16
        Me.cmdOk.Location = New System.Drawing.Point(151, 78)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 16
        Me.cmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Cancel16
        Me.cmdCancel.Location = New System.Drawing.Point(232, 78)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "&Cancel"
        '
        'lblamcMessage
        '
        Me.lblamcMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblamcMessage.Location = New System.Drawing.Point(117, 4)
        Me.lblamcMessage.Name = "lblamcMessage"
        Me.lblamcMessage.Size = New System.Drawing.Size(76, 13)
        Me.lblamcMessage.TabIndex = 18
        Me.lblamcMessage.Text = "Product key:"
        '
        'dxeSatelliteProvider
        '
        Me.dxeSatelliteProvider.ContainerControl = Me
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(13, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl1.TabIndex = 19
        Me.LabelControl1.Text = "Project Code: #####"
        '
        'ValidateSerial1
        '
        Me.ValidateSerial1.ExpirationDate = New Date(CType(0, Long))
        Me.ValidateSerial1.IsValid = False
        CLS_LicenseServiceProxy1.ActiveService = LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy.eActiveService.CustomService
        Me.ValidateSerial1.LicenseServiceProxy = CLS_LicenseServiceProxy1
        Me.ValidateSerial1.Location = New System.Drawing.Point(9, 16)
        Me.ValidateSerial1.Name = "ValidateSerial1"
        Me.ValidateSerial1.ProductUrl = Nothing
        Me.ValidateSerial1.ProgramCode = Nothing
        Me.ValidateSerial1.SerialKey = ""
        Me.ValidateSerial1.Size = New System.Drawing.Size(301, 55)
        Me.ValidateSerial1.TabIndex = 20
        '
        'xCNC240010
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(318, 109)
        Me.Controls.Add(Me.ValidateSerial1)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblamcMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "xCNC240010"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Activation"
        CType(Me.dxeSatelliteProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblamcMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dxeSatelliteProvider As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ValidateSerial1 As LORVAVEX.MINETRA.WinForms.Chk_Net.Controls.ValidateSatelliteSerialKeyXtraUserControl
End Class
End Namespace
