<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEmailSetup
    Inherits System.Windows.Forms.Form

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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnSee = New System.Windows.Forms.Button()
        Me.ChkAddBd = New System.Windows.Forms.CheckBox()
        Me.ChkSendEmail = New System.Windows.Forms.CheckBox()
        Me.cboSSL = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txbPort = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txbServer = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txbPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txbEmail = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCardex = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxbAddEmail = New System.Windows.Forms.TextBox()
        Me.LstBoxEmail = New System.Windows.Forms.ListBox()
        Me.BtnTest = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnSee)
        Me.GroupBox1.Controls.Add(Me.ChkAddBd)
        Me.GroupBox1.Controls.Add(Me.ChkSendEmail)
        Me.GroupBox1.Controls.Add(Me.cboSSL)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txbPort)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txbServer)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txbPassword)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txbEmail)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(335, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(303, 166)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Email Cfg"
        '
        'BtnSee
        '
        Me.BtnSee.Location = New System.Drawing.Point(231, 59)
        Me.BtnSee.Name = "BtnSee"
        Me.BtnSee.Size = New System.Drawing.Size(24, 12)
        Me.BtnSee.TabIndex = 18
        Me.BtnSee.UseVisualStyleBackColor = True
        '
        'ChkAddBd
        '
        Me.ChkAddBd.AutoSize = True
        Me.ChkAddBd.Location = New System.Drawing.Point(161, 134)
        Me.ChkAddBd.Name = "ChkAddBd"
        Me.ChkAddBd.Size = New System.Drawing.Size(92, 17)
        Me.ChkAddBd.TabIndex = 17
        Me.ChkAddBd.Text = "Adjuntar BD"
        Me.ChkAddBd.UseVisualStyleBackColor = True
        '
        'ChkSendEmail
        '
        Me.ChkSendEmail.AutoSize = True
        Me.ChkSendEmail.Location = New System.Drawing.Point(161, 111)
        Me.ChkSendEmail.Name = "ChkSendEmail"
        Me.ChkSendEmail.Size = New System.Drawing.Size(134, 17)
        Me.ChkSendEmail.TabIndex = 16
        Me.ChkSendEmail.Text = "Enviar Movimientos"
        Me.ChkSendEmail.UseVisualStyleBackColor = True
        '
        'cboSSL
        '
        Me.cboSSL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSSL.FormattingEnabled = True
        Me.cboSSL.Items.AddRange(New Object() {"False", "True"})
        Me.cboSSL.Location = New System.Drawing.Point(82, 134)
        Me.cboSSL.Name = "cboSSL"
        Me.cboSSL.Size = New System.Drawing.Size(57, 21)
        Me.cboSSL.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Puerto"
        '
        'txbPort
        '
        Me.txbPort.Location = New System.Drawing.Point(82, 108)
        Me.txbPort.Name = "txbPort"
        Me.txbPort.Size = New System.Drawing.Size(32, 20)
        Me.txbPort.TabIndex = 4
        Me.txbPort.Text = "9999"
        Me.txbPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Servidor"
        '
        'txbServer
        '
        Me.txbServer.Location = New System.Drawing.Point(82, 82)
        Me.txbServer.Name = "txbServer"
        Me.txbServer.Size = New System.Drawing.Size(213, 20)
        Me.txbServer.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 17)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Contraseña"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbPassword
        '
        Me.txbPassword.Location = New System.Drawing.Point(82, 56)
        Me.txbPassword.Name = "txbPassword"
        Me.txbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txbPassword.Size = New System.Drawing.Size(143, 20)
        Me.txbPassword.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(19, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Email"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txbEmail
        '
        Me.txbEmail.Location = New System.Drawing.Point(82, 30)
        Me.txbEmail.Name = "txbEmail"
        Me.txbEmail.Size = New System.Drawing.Size(213, 20)
        Me.txbEmail.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(51, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "SSL"
        '
        'btnCardex
        '
        Me.btnCardex.Location = New System.Drawing.Point(335, 186)
        Me.btnCardex.Name = "btnCardex"
        Me.btnCardex.Size = New System.Drawing.Size(75, 23)
        Me.btnCardex.TabIndex = 16
        Me.btnCardex.Text = "Cardex"
        Me.btnCardex.UseVisualStyleBackColor = True
        Me.btnCardex.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(563, 186)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Guardar..."
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.BtnDel)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.TxbAddEmail)
        Me.GroupBox2.Controls.Add(Me.LstBoxEmail)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(317, 204)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Enviar A:"
        '
        'BtnDel
        '
        Me.BtnDel.Location = New System.Drawing.Point(275, 171)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(36, 23)
        Me.BtnDel.TabIndex = 3
        Me.BtnDel.Text = "-"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(194, 171)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Añadir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxbAddEmail
        '
        Me.TxbAddEmail.Location = New System.Drawing.Point(7, 173)
        Me.TxbAddEmail.Name = "TxbAddEmail"
        Me.TxbAddEmail.Size = New System.Drawing.Size(181, 20)
        Me.TxbAddEmail.TabIndex = 1
        '
        'LstBoxEmail
        '
        Me.LstBoxEmail.FormattingEnabled = True
        Me.LstBoxEmail.Location = New System.Drawing.Point(6, 19)
        Me.LstBoxEmail.Name = "LstBoxEmail"
        Me.LstBoxEmail.Size = New System.Drawing.Size(305, 147)
        Me.LstBoxEmail.TabIndex = 0
        '
        'BtnTest
        '
        Me.BtnTest.Location = New System.Drawing.Point(448, 186)
        Me.BtnTest.Name = "BtnTest"
        Me.BtnTest.Size = New System.Drawing.Size(75, 23)
        Me.BtnTest.TabIndex = 17
        Me.BtnTest.Text = "Prueba"
        Me.BtnTest.UseVisualStyleBackColor = True
        '
        'FrmEmailSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 224)
        Me.Controls.Add(Me.BtnTest)
        Me.Controls.Add(Me.btnCardex)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEmailSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Email Config"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txbEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txbPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txbPort As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txbServer As System.Windows.Forms.TextBox
    Friend WithEvents cboSSL As System.Windows.Forms.ComboBox
    Friend WithEvents btnCardex As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxbAddEmail As System.Windows.Forms.TextBox
    Friend WithEvents LstBoxEmail As System.Windows.Forms.ListBox
    Friend WithEvents BtnTest As System.Windows.Forms.Button
    Friend WithEvents ChkAddBd As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSendEmail As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSee As System.Windows.Forms.Button
End Class
