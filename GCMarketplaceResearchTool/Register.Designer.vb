<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Register
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Register))
        Me.rbtnTrial = New Telerik.WinControls.UI.RadButton()
        Me.rbtnCancel = New Telerik.WinControls.UI.RadButton()
        Me.rbtnRegister = New Telerik.WinControls.UI.RadButton()
        Me.rlblVersion = New Telerik.WinControls.UI.RadLabel()
        Me.TelerikMetroTheme1 = New Telerik.WinControls.Themes.TelerikMetroTheme()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.rtxtKey = New Telerik.WinControls.UI.RadMaskedEditBox()
        Me.object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9 = New Telerik.WinControls.RootRadElement()
        Me.rtxtEmail = New Telerik.WinControls.UI.RadMaskedEditBox()
        Me.rtxtUser = New Telerik.WinControls.UI.RadTextBox()
        Me.errProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.rbtnTrial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnRegister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rlblVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtxtKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtxtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtxtUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbtnTrial
        '
        Me.rbtnTrial.Image = CType(resources.GetObject("rbtnTrial.Image"), System.Drawing.Image)
        Me.rbtnTrial.Location = New System.Drawing.Point(50, 117)
        Me.rbtnTrial.Name = "rbtnTrial"
        Me.rbtnTrial.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.rbtnTrial.RootElement.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.rbtnTrial.Size = New System.Drawing.Size(111, 32)
        Me.rbtnTrial.TabIndex = 3
        Me.rbtnTrial.Text = "TRIAL"
        Me.rbtnTrial.ThemeName = "TelerikMetro"
        '
        'rbtnCancel
        '
        Me.rbtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.rbtnCancel.Image = CType(resources.GetObject("rbtnCancel.Image"), System.Drawing.Image)
        Me.rbtnCancel.Location = New System.Drawing.Point(296, 117)
        Me.rbtnCancel.Name = "rbtnCancel"
        Me.rbtnCancel.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.rbtnCancel.RootElement.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.rbtnCancel.Size = New System.Drawing.Size(111, 32)
        Me.rbtnCancel.TabIndex = 5
        Me.rbtnCancel.Text = "CANCEL"
        Me.rbtnCancel.ThemeName = "TelerikMetro"
        '
        'rbtnRegister
        '
        Me.rbtnRegister.Image = CType(resources.GetObject("rbtnRegister.Image"), System.Drawing.Image)
        Me.rbtnRegister.Location = New System.Drawing.Point(173, 117)
        Me.rbtnRegister.Name = "rbtnRegister"
        Me.rbtnRegister.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.rbtnRegister.RootElement.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.rbtnRegister.Size = New System.Drawing.Size(111, 32)
        Me.rbtnRegister.TabIndex = 4
        Me.rbtnRegister.Text = "REGISTER"
        Me.rbtnRegister.ThemeName = "TelerikMetro"
        '
        'rlblVersion
        '
        Me.rlblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rlblVersion.BackColor = System.Drawing.Color.Transparent
        Me.rlblVersion.Location = New System.Drawing.Point(361, 159)
        Me.rlblVersion.Name = "rlblVersion"
        Me.rlblVersion.Size = New System.Drawing.Size(2, 2)
        Me.rlblVersion.TabIndex = 45
        Me.rlblVersion.Visible = False
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(12, 12)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(89, 18)
        Me.RadLabel1.TabIndex = 46
        Me.RadLabel1.Text = "Enter your name"
        Me.RadLabel1.ThemeName = "TelerikMetro"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(12, 45)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(95, 18)
        Me.RadLabel2.TabIndex = 47
        Me.RadLabel2.Text = "Enter Product Key"
        Me.RadLabel2.ThemeName = "TelerikMetro"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(12, 78)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(69, 18)
        Me.RadLabel3.TabIndex = 48
        Me.RadLabel3.Text = "Enter E-mail "
        Me.RadLabel3.ThemeName = "TelerikMetro"
        '
        'rtxtKey
        '
        Me.rtxtKey.AllowPromptAsInput = False
        Me.rtxtKey.AutoSize = True
        Me.rtxtKey.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtxtKey.Location = New System.Drawing.Point(129, 43)
        Me.rtxtKey.Mask = "AAAAAA-AAAAAA-AAAAAA-AAAAAA-AAAAA"
        Me.rtxtKey.MaskType = Telerik.WinControls.UI.MaskType.Standard
        Me.rtxtKey.Name = "rtxtKey"
        Me.rtxtKey.NullText = "Required Field"
        Me.rtxtKey.Size = New System.Drawing.Size(269, 23)
        Me.rtxtKey.TabIndex = 1
        Me.rtxtKey.TabStop = False
        Me.rtxtKey.Text = "______-______-______-______-_____"
        Me.rtxtKey.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.rtxtKey.ThemeName = "TelerikMetro"
        Me.rtxtKey.Value = "      -      -      -      -"
        '
        'object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9
        '
        Me.object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9.Name = "object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9"
        Me.object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9.StretchHorizontally = True
        Me.object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9.StretchVertically = True
        Me.object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'rtxtEmail
        '
        Me.rtxtEmail.AllowPromptAsInput = False
        Me.rtxtEmail.AutoSize = True
        Me.rtxtEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtxtEmail.Location = New System.Drawing.Point(129, 79)
        Me.rtxtEmail.Mask = "^[\w-\.]+@([\w-]+\.)+[\w-]{2,4}$"
        Me.rtxtEmail.MaskType = Telerik.WinControls.UI.MaskType.Regex
        Me.rtxtEmail.Name = "rtxtEmail"
        Me.rtxtEmail.Size = New System.Drawing.Size(269, 23)
        Me.rtxtEmail.TabIndex = 2
        Me.rtxtEmail.TabStop = False
        Me.rtxtEmail.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.rtxtEmail.ThemeName = "TelerikMetro"
        '
        'rtxtUser
        '
        Me.rtxtUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtxtUser.Location = New System.Drawing.Point(129, 9)
        Me.rtxtUser.Name = "rtxtUser"
        Me.rtxtUser.Size = New System.Drawing.Size(269, 23)
        Me.rtxtUser.TabIndex = 0
        Me.rtxtUser.TabStop = False
        Me.rtxtUser.ThemeName = "TelerikMetro"
        '
        'errProvider
        '
        Me.errProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.errProvider.ContainerControl = Me
        '
        'Register
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(456, 171)
        Me.Controls.Add(Me.rtxtEmail)
        Me.Controls.Add(Me.rtxtKey)
        Me.Controls.Add(Me.rtxtUser)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.rlblVersion)
        Me.Controls.Add(Me.rbtnTrial)
        Me.Controls.Add(Me.rbtnCancel)
        Me.Controls.Add(Me.rbtnRegister)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Register"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Register Marketplace Research Tool"
        Me.ThemeName = "TelerikMetro"
        CType(Me.rbtnTrial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnRegister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rlblVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtxtKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtxtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtxtUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rbtnTrial As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbtnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents rbtnRegister As Telerik.WinControls.UI.RadButton
    Friend WithEvents rlblVersion As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TelerikMetroTheme1 As Telerik.WinControls.Themes.TelerikMetroTheme
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtxtKey As Telerik.WinControls.UI.RadMaskedEditBox
    Friend WithEvents object_aa85dfae_95e5_445d_8b3c_10dd6aca76e9 As Telerik.WinControls.RootRadElement
    Friend WithEvents rtxtEmail As Telerik.WinControls.UI.RadMaskedEditBox
    Friend WithEvents rtxtUser As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents errProvider As System.Windows.Forms.ErrorProvider
End Class
