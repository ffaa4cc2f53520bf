<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSQLiteList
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
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.TxbDate = New System.Windows.Forms.TextBox()
        Me.TxbOrder = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LblOrdTotalAbierto = New System.Windows.Forms.Label()
        Me.LblOrdTotalCerrado = New System.Windows.Forms.Label()
        Me.LblOrdTotalCambio = New System.Windows.Forms.Label()
        Me.LblOrdTotalCobrado = New System.Windows.Forms.Label()
        Me.LblOrdTotalIva = New System.Windows.Forms.Label()
        Me.LblOrdTotalVta = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblOrderBussinessName = New System.Windows.Forms.Label()
        Me.LblFechaOrder = New System.Windows.Forms.Label()
        Me.LblAutoCloseTime = New System.Windows.Forms.Label()
        Me.LblOC = New System.Windows.Forms.Label()
        Me.LblAutoCloseDate = New System.Windows.Forms.Label()
        Me.LblFileName = New System.Windows.Forms.Label()
        Me.LblHoraOrder = New System.Windows.Forms.Label()
        Me.LblLastOrderUsed = New System.Windows.Forms.Label()
        Me.LblLastRecPoint = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblDate = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblId = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.LblSistema = New System.Windows.Forms.Label()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.LblFechaVenta = New System.Windows.Forms.Label()
        Me.BtnCfgEmail = New System.Windows.Forms.Button()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv
        '
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Location = New System.Drawing.Point(5, 5)
        Me.dgv.Name = "dgv"
        Me.dgv.Size = New System.Drawing.Size(187, 336)
        Me.dgv.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(12, 377)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 37)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Borrar Archivo"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'TxbDate
        '
        Me.TxbDate.Location = New System.Drawing.Point(5, 344)
        Me.TxbDate.Name = "TxbDate"
        Me.TxbDate.Size = New System.Drawing.Size(72, 20)
        Me.TxbDate.TabIndex = 2
        '
        'TxbOrder
        '
        Me.TxbOrder.Location = New System.Drawing.Point(195, 5)
        Me.TxbOrder.MaxLength = 65535
        Me.TxbOrder.Multiline = True
        Me.TxbOrder.Name = "TxbOrder"
        Me.TxbOrder.ReadOnly = True
        Me.TxbOrder.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxbOrder.Size = New System.Drawing.Size(792, 335)
        Me.TxbOrder.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalAbierto)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalCerrado)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalCambio)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalCobrado)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalIva)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalVta)
        Me.GroupBox3.Location = New System.Drawing.Point(214, 353)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(326, 64)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totales"
        '
        'LblOrdTotalAbierto
        '
        Me.LblOrdTotalAbierto.Location = New System.Drawing.Point(22, 29)
        Me.LblOrdTotalAbierto.Name = "LblOrdTotalAbierto"
        Me.LblOrdTotalAbierto.Size = New System.Drawing.Size(169, 13)
        Me.LblOrdTotalAbierto.TabIndex = 14
        Me.LblOrdTotalAbierto.Text = "Total Abierto: 9,999,999.00"
        Me.LblOrdTotalAbierto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalCerrado
        '
        Me.LblOrdTotalCerrado.Location = New System.Drawing.Point(22, 16)
        Me.LblOrdTotalCerrado.Name = "LblOrdTotalCerrado"
        Me.LblOrdTotalCerrado.Size = New System.Drawing.Size(169, 13)
        Me.LblOrdTotalCerrado.TabIndex = 13
        Me.LblOrdTotalCerrado.Text = "Total Cerrado: 9,999,999.00"
        Me.LblOrdTotalCerrado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalCambio
        '
        Me.LblOrdTotalCambio.Location = New System.Drawing.Point(197, 29)
        Me.LblOrdTotalCambio.Name = "LblOrdTotalCambio"
        Me.LblOrdTotalCambio.Size = New System.Drawing.Size(127, 13)
        Me.LblOrdTotalCambio.TabIndex = 12
        Me.LblOrdTotalCambio.Text = "Cambio: 9,999,999.99"
        Me.LblOrdTotalCambio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalCobrado
        '
        Me.LblOrdTotalCobrado.Location = New System.Drawing.Point(191, 16)
        Me.LblOrdTotalCobrado.Name = "LblOrdTotalCobrado"
        Me.LblOrdTotalCobrado.Size = New System.Drawing.Size(133, 13)
        Me.LblOrdTotalCobrado.TabIndex = 11
        Me.LblOrdTotalCobrado.Text = "Cobrado: 9,999,999.99"
        Me.LblOrdTotalCobrado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalIva
        '
        Me.LblOrdTotalIva.Location = New System.Drawing.Point(214, 42)
        Me.LblOrdTotalIva.Name = "LblOrdTotalIva"
        Me.LblOrdTotalIva.Size = New System.Drawing.Size(110, 13)
        Me.LblOrdTotalIva.TabIndex = 10
        Me.LblOrdTotalIva.Text = "IVA:   999,999.00"
        Me.LblOrdTotalIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalVta
        '
        Me.LblOrdTotalVta.Location = New System.Drawing.Point(33, 42)
        Me.LblOrdTotalVta.Name = "LblOrdTotalVta"
        Me.LblOrdTotalVta.Size = New System.Drawing.Size(158, 13)
        Me.LblOrdTotalVta.TabIndex = 9
        Me.LblOrdTotalVta.Text = "Venta Total: 9,999,999.00"
        Me.LblOrdTotalVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblOrderBussinessName)
        Me.GroupBox1.Controls.Add(Me.LblFechaOrder)
        Me.GroupBox1.Controls.Add(Me.LblAutoCloseTime)
        Me.GroupBox1.Controls.Add(Me.LblOC)
        Me.GroupBox1.Controls.Add(Me.LblAutoCloseDate)
        Me.GroupBox1.Controls.Add(Me.LblFileName)
        Me.GroupBox1.Controls.Add(Me.LblHoraOrder)
        Me.GroupBox1.Controls.Add(Me.LblLastOrderUsed)
        Me.GroupBox1.Controls.Add(Me.LblLastRecPoint)
        Me.GroupBox1.Location = New System.Drawing.Point(631, 353)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(356, 61)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registro"
        '
        'LblOrderBussinessName
        '
        Me.LblOrderBussinessName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblOrderBussinessName.Location = New System.Drawing.Point(11, 36)
        Me.LblOrderBussinessName.Name = "LblOrderBussinessName"
        Me.LblOrderBussinessName.Size = New System.Drawing.Size(185, 21)
        Me.LblOrderBussinessName.TabIndex = 18
        Me.LblOrderBussinessName.Text = "ABCDEFGHIJKLMNOPQRSTUVWYXZ"
        Me.LblOrderBussinessName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblFechaOrder
        '
        Me.LblFechaOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblFechaOrder.Location = New System.Drawing.Point(11, 13)
        Me.LblFechaOrder.Name = "LblFechaOrder"
        Me.LblFechaOrder.Size = New System.Drawing.Size(46, 21)
        Me.LblFechaOrder.TabIndex = 9
        Me.LblFechaOrder.Text = "MMDDYY"
        Me.LblFechaOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAutoCloseTime
        '
        Me.LblAutoCloseTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAutoCloseTime.Location = New System.Drawing.Point(300, 13)
        Me.LblAutoCloseTime.Name = "LblAutoCloseTime"
        Me.LblAutoCloseTime.Size = New System.Drawing.Size(46, 21)
        Me.LblAutoCloseTime.TabIndex = 17
        Me.LblAutoCloseTime.Text = "HHMMSS"
        Me.LblAutoCloseTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOC
        '
        Me.LblOC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblOC.Location = New System.Drawing.Point(112, 13)
        Me.LblOC.Name = "LblOC"
        Me.LblOC.Size = New System.Drawing.Size(39, 21)
        Me.LblOC.TabIndex = 10
        Me.LblOC.Text = "CLOSE"
        Me.LblOC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAutoCloseDate
        '
        Me.LblAutoCloseDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAutoCloseDate.Location = New System.Drawing.Point(256, 13)
        Me.LblAutoCloseDate.Name = "LblAutoCloseDate"
        Me.LblAutoCloseDate.Size = New System.Drawing.Size(46, 21)
        Me.LblAutoCloseDate.TabIndex = 16
        Me.LblAutoCloseDate.Text = "MMDDYY"
        Me.LblAutoCloseDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblFileName
        '
        Me.LblFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblFileName.Location = New System.Drawing.Point(164, 13)
        Me.LblFileName.Name = "LblFileName"
        Me.LblFileName.Size = New System.Drawing.Size(76, 21)
        Me.LblFileName.TabIndex = 11
        Me.LblFileName.Text = "1234567.901"
        Me.LblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblHoraOrder
        '
        Me.LblHoraOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblHoraOrder.Location = New System.Drawing.Point(60, 13)
        Me.LblHoraOrder.Name = "LblHoraOrder"
        Me.LblHoraOrder.Size = New System.Drawing.Size(46, 21)
        Me.LblHoraOrder.TabIndex = 15
        Me.LblHoraOrder.Text = "HHMMSS"
        Me.LblHoraOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblLastOrderUsed
        '
        Me.LblLastOrderUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblLastOrderUsed.Location = New System.Drawing.Point(256, 36)
        Me.LblLastOrderUsed.Name = "LblLastOrderUsed"
        Me.LblLastOrderUsed.Size = New System.Drawing.Size(34, 21)
        Me.LblLastOrderUsed.TabIndex = 12
        Me.LblLastOrderUsed.Text = "1234"
        Me.LblLastOrderUsed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblLastRecPoint
        '
        Me.LblLastRecPoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblLastRecPoint.Location = New System.Drawing.Point(296, 36)
        Me.LblLastRecPoint.Name = "LblLastRecPoint"
        Me.LblLastRecPoint.Size = New System.Drawing.Size(40, 21)
        Me.LblLastRecPoint.TabIndex = 13
        Me.LblLastRecPoint.Text = "12345"
        Me.LblLastRecPoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblDate
        '
        Me.LblDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDate.Location = New System.Drawing.Point(164, 399)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(44, 15)
        Me.LblDate.TabIndex = 15
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(90, 377)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 38)
        Me.Button1.TabIndex = 49
        Me.Button1.Text = "Guardar Archivo"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LblId
        '
        Me.LblId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblId.Location = New System.Drawing.Point(179, 380)
        Me.LblId.Name = "LblId"
        Me.LblId.Size = New System.Drawing.Size(29, 15)
        Me.LblId.TabIndex = 50
        Me.LblId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSistema
        '
        Me.LblSistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSistema.Location = New System.Drawing.Point(136, 360)
        Me.LblSistema.Name = "LblSistema"
        Me.LblSistema.Size = New System.Drawing.Size(72, 15)
        Me.LblSistema.TabIndex = 15
        Me.LblSistema.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblCount
        '
        Me.LblCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblCount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblCount.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCount.Location = New System.Drawing.Point(139, 344)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(53, 15)
        Me.LblCount.TabIndex = 103
        Me.LblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblFechaVenta
        '
        Me.LblFechaVenta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFechaVenta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblFechaVenta.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFechaVenta.ForeColor = System.Drawing.Color.Blue
        Me.LblFechaVenta.Location = New System.Drawing.Point(544, 376)
        Me.LblFechaVenta.Name = "LblFechaVenta"
        Me.LblFechaVenta.Size = New System.Drawing.Size(81, 22)
        Me.LblFechaVenta.TabIndex = 106
        Me.LblFechaVenta.Text = "01/01/2001"
        Me.LblFechaVenta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnCfgEmail
        '
        Me.BtnCfgEmail.Location = New System.Drawing.Point(12, 418)
        Me.BtnCfgEmail.Name = "BtnCfgEmail"
        Me.BtnCfgEmail.Size = New System.Drawing.Size(150, 23)
        Me.BtnCfgEmail.TabIndex = 107
        Me.BtnCfgEmail.Text = "Conf. Email"
        Me.BtnCfgEmail.UseVisualStyleBackColor = True
        '
        'FrmSQLiteList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 445)
        Me.Controls.Add(Me.BtnCfgEmail)
        Me.Controls.Add(Me.LblFechaVenta)
        Me.Controls.Add(Me.LblCount)
        Me.Controls.Add(Me.LblSistema)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.LblId)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TxbOrder)
        Me.Controls.Add(Me.TxbDate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.dgv)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSQLiteList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Respaldos"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents TxbDate As System.Windows.Forms.TextBox
    Friend WithEvents TxbOrder As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LblOrdTotalAbierto As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalCerrado As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalCambio As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalCobrado As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalIva As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalVta As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblOrderBussinessName As System.Windows.Forms.Label
    Friend WithEvents LblFechaOrder As System.Windows.Forms.Label
    Friend WithEvents LblAutoCloseTime As System.Windows.Forms.Label
    Friend WithEvents LblOC As System.Windows.Forms.Label
    Friend WithEvents LblAutoCloseDate As System.Windows.Forms.Label
    Friend WithEvents LblFileName As System.Windows.Forms.Label
    Friend WithEvents LblHoraOrder As System.Windows.Forms.Label
    Friend WithEvents LblLastOrderUsed As System.Windows.Forms.Label
    Friend WithEvents LblLastRecPoint As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblId As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LblSistema As System.Windows.Forms.Label
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents LblFechaVenta As System.Windows.Forms.Label
    Friend WithEvents BtnCfgEmail As System.Windows.Forms.Button
End Class
