Partial Class Form1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lbl_ucc As System.Windows.Forms.Label
    Friend WithEvents btn_ucc As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents grp_register As System.Windows.Forms.GroupBox
    Friend WithEvents btn_association_register As System.Windows.Forms.Button
    Friend WithEvents btn_association_unregister As System.Windows.Forms.Button
    Friend WithEvents lbl_about1 As System.Windows.Forms.Label
    Friend WithEvents lbl_about3 As System.Windows.Forms.LinkLabel
    Friend WithEvents chk_askconfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents txt_ucc As System.Windows.Forms.Label
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_askconfirmation As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.lbl_ucc = New System.Windows.Forms.Label
        Me.btn_ucc = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.grp_register = New System.Windows.Forms.GroupBox
        Me.btn_association_unregister = New System.Windows.Forms.Button
        Me.btn_association_register = New System.Windows.Forms.Button
        Me.lbl_about1 = New System.Windows.Forms.Label
        Me.lbl_about3 = New System.Windows.Forms.LinkLabel
        Me.chk_askconfirmation = New System.Windows.Forms.CheckBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.txt_ucc = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.lbl_askconfirmation = New System.Windows.Forms.Label
        Me.grp_register.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_ucc
        '
        Me.lbl_ucc.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ucc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ucc.ForeColor = System.Drawing.Color.White
        Me.lbl_ucc.Location = New System.Drawing.Point(24, 48)
        Me.lbl_ucc.Name = "lbl_ucc"
        Me.lbl_ucc.Size = New System.Drawing.Size(96, 16)
        Me.lbl_ucc.TabIndex = 0
        Me.lbl_ucc.Text = "UCC.exe &path:"
        '
        'btn_ucc
        '
        Me.btn_ucc.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.btn_ucc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_ucc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ucc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_ucc.Location = New System.Drawing.Point(376, 48)
        Me.btn_ucc.Name = "btn_ucc"
        Me.btn_ucc.Size = New System.Drawing.Size(96, 21)
        Me.btn_ucc.TabIndex = 2
        Me.btn_ucc.Text = "&Browse..."
        '
        'btn_ok
        '
        Me.btn_ok.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.btn_ok.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_ok.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ok.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_ok.Location = New System.Drawing.Point(282, 174)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(90, 22)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "&SAVE"
        '
        'grp_register
        '
        Me.grp_register.BackColor = System.Drawing.Color.Transparent
        Me.grp_register.Controls.Add(Me.btn_association_unregister)
        Me.grp_register.Controls.Add(Me.btn_association_register)
        Me.grp_register.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_register.ForeColor = System.Drawing.Color.White
        Me.grp_register.Location = New System.Drawing.Point(24, 80)
        Me.grp_register.Name = "grp_register"
        Me.grp_register.Size = New System.Drawing.Size(216, 64)
        Me.grp_register.TabIndex = 4
        Me.grp_register.TabStop = False
        Me.grp_register.Text = "File &association:"
        '
        'btn_association_unregister
        '
        Me.btn_association_unregister.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.btn_association_unregister.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_association_unregister.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_association_unregister.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_association_unregister.Location = New System.Drawing.Point(112, 24)
        Me.btn_association_unregister.Name = "btn_association_unregister"
        Me.btn_association_unregister.Size = New System.Drawing.Size(88, 23)
        Me.btn_association_unregister.TabIndex = 4
        Me.btn_association_unregister.Text = "&Unregister"
        '
        'btn_association_register
        '
        Me.btn_association_register.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.btn_association_register.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_association_register.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_association_register.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_association_register.Location = New System.Drawing.Point(16, 24)
        Me.btn_association_register.Name = "btn_association_register"
        Me.btn_association_register.Size = New System.Drawing.Size(88, 23)
        Me.btn_association_register.TabIndex = 3
        Me.btn_association_register.Text = "&Register"
        '
        'lbl_about1
        '
        Me.lbl_about1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_about1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_about1.ForeColor = System.Drawing.Color.White
        Me.lbl_about1.Location = New System.Drawing.Point(16, 176)
        Me.lbl_about1.Name = "lbl_about1"
        Me.lbl_about1.Size = New System.Drawing.Size(176, 16)
        Me.lbl_about1.TabIndex = 5
        Me.lbl_about1.Text = "UZTool 1.1.0 by LantaNor"
        '
        'lbl_about3
        '
        Me.lbl_about3.AutoSize = True
        Me.lbl_about3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_about3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_about3.ForeColor = System.Drawing.Color.White
        Me.lbl_about3.LinkColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lbl_about3.Location = New System.Drawing.Point(200, 176)
        Me.lbl_about3.Name = "lbl_about3"
        Me.lbl_about3.Size = New System.Drawing.Size(51, 18)
        Me.lbl_about3.TabIndex = 6
        Me.lbl_about3.TabStop = True
        Me.lbl_about3.Text = "Manual"
        '
        'chk_askconfirmation
        '
        Me.chk_askconfirmation.BackColor = System.Drawing.Color.Transparent
        Me.chk_askconfirmation.Checked = True
        Me.chk_askconfirmation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_askconfirmation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_askconfirmation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_askconfirmation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chk_askconfirmation.Location = New System.Drawing.Point(288, 104)
        Me.chk_askconfirmation.Name = "chk_askconfirmation"
        Me.chk_askconfirmation.Size = New System.Drawing.Size(16, 16)
        Me.chk_askconfirmation.TabIndex = 5
        '
        'btn_cancel
        '
        Me.btn_cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.btn_cancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_cancel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btn_cancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_cancel.Location = New System.Drawing.Point(385, 174)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(88, 22)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "&CANCEL"
        '
        'txt_ucc
        '
        Me.txt_ucc.BackColor = System.Drawing.Color.Transparent
        Me.txt_ucc.ForeColor = System.Drawing.Color.White
        Me.txt_ucc.Location = New System.Drawing.Point(120, 51)
        Me.txt_ucc.Name = "txt_ucc"
        Me.txt_ucc.Size = New System.Drawing.Size(248, 16)
        Me.txt_ucc.TabIndex = 12
        Me.txt_ucc.Text = "Label1"
        '
        'Picture1
        '
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(496, 200)
        Me.Picture1.TabIndex = 13
        Me.Picture1.TabStop = False
        Me.Picture1.Visible = False
        '
        'lbl_askconfirmation
        '
        Me.lbl_askconfirmation.BackColor = System.Drawing.Color.Transparent
        Me.lbl_askconfirmation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_askconfirmation.ForeColor = System.Drawing.Color.White
        Me.lbl_askconfirmation.Location = New System.Drawing.Point(304, 104)
        Me.lbl_askconfirmation.Name = "lbl_askconfirmation"
        Me.lbl_askconfirmation.Size = New System.Drawing.Size(144, 16)
        Me.lbl_askconfirmation.TabIndex = 14
        Me.lbl_askconfirmation.Text = "Confirm on overwrite"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(494, 200)
        Me.Controls.Add(Me.lbl_askconfirmation)
        Me.Controls.Add(Me.txt_ucc)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.chk_askconfirmation)
        Me.Controls.Add(Me.lbl_about3)
        Me.Controls.Add(Me.lbl_about1)
        Me.Controls.Add(Me.grp_register)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_ucc)
        Me.Controls.Add(Me.lbl_ucc)
        Me.Controls.Add(Me.Picture1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UZTool"
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.grp_register.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
