<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCardex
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
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.Dgv2 = New System.Windows.Forms.DataGridView()
        Me.LblDate = New System.Windows.Forms.Label()
        Me.LblId = New System.Windows.Forms.Label()
        Me.TxbDate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Lbl3 = New System.Windows.Forms.Label()
        Me.Lbl0 = New System.Windows.Forms.Label()
        Me.Lbl1 = New System.Windows.Forms.Label()
        Me.Lbl2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.LblCount2 = New System.Windows.Forms.Label()
        Me.LblFechaVenta = New System.Windows.Forms.Label()
        Me.Lbl9 = New System.Windows.Forms.Label()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dgv2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Dgv
        '
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Location = New System.Drawing.Point(12, 12)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.Size = New System.Drawing.Size(191, 355)
        Me.Dgv.TabIndex = 1
        '
        'Dgv2
        '
        Me.Dgv2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv2.Location = New System.Drawing.Point(210, 12)
        Me.Dgv2.Name = "Dgv2"
        Me.Dgv2.Size = New System.Drawing.Size(185, 355)
        Me.Dgv2.TabIndex = 2
        '
        'LblDate
        '
        Me.LblDate.Location = New System.Drawing.Point(112, 380)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(44, 13)
        Me.LblDate.TabIndex = 52
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblDate.Visible = False
        '
        'LblId
        '
        Me.LblId.Location = New System.Drawing.Point(88, 380)
        Me.LblId.Name = "LblId"
        Me.LblId.Size = New System.Drawing.Size(25, 13)
        Me.LblId.TabIndex = 53
        Me.LblId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblId.Visible = False
        '
        'TxbDate
        '
        Me.TxbDate.Location = New System.Drawing.Point(12, 373)
        Me.TxbDate.Name = "TxbDate"
        Me.TxbDate.Size = New System.Drawing.Size(72, 20)
        Me.TxbDate.TabIndex = 51
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Inicial:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(45, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Final:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(45, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Total:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "SNC Inicial:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Lbl3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Lbl0)
        Me.GroupBox1.Controls.Add(Me.Lbl1)
        Me.GroupBox1.Controls.Add(Me.Lbl2)
        Me.GroupBox1.Location = New System.Drawing.Point(413, 97)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 107)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Original"
        '
        'Lbl3
        '
        Me.Lbl3.Location = New System.Drawing.Point(88, 69)
        Me.Lbl3.Name = "Lbl3"
        Me.Lbl3.Size = New System.Drawing.Size(48, 13)
        Me.Lbl3.TabIndex = 63
        Me.Lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl0
        '
        Me.Lbl0.Location = New System.Drawing.Point(88, 24)
        Me.Lbl0.Name = "Lbl0"
        Me.Lbl0.Size = New System.Drawing.Size(48, 13)
        Me.Lbl0.TabIndex = 59
        Me.Lbl0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl1
        '
        Me.Lbl1.Location = New System.Drawing.Point(88, 39)
        Me.Lbl1.Name = "Lbl1"
        Me.Lbl1.Size = New System.Drawing.Size(48, 13)
        Me.Lbl1.TabIndex = 60
        Me.Lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl2
        '
        Me.Lbl2.Location = New System.Drawing.Point(88, 54)
        Me.Lbl2.Name = "Lbl2"
        Me.Lbl2.Size = New System.Drawing.Size(48, 13)
        Me.Lbl2.TabIndex = 61
        Me.Lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl7)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.lbl8)
        Me.GroupBox2.Controls.Add(Me.lbl4)
        Me.GroupBox2.Controls.Add(Me.lbl5)
        Me.GroupBox2.Controls.Add(Me.lbl6)
        Me.GroupBox2.Location = New System.Drawing.Point(413, 228)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(144, 107)
        Me.GroupBox2.TabIndex = 66
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Modificado"
        '
        'lbl7
        '
        Me.lbl7.Location = New System.Drawing.Point(88, 62)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(48, 13)
        Me.lbl7.TabIndex = 65
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 64
        Me.Label9.Text = "SNC Final:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(45, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = "Final:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 77)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 57
        Me.Label11.Text = "Modificados:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(45, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "Total:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(33, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 13)
        Me.Label14.TabIndex = 54
        Me.Label14.Text = "Inicial:"
        '
        'lbl8
        '
        Me.lbl8.Location = New System.Drawing.Point(88, 77)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(48, 13)
        Me.lbl8.TabIndex = 62
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl4
        '
        Me.lbl4.Location = New System.Drawing.Point(88, 17)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(48, 13)
        Me.lbl4.TabIndex = 59
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl5
        '
        Me.lbl5.Location = New System.Drawing.Point(88, 32)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(48, 13)
        Me.lbl5.TabIndex = 60
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl6
        '
        Me.lbl6.Location = New System.Drawing.Point(88, 47)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(48, 13)
        Me.lbl6.TabIndex = 61
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblCount
        '
        Me.LblCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblCount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblCount.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCount.Location = New System.Drawing.Point(150, 370)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(53, 17)
        Me.LblCount.TabIndex = 103
        Me.LblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblCount2
        '
        Me.LblCount2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblCount2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblCount2.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCount2.Location = New System.Drawing.Point(342, 370)
        Me.LblCount2.Name = "LblCount2"
        Me.LblCount2.Size = New System.Drawing.Size(53, 17)
        Me.LblCount2.TabIndex = 104
        Me.LblCount2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblFechaVenta
        '
        Me.LblFechaVenta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFechaVenta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblFechaVenta.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFechaVenta.ForeColor = System.Drawing.Color.Blue
        Me.LblFechaVenta.Location = New System.Drawing.Point(423, 24)
        Me.LblFechaVenta.Name = "LblFechaVenta"
        Me.LblFechaVenta.Size = New System.Drawing.Size(126, 32)
        Me.LblFechaVenta.TabIndex = 105
        Me.LblFechaVenta.Text = "01/01/2001"
        Me.LblFechaVenta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl9
        '
        Me.Lbl9.Location = New System.Drawing.Point(423, 69)
        Me.Lbl9.Name = "Lbl9"
        Me.Lbl9.Size = New System.Drawing.Size(126, 13)
        Me.Lbl9.TabIndex = 106
        Me.Lbl9.Text = "Proceso: "
        Me.Lbl9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmCardex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 401)
        Me.Controls.Add(Me.Lbl9)
        Me.Controls.Add(Me.LblFechaVenta)
        Me.Controls.Add(Me.LblCount2)
        Me.Controls.Add(Me.LblCount)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.LblId)
        Me.Controls.Add(Me.TxbDate)
        Me.Controls.Add(Me.Dgv2)
        Me.Controls.Add(Me.Dgv)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCardex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cardex"
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgv2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents Dgv2 As System.Windows.Forms.DataGridView
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents LblId As System.Windows.Forms.Label
    Friend WithEvents TxbDate As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl3 As System.Windows.Forms.Label
    Friend WithEvents Lbl2 As System.Windows.Forms.Label
    Friend WithEvents Lbl1 As System.Windows.Forms.Label
    Friend WithEvents Lbl0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents LblCount2 As System.Windows.Forms.Label
    Friend WithEvents LblFechaVenta As System.Windows.Forms.Label
    Friend WithEvents Lbl9 As System.Windows.Forms.Label
End Class
