<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CatPOSB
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
        Me.LblCount = New System.Windows.Forms.Label()
        Me.btnIVA = New System.Windows.Forms.Button()
        Me.BtnEmpleados = New System.Windows.Forms.Button()
        Me.BtnPlus = New System.Windows.Forms.Button()
        Me.DgvPosB = New System.Windows.Forms.DataGridView()
        Me.BtnPLUsToCsv = New System.Windows.Forms.Button()
        Me.BtnEmpToCsv = New System.Windows.Forms.Button()
        Me.BtnTaxToCsv = New System.Windows.Forms.Button()
        Me.BtnCsvToPlu = New System.Windows.Forms.Button()
        Me.BtnCsvToEmp = New System.Windows.Forms.Button()
        Me.BtnCsvToTax = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.BtnTerminales = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.BtnGrupos = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.BtnPuertos = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.BtnLAN = New System.Windows.Forms.Button()
        Me.BtnCsvToFlash = New System.Windows.Forms.Button()
        Me.BtnFlashToCsv = New System.Windows.Forms.Button()
        Me.BtnFlash = New System.Windows.Forms.Button()
        Me.BtnQryRecs = New System.Windows.Forms.Button()
        Me.TxbQryRecs = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.BtnSKU = New System.Windows.Forms.Button()
        Me.LblTimePOSR = New System.Windows.Forms.Label()
        Me.cboSKU = New System.Windows.Forms.ComboBox()
        CType(Me.DgvPosB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblCount
        '
        Me.LblCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCount.Location = New System.Drawing.Point(737, 394)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(55, 15)
        Me.LblCount.TabIndex = 9
        '
        'btnIVA
        '
        Me.btnIVA.Location = New System.Drawing.Point(166, 424)
        Me.btnIVA.Name = "btnIVA"
        Me.btnIVA.Size = New System.Drawing.Size(75, 40)
        Me.btnIVA.TabIndex = 8
        Me.btnIVA.Text = "Tabla Impuestos"
        Me.btnIVA.UseVisualStyleBackColor = True
        '
        'BtnEmpleados
        '
        Me.BtnEmpleados.Location = New System.Drawing.Point(89, 424)
        Me.BtnEmpleados.Name = "BtnEmpleados"
        Me.BtnEmpleados.Size = New System.Drawing.Size(75, 40)
        Me.BtnEmpleados.TabIndex = 7
        Me.BtnEmpleados.Text = "Empleados"
        Me.BtnEmpleados.UseVisualStyleBackColor = True
        '
        'BtnPlus
        '
        Me.BtnPlus.Location = New System.Drawing.Point(12, 424)
        Me.BtnPlus.Name = "BtnPlus"
        Me.BtnPlus.Size = New System.Drawing.Size(75, 40)
        Me.BtnPlus.TabIndex = 6
        Me.BtnPlus.Text = "PLUs"
        Me.BtnPlus.UseVisualStyleBackColor = True
        '
        'DgvPosB
        '
        Me.DgvPosB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPosB.Location = New System.Drawing.Point(12, 12)
        Me.DgvPosB.Name = "DgvPosB"
        Me.DgvPosB.Size = New System.Drawing.Size(779, 379)
        Me.DgvPosB.TabIndex = 5
        '
        'BtnPLUsToCsv
        '
        Me.BtnPLUsToCsv.Location = New System.Drawing.Point(12, 470)
        Me.BtnPLUsToCsv.Name = "BtnPLUsToCsv"
        Me.BtnPLUsToCsv.Size = New System.Drawing.Size(75, 20)
        Me.BtnPLUsToCsv.TabIndex = 10
        Me.BtnPLUsToCsv.Text = "ToCSV"
        Me.BtnPLUsToCsv.UseVisualStyleBackColor = True
        '
        'BtnEmpToCsv
        '
        Me.BtnEmpToCsv.Location = New System.Drawing.Point(89, 470)
        Me.BtnEmpToCsv.Name = "BtnEmpToCsv"
        Me.BtnEmpToCsv.Size = New System.Drawing.Size(75, 20)
        Me.BtnEmpToCsv.TabIndex = 11
        Me.BtnEmpToCsv.Text = "ToCSV"
        Me.BtnEmpToCsv.UseVisualStyleBackColor = True
        '
        'BtnTaxToCsv
        '
        Me.BtnTaxToCsv.Location = New System.Drawing.Point(166, 470)
        Me.BtnTaxToCsv.Name = "BtnTaxToCsv"
        Me.BtnTaxToCsv.Size = New System.Drawing.Size(75, 20)
        Me.BtnTaxToCsv.TabIndex = 12
        Me.BtnTaxToCsv.Text = "ToCSV"
        Me.BtnTaxToCsv.UseVisualStyleBackColor = True
        '
        'BtnCsvToPlu
        '
        Me.BtnCsvToPlu.Location = New System.Drawing.Point(12, 496)
        Me.BtnCsvToPlu.Name = "BtnCsvToPlu"
        Me.BtnCsvToPlu.Size = New System.Drawing.Size(75, 20)
        Me.BtnCsvToPlu.TabIndex = 13
        Me.BtnCsvToPlu.Text = "From CSV"
        Me.BtnCsvToPlu.UseVisualStyleBackColor = True
        '
        'BtnCsvToEmp
        '
        Me.BtnCsvToEmp.Location = New System.Drawing.Point(89, 496)
        Me.BtnCsvToEmp.Name = "BtnCsvToEmp"
        Me.BtnCsvToEmp.Size = New System.Drawing.Size(75, 20)
        Me.BtnCsvToEmp.TabIndex = 14
        Me.BtnCsvToEmp.Text = "From CSV"
        Me.BtnCsvToEmp.UseVisualStyleBackColor = True
        '
        'BtnCsvToTax
        '
        Me.BtnCsvToTax.Location = New System.Drawing.Point(166, 496)
        Me.BtnCsvToTax.Name = "BtnCsvToTax"
        Me.BtnCsvToTax.Size = New System.Drawing.Size(75, 20)
        Me.BtnCsvToTax.TabIndex = 15
        Me.BtnCsvToTax.Text = "From CSV"
        Me.BtnCsvToTax.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(720, 496)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "LeerPOS-R"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(331, 496)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 20)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "From CSV"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(331, 470)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 20)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "ToCSV"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'BtnTerminales
        '
        Me.BtnTerminales.Location = New System.Drawing.Point(331, 424)
        Me.BtnTerminales.Name = "BtnTerminales"
        Me.BtnTerminales.Size = New System.Drawing.Size(75, 40)
        Me.BtnTerminales.TabIndex = 17
        Me.BtnTerminales.Text = "Terminales"
        Me.BtnTerminales.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(408, 496)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 20)
        Me.Button5.TabIndex = 22
        Me.Button5.Text = "From CSV"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(408, 470)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 20)
        Me.Button6.TabIndex = 21
        Me.Button6.Text = "ToCSV"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'BtnGrupos
        '
        Me.BtnGrupos.Font = New System.Drawing.Font("Consolas", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnGrupos.Location = New System.Drawing.Point(408, 424)
        Me.BtnGrupos.Name = "BtnGrupos"
        Me.BtnGrupos.Size = New System.Drawing.Size(75, 40)
        Me.BtnGrupos.TabIndex = 20
        Me.BtnGrupos.Text = "Grupos de Enrutamiento"
        Me.BtnGrupos.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(485, 496)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 20)
        Me.Button8.TabIndex = 25
        Me.Button8.Text = "From CSV"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(485, 470)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 20)
        Me.Button9.TabIndex = 24
        Me.Button9.Text = "ToCSV"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'BtnPuertos
        '
        Me.BtnPuertos.Location = New System.Drawing.Point(485, 424)
        Me.BtnPuertos.Name = "BtnPuertos"
        Me.BtnPuertos.Size = New System.Drawing.Size(75, 40)
        Me.BtnPuertos.TabIndex = 23
        Me.BtnPuertos.Text = "Asignacion de Puertos"
        Me.BtnPuertos.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(562, 496)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(75, 20)
        Me.Button11.TabIndex = 28
        Me.Button11.Text = "From CSV"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(562, 470)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 20)
        Me.Button12.TabIndex = 27
        Me.Button12.Text = "ToCSV"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'BtnLAN
        '
        Me.BtnLAN.Location = New System.Drawing.Point(562, 424)
        Me.BtnLAN.Name = "BtnLAN"
        Me.BtnLAN.Size = New System.Drawing.Size(75, 40)
        Me.BtnLAN.TabIndex = 26
        Me.BtnLAN.Text = "Remotos LAN"
        Me.BtnLAN.UseVisualStyleBackColor = True
        '
        'BtnCsvToFlash
        '
        Me.BtnCsvToFlash.Location = New System.Drawing.Point(243, 496)
        Me.BtnCsvToFlash.Name = "BtnCsvToFlash"
        Me.BtnCsvToFlash.Size = New System.Drawing.Size(75, 20)
        Me.BtnCsvToFlash.TabIndex = 31
        Me.BtnCsvToFlash.Text = "From CSV"
        Me.BtnCsvToFlash.UseVisualStyleBackColor = True
        '
        'BtnFlashToCsv
        '
        Me.BtnFlashToCsv.Location = New System.Drawing.Point(243, 470)
        Me.BtnFlashToCsv.Name = "BtnFlashToCsv"
        Me.BtnFlashToCsv.Size = New System.Drawing.Size(75, 20)
        Me.BtnFlashToCsv.TabIndex = 30
        Me.BtnFlashToCsv.Text = "ToCSV"
        Me.BtnFlashToCsv.UseVisualStyleBackColor = True
        '
        'BtnFlash
        '
        Me.BtnFlash.Location = New System.Drawing.Point(243, 424)
        Me.BtnFlash.Name = "BtnFlash"
        Me.BtnFlash.Size = New System.Drawing.Size(75, 40)
        Me.BtnFlash.TabIndex = 29
        Me.BtnFlash.Text = "Rep Flash"
        Me.BtnFlash.UseVisualStyleBackColor = True
        '
        'BtnQryRecs
        '
        Me.BtnQryRecs.Location = New System.Drawing.Point(485, 399)
        Me.BtnQryRecs.Name = "BtnQryRecs"
        Me.BtnQryRecs.Size = New System.Drawing.Size(75, 21)
        Me.BtnQryRecs.TabIndex = 57
        Me.BtnQryRecs.Text = "Select"
        Me.BtnQryRecs.UseVisualStyleBackColor = True
        '
        'TxbQryRecs
        '
        Me.TxbQryRecs.Location = New System.Drawing.Point(12, 399)
        Me.TxbQryRecs.Name = "TxbQryRecs"
        Me.TxbQryRecs.Size = New System.Drawing.Size(462, 20)
        Me.TxbQryRecs.TabIndex = 56
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(562, 399)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 21)
        Me.Button4.TabIndex = 58
        Me.Button4.Text = "ToCSV"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(720, 450)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 40)
        Me.Button7.TabIndex = 59
        Me.Button7.Text = "Explorer"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(639, 496)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(75, 20)
        Me.Button10.TabIndex = 62
        Me.Button10.Text = "From CSV"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(639, 470)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 20)
        Me.Button13.TabIndex = 61
        Me.Button13.Text = "ToCSV"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'BtnSKU
        '
        Me.BtnSKU.Location = New System.Drawing.Point(639, 424)
        Me.BtnSKU.Name = "BtnSKU"
        Me.BtnSKU.Size = New System.Drawing.Size(75, 40)
        Me.BtnSKU.TabIndex = 60
        Me.BtnSKU.Text = "UPC/SKU"
        Me.BtnSKU.UseVisualStyleBackColor = True
        '
        'LblTimePOSR
        '
        Me.LblTimePOSR.Location = New System.Drawing.Point(720, 427)
        Me.LblTimePOSR.Name = "LblTimePOSR"
        Me.LblTimePOSR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTimePOSR.Size = New System.Drawing.Size(75, 13)
        Me.LblTimePOSR.TabIndex = 63
        Me.LblTimePOSR.Text = "0.0"
        Me.LblTimePOSR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSKU
        '
        Me.cboSKU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSKU.FormattingEnabled = True
        Me.cboSKU.Items.AddRange(New Object() {"SKU-R", "SKU-B", "SKU-C", "POS-R", "POS-B", "SQL"})
        Me.cboSKU.Location = New System.Drawing.Point(654, 399)
        Me.cboSKU.Name = "cboSKU"
        Me.cboSKU.Size = New System.Drawing.Size(59, 21)
        Me.cboSKU.TabIndex = 64
        '
        'CatPOSB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 525)
        Me.Controls.Add(Me.cboSKU)
        Me.Controls.Add(Me.LblTimePOSR)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.BtnSKU)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.BtnQryRecs)
        Me.Controls.Add(Me.TxbQryRecs)
        Me.Controls.Add(Me.BtnCsvToFlash)
        Me.Controls.Add(Me.BtnFlashToCsv)
        Me.Controls.Add(Me.BtnFlash)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.BtnLAN)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.BtnPuertos)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.BtnGrupos)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.BtnTerminales)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BtnCsvToTax)
        Me.Controls.Add(Me.BtnCsvToEmp)
        Me.Controls.Add(Me.BtnCsvToPlu)
        Me.Controls.Add(Me.BtnTaxToCsv)
        Me.Controls.Add(Me.BtnEmpToCsv)
        Me.Controls.Add(Me.BtnPLUsToCsv)
        Me.Controls.Add(Me.LblCount)
        Me.Controls.Add(Me.btnIVA)
        Me.Controls.Add(Me.BtnEmpleados)
        Me.Controls.Add(Me.BtnPlus)
        Me.Controls.Add(Me.DgvPosB)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CatPOSB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CatPOSB"
        CType(Me.DgvPosB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents btnIVA As System.Windows.Forms.Button
    Friend WithEvents BtnEmpleados As System.Windows.Forms.Button
    Friend WithEvents BtnPlus As System.Windows.Forms.Button
    Friend WithEvents DgvPosB As System.Windows.Forms.DataGridView
    Friend WithEvents BtnPLUsToCsv As System.Windows.Forms.Button
    Friend WithEvents BtnEmpToCsv As System.Windows.Forms.Button
    Friend WithEvents BtnTaxToCsv As System.Windows.Forms.Button
    Friend WithEvents BtnCsvToPlu As System.Windows.Forms.Button
    Friend WithEvents BtnCsvToEmp As System.Windows.Forms.Button
    Friend WithEvents BtnCsvToTax As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents BtnTerminales As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents BtnGrupos As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents BtnPuertos As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents BtnLAN As System.Windows.Forms.Button
    Friend WithEvents BtnCsvToFlash As System.Windows.Forms.Button
    Friend WithEvents BtnFlashToCsv As System.Windows.Forms.Button
    Friend WithEvents BtnFlash As System.Windows.Forms.Button
    Friend WithEvents BtnQryRecs As System.Windows.Forms.Button
    Friend WithEvents TxbQryRecs As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents BtnSKU As System.Windows.Forms.Button
    Friend WithEvents LblTimePOSR As System.Windows.Forms.Label
    Friend WithEvents cboSKU As System.Windows.Forms.ComboBox
End Class
