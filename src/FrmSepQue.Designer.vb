<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSepQue
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSepQue))
        Me.DtpVenta = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DGVOrders = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxbServerName = New System.Windows.Forms.TextBox()
        Me.ChkLocal = New System.Windows.Forms.CheckBox()
        Me.CboOrder = New System.Windows.Forms.ComboBox()
        Me.ChkBK = New System.Windows.Forms.CheckBox()
        Me.BtnLeeOrd = New System.Windows.Forms.Button()
        Me.DtpOrder = New System.Windows.Forms.DateTimePicker()
        Me.LblTimeReadOrder = New System.Windows.Forms.Label()
        Me.TxbInicial = New System.Windows.Forms.TextBox()
        Me.TxbFinal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnSep = New System.Windows.Forms.Button()
        Me.ChkSep = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LblOrdQue = New System.Windows.Forms.Label()
        Me.LblVta = New System.Windows.Forms.Label()
        Me.LblOrdTotalVta = New System.Windows.Forms.Label()
        Me.LblOrdIva = New System.Windows.Forms.Label()
        Me.LblOrdVta = New System.Windows.Forms.Label()
        Me.BtnVta = New System.Windows.Forms.Button()
        Me.BtnVtaOrder9 = New System.Windows.Forms.Button()
        Me.LblSepVta = New System.Windows.Forms.Label()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.ChkCrearBK = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxbTotalReg = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.DGVOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'DtpVenta
        '
        Me.DtpVenta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpVenta.Location = New System.Drawing.Point(571, 130)
        Me.DtpVenta.Name = "DtpVenta"
        Me.DtpVenta.Size = New System.Drawing.Size(81, 20)
        Me.DtpVenta.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(492, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fecha Venta"
        '
        'DGVOrders
        '
        Me.DGVOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVOrders.Location = New System.Drawing.Point(12, 12)
        Me.DGVOrders.Name = "DGVOrders"
        Me.DGVOrders.Size = New System.Drawing.Size(430, 430)
        Me.DGVOrders.TabIndex = 5
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.BtnLeeOrd)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TxbServerName)
        Me.GroupBox4.Controls.Add(Me.ChkLocal)
        Me.GroupBox4.Controls.Add(Me.CboOrder)
        Me.GroupBox4.Controls.Add(Me.ChkBK)
        Me.GroupBox4.Controls.Add(Me.DtpOrder)
        Me.GroupBox4.Controls.Add(Me.LblTimeReadOrder)
        Me.GroupBox4.Location = New System.Drawing.Point(465, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(198, 103)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order Que"
        '
        'TxbServerName
        '
        Me.TxbServerName.Enabled = False
        Me.TxbServerName.Location = New System.Drawing.Point(60, 74)
        Me.TxbServerName.Name = "TxbServerName"
        Me.TxbServerName.Size = New System.Drawing.Size(127, 20)
        Me.TxbServerName.TabIndex = 35
        Me.TxbServerName.Visible = False
        '
        'ChkLocal
        '
        Me.ChkLocal.AutoSize = True
        Me.ChkLocal.Enabled = False
        Me.ChkLocal.Location = New System.Drawing.Point(4, 76)
        Me.ChkLocal.Name = "ChkLocal"
        Me.ChkLocal.Size = New System.Drawing.Size(56, 17)
        Me.ChkLocal.TabIndex = 34
        Me.ChkLocal.Text = "Local"
        Me.ChkLocal.UseVisualStyleBackColor = True
        Me.ChkLocal.Visible = False
        '
        'CboOrder
        '
        Me.CboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrder.Enabled = False
        Me.CboOrder.FormattingEnabled = True
        Me.CboOrder.Location = New System.Drawing.Point(4, 19)
        Me.CboOrder.Name = "CboOrder"
        Me.CboOrder.Size = New System.Drawing.Size(60, 21)
        Me.CboOrder.TabIndex = 33
        Me.CboOrder.Visible = False
        '
        'ChkBK
        '
        Me.ChkBK.AutoSize = True
        Me.ChkBK.Enabled = False
        Me.ChkBK.Location = New System.Drawing.Point(4, 51)
        Me.ChkBK.Name = "ChkBK"
        Me.ChkBK.Size = New System.Drawing.Size(38, 17)
        Me.ChkBK.TabIndex = 7
        Me.ChkBK.Text = "BK"
        Me.ChkBK.UseVisualStyleBackColor = True
        Me.ChkBK.Visible = False
        '
        'BtnLeeOrd
        '
        Me.BtnLeeOrd.Location = New System.Drawing.Point(12, 15)
        Me.BtnLeeOrd.Name = "BtnLeeOrd"
        Me.BtnLeeOrd.Size = New System.Drawing.Size(175, 27)
        Me.BtnLeeOrd.TabIndex = 0
        Me.BtnLeeOrd.Text = "Lee C:\SepQue\Order9.Que"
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
        Me.DtpOrder.Visible = False
        '
        'LblTimeReadOrder
        '
        Me.LblTimeReadOrder.AutoSize = True
        Me.LblTimeReadOrder.Location = New System.Drawing.Point(153, 45)
        Me.LblTimeReadOrder.Name = "LblTimeReadOrder"
        Me.LblTimeReadOrder.Size = New System.Drawing.Size(37, 13)
        Me.LblTimeReadOrder.TabIndex = 25
        Me.LblTimeReadOrder.Text = "0.000"
        Me.LblTimeReadOrder.Visible = False
        '
        'TxbInicial
        '
        Me.TxbInicial.Location = New System.Drawing.Point(571, 157)
        Me.TxbInicial.MaxLength = 5
        Me.TxbInicial.Name = "TxbInicial"
        Me.TxbInicial.Size = New System.Drawing.Size(37, 20)
        Me.TxbInicial.TabIndex = 2
        Me.TxbInicial.Text = "2"
        '
        'TxbFinal
        '
        Me.TxbFinal.Location = New System.Drawing.Point(571, 183)
        Me.TxbFinal.MaxLength = 5
        Me.TxbFinal.Name = "TxbFinal"
        Me.TxbFinal.Size = New System.Drawing.Size(37, 20)
        Me.TxbFinal.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(462, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Registro Inicial"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(474, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Registro Final"
        '
        'BtnSep
        '
        Me.BtnSep.Location = New System.Drawing.Point(571, 239)
        Me.BtnSep.Name = "BtnSep"
        Me.BtnSep.Size = New System.Drawing.Size(81, 23)
        Me.BtnSep.TabIndex = 4
        Me.BtnSep.Text = "Separar"
        Me.BtnSep.UseVisualStyleBackColor = True
        '
        'ChkSep
        '
        Me.ChkSep.AutoSize = True
        Me.ChkSep.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChkSep.Location = New System.Drawing.Point(639, 226)
        Me.ChkSep.Name = "ChkSep"
        Me.ChkSep.Size = New System.Drawing.Size(13, 12)
        Me.ChkSep.TabIndex = 53
        Me.ChkSep.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LblOrdQue)
        Me.GroupBox3.Controls.Add(Me.LblVta)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalVta)
        Me.GroupBox3.Controls.Add(Me.LblOrdIva)
        Me.GroupBox3.Controls.Add(Me.LblOrdVta)
        Me.GroupBox3.Controls.Add(Me.BtnVtaOrder9)
        Me.GroupBox3.Controls.Add(Me.BtnVta)
        Me.GroupBox3.Location = New System.Drawing.Point(465, 291)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(198, 135)
        Me.GroupBox3.TabIndex = 55
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totales"
        '
        'LblOrdQue
        '
        Me.LblOrdQue.Location = New System.Drawing.Point(19, 71)
        Me.LblOrdQue.Name = "LblOrdQue"
        Me.LblOrdQue.Size = New System.Drawing.Size(124, 13)
        Me.LblOrdQue.TabIndex = 57
        Me.LblOrdQue.Text = "Venta de Order1.Que"
        Me.LblOrdQue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblVta
        '
        Me.LblVta.AutoSize = True
        Me.LblVta.Location = New System.Drawing.Point(157, 86)
        Me.LblVta.Name = "LblVta"
        Me.LblVta.Size = New System.Drawing.Size(37, 13)
        Me.LblVta.TabIndex = 56
        Me.LblVta.Text = "0.000"
        '
        'LblOrdTotalVta
        '
        Me.LblOrdTotalVta.Location = New System.Drawing.Point(16, 44)
        Me.LblOrdTotalVta.Name = "LblOrdTotalVta"
        Me.LblOrdTotalVta.Size = New System.Drawing.Size(166, 13)
        Me.LblOrdTotalVta.TabIndex = 11
        Me.LblOrdTotalVta.Text = "Total Venta:   999,999.00"
        Me.LblOrdTotalVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdIva
        '
        Me.LblOrdIva.Location = New System.Drawing.Point(72, 30)
        Me.LblOrdIva.Name = "LblOrdIva"
        Me.LblOrdIva.Size = New System.Drawing.Size(110, 13)
        Me.LblOrdIva.TabIndex = 10
        Me.LblOrdIva.Text = "IVA:   999,999.00"
        Me.LblOrdIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdVta
        '
        Me.LblOrdVta.Location = New System.Drawing.Point(24, 16)
        Me.LblOrdVta.Name = "LblOrdVta"
        Me.LblOrdVta.Size = New System.Drawing.Size(158, 13)
        Me.LblOrdVta.TabIndex = 9
        Me.LblOrdVta.Text = "Venta : 9,999,999.00"
        Me.LblOrdVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnVta
        '
        Me.BtnVta.Location = New System.Drawing.Point(126, 107)
        Me.BtnVta.Name = "BtnVta"
        Me.BtnVta.Size = New System.Drawing.Size(64, 22)
        Me.BtnVta.TabIndex = 54
        Me.BtnVta.Text = "Order1"
        Me.BtnVta.UseVisualStyleBackColor = True
        '
        'BtnVtaOrder9
        '
        Me.BtnVtaOrder9.Location = New System.Drawing.Point(22, 107)
        Me.BtnVtaOrder9.Name = "BtnVtaOrder9"
        Me.BtnVtaOrder9.Size = New System.Drawing.Size(64, 22)
        Me.BtnVtaOrder9.TabIndex = 56
        Me.BtnVtaOrder9.Text = "Order9"
        Me.BtnVtaOrder9.UseVisualStyleBackColor = True
        '
        'LblSepVta
        '
        Me.LblSepVta.AutoSize = True
        Me.LblSepVta.Location = New System.Drawing.Point(615, 263)
        Me.LblSepVta.Name = "LblSepVta"
        Me.LblSepVta.Size = New System.Drawing.Size(37, 13)
        Me.LblSepVta.TabIndex = 58
        Me.LblSepVta.Text = "0.000"
        '
        'lblVer
        '
        Me.lblVer.Location = New System.Drawing.Point(485, 437)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblVer.Size = New System.Drawing.Size(177, 13)
        Me.lblVer.TabIndex = 59
        '
        'ChkCrearBK
        '
        Me.ChkCrearBK.AutoSize = True
        Me.ChkCrearBK.Location = New System.Drawing.Point(465, 267)
        Me.ChkCrearBK.Name = "ChkCrearBK"
        Me.ChkCrearBK.Size = New System.Drawing.Size(86, 17)
        Me.ChkCrearBK.TabIndex = 60
        Me.ChkCrearBK.Text = "Crea BKzip"
        Me.ChkCrearBK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(468, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Total Registros"
        '
        'TxbTotalReg
        '
        Me.TxbTotalReg.Location = New System.Drawing.Point(571, 209)
        Me.TxbTotalReg.MaxLength = 5
        Me.TxbTotalReg.Name = "TxbTotalReg"
        Me.TxbTotalReg.ReadOnly = True
        Me.TxbTotalReg.Size = New System.Drawing.Size(37, 20)
        Me.TxbTotalReg.TabIndex = 61
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(183, 39)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Copiar OrderX.que como Order9.que en la carpeta C:\SepQue"
        '
        'FrmSepQue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 454)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxbTotalReg)
        Me.Controls.Add(Me.ChkCrearBK)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.LblSepVta)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ChkSep)
        Me.Controls.Add(Me.BtnSep)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxbFinal)
        Me.Controls.Add(Me.TxbInicial)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.DGVOrders)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpVenta)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSepQue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Separar Ventas"
        CType(Me.DGVOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DtpVenta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DGVOrders As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnLeeOrd As System.Windows.Forms.Button
    Friend WithEvents LblTimeReadOrder As System.Windows.Forms.Label
    Friend WithEvents TxbInicial As System.Windows.Forms.TextBox
    Friend WithEvents TxbFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnSep As System.Windows.Forms.Button
    Friend WithEvents TxbServerName As System.Windows.Forms.TextBox
    Friend WithEvents ChkLocal As System.Windows.Forms.CheckBox
    Friend WithEvents CboOrder As System.Windows.Forms.ComboBox
    Friend WithEvents ChkBK As System.Windows.Forms.CheckBox
    Friend WithEvents DtpOrder As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkSep As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LblOrdTotalVta As System.Windows.Forms.Label
    Friend WithEvents LblOrdIva As System.Windows.Forms.Label
    Friend WithEvents LblOrdVta As System.Windows.Forms.Label
    Friend WithEvents LblVta As System.Windows.Forms.Label
    Friend WithEvents LblOrdQue As System.Windows.Forms.Label
    Friend WithEvents BtnVta As System.Windows.Forms.Button
    Friend WithEvents BtnVtaOrder9 As System.Windows.Forms.Button
    Friend WithEvents LblSepVta As System.Windows.Forms.Label
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents ChkCrearBK As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxbTotalReg As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
