<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetQue
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSetQue))
        Me.TxbSinF = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.ChkInv = New System.Windows.Forms.CheckBox()
        Me.BtnCalc = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxbFolNonSet = New System.Windows.Forms.TextBox()
        Me.LblFolioSNC = New System.Windows.Forms.Label()
        Me.TxbLastFol = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxbOrdersTotal = New System.Windows.Forms.TextBox()
        Me.LblOrdersTotal = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxbServerName = New System.Windows.Forms.TextBox()
        Me.ChkLocal = New System.Windows.Forms.CheckBox()
        Me.CboOrder = New System.Windows.Forms.ComboBox()
        Me.ChkBK = New System.Windows.Forms.CheckBox()
        Me.BtnLeeOrd = New System.Windows.Forms.Button()
        Me.DtpOrder = New System.Windows.Forms.DateTimePicker()
        Me.LblTimeReadOrder = New System.Windows.Forms.Label()
        Me.DGVOrders = New System.Windows.Forms.DataGridView()
        Me.ChkModAll = New System.Windows.Forms.CheckBox()
        Me.BtnVerifica = New System.Windows.Forms.Button()
        Me.BGWVerifica = New System.ComponentModel.BackgroundWorker()
        Me.ChkNeg = New System.Windows.Forms.CheckBox()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.BtnOrder = New System.Windows.Forms.Button()
        Me.BGWAutoVerifica = New System.ComponentModel.BackgroundWorker()
        Me.BtnAuto = New System.Windows.Forms.Button()
        Me.BtnYY = New System.Windows.Forms.Button()
        Me.LblVer = New System.Windows.Forms.Label()
        Me.BtnBkps = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnCardex = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DGVOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxbSinF
        '
        Me.TxbSinF.Location = New System.Drawing.Point(568, 155)
        Me.TxbSinF.Name = "TxbSinF"
        Me.TxbSinF.ReadOnly = True
        Me.TxbSinF.Size = New System.Drawing.Size(44, 20)
        Me.TxbSinF.TabIndex = 60
        Me.TxbSinF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(495, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Sin Folio:"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(349, 377)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(114, 53)
        Me.BtnSave.TabIndex = 58
        Me.BtnSave.Text = "Grabar Cambios (SetQue)"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'ChkInv
        '
        Me.ChkInv.Location = New System.Drawing.Point(498, 206)
        Me.ChkInv.Name = "ChkInv"
        Me.ChkInv.Size = New System.Drawing.Size(98, 49)
        Me.ChkInv.TabIndex = 57
        Me.ChkInv.Text = "Modifica SetInv Automaticamente"
        Me.ChkInv.UseVisualStyleBackColor = True
        '
        'BtnCalc
        '
        Me.BtnCalc.Location = New System.Drawing.Point(349, 260)
        Me.BtnCalc.Name = "BtnCalc"
        Me.BtnCalc.Size = New System.Drawing.Size(114, 53)
        Me.BtnCalc.TabIndex = 56
        Me.BtnCalc.Text = "Asignar Folios Manual (SetQue)"
        Me.BtnCalc.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(498, 319)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 52)
        Me.Button2.TabIndex = 55
        Me.Button2.Text = "Cambiar Folio SNC (SetInv)"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TxbFolNonSet
        '
        Me.TxbFolNonSet.Location = New System.Drawing.Point(443, 221)
        Me.TxbFolNonSet.Name = "TxbFolNonSet"
        Me.TxbFolNonSet.ReadOnly = True
        Me.TxbFolNonSet.Size = New System.Drawing.Size(44, 20)
        Me.TxbFolNonSet.TabIndex = 54
        Me.TxbFolNonSet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblFolioSNC
        '
        Me.LblFolioSNC.AutoSize = True
        Me.LblFolioSNC.Location = New System.Drawing.Point(370, 224)
        Me.LblFolioSNC.Name = "LblFolioSNC"
        Me.LblFolioSNC.Size = New System.Drawing.Size(67, 13)
        Me.LblFolioSNC.TabIndex = 53
        Me.LblFolioSNC.Text = "Folio SNC:"
        '
        'TxbLastFol
        '
        Me.TxbLastFol.Location = New System.Drawing.Point(443, 188)
        Me.TxbLastFol.MaxLength = 6
        Me.TxbLastFol.Name = "TxbLastFol"
        Me.TxbLastFol.Size = New System.Drawing.Size(44, 20)
        Me.TxbLastFol.TabIndex = 52
        Me.TxbLastFol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(352, 191)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Ultimo Folio:"
        '
        'TxbOrdersTotal
        '
        Me.TxbOrdersTotal.Location = New System.Drawing.Point(443, 155)
        Me.TxbOrdersTotal.Name = "TxbOrdersTotal"
        Me.TxbOrdersTotal.ReadOnly = True
        Me.TxbOrdersTotal.Size = New System.Drawing.Size(44, 20)
        Me.TxbOrdersTotal.TabIndex = 50
        Me.TxbOrdersTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOrdersTotal
        '
        Me.LblOrdersTotal.AutoSize = True
        Me.LblOrdersTotal.Location = New System.Drawing.Point(346, 158)
        Me.LblOrdersTotal.Name = "LblOrdersTotal"
        Me.LblOrdersTotal.Size = New System.Drawing.Size(91, 13)
        Me.LblOrdersTotal.TabIndex = 49
        Me.LblOrdersTotal.Text = "Total Cuentas:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TxbServerName)
        Me.GroupBox4.Controls.Add(Me.ChkLocal)
        Me.GroupBox4.Controls.Add(Me.CboOrder)
        Me.GroupBox4.Controls.Add(Me.ChkBK)
        Me.GroupBox4.Controls.Add(Me.BtnLeeOrd)
        Me.GroupBox4.Controls.Add(Me.DtpOrder)
        Me.GroupBox4.Controls.Add(Me.LblTimeReadOrder)
        Me.GroupBox4.Location = New System.Drawing.Point(349, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(263, 103)
        Me.GroupBox4.TabIndex = 48
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order Que"
        '
        'TxbServerName
        '
        Me.TxbServerName.Enabled = False
        Me.TxbServerName.Location = New System.Drawing.Point(60, 74)
        Me.TxbServerName.Name = "TxbServerName"
        Me.TxbServerName.Size = New System.Drawing.Size(164, 20)
        Me.TxbServerName.TabIndex = 35
        '
        'ChkLocal
        '
        Me.ChkLocal.AutoSize = True
        Me.ChkLocal.Location = New System.Drawing.Point(4, 76)
        Me.ChkLocal.Name = "ChkLocal"
        Me.ChkLocal.Size = New System.Drawing.Size(56, 17)
        Me.ChkLocal.TabIndex = 34
        Me.ChkLocal.Text = "Local"
        Me.ChkLocal.UseVisualStyleBackColor = True
        '
        'CboOrder
        '
        Me.CboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrder.FormattingEnabled = True
        Me.CboOrder.Location = New System.Drawing.Point(83, 19)
        Me.CboOrder.Name = "CboOrder"
        Me.CboOrder.Size = New System.Drawing.Size(60, 21)
        Me.CboOrder.TabIndex = 33
        '
        'ChkBK
        '
        Me.ChkBK.AutoSize = True
        Me.ChkBK.Location = New System.Drawing.Point(4, 50)
        Me.ChkBK.Name = "ChkBK"
        Me.ChkBK.Size = New System.Drawing.Size(38, 17)
        Me.ChkBK.TabIndex = 7
        Me.ChkBK.Text = "BK"
        Me.ChkBK.UseVisualStyleBackColor = True
        '
        'BtnLeeOrd
        '
        Me.BtnLeeOrd.Location = New System.Drawing.Point(149, 15)
        Me.BtnLeeOrd.Name = "BtnLeeOrd"
        Me.BtnLeeOrd.Size = New System.Drawing.Size(108, 27)
        Me.BtnLeeOrd.TabIndex = 2
        Me.BtnLeeOrd.Text = "Lee OrderX.Que"
        Me.BtnLeeOrd.UseVisualStyleBackColor = True
        '
        'DtpOrder
        '
        Me.DtpOrder.Enabled = False
        Me.DtpOrder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOrder.Location = New System.Drawing.Point(45, 48)
        Me.DtpOrder.Name = "DtpOrder"
        Me.DtpOrder.Size = New System.Drawing.Size(98, 20)
        Me.DtpOrder.TabIndex = 4
        '
        'LblTimeReadOrder
        '
        Me.LblTimeReadOrder.AutoSize = True
        Me.LblTimeReadOrder.Location = New System.Drawing.Point(220, 45)
        Me.LblTimeReadOrder.Name = "LblTimeReadOrder"
        Me.LblTimeReadOrder.Size = New System.Drawing.Size(25, 13)
        Me.LblTimeReadOrder.TabIndex = 25
        Me.LblTimeReadOrder.Text = "0.0"
        '
        'DGVOrders
        '
        Me.DGVOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVOrders.Location = New System.Drawing.Point(12, 12)
        Me.DGVOrders.Name = "DGVOrders"
        Me.DGVOrders.Size = New System.Drawing.Size(320, 448)
        Me.DGVOrders.TabIndex = 47
        '
        'ChkModAll
        '
        Me.ChkModAll.Location = New System.Drawing.Point(498, 190)
        Me.ChkModAll.Name = "ChkModAll"
        Me.ChkModAll.Size = New System.Drawing.Size(20, 17)
        Me.ChkModAll.TabIndex = 61
        Me.ChkModAll.UseVisualStyleBackColor = True
        '
        'BtnVerifica
        '
        Me.BtnVerifica.Location = New System.Drawing.Point(498, 277)
        Me.BtnVerifica.Name = "BtnVerifica"
        Me.BtnVerifica.Size = New System.Drawing.Size(75, 36)
        Me.BtnVerifica.TabIndex = 62
        Me.BtnVerifica.Text = "Verifica Folios"
        Me.BtnVerifica.UseVisualStyleBackColor = True
        '
        'BGWVerifica
        '
        Me.BGWVerifica.WorkerReportsProgress = True
        Me.BGWVerifica.WorkerSupportsCancellation = True
        '
        'ChkNeg
        '
        Me.ChkNeg.Location = New System.Drawing.Point(353, 119)
        Me.ChkNeg.Name = "ChkNeg"
        Me.ChkNeg.Size = New System.Drawing.Size(259, 21)
        Me.ChkNeg.TabIndex = 63
        Me.ChkNeg.Text = "Mostrar Cuentas en Negativo"
        Me.ChkNeg.UseVisualStyleBackColor = True
        '
        'LblCount
        '
        Me.LblCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblCount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblCount.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCount.Location = New System.Drawing.Point(338, 443)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(53, 17)
        Me.LblCount.TabIndex = 102
        Me.LblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnOrder
        '
        Me.BtnOrder.Location = New System.Drawing.Point(593, 177)
        Me.BtnOrder.Name = "BtnOrder"
        Me.BtnOrder.Size = New System.Drawing.Size(20, 23)
        Me.BtnOrder.TabIndex = 103
        Me.BtnOrder.Text = "Order"
        Me.BtnOrder.UseVisualStyleBackColor = True
        '
        'BGWAutoVerifica
        '
        Me.BGWAutoVerifica.WorkerReportsProgress = True
        Me.BGWAutoVerifica.WorkerSupportsCancellation = True
        '
        'BtnAuto
        '
        Me.BtnAuto.Location = New System.Drawing.Point(349, 319)
        Me.BtnAuto.Name = "BtnAuto"
        Me.BtnAuto.Size = New System.Drawing.Size(114, 52)
        Me.BtnAuto.TabIndex = 104
        Me.BtnAuto.Text = "Asignar Folios Automaticamente"
        Me.BtnAuto.UseVisualStyleBackColor = True
        '
        'BtnYY
        '
        Me.BtnYY.Location = New System.Drawing.Point(498, 377)
        Me.BtnYY.Name = "BtnYY"
        Me.BtnYY.Size = New System.Drawing.Size(75, 23)
        Me.BtnYY.TabIndex = 105
        Me.BtnYY.Text = "Mod yy.bat"
        Me.BtnYY.UseVisualStyleBackColor = True
        '
        'LblVer
        '
        Me.LblVer.Location = New System.Drawing.Point(522, 455)
        Me.LblVer.Name = "LblVer"
        Me.LblVer.Size = New System.Drawing.Size(100, 13)
        Me.LblVer.TabIndex = 106
        Me.LblVer.Text = "v1.0.12345.123"
        Me.LblVer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnBkps
        '
        Me.BtnBkps.Location = New System.Drawing.Point(592, 117)
        Me.BtnBkps.Name = "BtnBkps"
        Me.BtnBkps.Size = New System.Drawing.Size(20, 23)
        Me.BtnBkps.TabIndex = 107
        Me.BtnBkps.Text = "Respaldos"
        Me.BtnBkps.UseVisualStyleBackColor = True
        '
        'BtnCardex
        '
        Me.BtnCardex.Location = New System.Drawing.Point(400, 436)
        Me.BtnCardex.Name = "BtnCardex"
        Me.BtnCardex.Size = New System.Drawing.Size(63, 23)
        Me.BtnCardex.TabIndex = 108
        Me.BtnCardex.Text = "Cardex"
        Me.BtnCardex.UseVisualStyleBackColor = True
        '
        'FrmSetQue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 472)
        Me.Controls.Add(Me.BtnCardex)
        Me.Controls.Add(Me.BtnBkps)
        Me.Controls.Add(Me.LblVer)
        Me.Controls.Add(Me.BtnYY)
        Me.Controls.Add(Me.BtnAuto)
        Me.Controls.Add(Me.BtnOrder)
        Me.Controls.Add(Me.LblCount)
        Me.Controls.Add(Me.ChkNeg)
        Me.Controls.Add(Me.BtnVerifica)
        Me.Controls.Add(Me.ChkModAll)
        Me.Controls.Add(Me.TxbSinF)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.ChkInv)
        Me.Controls.Add(Me.BtnCalc)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TxbFolNonSet)
        Me.Controls.Add(Me.LblFolioSNC)
        Me.Controls.Add(Me.TxbLastFol)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxbOrdersTotal)
        Me.Controls.Add(Me.LblOrdersTotal)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.DGVOrders)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSetQue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SetQueW"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.DGVOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxbSinF As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents ChkInv As System.Windows.Forms.CheckBox
    Friend WithEvents BtnCalc As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxbFolNonSet As System.Windows.Forms.TextBox
    Friend WithEvents LblFolioSNC As System.Windows.Forms.Label
    Friend WithEvents TxbLastFol As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxbOrdersTotal As System.Windows.Forms.TextBox
    Friend WithEvents LblOrdersTotal As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxbServerName As System.Windows.Forms.TextBox
    Friend WithEvents ChkLocal As System.Windows.Forms.CheckBox
    Friend WithEvents CboOrder As System.Windows.Forms.ComboBox
    Friend WithEvents ChkBK As System.Windows.Forms.CheckBox
    Friend WithEvents BtnLeeOrd As System.Windows.Forms.Button
    Friend WithEvents DtpOrder As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblTimeReadOrder As System.Windows.Forms.Label
    Friend WithEvents DGVOrders As System.Windows.Forms.DataGridView
    Friend WithEvents ChkModAll As System.Windows.Forms.CheckBox
    Friend WithEvents BtnVerifica As System.Windows.Forms.Button
    Friend WithEvents BGWVerifica As System.ComponentModel.BackgroundWorker
    Friend WithEvents ChkNeg As System.Windows.Forms.CheckBox
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents BtnOrder As System.Windows.Forms.Button
    Friend WithEvents BGWAutoVerifica As System.ComponentModel.BackgroundWorker
    Friend WithEvents BtnAuto As System.Windows.Forms.Button
    Friend WithEvents BtnYY As System.Windows.Forms.Button
    Friend WithEvents LblVer As System.Windows.Forms.Label
    Friend WithEvents BtnBkps As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnCardex As System.Windows.Forms.Button

End Class
