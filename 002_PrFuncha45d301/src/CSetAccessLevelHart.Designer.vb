<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class CSetAccessLevelHart
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    'CSetAccessLevelHart overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cap_SetPasswordMethod = New JALDETO.GUI.Controls.CJaldetoLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btn_Write = New JALDETO.GUI.Controls.CJaldetoButton()
        Me.btn_AccessLevel = New JALDETO.GUI.Controls.CJaldetoButton()
        Me.lbl_Acknowledge = New JALDETO.GUI.Controls.CJaldetoLabel()
        Me.par_eAccessLevelHart = New JALDETO.GUI.Controls.CParameterControl()
        Me.par_stAccessPasswordSil = New JALDETO.GUI.Controls.CParameterControl()
        Me.par_write_protect_on_off = New JALDETO.GUI.Controls.CParameterControl()
        Me.par_new_eAccessLevelHart = New JALDETO.GUI.Controls.CParameterControl()
        Me.lbl_PasswordInput = New JALDETO.GUI.Controls.CJaldetoLabel()
        Me.pnl_Achnowledge = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_Achnowledge.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cap_SetPasswordMethod)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 32)
        Me.Panel1.TabIndex = 3
        '
        'cap_SetPasswordMethod
        '
        Me.cap_SetPasswordMethod.Caption = "Parameter Protection"
        Me.cap_SetPasswordMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cap_SetPasswordMethod.Location = New System.Drawing.Point(8, 8)
        Me.cap_SetPasswordMethod.Name = "cap_SetPasswordMethod"
        Me.cap_SetPasswordMethod.Size = New System.Drawing.Size(384, 16)
        Me.cap_SetPasswordMethod.TabIndex = 0
        Me.cap_SetPasswordMethod.TranslatorKey = "DIR_lblmnuParameterProtection"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btn_Write)
        Me.Panel2.Controls.Add(Me.btn_AccessLevel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 288)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(496, 56)
        Me.Panel2.TabIndex = 4
        '
        'btn_Write
        '
        Me.btn_Write.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btn_Write.Location = New System.Drawing.Point(208, 16)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.ParentBackColorWhite = False
        Me.btn_Write.Size = New System.Drawing.Size(160, 23)
        Me.btn_Write.TabIndex = 0
        Me.btn_Write.Text = "Write to Device"
        Me.btn_Write.TranslatorKey = "btn_Write"
        Me.btn_Write.UseVisualStyleBackColor = False
        '
        'btn_AccessLevel
        '
        Me.btn_AccessLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.btn_AccessLevel.Location = New System.Drawing.Point(16, 16)
        Me.btn_AccessLevel.Name = "btn_AccessLevel"
        Me.btn_AccessLevel.ParentBackColorWhite = False
        Me.btn_AccessLevel.Size = New System.Drawing.Size(160, 23)
        Me.btn_AccessLevel.TabIndex = 7
        Me.btn_AccessLevel.Text = "Set Access Level"
        Me.btn_AccessLevel.TranslatorKey = "METH_lblSetAccessLevelHart"
        Me.btn_AccessLevel.UseVisualStyleBackColor = False
        '
        'lbl_Acknowledge
        '
        Me.lbl_Acknowledge.BackColor = System.Drawing.SystemColors.Info
        Me.lbl_Acknowledge.Caption = "Acknowledge"
        Me.lbl_Acknowledge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Acknowledge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Acknowledge.Location = New System.Drawing.Point(0, 2)
        Me.lbl_Acknowledge.Name = "lbl_Acknowledge"
        Me.lbl_Acknowledge.Padding = New System.Windows.Forms.Padding(10)
        Me.lbl_Acknowledge.Size = New System.Drawing.Size(496, 36)
        Me.lbl_Acknowledge.TabIndex = 5
        Me.lbl_Acknowledge.TranslatorKey = "lbl_Acknowledge"
        '
        'par_eAccessLevelHart
        '
        Me.par_eAccessLevelHart.Caption = "Parameter Name"
        Me.par_eAccessLevelHart.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect
        Me.par_eAccessLevelHart.Conversion = 1.0R
        Me.par_eAccessLevelHart.Edit = ""
        Me.par_eAccessLevelHart.Location = New System.Drawing.Point(8, 88)
        Me.par_eAccessLevelHart.Name = "par_eAccessLevelHart"
        Me.par_eAccessLevelHart.Size = New System.Drawing.Size(464, 24)
        Me.par_eAccessLevelHart.Splitter1Pos = 31
        Me.par_eAccessLevelHart.Splitter2Pos = 14
        Me.par_eAccessLevelHart.StringLength = 2147483647
        Me.par_eAccessLevelHart.TabIndex = 0
        Me.par_eAccessLevelHart.Unit = "Unit"
        '
        'par_stAccessPasswordSil
        '
        Me.par_stAccessPasswordSil.Caption = "Parameter Name"
        Me.par_stAccessPasswordSil.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect
        Me.par_stAccessPasswordSil.Conversion = 1.0R
        Me.par_stAccessPasswordSil.Edit = ""
        Me.par_stAccessPasswordSil.Location = New System.Drawing.Point(8, 184)
        Me.par_stAccessPasswordSil.Name = "par_stAccessPasswordSil"
        Me.par_stAccessPasswordSil.Size = New System.Drawing.Size(464, 24)
        Me.par_stAccessPasswordSil.Splitter1Pos = 31
        Me.par_stAccessPasswordSil.Splitter2Pos = 14
        Me.par_stAccessPasswordSil.StringLength = 2147483647
        Me.par_stAccessPasswordSil.TabIndex = 8
        Me.par_stAccessPasswordSil.Unit = "Unit"
        '
        'par_write_protect_on_off
        '
        Me.par_write_protect_on_off.Caption = "Parameter Name"
        Me.par_write_protect_on_off.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect
        Me.par_write_protect_on_off.Conversion = 1.0R
        Me.par_write_protect_on_off.Edit = ""
        Me.par_write_protect_on_off.Location = New System.Drawing.Point(8, 56)
        Me.par_write_protect_on_off.Name = "par_write_protect_on_off"
        Me.par_write_protect_on_off.Size = New System.Drawing.Size(464, 24)
        Me.par_write_protect_on_off.Splitter1Pos = 31
        Me.par_write_protect_on_off.Splitter2Pos = 14
        Me.par_write_protect_on_off.StringLength = 2147483647
        Me.par_write_protect_on_off.TabIndex = 9
        Me.par_write_protect_on_off.Unit = "Unit"
        '
        'par_new_eAccessLevelHart
        '
        Me.par_new_eAccessLevelHart.Caption = "Parameter Name"
        Me.par_new_eAccessLevelHart.ControlType = JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect
        Me.par_new_eAccessLevelHart.Conversion = 1.0R
        Me.par_new_eAccessLevelHart.Edit = ""
        Me.par_new_eAccessLevelHart.Location = New System.Drawing.Point(8, 144)
        Me.par_new_eAccessLevelHart.Name = "par_new_eAccessLevelHart"
        Me.par_new_eAccessLevelHart.Size = New System.Drawing.Size(464, 24)
        Me.par_new_eAccessLevelHart.Splitter1Pos = 31
        Me.par_new_eAccessLevelHart.Splitter2Pos = 14
        Me.par_new_eAccessLevelHart.StringLength = 2147483647
        Me.par_new_eAccessLevelHart.TabIndex = 10
        Me.par_new_eAccessLevelHart.Unit = "Unit"
        '
        'lbl_PasswordInput
        '
        Me.lbl_PasswordInput.Caption = "Input"
        Me.lbl_PasswordInput.Location = New System.Drawing.Point(8, 184)
        Me.lbl_PasswordInput.Name = "lbl_PasswordInput"
        Me.lbl_PasswordInput.Size = New System.Drawing.Size(184, 24)
        Me.lbl_PasswordInput.TabIndex = 11
        Me.lbl_PasswordInput.TranslatorKey = "lbl_Password"
        '
        'pnl_Achnowledge
        '
        Me.pnl_Achnowledge.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnl_Achnowledge.Controls.Add(Me.lbl_Acknowledge)
        Me.pnl_Achnowledge.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Achnowledge.Location = New System.Drawing.Point(0, 248)
        Me.pnl_Achnowledge.Name = "pnl_Achnowledge"
        Me.pnl_Achnowledge.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnl_Achnowledge.Size = New System.Drawing.Size(496, 40)
        Me.pnl_Achnowledge.TabIndex = 12
        '
        'CSetAccessLevelHart
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnl_Achnowledge)
        Me.Controls.Add(Me.lbl_PasswordInput)
        Me.Controls.Add(Me.par_new_eAccessLevelHart)
        Me.Controls.Add(Me.par_write_protect_on_off)
        Me.Controls.Add(Me.par_stAccessPasswordSil)
        Me.Controls.Add(Me.par_eAccessLevelHart)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CSetAccessLevelHart"
        Me.ShowErrorDlg = False
        Me.Size = New System.Drawing.Size(496, 344)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnl_Achnowledge.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cap_SetPasswordMethod As JALDETO.GUI.Controls.CJaldetoLabel
    Friend WithEvents btn_Write As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents btn_AccessLevel As JALDETO.GUI.Controls.CJaldetoButton
    Friend WithEvents par_stAccessPasswordSil As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents par_eAccessLevelHart As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents par_write_protect_on_off As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents par_new_eAccessLevelHart As JALDETO.GUI.Controls.CParameterControl
    Friend WithEvents lbl_PasswordInput As JALDETO.GUI.Controls.CJaldetoLabel
    Friend WithEvents lbl_Acknowledge As JALDETO.GUI.Controls.CJaldetoLabel
    Friend WithEvents pnl_Achnowledge As System.Windows.Forms.Panel
End Class
