<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrincipal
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.txtTotalGeneral = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gridTotales = New System.Windows.Forms.DataGridView()
        Me.texto_Totales = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblNumMeses = New System.Windows.Forms.Label()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnGuardarDescrip = New System.Windows.Forms.Button()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdNuevoGasto = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.cmdSalir = New System.Windows.Forms.Button()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.gridGastos = New System.Windows.Forms.DataGridView()
        Me.Eliminar = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Concepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codigo_indice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.gridTotales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.gridGastos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.dtpFecha)
        Me.Panel1.Controls.Add(Me.txtTotalGeneral)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.gridTotales)
        Me.Panel1.Controls.Add(Me.lblNumMeses)
        Me.Panel1.Controls.Add(Me.cmdSiguiente)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.cmdNuevoGasto)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.cmdSalir)
        Me.Panel1.Controls.Add(Me.lblTitulo)
        Me.Panel1.Controls.Add(Me.gridGastos)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1008, 729)
        Me.Panel1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(832, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 22)
        Me.Label3.TabIndex = 146
        Me.Label3.Tag = ""
        Me.Label3.Text = "Fecha"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpFecha
        '
        Me.dtpFecha.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(873, 67)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(97, 21)
        Me.dtpFecha.TabIndex = 145
        '
        'txtTotalGeneral
        '
        Me.txtTotalGeneral.BackColor = System.Drawing.Color.White
        Me.txtTotalGeneral.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalGeneral.Font = New System.Drawing.Font("Times New Roman", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalGeneral.Location = New System.Drawing.Point(814, 540)
        Me.txtTotalGeneral.Name = "txtTotalGeneral"
        Me.txtTotalGeneral.ReadOnly = True
        Me.txtTotalGeneral.Size = New System.Drawing.Size(161, 33)
        Me.txtTotalGeneral.TabIndex = 143
        Me.txtTotalGeneral.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(811, 515)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 22)
        Me.Label2.TabIndex = 144
        Me.Label2.Tag = ""
        Me.Label2.Text = "Total General"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridTotales
        '
        Me.gridTotales.AllowUserToAddRows = False
        Me.gridTotales.AllowUserToDeleteRows = False
        Me.gridTotales.AllowUserToResizeColumns = False
        Me.gridTotales.AllowUserToResizeRows = False
        Me.gridTotales.BackgroundColor = System.Drawing.Color.White
        Me.gridTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridTotales.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridTotales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTotales.ColumnHeadersVisible = False
        Me.gridTotales.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.texto_Totales, Me.total_1, Me.total_2, Me.total_3, Me.total_4, Me.total_5, Me.total_6, Me.total_7, Me.total_8, Me.total_9, Me.total_10, Me.total_11, Me.total_12, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridTotales.DefaultCellStyle = DataGridViewCellStyle2
        Me.gridTotales.GridColor = System.Drawing.Color.LightGray
        Me.gridTotales.Location = New System.Drawing.Point(7, 471)
        Me.gridTotales.Name = "gridTotales"
        Me.gridTotales.ReadOnly = True
        Me.gridTotales.RowHeadersVisible = False
        Me.gridTotales.Size = New System.Drawing.Size(994, 23)
        Me.gridTotales.TabIndex = 142
        '
        'texto_Totales
        '
        Me.texto_Totales.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.texto_Totales.DataPropertyName = "Concepto"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.texto_Totales.DefaultCellStyle = DataGridViewCellStyle3
        Me.texto_Totales.FillWeight = 200.0!
        Me.texto_Totales.HeaderText = ""
        Me.texto_Totales.Name = "texto_Totales"
        Me.texto_Totales.ReadOnly = True
        '
        'total_1
        '
        Me.total_1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_1.DefaultCellStyle = DataGridViewCellStyle4
        Me.total_1.FillWeight = 50.0!
        Me.total_1.HeaderText = "f-1"
        Me.total_1.Name = "total_1"
        Me.total_1.ReadOnly = True
        '
        'total_2
        '
        Me.total_2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_2.DefaultCellStyle = DataGridViewCellStyle5
        Me.total_2.FillWeight = 50.0!
        Me.total_2.HeaderText = "Fecha_2"
        Me.total_2.Name = "total_2"
        Me.total_2.ReadOnly = True
        '
        'total_3
        '
        Me.total_3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_3.DefaultCellStyle = DataGridViewCellStyle6
        Me.total_3.FillWeight = 50.0!
        Me.total_3.HeaderText = "fecha_3"
        Me.total_3.Name = "total_3"
        Me.total_3.ReadOnly = True
        '
        'total_4
        '
        Me.total_4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_4.DefaultCellStyle = DataGridViewCellStyle7
        Me.total_4.FillWeight = 50.0!
        Me.total_4.HeaderText = "fecha_4"
        Me.total_4.Name = "total_4"
        Me.total_4.ReadOnly = True
        '
        'total_5
        '
        Me.total_5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_5.DefaultCellStyle = DataGridViewCellStyle8
        Me.total_5.FillWeight = 50.0!
        Me.total_5.HeaderText = "fecha_5"
        Me.total_5.Name = "total_5"
        Me.total_5.ReadOnly = True
        '
        'total_6
        '
        Me.total_6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_6.DefaultCellStyle = DataGridViewCellStyle9
        Me.total_6.FillWeight = 50.0!
        Me.total_6.HeaderText = "fecha_6"
        Me.total_6.Name = "total_6"
        Me.total_6.ReadOnly = True
        '
        'total_7
        '
        Me.total_7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_7.DefaultCellStyle = DataGridViewCellStyle10
        Me.total_7.FillWeight = 50.0!
        Me.total_7.HeaderText = "fecha_7"
        Me.total_7.Name = "total_7"
        Me.total_7.ReadOnly = True
        '
        'total_8
        '
        Me.total_8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_8.DefaultCellStyle = DataGridViewCellStyle11
        Me.total_8.FillWeight = 50.0!
        Me.total_8.HeaderText = "fecha_8"
        Me.total_8.Name = "total_8"
        Me.total_8.ReadOnly = True
        '
        'total_9
        '
        Me.total_9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_9.DefaultCellStyle = DataGridViewCellStyle12
        Me.total_9.FillWeight = 50.0!
        Me.total_9.HeaderText = "fecha_9"
        Me.total_9.Name = "total_9"
        Me.total_9.ReadOnly = True
        '
        'total_10
        '
        Me.total_10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_10.DefaultCellStyle = DataGridViewCellStyle13
        Me.total_10.FillWeight = 50.0!
        Me.total_10.HeaderText = "fecha_10"
        Me.total_10.Name = "total_10"
        Me.total_10.ReadOnly = True
        '
        'total_11
        '
        Me.total_11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_11.DefaultCellStyle = DataGridViewCellStyle14
        Me.total_11.FillWeight = 50.0!
        Me.total_11.HeaderText = "fecha_11"
        Me.total_11.Name = "total_11"
        Me.total_11.ReadOnly = True
        '
        'total_12
        '
        Me.total_12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.total_12.DefaultCellStyle = DataGridViewCellStyle15
        Me.total_12.FillWeight = 50.0!
        Me.total_12.HeaderText = "fecha_12"
        Me.total_12.Name = "total_12"
        Me.total_12.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "Importe"
        Me.DataGridViewTextBoxColumn14.FillWeight = 75.0!
        Me.DataGridViewTextBoxColumn14.HeaderText = "Importe"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "codigo_indice"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Visible = False
        '
        'lblNumMeses
        '
        Me.lblNumMeses.Font = New System.Drawing.Font("Times New Roman", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumMeses.Location = New System.Drawing.Point(34, 623)
        Me.lblNumMeses.Name = "lblNumMeses"
        Me.lblNumMeses.Size = New System.Drawing.Size(144, 36)
        Me.lblNumMeses.TabIndex = 140
        Me.lblNumMeses.Text = "0"
        Me.lblNumMeses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNumMeses.Visible = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.BackColor = System.Drawing.Color.White
        Me.cmdSiguiente.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSiguiente.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.Black
        Me.cmdSiguiente.Image = CType(resources.GetObject("cmdSiguiente.Image"), System.Drawing.Image)
        Me.cmdSiguiente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSiguiente.Location = New System.Drawing.Point(126, 662)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(52, 42)
        Me.cmdSiguiente.TabIndex = 141
        Me.cmdSiguiente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSiguiente.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        Me.cmdSiguiente.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnGuardarDescrip)
        Me.Panel3.Controls.Add(Me.txtConcepto)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Location = New System.Drawing.Point(228, 567)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(552, 69)
        Me.Panel3.TabIndex = 119
        Me.Panel3.Visible = False
        '
        'btnGuardarDescrip
        '
        Me.btnGuardarDescrip.BackColor = System.Drawing.Color.White
        Me.btnGuardarDescrip.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnGuardarDescrip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardarDescrip.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardarDescrip.ForeColor = System.Drawing.Color.Black
        Me.btnGuardarDescrip.Image = CType(resources.GetObject("btnGuardarDescrip.Image"), System.Drawing.Image)
        Me.btnGuardarDescrip.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGuardarDescrip.Location = New System.Drawing.Point(418, 9)
        Me.btnGuardarDescrip.Name = "btnGuardarDescrip"
        Me.btnGuardarDescrip.Size = New System.Drawing.Size(128, 52)
        Me.btnGuardarDescrip.TabIndex = 145
        Me.btnGuardarDescrip.Text = "Guardar"
        Me.btnGuardarDescrip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGuardarDescrip.UseVisualStyleBackColor = False
        '
        'txtConcepto
        '
        Me.txtConcepto.BackColor = System.Drawing.Color.White
        Me.txtConcepto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtConcepto.Font = New System.Drawing.Font("Times New Roman", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConcepto.Location = New System.Drawing.Point(102, 13)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(310, 40)
        Me.txtConcepto.TabIndex = 142
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Concepto"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(87, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 18)
        Me.Label12.TabIndex = 144
        Me.Label12.Text = "*"
        '
        'cmdNuevoGasto
        '
        Me.cmdNuevoGasto.BackColor = System.Drawing.Color.White
        Me.cmdNuevoGasto.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdNuevoGasto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevoGasto.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevoGasto.ForeColor = System.Drawing.Color.Black
        Me.cmdNuevoGasto.Image = CType(resources.GetObject("cmdNuevoGasto.Image"), System.Drawing.Image)
        Me.cmdNuevoGasto.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdNuevoGasto.Location = New System.Drawing.Point(789, 580)
        Me.cmdNuevoGasto.Name = "cmdNuevoGasto"
        Me.cmdNuevoGasto.Size = New System.Drawing.Size(207, 52)
        Me.cmdNuevoGasto.TabIndex = 118
        Me.cmdNuevoGasto.Text = "Agregar Nuevo Gasto"
        Me.cmdNuevoGasto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdNuevoGasto.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtImporte)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.cmdGuardar)
        Me.Panel2.Location = New System.Drawing.Point(333, 642)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(342, 75)
        Me.Panel2.TabIndex = 117
        Me.Panel2.Visible = False
        '
        'txtImporte
        '
        Me.txtImporte.BackColor = System.Drawing.Color.White
        Me.txtImporte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtImporte.Font = New System.Drawing.Font("Times New Roman", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImporte.Location = New System.Drawing.Point(31, 32)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(161, 33)
        Me.txtImporte.TabIndex = 138
        Me.txtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(28, 7)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(164, 22)
        Me.Label23.TabIndex = 139
        Me.Label23.Tag = ""
        Me.Label23.Text = "Importe"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdGuardar
        '
        Me.cmdGuardar.BackColor = System.Drawing.Color.White
        Me.cmdGuardar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuardar.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardar.ForeColor = System.Drawing.Color.Black
        Me.cmdGuardar.Image = CType(resources.GetObject("cmdGuardar.Image"), System.Drawing.Image)
        Me.cmdGuardar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdGuardar.Location = New System.Drawing.Point(198, 20)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(128, 52)
        Me.cmdGuardar.TabIndex = 11
        Me.cmdGuardar.Text = "Guardar"
        Me.cmdGuardar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGuardar.UseVisualStyleBackColor = False
        '
        'cmdSalir
        '
        Me.cmdSalir.BackColor = System.Drawing.Color.White
        Me.cmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalir.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalir.ForeColor = System.Drawing.Color.Black
        Me.cmdSalir.Image = CType(resources.GetObject("cmdSalir.Image"), System.Drawing.Image)
        Me.cmdSalir.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSalir.Location = New System.Drawing.Point(789, 665)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(207, 52)
        Me.cmdSalir.TabIndex = 116
        Me.cmdSalir.Text = "Salir"
        Me.cmdSalir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSalir.UseVisualStyleBackColor = False
        '
        'lblTitulo
        '
        Me.lblTitulo.Font = New System.Drawing.Font("Times New Roman", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.Black
        Me.lblTitulo.Location = New System.Drawing.Point(8, 8)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(992, 38)
        Me.lblTitulo.TabIndex = 115
        Me.lblTitulo.Text = "Control de Gastos"
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'gridGastos
        '
        Me.gridGastos.AllowUserToAddRows = False
        Me.gridGastos.AllowUserToDeleteRows = False
        Me.gridGastos.AllowUserToResizeColumns = False
        Me.gridGastos.AllowUserToResizeRows = False
        Me.gridGastos.BackgroundColor = System.Drawing.Color.White
        Me.gridGastos.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridGastos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.gridGastos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridGastos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Eliminar, Me.Concepto, Me.fecha_1, Me.Fecha_2, Me.Fecha_3, Me.fecha_4, Me.fecha_5, Me.fecha_6, Me.fecha_7, Me.fecha_8, Me.fecha_9, Me.fecha_10, Me.fecha_11, Me.fecha_12, Me.Importe, Me.codigo_indice})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridGastos.DefaultCellStyle = DataGridViewCellStyle17
        Me.gridGastos.GridColor = System.Drawing.Color.LightGray
        Me.gridGastos.Location = New System.Drawing.Point(7, 94)
        Me.gridGastos.Name = "gridGastos"
        Me.gridGastos.ReadOnly = True
        Me.gridGastos.RowHeadersVisible = False
        Me.gridGastos.Size = New System.Drawing.Size(994, 375)
        Me.gridGastos.TabIndex = 114
        '
        'Eliminar
        '
        Me.Eliminar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Eliminar.HeaderText = ""
        Me.Eliminar.Image = CType(resources.GetObject("Eliminar.Image"), System.Drawing.Image)
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.ReadOnly = True
        Me.Eliminar.Width = 5
        '
        'Concepto
        '
        Me.Concepto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Concepto.DataPropertyName = "Concepto"
        Me.Concepto.FillWeight = 200.0!
        Me.Concepto.HeaderText = "Concepto"
        Me.Concepto.Name = "Concepto"
        Me.Concepto.ReadOnly = True
        '
        'fecha_1
        '
        Me.fecha_1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_1.DefaultCellStyle = DataGridViewCellStyle18
        Me.fecha_1.FillWeight = 50.0!
        Me.fecha_1.HeaderText = "f-1"
        Me.fecha_1.Name = "fecha_1"
        Me.fecha_1.ReadOnly = True
        '
        'Fecha_2
        '
        Me.Fecha_2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Fecha_2.DefaultCellStyle = DataGridViewCellStyle19
        Me.Fecha_2.FillWeight = 50.0!
        Me.Fecha_2.HeaderText = "Fecha_2"
        Me.Fecha_2.Name = "Fecha_2"
        Me.Fecha_2.ReadOnly = True
        '
        'Fecha_3
        '
        Me.Fecha_3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Fecha_3.DefaultCellStyle = DataGridViewCellStyle20
        Me.Fecha_3.FillWeight = 50.0!
        Me.Fecha_3.HeaderText = "fecha_3"
        Me.Fecha_3.Name = "Fecha_3"
        Me.Fecha_3.ReadOnly = True
        '
        'fecha_4
        '
        Me.fecha_4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_4.DefaultCellStyle = DataGridViewCellStyle21
        Me.fecha_4.FillWeight = 50.0!
        Me.fecha_4.HeaderText = "fecha_4"
        Me.fecha_4.Name = "fecha_4"
        Me.fecha_4.ReadOnly = True
        '
        'fecha_5
        '
        Me.fecha_5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_5.DefaultCellStyle = DataGridViewCellStyle22
        Me.fecha_5.FillWeight = 50.0!
        Me.fecha_5.HeaderText = "fecha_5"
        Me.fecha_5.Name = "fecha_5"
        Me.fecha_5.ReadOnly = True
        '
        'fecha_6
        '
        Me.fecha_6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_6.DefaultCellStyle = DataGridViewCellStyle23
        Me.fecha_6.FillWeight = 50.0!
        Me.fecha_6.HeaderText = "fecha_6"
        Me.fecha_6.Name = "fecha_6"
        Me.fecha_6.ReadOnly = True
        '
        'fecha_7
        '
        Me.fecha_7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_7.DefaultCellStyle = DataGridViewCellStyle24
        Me.fecha_7.FillWeight = 50.0!
        Me.fecha_7.HeaderText = "fecha_7"
        Me.fecha_7.Name = "fecha_7"
        Me.fecha_7.ReadOnly = True
        '
        'fecha_8
        '
        Me.fecha_8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_8.DefaultCellStyle = DataGridViewCellStyle25
        Me.fecha_8.FillWeight = 50.0!
        Me.fecha_8.HeaderText = "fecha_8"
        Me.fecha_8.Name = "fecha_8"
        Me.fecha_8.ReadOnly = True
        '
        'fecha_9
        '
        Me.fecha_9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_9.DefaultCellStyle = DataGridViewCellStyle26
        Me.fecha_9.FillWeight = 50.0!
        Me.fecha_9.HeaderText = "fecha_9"
        Me.fecha_9.Name = "fecha_9"
        Me.fecha_9.ReadOnly = True
        '
        'fecha_10
        '
        Me.fecha_10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_10.DefaultCellStyle = DataGridViewCellStyle27
        Me.fecha_10.FillWeight = 50.0!
        Me.fecha_10.HeaderText = "fecha_10"
        Me.fecha_10.Name = "fecha_10"
        Me.fecha_10.ReadOnly = True
        '
        'fecha_11
        '
        Me.fecha_11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_11.DefaultCellStyle = DataGridViewCellStyle28
        Me.fecha_11.FillWeight = 50.0!
        Me.fecha_11.HeaderText = "fecha_11"
        Me.fecha_11.Name = "fecha_11"
        Me.fecha_11.ReadOnly = True
        '
        'fecha_12
        '
        Me.fecha_12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.fecha_12.DefaultCellStyle = DataGridViewCellStyle29
        Me.fecha_12.FillWeight = 50.0!
        Me.fecha_12.HeaderText = "fecha_12"
        Me.fecha_12.Name = "fecha_12"
        Me.fecha_12.ReadOnly = True
        '
        'Importe
        '
        Me.Importe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Importe.DataPropertyName = "Importe"
        Me.Importe.FillWeight = 75.0!
        Me.Importe.HeaderText = "Importe"
        Me.Importe.Name = "Importe"
        Me.Importe.ReadOnly = True
        Me.Importe.Visible = False
        '
        'codigo_indice
        '
        Me.codigo_indice.HeaderText = "codigo_indice"
        Me.codigo_indice.Name = "codigo_indice"
        Me.codigo_indice.ReadOnly = True
        Me.codigo_indice.Visible = False
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Control de Gastos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.gridTotales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.gridGastos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gridGastos As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents lblNumMeses As System.Windows.Forms.Label
    Friend WithEvents txtImporte As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmdGuardar As System.Windows.Forms.Button
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdNuevoGasto As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnGuardarDescrip As System.Windows.Forms.Button
    Friend WithEvents gridTotales As System.Windows.Forms.DataGridView
    Friend WithEvents txtTotalGeneral As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Eliminar As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Concepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fecha_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fecha_3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fecha_12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents codigo_indice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents texto_Totales As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
