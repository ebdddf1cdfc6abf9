<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Lanza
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
        Me.txtClave = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblAlertaInt = New System.Windows.Forms.Label()
        Me.btnTestInternet = New System.Windows.Forms.Button()
        Me.pnlAlerta = New System.Windows.Forms.Panel()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lblIdenti = New System.Windows.Forms.Label()
        Me.pnlAlerta.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(112, 93)
        Me.txtClave.MaxLength = 12
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(164, 20)
        Me.txtClave.TabIndex = 0
        Me.txtClave.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(65, 120)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        Me.btnAceptar.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(127, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Ingrese Clave Provista"
        Me.Label1.Visible = False
        '
        'lblAlertaInt
        '
        Me.lblAlertaInt.AutoSize = True
        Me.lblAlertaInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertaInt.Location = New System.Drawing.Point(3, 5)
        Me.lblAlertaInt.Name = "lblAlertaInt"
        Me.lblAlertaInt.Size = New System.Drawing.Size(386, 12)
        Me.lblAlertaInt.TabIndex = 3
        Me.lblAlertaInt.Text = "PARA ESTE PROCESO ES NECESARIO ESTAR CONECTADO A INTERNET"
        '
        'btnTestInternet
        '
        Me.btnTestInternet.BackColor = System.Drawing.SystemColors.Control
        Me.btnTestInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestInternet.Location = New System.Drawing.Point(7, 21)
        Me.btnTestInternet.Name = "btnTestInternet"
        Me.btnTestInternet.Size = New System.Drawing.Size(378, 23)
        Me.btnTestInternet.TabIndex = 4
        Me.btnTestInternet.Text = "CHEQUEAR ESTADO DE  CONECCIÓN"
        Me.btnTestInternet.UseVisualStyleBackColor = False
        '
        'pnlAlerta
        '
        Me.pnlAlerta.BackColor = System.Drawing.SystemColors.Control
        Me.pnlAlerta.Controls.Add(Me.btnTestInternet)
        Me.pnlAlerta.Controls.Add(Me.lblAlertaInt)
        Me.pnlAlerta.Location = New System.Drawing.Point(-2, 0)
        Me.pnlAlerta.Name = "pnlAlerta"
        Me.pnlAlerta.Size = New System.Drawing.Size(393, 51)
        Me.pnlAlerta.TabIndex = 5
        '
        'btnCerrar
        '
        Me.btnCerrar.Location = New System.Drawing.Point(249, 120)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(75, 23)
        Me.btnCerrar.TabIndex = 6
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        Me.btnCerrar.Visible = False
        '
        'lblIdenti
        '
        Me.lblIdenti.AutoSize = True
        Me.lblIdenti.Location = New System.Drawing.Point(120, 57)
        Me.lblIdenti.Name = "lblIdenti"
        Me.lblIdenti.Size = New System.Drawing.Size(0, 13)
        Me.lblIdenti.TabIndex = 7
        '
        'Lanza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(388, 151)
        Me.Controls.Add(Me.lblIdenti)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.pnlAlerta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtClave)
        Me.Name = "Lanza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registrar Aplicación"
        Me.pnlAlerta.ResumeLayout(False)
        Me.pnlAlerta.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAlertaInt As System.Windows.Forms.Label
    Friend WithEvents btnTestInternet As System.Windows.Forms.Button
    Friend WithEvents pnlAlerta As System.Windows.Forms.Panel
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lblIdenti As System.Windows.Forms.Label

End Class
