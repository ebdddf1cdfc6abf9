<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Calcula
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim PrecioLetraEstilo As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Calcula))
        Me.txtValor = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtMinutos = New System.Windows.Forms.TextBox
        Me.lblTiempo = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblCostoMP = New System.Windows.Forms.Label
        Me.txtCostoMP = New System.Windows.Forms.TextBox
        Me.lblCostoEnv = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblRentabilidad = New System.Windows.Forms.Label
        Me.txtCostoEnv = New System.Windows.Forms.TextBox
        Me.lblDesgaste = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblEstupefacientes = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblPrecioUnitario = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkbxEstupefacientes = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtgIncorporados = New System.Windows.Forms.DataGridView
        Me.Boton = New System.Windows.Forms.DataGridViewButtonColumn
        Me.Codigo1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Descripcion1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UMM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dosis = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Precio1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Precio2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dtgProductos = New System.Windows.Forms.DataGridView
        Me.Incluir = New System.Windows.Forms.DataGridViewButtonColumn
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Precio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtFiltro = New System.Windows.Forms.TextBox
        Me.lblFiltrar = New System.Windows.Forms.Label
        Me.txtDescripcion = New System.Windows.Forms.TextBox
        Me.txtPrecio = New System.Windows.Forms.TextBox
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.lblPrecio = New System.Windows.Forms.Label
        Me.lblMontoProdInc = New System.Windows.Forms.Label
        Me.chkIncluye = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtCantEnv = New System.Windows.Forms.TextBox
        Me.lblTotGral = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCantElab = New System.Windows.Forms.TextBox
        Me.cmbFormFar = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblDomiFarma = New System.Windows.Forms.Label
        Me.lblNombreFarm = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblFechaArchivo = New System.Windows.Forms.Label
        Me.cmbUM = New System.Windows.Forms.ComboBox
        Me.lblUM = New System.Windows.Forms.Label
        Me.btnInfo = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnActDatos = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnPDF = New System.Windows.Forms.Button
        Me.btnAyuda = New System.Windows.Forms.Button
        Me.btnActualizacion = New System.Windows.Forms.Button
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.btnNuevo = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        CType(Me.dtgIncorporados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtgProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtValor
        '
        Me.txtValor.Enabled = False
        Me.txtValor.Location = New System.Drawing.Point(736, 378)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(55, 20)
        Me.txtValor.TabIndex = 0
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(678, 381)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Valor Hora"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(762, 432)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "$"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(672, 432)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Valores"
        '
        'txtMinutos
        '
        Me.txtMinutos.Location = New System.Drawing.Point(672, 454)
        Me.txtMinutos.Name = "txtMinutos"
        Me.txtMinutos.Size = New System.Drawing.Size(40, 20)
        Me.txtMinutos.TabIndex = 1
        Me.txtMinutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTiempo
        '
        Me.lblTiempo.AutoSize = True
        Me.lblTiempo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTiempo.Location = New System.Drawing.Point(746, 458)
        Me.lblTiempo.Name = "lblTiempo"
        Me.lblTiempo.Size = New System.Drawing.Size(0, 13)
        Me.lblTiempo.TabIndex = 11
        Me.lblTiempo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(550, 534)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Desgaste de Instrumental"
        Me.Label6.Visible = False
        '
        'lblCostoMP
        '
        Me.lblCostoMP.AutoSize = True
        Me.lblCostoMP.Location = New System.Drawing.Point(746, 479)
        Me.lblCostoMP.Name = "lblCostoMP"
        Me.lblCostoMP.Size = New System.Drawing.Size(0, 13)
        Me.lblCostoMP.TabIndex = 12
        Me.lblCostoMP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCostoMP.Visible = False
        '
        'txtCostoMP
        '
        Me.txtCostoMP.Location = New System.Drawing.Point(672, 474)
        Me.txtCostoMP.Name = "txtCostoMP"
        Me.txtCostoMP.Size = New System.Drawing.Size(40, 20)
        Me.txtCostoMP.TabIndex = 2
        Me.txtCostoMP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCostoEnv
        '
        Me.lblCostoEnv.AutoSize = True
        Me.lblCostoEnv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCostoEnv.Location = New System.Drawing.Point(746, 500)
        Me.lblCostoEnv.Name = "lblCostoEnv"
        Me.lblCostoEnv.Size = New System.Drawing.Size(0, 13)
        Me.lblCostoEnv.TabIndex = 13
        Me.lblCostoEnv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCostoEnv.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(550, 518)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Rentabilidad"
        '
        'lblRentabilidad
        '
        Me.lblRentabilidad.AutoSize = True
        Me.lblRentabilidad.Location = New System.Drawing.Point(746, 518)
        Me.lblRentabilidad.Name = "lblRentabilidad"
        Me.lblRentabilidad.Size = New System.Drawing.Size(0, 13)
        Me.lblRentabilidad.TabIndex = 14
        Me.lblRentabilidad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCostoEnv
        '
        Me.txtCostoEnv.Location = New System.Drawing.Point(672, 494)
        Me.txtCostoEnv.Name = "txtCostoEnv"
        Me.txtCostoEnv.Size = New System.Drawing.Size(40, 20)
        Me.txtCostoEnv.TabIndex = 3
        Me.txtCostoEnv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDesgaste
        '
        Me.lblDesgaste.AutoSize = True
        Me.lblDesgaste.Location = New System.Drawing.Point(532, 534)
        Me.lblDesgaste.Name = "lblDesgaste"
        Me.lblDesgaste.Size = New System.Drawing.Size(0, 13)
        Me.lblDesgaste.TabIndex = 15
        Me.lblDesgaste.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDesgaste.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(550, 498)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Costo de Envase ($)"
        '
        'lblEstupefacientes
        '
        Me.lblEstupefacientes.AutoSize = True
        Me.lblEstupefacientes.Location = New System.Drawing.Point(746, 540)
        Me.lblEstupefacientes.Name = "lblEstupefacientes"
        Me.lblEstupefacientes.Size = New System.Drawing.Size(0, 13)
        Me.lblEstupefacientes.TabIndex = 19
        Me.lblEstupefacientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(550, 478)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Costo Materia Prima ($)"
        '
        'lblPrecioUnitario
        '
        Me.lblPrecioUnitario.AutoSize = True
        Me.lblPrecioUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecioUnitario.Location = New System.Drawing.Point(742, 608)
        Me.lblPrecioUnitario.Name = "lblPrecioUnitario"
        Me.lblPrecioUnitario.Size = New System.Drawing.Size(0, 13)
        Me.lblPrecioUnitario.TabIndex = 20
        Me.lblPrecioUnitario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(550, 608)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(179, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Total Precio de Venta Unitario"
        '
        'chkbxEstupefacientes
        '
        Me.chkbxEstupefacientes.AutoSize = True
        Me.chkbxEstupefacientes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkbxEstupefacientes.Location = New System.Drawing.Point(550, 538)
        Me.chkbxEstupefacientes.Name = "chkbxEstupefacientes"
        Me.chkbxEstupefacientes.Size = New System.Drawing.Size(148, 17)
        Me.chkbxEstupefacientes.TabIndex = 4
        Me.chkbxEstupefacientes.Text = "Estupefaciente                 "
        Me.chkbxEstupefacientes.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(549, 458)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tiempo de Preparacion"
        '
        'dtgIncorporados
        '
        Me.dtgIncorporados.AllowUserToAddRows = False
        Me.dtgIncorporados.AllowUserToDeleteRows = False
        Me.dtgIncorporados.AllowUserToResizeColumns = False
        Me.dtgIncorporados.AllowUserToResizeRows = False
        Me.dtgIncorporados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgIncorporados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Boton, Me.Codigo1, Me.Descripcion1, Me.UMM, Me.Dosis, Me.Cantidad, Me.Precio1, Me.Precio2})
        Me.dtgIncorporados.Enabled = False
        Me.dtgIncorporados.Location = New System.Drawing.Point(7, 214)
        Me.dtgIncorporados.Name = "dtgIncorporados"
        Me.dtgIncorporados.RowHeadersVisible = False
        Me.dtgIncorporados.Size = New System.Drawing.Size(571, 181)
        Me.dtgIncorporados.TabIndex = 22
        '
        'Boton
        '
        Me.Boton.HeaderText = ""
        Me.Boton.MinimumWidth = 55
        Me.Boton.Name = "Boton"
        Me.Boton.Text = "Sacar"
        Me.Boton.UseColumnTextForButtonValue = True
        Me.Boton.Width = 55
        '
        'Codigo1
        '
        Me.Codigo1.DataPropertyName = "Codigo"
        Me.Codigo1.HeaderText = "Codigo"
        Me.Codigo1.Name = "Codigo1"
        Me.Codigo1.ReadOnly = True
        Me.Codigo1.Visible = False
        Me.Codigo1.Width = 46
        '
        'Descripcion1
        '
        Me.Descripcion1.DataPropertyName = "Descripcion"
        Me.Descripcion1.HeaderText = "Descripción"
        Me.Descripcion1.Name = "Descripcion1"
        Me.Descripcion1.ReadOnly = True
        Me.Descripcion1.Width = 350
        '
        'UMM
        '
        Me.UMM.DataPropertyName = "UM"
        Me.UMM.HeaderText = "UM"
        Me.UMM.Name = "UMM"
        Me.UMM.Visible = False
        Me.UMM.Width = 30
        '
        'Dosis
        '
        Me.Dosis.DataPropertyName = "Dosis"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Dosis.DefaultCellStyle = DataGridViewCellStyle4
        Me.Dosis.HeaderText = "Dosis (mg/%)"
        Me.Dosis.Name = "Dosis"
        Me.Dosis.Width = 50
        '
        'Cantidad
        '
        Me.Cantidad.DataPropertyName = "Cantidad"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Cantidad.DefaultCellStyle = DataGridViewCellStyle5
        Me.Cantidad.HeaderText = "Cant g/ml/UN"
        Me.Cantidad.Name = "Cantidad"
        Me.Cantidad.ReadOnly = True
        Me.Cantidad.Width = 50
        '
        'Precio1
        '
        Me.Precio1.DataPropertyName = "PrecioU"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Precio1.DefaultCellStyle = DataGridViewCellStyle7
        Me.Precio1.HeaderText = "Precio U"
        Me.Precio1.Name = "Precio1"
        Me.Precio1.ReadOnly = True
        Me.Precio1.Visible = False
        Me.Precio1.Width = 60
        '
        'Precio2
        '
        Me.Precio2.DataPropertyName = "PrecioT"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Precio2.DefaultCellStyle = DataGridViewCellStyle6
        Me.Precio2.HeaderText = "Monto"
        Me.Precio2.Name = "Precio2"
        Me.Precio2.ReadOnly = True
        Me.Precio2.Width = 60
        '
        'dtgProductos
        '
        Me.dtgProductos.AllowUserToAddRows = False
        Me.dtgProductos.AllowUserToDeleteRows = False
        Me.dtgProductos.AllowUserToResizeColumns = False
        Me.dtgProductos.AllowUserToResizeRows = False
        Me.dtgProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Incluir, Me.Codigo, Me.Descripcion, Me.UM, Me.Precio})
        Me.dtgProductos.Enabled = False
        Me.dtgProductos.Location = New System.Drawing.Point(7, 429)
        Me.dtgProductos.Name = "dtgProductos"
        Me.dtgProductos.RowHeadersVisible = False
        Me.dtgProductos.ShowEditingIcon = False
        Me.dtgProductos.Size = New System.Drawing.Size(519, 192)
        Me.dtgProductos.TabIndex = 23
        '
        'Incluir
        '
        Me.Incluir.HeaderText = ""
        Me.Incluir.Name = "Incluir"
        Me.Incluir.Text = "Agregar"
        Me.Incluir.UseColumnTextForButtonValue = True
        Me.Incluir.Width = 55
        '
        'Codigo
        '
        Me.Codigo.DataPropertyName = "Codigo"
        Me.Codigo.HeaderText = "Codigo"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.ReadOnly = True
        Me.Codigo.Visible = False
        Me.Codigo.Width = 46
        '
        'Descripcion
        '
        Me.Descripcion.DataPropertyName = "Descripcion"
        Me.Descripcion.HeaderText = "Descripción"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Width = 350
        '
        'UM
        '
        Me.UM.DataPropertyName = "UM"
        Me.UM.HeaderText = "UM"
        Me.UM.Name = "UM"
        Me.UM.Width = 30
        '
        'Precio
        '
        Me.Precio.DataPropertyName = "Precio"
        PrecioLetraEstilo.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Precio.DefaultCellStyle = PrecioLetraEstilo
        Me.Precio.HeaderText = "Precio"
        Me.Precio.Name = "Precio"
        Me.Precio.ReadOnly = True
        Me.Precio.Width = 62
        '
        'txtFiltro
        '
        Me.txtFiltro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFiltro.Enabled = False
        Me.txtFiltro.Location = New System.Drawing.Point(46, 631)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(246, 20)
        Me.txtFiltro.TabIndex = 25
        '
        'lblFiltrar
        '
        Me.lblFiltrar.AutoSize = True
        Me.lblFiltrar.Enabled = False
        Me.lblFiltrar.Location = New System.Drawing.Point(7, 634)
        Me.lblFiltrar.Name = "lblFiltrar"
        Me.lblFiltrar.Size = New System.Drawing.Size(32, 13)
        Me.lblFiltrar.TabIndex = 26
        Me.lblFiltrar.Text = "Filtrar"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescripcion.Location = New System.Drawing.Point(72, 632)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(292, 20)
        Me.txtDescripcion.TabIndex = 27
        Me.txtDescripcion.Visible = False
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(501, 632)
        Me.txtPrecio.MaxLength = 8
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(100, 20)
        Me.txtPrecio.TabIndex = 28
        Me.txtPrecio.Visible = False
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(7, 635)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(63, 13)
        Me.lblDescripcion.TabIndex = 29
        Me.lblDescripcion.Text = "Descripción"
        Me.lblDescripcion.Visible = False
        '
        'lblPrecio
        '
        Me.lblPrecio.AutoSize = True
        Me.lblPrecio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPrecio.Location = New System.Drawing.Point(462, 635)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(37, 13)
        Me.lblPrecio.TabIndex = 30
        Me.lblPrecio.Text = "Precio"
        Me.lblPrecio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrecio.Visible = False
        '
        'lblMontoProdInc
        '
        Me.lblMontoProdInc.AutoSize = True
        Me.lblMontoProdInc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMontoProdInc.Location = New System.Drawing.Point(654, 429)
        Me.lblMontoProdInc.Name = "lblMontoProdInc"
        Me.lblMontoProdInc.Size = New System.Drawing.Size(0, 13)
        Me.lblMontoProdInc.TabIndex = 34
        Me.lblMontoProdInc.Visible = False
        '
        'chkIncluye
        '
        Me.chkIncluye.AutoSize = True
        Me.chkIncluye.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncluye.Checked = True
        Me.chkIncluye.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncluye.Enabled = False
        Me.chkIncluye.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluye.ForeColor = System.Drawing.Color.Red
        Me.chkIncluye.Location = New System.Drawing.Point(8, 405)
        Me.chkIncluye.Name = "chkIncluye"
        Me.chkIncluye.Size = New System.Drawing.Size(157, 17)
        Me.chkIncluye.TabIndex = 35
        Me.chkIncluye.Text = "Selec./ Incluir Insumos"
        Me.chkIncluye.UseVisualStyleBackColor = True
        Me.chkIncluye.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(550, 562)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Cant. Envases"
        '
        'txtCantEnv
        '
        Me.txtCantEnv.Location = New System.Drawing.Point(672, 558)
        Me.txtCantEnv.Name = "txtCantEnv"
        Me.txtCantEnv.Size = New System.Drawing.Size(40, 20)
        Me.txtCantEnv.TabIndex = 37
        Me.txtCantEnv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotGral
        '
        Me.lblTotGral.AutoSize = True
        Me.lblTotGral.Location = New System.Drawing.Point(746, 585)
        Me.lblTotGral.Name = "lblTotGral"
        Me.lblTotGral.Size = New System.Drawing.Size(0, 13)
        Me.lblTotGral.TabIndex = 38
        Me.lblTotGral.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(654, 585)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "Total General"
        '
        'txtCantElab
        '
        Me.txtCantElab.Location = New System.Drawing.Point(735, 338)
        Me.txtCantElab.MaxLength = 5
        Me.txtCantElab.Name = "txtCantElab"
        Me.txtCantElab.Size = New System.Drawing.Size(56, 20)
        Me.txtCantElab.TabIndex = 42
        Me.txtCantElab.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbFormFar
        '
        Me.cmbFormFar.FormattingEnabled = True
        Me.cmbFormFar.Items.AddRange(New Object() {"Solidos/Semisolidos/Liquidos (%)", "Comprimidos/Cápsulas/Sellos (UN)"})
        Me.cmbFormFar.Location = New System.Drawing.Point(607, 405)
        Me.cmbFormFar.Name = "cmbFormFar"
        Me.cmbFormFar.Size = New System.Drawing.Size(190, 21)
        Me.cmbFormFar.TabIndex = 43
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(666, 341)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Cant. a Elab."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(498, 408)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 13)
        Me.Label13.TabIndex = 45
        Me.Label13.Text = "Forma Farmacéutica"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(713, 458)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 13)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "Min."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblDomiFarma)
        Me.Panel1.Controls.Add(Me.lblNombreFarm)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(-3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(810, 75)
        Me.Panel1.TabIndex = 49
        '
        'lblDomiFarma
        '
        Me.lblDomiFarma.AutoSize = True
        Me.lblDomiFarma.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDomiFarma.Location = New System.Drawing.Point(12, 39)
        Me.lblDomiFarma.Name = "lblDomiFarma"
        Me.lblDomiFarma.Size = New System.Drawing.Size(0, 18)
        Me.lblDomiFarma.TabIndex = 48
        '
        'lblNombreFarm
        '
        Me.lblNombreFarm.AutoSize = True
        Me.lblNombreFarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreFarm.Location = New System.Drawing.Point(12, 6)
        Me.lblNombreFarm.Name = "lblNombreFarm"
        Me.lblNombreFarm.Size = New System.Drawing.Size(0, 24)
        Me.lblNombreFarm.TabIndex = 47
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(444, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(352, 68)
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(735, 358)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 50
        Me.Label15.Text = "g/ml/Unid."
        '
        'lblFechaArchivo
        '
        Me.lblFechaArchivo.AutoSize = True
        Me.lblFechaArchivo.Location = New System.Drawing.Point(608, 261)
        Me.lblFechaArchivo.Name = "lblFechaArchivo"
        Me.lblFechaArchivo.Size = New System.Drawing.Size(0, 13)
        Me.lblFechaArchivo.TabIndex = 51
        Me.lblFechaArchivo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFechaArchivo.Visible = False
        '
        'cmbUM
        '
        Me.cmbUM.FormattingEnabled = True
        Me.cmbUM.Items.AddRange(New Object() {"Kg", "L", "Mi"})
        Me.cmbUM.Location = New System.Drawing.Point(403, 632)
        Me.cmbUM.Name = "cmbUM"
        Me.cmbUM.Size = New System.Drawing.Size(53, 21)
        Me.cmbUM.Sorted = True
        Me.cmbUM.TabIndex = 52
        Me.cmbUM.Visible = False
        '
        'lblUM
        '
        Me.lblUM.AutoSize = True
        Me.lblUM.Location = New System.Drawing.Point(373, 635)
        Me.lblUM.Name = "lblUM"
        Me.lblUM.Size = New System.Drawing.Size(24, 13)
        Me.lblUM.TabIndex = 53
        Me.lblUM.Text = "UM"
        Me.lblUM.Visible = False
        '
        'btnInfo
        '
        Me.btnInfo.Location = New System.Drawing.Point(601, 214)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(194, 20)
        Me.btnInfo.TabIndex = 54
        Me.btnInfo.Text = "Información del Sistema"
        Me.btnInfo.UseVisualStyleBackColor = True
        Me.btnInfo.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(12, 196)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(226, 13)
        Me.Label16.TabIndex = 57
        Me.Label16.Text = "Click sobre la imagen para informacion"
        '
        'btnActDatos
        '
        Me.btnActDatos.Location = New System.Drawing.Point(607, 309)
        Me.btnActDatos.Name = "btnActDatos"
        Me.btnActDatos.Size = New System.Drawing.Size(194, 20)
        Me.btnActDatos.TabIndex = 58
        Me.btnActDatos.Text = "Actualizar los Datos de Farmacia"
        Me.btnActDatos.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(13, 79)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(780, 130)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 56
        Me.PictureBox2.TabStop = False
        '
        'btnPDF
        '
        Me.btnPDF.Enabled = False
        Me.btnPDF.Image = My.Resources.Resources.icpdf
        Me.btnPDF.Location = New System.Drawing.Point(584, 331)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Size = New System.Drawing.Size(75, 64)
        Me.btnPDF.TabIndex = 55
        Me.btnPDF.Text = "PDF"
        Me.btnPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPDF.UseVisualStyleBackColor = True
        '
        'btnAyuda
        '
        Me.btnAyuda.Image = CType(resources.GetObject("btnAyuda.Image"), System.Drawing.Image)
        Me.btnAyuda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAyuda.Location = New System.Drawing.Point(607, 286)
        Me.btnAyuda.Name = "btnAyuda"
        Me.btnAyuda.Size = New System.Drawing.Size(194, 20)
        Me.btnAyuda.TabIndex = 48
        Me.btnAyuda.Text = "Manual de Ayuda"
        Me.btnAyuda.UseVisualStyleBackColor = True
        '
        'btnActualizacion
        '
        Me.btnActualizacion.Image = CType(resources.GetObject("btnActualizacion.Image"), System.Drawing.Image)
        Me.btnActualizacion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActualizacion.Location = New System.Drawing.Point(607, 234)
        Me.btnActualizacion.Name = "btnActualizacion"
        Me.btnActualizacion.Size = New System.Drawing.Size(194, 24)
        Me.btnActualizacion.TabIndex = 41
        Me.btnActualizacion.Text = "Actualizar Archivo de Precios"
        Me.btnActualizacion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnActualizacion.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBorrar.Location = New System.Drawing.Point(185, 404)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(247, 20)
        Me.btnBorrar.TabIndex = 40
        Me.btnBorrar.Text = "Borrar Insumo Propio"
        Me.btnBorrar.UseVisualStyleBackColor = True
        Me.btnBorrar.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(710, 631)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(81, 20)
        Me.btnCancelar.TabIndex = 32
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelar.UseVisualStyleBackColor = True
        Me.btnCancelar.Visible = False
        '
        'btnGrabar
        '
        Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
        Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGrabar.Location = New System.Drawing.Point(611, 631)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(82, 20)
        Me.btnGrabar.TabIndex = 31
        Me.btnGrabar.Text = "Guardar"
        Me.btnGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGrabar.UseVisualStyleBackColor = True
        Me.btnGrabar.Visible = False
        '
        'btnNuevo
        '
        Me.btnNuevo.Enabled = False
        Me.btnNuevo.Image = CType(resources.GetObject("btnNuevo.Image"), System.Drawing.Image)
        Me.btnNuevo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevo.Location = New System.Drawing.Point(298, 631)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(137, 20)
        Me.btnNuevo.TabIndex = 24
        Me.btnNuevo.Text = "Nuevo Insumo Propio"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Image = CType(resources.GetObject("btnSalir.Image"), System.Drawing.Image)
        Me.btnSalir.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalir.Location = New System.Drawing.Point(550, 631)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(244, 20)
        Me.btnSalir.TabIndex = 5
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'Calcula
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(807, 656)
        Me.Controls.Add(Me.btnActDatos)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnPDF)
        Me.Controls.Add(Me.btnInfo)
        Me.Controls.Add(Me.lblUM)
        Me.Controls.Add(Me.cmbUM)
        Me.Controls.Add(Me.lblFechaArchivo)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnAyuda)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbFormFar)
        Me.Controls.Add(Me.txtCantElab)
        Me.Controls.Add(Me.btnActualizacion)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblTotGral)
        Me.Controls.Add(Me.txtCantEnv)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblPrecioUnitario)
        Me.Controls.Add(Me.lblDesgaste)
        Me.Controls.Add(Me.lblEstupefacientes)
        Me.Controls.Add(Me.lblRentabilidad)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkbxEstupefacientes)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkIncluye)
        Me.Controls.Add(Me.lblMontoProdInc)
        Me.Controls.Add(Me.lblCostoEnv)
        Me.Controls.Add(Me.lblCostoMP)
        Me.Controls.Add(Me.txtCostoEnv)
        Me.Controls.Add(Me.txtCostoMP)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.txtMinutos)
        Me.Controls.Add(Me.lblPrecio)
        Me.Controls.Add(Me.lblTiempo)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.lblFiltrar)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.btnNuevo)
        Me.Controls.Add(Me.dtgProductos)
        Me.Controls.Add(Me.dtgIncorporados)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(823, 695)
        Me.MinimumSize = New System.Drawing.Size(823, 695)
        Me.Name = "Calcula"
        Me.Text = "Calcula Precio"
        CType(Me.dtgIncorporados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtgProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMinutos As System.Windows.Forms.TextBox
    Friend WithEvents lblTiempo As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCostoMP As System.Windows.Forms.Label
    Friend WithEvents txtCostoMP As System.Windows.Forms.TextBox
    Friend WithEvents lblCostoEnv As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblRentabilidad As System.Windows.Forms.Label
    Friend WithEvents txtCostoEnv As System.Windows.Forms.TextBox
    Friend WithEvents lblDesgaste As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblEstupefacientes As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPrecioUnitario As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkbxEstupefacientes As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents dtgIncorporados As System.Windows.Forms.DataGridView
    Friend WithEvents dtgProductos As System.Windows.Forms.DataGridView
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents lblFiltrar As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblMontoProdInc As System.Windows.Forms.Label
    Friend WithEvents chkIncluye As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCantEnv As System.Windows.Forms.TextBox
    Friend WithEvents lblTotGral As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents btnActualizacion As System.Windows.Forms.Button
    Friend WithEvents txtCantElab As System.Windows.Forms.TextBox
    Friend WithEvents cmbFormFar As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnAyuda As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblFechaArchivo As System.Windows.Forms.Label
    Friend WithEvents Incluir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbUM As System.Windows.Forms.ComboBox
    Friend WithEvents lblUM As System.Windows.Forms.Label
    Friend WithEvents Boton As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Codigo1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UMM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dosis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precio1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Precio2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents btnPDF As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnActDatos As System.Windows.Forms.Button
    Friend WithEvents lblNombreFarm As System.Windows.Forms.Label
    Friend WithEvents lblDomiFarma As System.Windows.Forms.Label

End Class
