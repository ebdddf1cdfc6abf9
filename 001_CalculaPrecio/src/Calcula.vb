Imports System.Management
Imports System.Configuration

''' <summary>
''' Form that prices a preparation made from chosen ingredients. It loads a decrypted price list and
''' a user-kept CSV of own ingredients into one searchable grid, keeps the chosen ingredients with
''' dose-derived quantities in TablaParcial, and recomputes labor, wear, material and packaging
''' totals whenever an input changes. The hourly rate, the Estupefacientes surcharge, the
''' registration values and the last update stamp live encrypted in the app config, and they are
''' compared with a remote service at load.
''' </summary>
Public Class Calcula
    Dim Tabla As DataTable = GetTable() 'Archivo de Precios
    Dim TablaPropia As DataTable = GetTable() 'Insumos Propios
    Dim TablaGeneral As DataTable = GetTable() 'Todos los datos mas un record con espacios
    Dim TablaParcial As DataTable = GetTable2() 'Insumos agregados
    Dim TablaVacia As DataTable = GetTable2()

    ''' <summary>
    ''' Running total of PrecioT over TablaParcial, rebuilt from zero by CargarIncorporados and
    ''' shown in lblMontoProdInc.
    ''' </summary>
    Dim SumaProductos As Decimal = 0
    ''' <summary>
    ''' Code of the own ingredient being edited; empty means btnGrabar creates a new ingredient
    ''' instead of updating one.
    ''' </summary>
    Dim strCodigo As String = ""
    ''' <summary>
    ''' Numeric part, before the "/", of the code of the last row loaded by CargarTabla or
    ''' CargarTablaPropia; btnGrabar derives the next own code from it.
    ''' </summary>
    Dim MaxNroPropio As Integer = 0
    ''' <summary>
    ''' Filled at startup; MAC identifies this machine to the validation service in
    ''' DescargarActualizacion.
    ''' </summary>
    Dim MAC, VersionApp, Serie, Identificador, Farmacia, Domicilio, Telefono As String
    ''' <summary>
    ''' Hourly labor rate and fixed Estupefacientes surcharge, read from encrypted Param5 and
    ''' Param6; CompararValores may replace them with server values.
    ''' </summary>
    Dim PrecioHora, PrecioEstu As Decimal
    ''' <summary>
    ''' Result of the single reachability check in Form1_Load; the download paths test this flag
    ''' instead of probing again.
    ''' </summary>
    Dim ConexInternet As Boolean
    Dim Url As String

    ''' <summary>
    ''' Bound to dtgProductos. CargarDtgProductos replaces it with a fresh view on each reload, and
    ''' txtFiltro sets its RowFilter.
    ''' </summary>
    Public dvOrigen As DataView = New DataView(TablaGeneral)

    ''' <summary>
    ''' Schema shared by the catalog, own-ingredient and merged tables, so Merge in
    ''' CargarDtgProductos lines the columns up by name.
    ''' </summary>
    Public Function GetTable() As DataTable
        Dim dt As New DataTable
        'Estructura de la tabla
        dt.Columns.Add("Codigo", GetType(String))
        dt.Columns.Add("Descripcion", GetType(String))
        dt.Columns.Add("UM", GetType(String))
        dt.Columns.Add("Precio", GetType(Decimal))
        Return dt
    End Function

    ''' <summary>
    ''' Schema for chosen ingredients. Other methods address these columns by position (3 Dosis, 4
    ''' Cantidad, 5 PrecioU, 6 PrecioT), so the order must stay as it is.
    ''' </summary>
    Public Function GetTable2() As DataTable
        Dim dt As New DataTable
        'Estructura de la tabla
        dt.Columns.Add("Codigo", GetType(String))
        dt.Columns.Add("Descripcion", GetType(String))
        dt.Columns.Add("UM", GetType(String))
        dt.Columns.Add("Dosis", GetType(Decimal))
        dt.Columns.Add("Cantidad", GetType(Decimal))
        dt.Columns.Add("PrecioU", GetType(Decimal))
        dt.Columns.Add("PrecioT", GetType(Decimal))
        Return dt
    End Function

    ''' <summary>
    ''' Runs in two modes. With command-line arguments it only records a registration and closes.
    ''' Otherwise it reads the settings, compares them with the server, resets the display and loads
    ''' the ingredient lists.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Para controlar la LOCALINFO = es-AR.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-AR")
            System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern = "yyyy/MM/dd"
            System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = ","
            System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator = "."
            System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = ","
            System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator = "."

            ' Checked once here. The launcher download, CompararValores and the update and PDF
            ' buttons all read ConexInternet.
            ConexInternet = ConsultoInternet()
            ' CargarArchivos later copies and decrypts the price list into this work folder, so
            ' the folder must exist before that call.
            If Not System.IO.Directory.Exists("c:\stemp") Then
                System.IO.Directory.CreateDirectory("c:\stemp")
            End If

            If ConexInternet Then
                DescargarActualizacionLanzador()
            End If
            ' Without the frmvrs file the PDF button stays hidden for the whole session.
            If Not System.IO.File.Exists("frmvrs") Then
                Me.btnPDF.Visible = False
            End If

            Dim FechaAct As String
            Dim args As String() = Environment.GetCommandLineArgs
            ' args(0) is the executable path, so a length above 1 means the form was started with
            ' arguments; in that case it closes without showing the calculator.
            If args.Length > 1 Then
                If args.Length > 2 Then
                    RegistraInstalacion(args(1).Trim, args(2).Trim, args(3).Trim)
                End If
                Me.Close()
            Else
                'Captura de Serie de Máquina (CPU)
                VersionApp = "5.1"
                ' Param1 to Param6 are stored encrypted and read through ClassBase. Param5 and
                ' Param6 pass through EspaciosACero, so an empty value becomes 0.
                Serie = ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param1").ToString)
                Identificador = ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param3").ToString.Trim)
                MAC = ClassBase.ObtenerMac()
                PrecioEstu = EspaciosACero(ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param6").ToString.Trim))
                PrecioHora = EspaciosACero(ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param5").ToString.Trim))
                FechaAct = ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param4").ToString.Trim)
                ' The inner Try keeps a missing Param7, Domicilio or Telefono key from aborting
                ' the load; ToString on Nothing throws, and the fields not yet assigned keep their
                ' previous values.
                Try
                    ' If Param7 is missing, Url stays Nothing, which the later Url = "" test also
                    ' treats as empty, so PictureBox2 is disabled.
                    Url = ConfigurationManager.AppSettings("Param7").ToString.Trim
                    ' VB string equality treats Nothing and "" alike, so both an absent and an
                    ' empty Nombre key take the Else branch and blank the three fields.
                    If Not ConfigurationManager.AppSettings("Nombre") = Nothing Then
                        Farmacia = ConfigurationManager.AppSettings("Nombre").ToString.Trim
                        Domicilio = ConfigurationManager.AppSettings("Domicilio").ToString.Trim
                        Telefono = ConfigurationManager.AppSettings("Telefono").ToString.Trim
                        lblNombreFarm.Text = "Fcia. " + Farmacia.Trim

                        lblDomiFarma.Text = "Dirección: " + Domicilio.Trim
                    Else
                        Farmacia = ""
                        Domicilio = ""
                        Telefono = ""
                    End If
                Catch ex As Exception

                End Try

                'Fin Captura de Serie y Versión Registrada
                If Url = "" Then PictureBox2.Enabled = False
                ' CompararValores runs before txtValor is filled, so the rate shown is the one
                ' that may have just been refreshed from the server.
                Call CompararValores()

                txtValor.Text = Format(PrecioHora, "#,###,##0.00")
                lblCostoEnv.Text = "0"
                lblCostoMP.Text = "0"
                lblDesgaste.Text = "0"
                lblEstupefacientes.Text = "0,00"
                lblPrecioUnitario.Text = "0"
                lblRentabilidad.Text = "0"
                lblTiempo.Text = "0"
                lblTotGral.Text = "0"
                txtCantEnv.Text = "1"
                txtCantElab.Text = "1"
                ' Index 0 is the form type that CargarIncorporados scales by a hundredth; other
                ' indexes use the unit-based rule.
                cmbFormFar.SelectedIndex = 0
                Dim Imagen As String = "frmvrs.bmp"
                If System.IO.File.Exists(Imagen) Then
                    Me.PictureBox2.Image = Image.FromFile(Imagen)
                    Me.PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
                End If
                ' Loading happens after the defaults are set. lblMontoProdInc then shows
                ' SumaProductos, which is 0 here because no ingredient has been chosen yet.
                CargarArchivos()
                lblMontoProdInc.Text = Format(SumaProductos, "#,###,##0.00")
                Me.Text = "CalculaPrecio " + VersionApp.Trim
            End If

            ' Runs in both modes and sets the same control state as the checked branch of
            ' chkIncluye_CheckedChanged: the material cost is copied from the ingredient total and
            ' made read-only.
            txtCostoMP.Text = Format(EspaciosACero(lblMontoProdInc.Text), "#,###,##0.00")
            txtCostoMP.Enabled = False

            dtgIncorporados.Enabled = True
            dtgProductos.Enabled = True
            txtCantElab.Enabled = True
            cmbFormFar.Enabled = True
            txtFiltro.Enabled = True
            btnNuevo.Enabled = True
            Label13.Enabled = True
            lblFiltrar.Enabled = True
        Catch ex As Exception
            MsgBox("Load Calcula - " + ex.Message + " - " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the launcher config line by line and returns True as soon as a line contains the
    ''' marker text. Exit Try jumps past the False assignment, so False means that no line matched
    ''' or that reading failed.
    ''' </summary>
    Private Function ConsultoCambio() As Boolean
        Dim retVal As Boolean
        Dim sr As IO.StreamReader = New IO.StreamReader("Lanzador.EXE.config")

        Try
            While sr.Peek <> -1
                Dim linea As String = sr.ReadLine
                If String.IsNullOrEmpty(linea) Then
                Else
                    If linea.Contains("servicios-habilitacion.example/Hab") Then
                        retVal = True
                        Exit Try
                    End If
                End If
            End While
            retVal = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Replaces the launcher and its config when either timestamp of Lanzador.exe is before a fixed
    ''' cutoff. Each file downloads under a temporary name first, so the existing copy is deleted
    ''' only after a download succeeded; a failed download throws into the empty Catch and leaves
    ''' the old files in place.
    ''' </summary>
    Private Sub DescargarActualizacionLanzador()
        Try
            Dim bFile As IO.FileInfo
            bFile = My.Computer.FileSystem.GetFileInfo("Lanzador.exe")
            If bFile.LastWriteTime < CDate("13/05/2022") Or bFile.CreationTime < CDate("13/05/2022") Then
                ' Clears a leftover from an interrupted earlier run, so the existence test below
                ' only sees this download.
                If IO.File.Exists("LanzadorN") Then IO.File.Delete("LanzadorN")
                If ConexInternet Then
                    My.Computer.Network.DownloadFile("https://www.norbelio.example:1443/ar/descargas/varios/CalculaPrecio/Lanzador.rar", "LanzadorN")
                    If IO.File.Exists("LanzadorN") Then
                        IO.File.Delete("Lanzador.exe")
                        IO.File.Copy("LanzadorN", "Lanzador.exe")
                        IO.File.Delete("LanzadorN")
                    End If
                    My.Computer.Network.DownloadFile("https://www.norbelio.example:1443/ar/descargas/varios/CalculaPrecio/LanzadorCF.rar", "LanzadorCFN")
                    If IO.File.Exists("LanzadorCFN") Then
                        IO.File.Delete("Lanzador.exe.config")
                        IO.File.Copy("LanzadorCFN", "Lanzador.exe.config")
                        IO.File.Delete("LanzadorCFN")
                    End If
                Else
                    MsgBox("Hay una nueva actualizacion disponible. Requiere de Internet para descargarla.")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes all six registration values encrypted into the exe config, then closes the form. Save
    ''' comes last, so a missing key throws before anything is written, and the empty Catch leaves
    ''' the config unchanged.
    ''' </summary>
    Private Sub CambioAppRegistracion(ByVal Serie As String, ByVal Id As String, ByVal Version As String,
                                        ByVal VH As Decimal, ByVal VE As Decimal, ByVal FechaAct As String)
        Try
            Dim appConfig As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            Dim appSettings As AppSettingsSection = appConfig.AppSettings
            appSettings.Settings.Item("Param1").Value = ClassBase.Encriptar(Serie)
            appSettings.Settings.Item("Param2").Value = ClassBase.Encriptar(Version)
            appSettings.Settings.Item("Param3").Value = ClassBase.Encriptar(Id)
            appSettings.Settings.Item("Param4").Value = ClassBase.Encriptar(FechaAct)
            appSettings.Settings.Item("Param5").Value = ClassBase.Encriptar(VH)
            appSettings.Settings.Item("Param6").Value = ClassBase.Encriptar(VE)
            appConfig.Save()
            MsgBox("Se Cerrara la Aplicación para Finalizar su Registración.", MsgBoxStyle.Exclamation, Me.AcceptButton)
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expects the service to return "hora;estu;fecha". The first two fields are divided by 100 and
    ''' the rest is kept whole as the date, e.g. "150000;20000;…" gives 1500 and 200. An empty reply
    ''' or one without separators makes Substring throw, and the method then returns False without
    ''' writing anything.
    ''' </summary>
    Private Function RegistraInstalacion(ByVal Nroserie As String, ByVal Maquina As String, ByVal Version As String) As Boolean
        Try
            Dim ParamDatos As String
            Dim VPrecioHora, VPrecioEstu As Decimal
            ParamDatos = Obtener_DatosUltimaActualizacion()

            VPrecioHora = ParamDatos.Substring(0, ParamDatos.IndexOf(";")) / 100
            ParamDatos = ParamDatos.Substring(ParamDatos.IndexOf(";") + 1)

            VPrecioEstu = ParamDatos.Substring(0, ParamDatos.IndexOf(";")) / 100
            ParamDatos = ParamDatos.Substring(ParamDatos.IndexOf(";") + 1)

            CambioAppRegistracion(Nroserie.Trim, Maquina.Trim, Version, VPrecioHora, VPrecioEstu, ParamDatos)
            RegistraInstalacion = True
        Catch ex As Exception
            RegistraInstalacion = False
        End Try
    End Function

    ''' <summary>
    ''' The key filter is attached from the control's own events. The invocation list is fixed when
    ''' an event is raised, so the filter starts acting from the next keystroke, not the current
    ''' one.
    ''' </summary>
    Private Sub txtMinutos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinutos.KeyPress
        AddHandler txtMinutos.KeyPress, AddressOf Validar_Entero_Keypress
    End Sub

    ''' <summary>
    ''' Every change recomputes the totals. Non-numeric text makes EspaciosACero throw inside
    ''' CalcularTotal, whose Catch leaves the labels as they were.
    ''' </summary>
    Private Sub txtMinutos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinutos.TextChanged
        AddHandler txtMinutos.KeyPress, AddressOf Validar_Entero_Keypress
        Call CalcularTotal()
    End Sub

    Private Sub txtCostoMP_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCostoMP.KeyPress

        AddHandler txtCostoMP.KeyPress, AddressOf Validar_Decimal_Keypress

    End Sub

    ''' <summary>
    ''' Normalises a lone separator to zero and leaves any other text as typed.
    ''' </summary>
    Private Sub txtCostoMP_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCostoMP.Leave
        If txtCostoMP.Text = "," Or txtCostoMP.Text = ",0" Then txtCostoMP.Text = "0,00"
    End Sub

    Private Sub txtCostoMP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCostoMP.TextChanged

        AddHandler txtCostoMP.KeyPress, AddressOf Validar_Decimal_Keypress
        Call CalcularTotal()
    End Sub

    Private Sub txtCostoEnv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCostoEnv.KeyPress

        AddHandler txtCostoEnv.KeyPress, AddressOf Validar_Decimal_Keypress

    End Sub

    ''' <summary>
    ''' Reformats to two decimals with grouping, e.g. "1234,5" becomes "1.234,50"; a lone separator
    ''' or a blank box becomes "0,00".
    ''' </summary>
    Private Sub txtCostoEnv_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCostoEnv.Leave
        If txtCostoEnv.Text = "," Or txtCostoEnv.Text = ",0" Or txtCostoEnv.Text = "" Then
            txtCostoEnv.Text = "0,00"
        Else
            txtCostoEnv.Text = Format(EspaciosACero(txtCostoEnv.Text), "#,###,##0.00")
        End If
    End Sub

    Private Sub txtCostoEnv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCostoEnv.TextChanged

        AddHandler txtCostoEnv.KeyPress, AddressOf Validar_Decimal_Keypress
        Call CalcularTotal()
    End Sub

    Private Sub txtCantEnv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantEnv.KeyPress

        AddHandler txtCantEnv.KeyPress, AddressOf Validar_Entero_Keypress

    End Sub

    ''' <summary>
    ''' Zero, blank or a lone separator resets the count to 1. Any other text is rewritten from its
    ''' numeric value, e.g. "007" becomes "7".
    ''' </summary>
    Private Sub txtCantEnv_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantEnv.Leave
        If EspaciosACero(txtCantEnv.Text) = 0 Then
            txtCantEnv.Text = "1"
        Else
            txtCantEnv.Text = EspaciosACero(txtCantEnv.Text)
        End If
    End Sub

    Private Sub txtCantEnv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantEnv.TextChanged

        AddHandler txtCantEnv.KeyPress, AddressOf Validar_Entero_Keypress
        Call CalcularTotal()
    End Sub

    Private Sub txtFiltro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFiltro.TextChanged
        AddHandler txtFiltro.KeyPress, AddressOf Validar_Texto_Keypress
        ' Doubling single quotes keeps a typed quote from ending the string literal in the filter
        ' expression. The * wildcards match the text anywhere in Descripcion.
        dvOrigen.RowFilter = "Descripcion like '*" + txtFiltro.Text.Trim.Replace("'", "''") + "*'"
    End Sub

    Private Sub chkbxEstupefacientes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkbxEstupefacientes.CheckedChanged
        CalcularTotal()
    End Sub

    ''' <summary>
    ''' Checked: the material cost comes from the chosen ingredients and is read-only, and the
    ''' ingredient controls are enabled. Unchecked: the ingredient grids and controls are disabled,
    ''' and the material cost is typed by hand, starting blank.
    ''' </summary>
    Private Sub chkIncluye_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncluye.CheckedChanged
        If chkIncluye.Checked = True Then
            txtCostoMP.Text = Format(EspaciosACero(lblMontoProdInc.Text), "#,###,##0.00")
            txtCostoMP.Enabled = False

            dtgIncorporados.Enabled = True
            dtgProductos.Enabled = True
            txtCantElab.Enabled = True
            cmbFormFar.Enabled = True
            txtFiltro.Enabled = True
            btnNuevo.Enabled = True
            Label13.Enabled = True
            lblFiltrar.Enabled = True
        Else
            dtgIncorporados.Enabled = False
            dtgProductos.Enabled = False
            txtCostoMP.Text = ""
            txtCostoMP.Enabled = True
            txtCantElab.Enabled = False
            cmbFormFar.Enabled = False
            txtFiltro.Enabled = False
            btnNuevo.Enabled = False
            Label13.Enabled = False
            lblFiltrar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Material and packaging costs are divided by 1.246. Material plus packaging times count is
    ''' doubled, then labor (minutes times PrecioHora/60), wear (a tenth of PrecioHora per hour) and
    ''' the surcharge are added, and the sum is multiplied by 1.246 again. Example with PrecioHora
    ''' 600, 30 minutes, material 124,6, packaging 12,46, two packages and no surcharge: (100 + 20)
    ''' × 2 + 300 + 30 = 570, times 1.246 = 710,22, unit price 355,11.
    ''' </summary>
    Private Sub CalcularTotal()
        Try
            Dim dblTiempo As Decimal = EspaciosACero(txtMinutos.Text) * (PrecioHora / 60)
            Dim dblCostoMP As Decimal = EspaciosACero(txtCostoMP.Text) / 1.246
            Dim dblCostoEnv As Decimal = EspaciosACero(txtCostoEnv.Text) / 1.246
            Dim dblCantEnv As Decimal = EspaciosACero(txtCantEnv.Text)
            Dim dblDesgInstr As Decimal = (PrecioHora / 10) * (EspaciosACero(txtMinutos.Text) / 60)
            Dim dblEstup As Decimal
            ' The string "0,00" converts to 0 under the comma-decimal culture set at load.
            If chkbxEstupefacientes.Checked = True Then dblEstup = PrecioEstu Else dblEstup = "0,00"
            Dim calculo1 As Decimal = ((dblCostoMP + (dblCostoEnv * dblCantEnv)) * 2) + dblTiempo + dblDesgInstr + dblEstup
            calculo1 = calculo1 * 1.246
            Dim dblRentabilidad As Decimal
            If dblCostoMP = 0 Then
                dblRentabilidad = 0
            Else
                ' Ratio of the total, minus the scaled surcharge, to the gross material and
                ' packaging cost; in the example 710,22 / 149,52 = 4,75. A zero material cost
                ' shows 0 instead of dividing.
                dblRentabilidad = (calculo1 - (dblEstup * 1.246)) / ((dblCostoMP * 1.246) + (dblCostoEnv * 1.246 * dblCantEnv))
            End If
            Dim dblPrecioUnit As Decimal
            ' A zero package count shows the whole total as the unit price rather than dividing by
            ' zero.
            If dblCantEnv = 0 Then dblPrecioUnit = calculo1 Else dblPrecioUnit = calculo1 / dblCantEnv

            lblTiempo.Text = Format(dblTiempo, "######0.00")
            ' The displayed material and packaging costs are the net values doubled. Packaging is
            ' shown for a single package, not multiplied by the count.
            lblCostoMP.Text = Format((dblCostoMP * 2), "######0.00")
            lblCostoEnv.Text = Format((dblCostoEnv * 2), "######0.00")
            lblDesgaste.Text = Format(dblDesgInstr, "######0.00")
            lblEstupefacientes.Text = Format(dblEstup, "######0.00")

            lblTotGral.Text = Format(calculo1, "######0.00")
            lblRentabilidad.Text = Format(dblRentabilidad, "######0.00")
            lblPrecioUnitario.Text = Format(dblPrecioUnit, "######0.00")

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Treats blank, "," and ",0" as 0. Any other text is converted by VB using the current
    ''' culture, so "1.234,5" gives 1234.5, and non-numeric text throws InvalidCastException to the
    ''' caller.
    ''' </summary>
    Private Function EspaciosACero(ByVal cadena As String) As Double
        If cadena = "" Or cadena = "," Or cadena = ",0" Then EspaciosACero = 0 Else EspaciosACero = cadena
    End Function

    ''' <summary>
    ''' Rebuilds every list from disk. The price list is copied into the work folder, decrypted into
    ''' a second file, parsed on ";" into Tabla, and both temporary files are deleted.
    ''' ListaPropia.csv, if present, then fills TablaPropia, and the grid is rebuilt. Called again
    ''' after each own-ingredient change and after an update.
    ''' </summary>
    Private Sub CargarArchivos()
        Try
            If System.IO.File.Exists("ListaDePrecios") Then
                System.IO.File.Copy("ListaDePrecios", "c:\stemp\ListaDePrecios", True)
                DesencriptarArchivo()
                CargarTabla(ConstruirDatatable("c:\stemp\ListaDePrecios2", ";"))
                System.IO.File.Delete("c:\stemp\ListaDePrecios")
                System.IO.File.Delete("c:\stemp\ListaDePrecios2")
            Else
                MsgBox("No es posible cargar el archivo de Precios. Contactarse con el NORBELIO")
            End If
            If System.IO.File.Exists("ListaPropia.csv") Then Cargar_Archivo_CSV()
            ' When both tables are empty, the grid keeps its previous data source.
            If Tabla.Rows.Count > 0 Or TablaPropia.Rows.Count > 0 Then CargarDtgProductos()
        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox("Error al intentar Cargar Archivos - Contactarse con el NORBELIO")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the decrypted text obtained through ClassBase to the file that CargarArchivos parses
    ''' next, overwriting any earlier copy.
    ''' </summary>
    Private Sub DesencriptarArchivo()
        Dim sw As IO.StreamWriter = New IO.StreamWriter("c:\stemp\ListaDePrecios2")
        sw.WriteLine(ClassBase.Desencriptar(ClassBase.LeerInsumosEncriptado))
        sw.Close()
    End Sub

    ''' <summary>
    ''' TablaGeneral is cleared and refilled by Merge. With no primary key, Merge appends the rows
    ''' of both tables, so the grid shows catalog and own ingredients together. A new DataView is
    ''' created each time, so a RowFilter set earlier is not carried over.
    ''' </summary>
    Private Sub CargarDtgProductos()
        Try
            TablaGeneral.Clear()
            TablaGeneral.Merge(Tabla)
            TablaGeneral.Merge(TablaPropia)

            dvOrigen = New DataView(TablaGeneral)
            dtgProductos.DataSource = dvOrigen
            ' Column 2 is Descripcion: column 0 is the one whose click adds an ingredient, and the
            ' code sits at 1.
            dtgProductos.Sort(dtgProductos.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
            dtgProductos.Columns("Codigo").Visible = False
            btnBorrar.Visible = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads fields by position: 0 code, 1 description, 2 unit, 4 price. Rows whose field 4 is
    ''' empty are skipped. Descriptions and units are upper-cased, which the "G" and "MI"
    ''' comparisons elsewhere depend on. Any conversion error ends the loop through the empty Catch,
    ''' keeping the rows added so far.
    ''' </summary>
    Private Sub CargarTabla(ByVal DTabla As DataTable)
        Try
            Tabla.Clear()
            Dim i As Integer
            Dim dr As DataRow

            For i = 0 To DTabla.Rows.Count - 1
                dr = Tabla.NewRow()

                ' MaxNroPropio takes the part before "/", e.g. "80002/888" gives 80002 and "1500"
                ' gives 1500. It is overwritten on each row, so it ends as the value from the last
                ' row.
                If InStr(DTabla.Rows(i)(0).ToString, "/") < 1 Then
                    MaxNroPropio = DTabla.Rows(i)(0).ToString
                Else
                    MaxNroPropio = DTabla.Rows(i)(0).ToString.Substring(0, InStr(DTabla.Rows(i)(0).ToString, "/") - 1)
                End If
                If DTabla.Rows(i)(4).ToString <> "" Then
                    dr("Codigo") = DTabla.Rows(i)(0).ToString
                    dr("Descripcion") = DTabla.Rows(i)(1).ToString.ToUpper
                    dr("UM") = DTabla.Rows(i)(2).ToString.ToUpper
                    ' The price is formatted to a two-decimal string and stored in a Decimal
                    ' column, which converts it back, so the stored price is rounded to two
                    ' decimals.
                    dr("Precio") = Format(CDec(DTabla.Rows(i)(4)), "#,###,##0.00")
                    Tabla.Rows.Add(dr)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same mapping as CargarTabla, but the price is field 3, matching the CSV written by
    ''' TablaPropia_A_CSV, and no row is skipped. It runs after CargarTabla, so MaxNroPropio ends
    ''' with the number of the last own ingredient.
    ''' </summary>
    Private Sub CargarTablaPropia(ByVal DTabla As DataTable)
        Try
            TablaPropia.Clear()
            Dim i As Integer
            Dim dr As DataRow

            For i = 0 To DTabla.Rows.Count - 1
                dr = TablaPropia.NewRow()

                If InStr(DTabla.Rows(i)(0).ToString, "/") < 1 Then
                    MaxNroPropio = DTabla.Rows(i)(0).ToString
                Else
                    MaxNroPropio = DTabla.Rows(i)(0).ToString.Substring(0, InStr(DTabla.Rows(i)(0).ToString, "/") - 1)
                End If
                dr("Codigo") = DTabla.Rows(i)(0)
                dr("Descripcion") = DTabla.Rows(i)(1).ToString.ToUpper
                dr("UM") = DTabla.Rows(i)(2).ToString.ToUpper
                dr("Precio") = Format(CDec(DTabla.Rows(i)(3)), "#,###,##0.00")
                TablaPropia.Rows.Add(dr)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes Cantidad and PrecioT for every chosen ingredient from its Dosis and txtCantElab,
    ''' then sums them into SumaProductos. When chkIncluye is checked, the sum is copied into the
    ''' material cost, and the TextChanged handler of that box then runs CalcularTotal.
    ''' </summary>
    Private Sub CargarIncorporados()
        Try
            SumaProductos = 0
            If TablaParcial.Rows.Count > 0 Then
                If Not TablaParcial.Rows(0).RowState = DataRowState.Detached Then
                    For Each drf As DataRow In TablaParcial.Rows
                        If txtCantElab.Text = "" Then txtCantElab.Text = 1
                        ' Form type index 0 scales by a hundredth. Otherwise, units G and MI scale
                        ' one to one and any other unit by a thousandth. Example: Dosis 2 with 100
                        ' to make gives 2 at index 0, 200 for G and 0,2 for other units.
                        If cmbFormFar.SelectedIndex = 0 Then
                            drf(4) = (drf(3) * txtCantElab.Text) / 100
                        Else
                            If drf(2).ToString = "G" Or drf(2).ToString = "MI" Then
                                drf(4) = (drf(3) * txtCantElab.Text)
                            Else
                                drf(4) = (drf(3) * txtCantElab.Text) / 1000
                            End If
                        End If
                        ' PrecioT is Cantidad times PrecioU, e.g. 2 × 5 = 10,00. It is formatted,
                        ' stored back as a Decimal, and then added to the sum.
                        drf(6) = Format(drf(4) * drf(5), "#,###,##0.00")
                        SumaProductos = SumaProductos + drf(6)
                    Next
                    lblMontoProdInc.Text = SumaProductos
                    If chkIncluye.Checked = True Then
                        txtCostoMP.Text = Format(SumaProductos, "#,###,##0.00")
                    End If
                End If
                dtgIncorporados.DataSource = TablaParcial
                dtgIncorporados.Refresh()
                dtgIncorporados.Columns("Codigo1").Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 acts as the add button, and grid cells 1 to 4 carry code, description, unit and
    ''' price. PDF export is enabled only when something has been added and the PDF library file is
    ''' present.
    ''' </summary>
    Private Sub dtgProductos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgProductos.CellContentClick
        strCodigo = ""
        btnPDF.Enabled = False
        If e.ColumnIndex = 0 Then
            AgregoProducto(dtgProductos.CurrentRow.Cells(1).Value, dtgProductos.CurrentRow.Cells(2).Value, dtgProductos.CurrentRow.Cells(3).Value, dtgProductos.CurrentRow.Cells(4).Value)
        End If
        If dtgIncorporados.RowCount > 0 Then
            If System.IO.File.Exists("itextsharp.dll") Then btnPDF.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only rows whose code is all digits once "/" is removed open for editing, e.g. "80003/888".
    ''' Clicks on column 0 are left to the add handler.
    ''' </summary>
    Private Sub dtgProductos_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgProductos.CellDoubleClick
        If e.ColumnIndex > 0 And IsNumeric(dtgProductos.CurrentRow.Cells(1).Value.ToString.Replace("/", "")) Then
            ModificoProducto(dtgProductos.CurrentRow.Cells(1).Value, dtgProductos.CurrentRow.Cells(2).Value, dtgProductos.CurrentRow.Cells(4).Value)
        End If
    End Sub

    ''' <summary>
    ''' When the current cell moves, the Dosis in grid cell 4 is copied into the TablaParcial row
    ''' with the same code (cell 1), and all quantities and totals are recalculated.
    ''' </summary>
    Private Sub dtgIncorporados_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtgIncorporados.CurrentCellChanged
        Try
            If Not IsNothing(dtgIncorporados.CurrentCell) Then
                If dtgIncorporados.CurrentCell.ColumnIndex > 0 Then
                    If dtgIncorporados.Rows.Count > 0 And Not IsNothing(dtgIncorporados.CurrentRow) Then
                        For Each fila As DataRow In TablaParcial.Rows
                            If fila.Item(0).ToString = dtgIncorporados.CurrentRow.Cells(1).Value Then
                                fila.Item(3) = dtgIncorporados.CurrentRow.Cells(4).Value
                                Exit For
                            End If
                        Next

                        CargarIncorporados()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 here removes the ingredient; the PDF button then follows whether any row remains.
    ''' </summary>
    Private Sub dtgIncorporados_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgIncorporados.CellContentClick
        If e.ColumnIndex = 0 Then
            QuitoProducto(dtgIncorporados.CurrentRow.Cells(1).Value)
        End If
        If dtgIncorporados.RowCount > 0 Then btnPDF.Enabled = True Else btnPDF.Enabled = False
    End Sub

    ''' <summary>
    ''' A code that is already chosen just gets Dosis + 1; a new one starts at Dosis 1. Units other
    ''' than G have their price divided by 1000, e.g. 500 becomes a PrecioU of 0,5. The Cantidad and
    ''' PrecioT set here are provisional, because CargarIncorporados, called at the end, recomputes
    ''' both for every row.
    ''' </summary>
    Private Sub AgregoProducto(ByVal Cod As String, ByVal Descr As String, ByVal UM As String, ByVal Prec As Decimal)
        Dim enc As Byte = 0
        Try
            If TablaParcial.Rows.Count > 0 Then
                For y = 0 To TablaParcial.Rows.Count - 1
                    If TablaParcial.Rows(y)(0) = Cod Then
                        enc = 1
                        TablaParcial.Rows(y)(3) = TablaParcial.Rows(y)(3) + 1
                        Exit For
                    End If
                Next
            End If
            If enc = 0 Then
                Dim drf As DataRow
                drf = TablaParcial.NewRow()
                drf("Codigo") = Cod
                drf("Descripcion") = Descr
                drf("UM") = UM
                drf("Dosis") = 1
                If txtCantElab.Text = "" Then txtCantElab.Text = 1
                If cmbFormFar.SelectedValue = "Soluciones" Then
                    drf("Cantidad") = (1 * txtCantElab.Text) / 100
                Else
                    If UM = "G" Or UM = "MI" Then
                        drf("Cantidad") = (1 * txtCantElab.Text)
                    Else
                        drf("Cantidad") = (1 * txtCantElab.Text) / 1000
                    End If
                End If
                If UM = "G" Then
                    drf("PrecioU") = Prec
                Else
                    drf("PrecioU") = Prec / 1000
                End If
                drf("PrecioT") = Format(drf("PrecioU") * drf("Dosis"), "#,###,##0.00")
                TablaParcial.Rows.Add(drf)
            End If
        Catch ex As Exception
        End Try
        CargarIncorporados()
        Call CalcularTotal()
    End Sub

    ''' <summary>
    ''' Removes the first row with the code. Rows in TablaParcial are only added, never accepted, so
    ''' Delete takes them out of the collection and the count drops. With no rows left,
    ''' CargarIncorporados would do nothing, so the sum and, when included, the material cost are
    ''' reset here.
    ''' </summary>
    Private Sub QuitoProducto(ByVal Cod As String)
        Try
            For y = 0 To TablaParcial.Rows.Count - 1
                If TablaParcial.Rows(y)(0) = Cod Then
                    TablaParcial.Rows(y).Delete()
                    Exit For
                End If
            Next
            If TablaParcial.Rows.Count > 0 Then
                CargarIncorporados()
            Else
                SumaProductos = 0
                lblMontoProdInc.Text = SumaProductos
                If chkIncluye.Checked = True Then txtCostoMP.Text = "0"
            End If
        Catch ex As Exception
        End Try
        Call CalcularTotal()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the edit fields and enters edit mode with strCodigo empty, so btnGrabar creates a new
    ''' own ingredient.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        txtFiltro.Text = ""
        strCodigo = ""
        txtDescripcion.Text = ""
        cmbUM.SelectedIndex = 0
        txtPrecio.Text = ""
        CambiaEstado(False)
        txtDescripcion.Focus()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        CambiaEstado(True)
    End Sub

    ''' <summary>
    ''' With a numeric price and a description, updates the ingredient in strCodigo or creates one
    ''' with the next own code; otherwise nothing is saved and edit mode stays on. In both cases the
    ''' lists are reloaded from disk, which also refreshes MaxNroPropio.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Try
            If IsNumeric(txtPrecio.Text) And txtDescripcion.Text <> "" Then
                If strCodigo <> "" Then
                    ModificoPrecio(strCodigo, txtDescripcion.Text, Format(CDec(txtPrecio.Text), "#,###,##0.00"))
                Else
                    ' The first own ingredient gets 80000, and later ones take the last loaded
                    ' number plus one, e.g. after "80003/888" the new code is "80004/888".
                    If MaxNroPropio = 0 Then MaxNroPropio = 80000 Else MaxNroPropio = MaxNroPropio + 1
                    NuevoProducto(Ceros(MaxNroPropio), txtDescripcion.Text, cmbUM.SelectedItem.ToString, CDec(txtPrecio.Text))

                End If
                CambiaEstado(True)
            End If
            CargarArchivos()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pads to five characters using the leading characters of "80000", then appends "/888": 80004
    ''' gives "80004/888" and 7 gives "80007/888". More than five digits makes the Substring length
    ''' negative, and the result is "0".
    ''' </summary>
    Private Function Ceros(ByVal numero As Integer) As String
        Try
            Dim recCeros = "80000"
            Ceros = recCeros.Substring(0, 5 - numero.ToString.Trim.Length) + CStr(numero).Trim + "/888"
        Catch ex As Exception
            Ceros = "0"
        End Try
    End Function

    ''' <summary>
    ''' True restores calculation mode. False switches to editing an own ingredient: navigation is
    ''' hidden, and the description, price and unit fields appear with Grabar and Cancelar. The
    ''' grids and the delete button change only while chkIncluye is checked, because its unchecked
    ''' state keeps them disabled.
    ''' </summary>
    Private Sub CambiaEstado(ByVal Estado As Boolean)
        Dim Estado1 As Boolean = False
        If Not Estado Then Estado1 = True
        If chkIncluye.Checked = True Then
            dtgIncorporados.Enabled = Estado
            dtgProductos.Enabled = Estado
            btnBorrar.Enabled = Estado
        End If
        btnSalir.Visible = Estado
        btnNuevo.Visible = Estado
        lblFiltrar.Visible = Estado
        txtFiltro.Visible = Estado
        txtValor.Enabled = Estado
        txtCostoEnv.Enabled = Estado
        txtCostoMP.Enabled = Estado
        txtMinutos.Enabled = Estado
        chkbxEstupefacientes.Enabled = Estado
        lblDescripcion.Visible = Estado1
        lblPrecio.Visible = Estado1
        lblUM.Visible = Estado1
        txtDescripcion.Visible = Estado1
        txtPrecio.Visible = Estado1
        btnGrabar.Visible = Estado1
        btnCancelar.Visible = Estado1
        cmbUM.Visible = Estado1
        txtCantEnv.Enabled = Estado
        btnActualizacion.Enabled = Estado
        Label13.Enabled = Estado
        cmbFormFar.Enabled = Estado
        txtCantElab.Enabled = Estado
        btnAyuda.Enabled = Estado

    End Sub

    ''' <summary>
    ''' Adds the row to TablaPropia and rewrites ListaPropia.csv at once, so the file holds what
    ''' btnGrabar's reload reads back.
    ''' </summary>
    Private Sub NuevoProducto(ByVal Cod As String, ByVal Descr As String, ByVal UM As String, ByVal Prec As Decimal)
        Try
            Dim df As DataRow
            df = TablaPropia.NewRow
            df("Codigo") = Cod
            df("Descripcion") = Descr
            df("UM") = UM
            df("Precio") = Format(Prec, "#,###,##0.00")
            TablaPropia.Rows.Add(df)
            TablaPropia_A_CSV()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the matching own row by deleting it and appending a fresh one with the same code
    ''' and unit, the new description and the new price, then rewrites the CSV. Exit For ends the
    ''' loop right after the collection changes, before the enumerator advances again. Any chosen
    ''' ingredient with the same code is updated too.
    ''' </summary>
    Private Sub ModificoPrecio(ByVal Codi As String, ByVal Descr As String, ByVal Monto As Decimal)
        Try
            Dim datat As New DataTable
            Dim mUM As String
            For Each fila As DataRow In TablaPropia.Rows
                If fila.Item(0) = Codi Then
                    mUM = fila.Item(2)
                    fila.Delete()
                    Dim dts As DataRow
                    dts = TablaPropia.NewRow
                    dts("Codigo") = Codi
                    dts("Descripcion") = Descr
                    dts("UM") = mUM
                    dts("Precio") = Format(Monto, "#,###,##0.00")
                    TablaPropia.Rows.Add(dts)
                    TablaPropia_A_CSV()
                    Exit For
                End If
            Next
            ActValorTParcial(Codi, Descr, Monto)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the description and PrecioU = price / 1000 on the first chosen row with the code, then
    ''' recalculates; e.g. a price of 500 gives a PrecioU of 0,5.
    ''' </summary>
    Private Sub ActValorTParcial(ByVal Cod As String, ByVal Descr As String, ByVal Prec As Decimal)
        Try
            For Each fila As DataRow In TablaParcial.Rows
                If fila(0).ToString = Cod Then
                    fila(1) = Descr
                    fila(5) = Prec / 1000
                    Exit For
                End If
            Next
            CargarIncorporados()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row into the edit fields and records its code in strCodigo, which makes btnGrabar
    ''' update instead of create.
    ''' </summary>
    Private Sub ModificoProducto(ByVal Cod As String, ByVal Descr As String, ByVal Prec As Decimal)
        strCodigo = Cod
        txtDescripcion.Text = Descr
        txtPrecio.Text = Prec
        CambiaEstado(False)
    End Sub

    ''' <summary>
    ''' Only the Dosis column (grid index 4) gets the decimal key filter on its editing TextBox.
    ''' </summary>
    Private Sub dtgIncorporados_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dtgIncorporados.EditingControlShowing

        Dim indiceColumnaActual As Integer
        indiceColumnaActual = dtgIncorporados.CurrentCell.ColumnIndex

        Select Case indiceColumnaActual
            Case 4
                Dim columnaEditada As TextBox
                columnaEditada = CType(e.Control, TextBox)
                AddHandler columnaEditada.KeyPress, AddressOf Validar_Decimal_Keypress
        End Select

    End Sub

    ''' <summary>
    ''' Maps '.' to ',' so either key gives the comma decimal separator, then blocks everything
    ''' except digits, backspace and comma.
    ''' </summary>
    Private Sub Validar_Decimal_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = "." Then
            e.KeyChar = ","
        End If
        Dim caracter As Char = e.KeyChar
        If Not Char.IsNumber(caracter) And caracter <> ControlChars.Back And caracter <> "," Then
            e.KeyChar = ChrW(0) ' Anula el caracter recibido
        End If
    End Sub

    ''' <summary>
    ''' Blocks digits, commas and, through the same mapping, dots; all other characters pass.
    ''' </summary>
    Private Sub Validar_Texto_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = "." Then
            e.KeyChar = ","
        End If
        Dim caracter As Char = e.KeyChar
        If Char.IsNumber(caracter) Or caracter = "," Then
            e.KeyChar = ChrW(0) ' Anula el caracter recibido
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits and backspace.
    ''' </summary>
    Private Sub Validar_Entero_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim caracter As Char = e.KeyChar
        If Not Char.IsNumber(caracter) And caracter <> ControlChars.Back Then
            e.KeyChar = ChrW(0)   ' Anula el caracter recibido
        End If
    End Sub

    ''' <summary>
    ''' Deletes the grid's current row only if its code is in TablaPropia. It also drops the row
    ''' from the chosen ingredients, rewrites the CSV and reloads. Catalog rows produce a message
    ''' instead.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If MsgBox("Elimina Insumo Propio " + dtgProductos.CurrentRow.Cells(2).Value.ToString + "?", MsgBoxStyle.YesNo, "A T E N C I O N") = MsgBoxResult.Yes Then
            Dim borrado As Boolean = False
            For x = 0 To TablaPropia.Rows.Count - 1
                If TablaPropia.Rows(x)(0) = dtgProductos.CurrentRow.Cells(1).Value Then
                    TablaPropia.Rows(x).Delete()
                    BorrarIncorporado(dtgProductos.CurrentRow.Cells(1).Value)
                    borrado = True
                    Exit For
                End If
            Next
            If borrado = True Then
                TablaPropia_A_CSV()
                CargarArchivos()
            Else
                MsgBox("El producto indicado no es un insumo propio")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the first chosen ingredient with the code, if there is one, then recalculates the
    ''' totals.
    ''' </summary>
    Private Sub BorrarIncorporado(ByVal Codigo As String)
        Try
            For Each rf As DataRow In TablaParcial.Rows
                If rf(0) = Codigo Then
                    rf.Delete()
                    Exit For
                End If
            Next
            CargarIncorporados()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Proceeds only when the service answers something other than "0" for this machine's MAC. When
    ''' BajoAct reports newer server data, the list downloads to ListaDePreciosN. It replaces
    ''' ListaDePrecios if its write or creation time is later or its size differs, and then Param4
    ''' is stamped with today. With nothing new it shows ACTUALIZADO.
    ''' </summary>
    Private Sub DescargarActualizacion()
        Try
            Dim servicio As New org.dyndns.habilitacionservicios.Service1
            Dim Habilitacion As String

            Habilitacion = servicio.ValidarHabilitacionServicio(1, MAC)

            If Habilitacion.Trim <> "0" Then
                If ConexInternet Then
                    If IO.File.Exists("ListaDePreciosN") Then IO.File.Delete("ListaDePreciosN")
                    If BajoAct() Then
                        My.Computer.Network.DownloadFile("https://www.norbelio.example:1443/ar/descargas/varios/CalculaPrecio/ListaDePrecios.rar", "ListaDePreciosN")

                        Dim bFile As IO.FileInfo
                        Dim NFile As IO.FileInfo

                        bFile = My.Computer.FileSystem.GetFileInfo("ListaDePrecios")
                        NFile = My.Computer.FileSystem.GetFileInfo("ListaDePreciosN")

                        If NFile.LastWriteTime > bFile.LastWriteTime Or _
                            NFile.CreationTime > bFile.CreationTime Or NFile.Length <> bFile.Length Then

                            If IO.File.Exists("ListaDePrecios") Then IO.File.Delete("ListaDePrecios")
                            IO.File.Copy("ListaDePreciosN", "ListaDePrecios")
                            IO.File.Delete("ListaDePreciosN")
                        End If
                        cambioAppAct()
                    Else
                        MsgBox("ACTUALIZADO")
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only Param4 changes; an exception while saving ends in the empty Catch.
    ''' </summary>
    Private Sub cambioAppAct()
        Try
            Dim appConfig As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            Dim appSettings As AppSettingsSection = appConfig.AppSettings
            appSettings.Settings.Item("Param4").Value = ClassBase.Encriptar(FechaHoy)
            appConfig.Save()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds year, month and day as one eight-character string. Prefixing "0" and keeping the last
    ''' two characters pads single digits, e.g. month 3 gives "03" and month 11 gives "11". This
    ''' fixed width lets BajoAct and CompararValores compare dates as strings.
    ''' </summary>
    Private Function FechaHoy() As String
        FechaHoy = Today.Year.ToString + ("0" + Today.Month.ToString.Trim).Substring(("0" + Today.Month.ToString.Trim).Length - 2) + _
        ("0" + Today.Day.ToString.Trim).Substring(("0" + Today.Day.ToString.Trim).Length - 2)
    End Function

    ''' <summary>
    ''' Disables the whole form while the synchronous download runs, then reloads the lists so that
    ''' a new price file takes effect at once.
    ''' </summary>
    Private Sub btnActualizacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizacion.Click
        If ConexInternet Then
            Enabled = False
            DescargarActualizacion()
            CargarArchivos()
            Enabled = True
        Else
            MsgBox("Ud. No Tiene Acceso a Internet o existe un problema con el mismo - Consulte con su administrador")
        End If
    End Sub

    ''' <summary>
    ''' Any exception, such as a timeout, a name lookup failure or an error status, returns False.
    ''' Only a response that GetResponse returns without throwing counts as connected.
    ''' </summary>
    Private Function ConsultoInternet() As Boolean
        Try
            Dim uriToTest As New Uri("https://www.google.com")
            Dim myRequest As System.Net.WebRequest
            Dim htmlResult As System.Net.WebResponse
            myRequest = Net.WebRequest.Create(uriToTest)
            htmlResult = myRequest.GetResponse()
            htmlResult.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recalculates when ingredients exist and the amount is positive. An empty or non-numeric
    ''' amount throws in the comparison, and the Catch ignores it.
    ''' </summary>
    Private Sub cmbFormFar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFormFar.SelectedIndexChanged
        Try
            If TablaParcial.Rows.Count > 0 Then
                If txtCantElab.Text > 0 Then
                    CargarIncorporados()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtCantElab_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantElab.KeyPress
        AddHandler txtCantElab.KeyPress, AddressOf Validar_Entero_Keypress
    End Sub

    ''' <summary>
    ''' Resets a zero or negative amount to 1 and recalculates; the test runs only while ingredients
    ''' are chosen.
    ''' </summary>
    Private Sub txtCantElab_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantElab.Leave
        Try
            If TablaParcial.Rows.Count > 0 Then
                If CDec(txtCantElab.Text) <= 0 Or txtCantElab.Text.Length = 0 Then
                    txtCantElab.Text = 1
                    MsgBox("La Cantidad a elaborar no puede ser igual o menor que Cero")
                    CargarIncorporados()
                End If
            End If
        Catch ex As Exception
            MsgBox("Error")
        End Try

    End Sub

    ''' <summary>
    ''' Each change recalculates the ingredient quantities while the amount is positive.
    ''' </summary>
    Private Sub txtCantElab_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantElab.TextChanged
        AddHandler txtCantElab.KeyPress, AddressOf Validar_Entero_Keypress
        Try
            If TablaParcial.Rows.Count > 0 Then
                If txtCantElab.Text > 0 Then
                    CargarIncorporados()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help file with xdg-open only when the file exists.
    ''' </summary>
    Private Sub btnAyuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAyuda.Click
        If My.Computer.FileSystem.FileExists("AyudaCalculaPrecios.mht") Then System.Diagnostics.Process.Start("xdg-open", "AyudaCalculaPrecios.mht")
    End Sub

    ''' <summary>
    ''' Returns the service's "hora;estu;fecha" string, or "" on any failure; callers test for ""
    ''' before parsing.
    ''' </summary>
    Private Function Obtener_DatosUltimaActualizacion() As String
        Try
            Dim servicio As New org.dyndns.habilitacionservicios.Service1
            Obtener_DatosUltimaActualizacion = servicio.Obtener_DatosUltimaActualizacion_CalculaPrecio()
        Catch ex As Exception
            Obtener_DatosUltimaActualizacion = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the stored update stamp (Param4) is not later than the server date, or
    ''' when the server's rates differ from PrecioHora or PrecioEstu. Dots become commas, so
    ''' "1500.50" parses as 1500,5 under the culture. An empty reply or a parse error gives False.
    ''' </summary>
    Private Function BajoAct() As Boolean
        Dim bajo As Boolean = False
        Try
            Dim ParamDatos As String
            ParamDatos = Obtener_DatosUltimaActualizacion()
            If ParamDatos.Trim.Length > 0 Then

                Dim VPrecioHora As Decimal = Replace(ParamDatos.Substring(0, ParamDatos.IndexOf(";")), ".", ",")
                ParamDatos = ParamDatos.Substring(ParamDatos.IndexOf(";") + 1)

                Dim VPrecioEstu As Decimal = Replace(ParamDatos.Substring(0, ParamDatos.IndexOf(";")), ".", ",")
                ParamDatos = ParamDatos.Substring(ParamDatos.IndexOf(";") + 1)

                Dim Fecha = ParamDatos
                Dim Fe As String
                Fe = ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param4").ToString)
                ' String comparison orders the dates correctly only when both sides use the
                ' fixed-width year-month-day form produced by FechaHoy.
                If Fe.Trim <= Fecha.Trim Then
                    bajo = True
                Else
                    If VPrecioHora <> PrecioHora Then
                        bajo = True
                    Else
                        If VPrecioEstu <> PrecioEstu Then bajo = True
                    End If

                End If
            Else
                bajo = False
            End If
            Return bajo
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first line gives the column names and each later line one row, split on Separador. A
    ''' line with more fields than the header throws, and a line with fewer leaves the remaining
    ''' columns empty. On any error it shows a message and returns an empty table named Empty, which
    ''' CargarTabla turns into an empty catalog.
    ''' </summary>
    Private Function ConstruirDatatable(ByVal RutaCompletaArchivo As String, ByVal Separador As Char) As DataTable
        Dim dtDatos As New DataTable("MyTable") 'Establecemos el nombre de la tabla
        Dim datRow As DataRow
        Dim linea() As String
        Dim i As Integer
        Dim sr As System.IO.StreamReader = Nothing

        Try
            sr = System.IO.File.OpenText(RutaCompletaArchivo)
            linea = sr.ReadLine().Split(Separador)

            For i = 0 To linea.Length - 1
                dtDatos.Columns.Add(New DataColumn(linea(i))) 'Añadimos las columnas
            Next

            While Not (sr.Peek() = -1)
                linea = sr.ReadLine().Split(Separador)
                datRow = dtDatos.NewRow 'Añadimos una nueva Fila

                For i = 0 To linea.Length - 1
                    datRow(i) = linea(i) 'Añadimos los datos
                Next

                dtDatos.Rows.Add(datRow)
            End While

            sr.Close()
        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
            Dim Alerta As String = "ConstruirDatatable - Alert ('Ha ocurrido el siguiente error al importar el archivo: " + ex.Message + "');"
            MsgBox(Alerta)
            Return New DataTable("Empty")
        End Try
        ConstruirDatatable = dtDatos
    End Function

    ''' <summary>
    ''' Runs only when online. When the stored stamp is not earlier than the server date, Param4
    ''' becomes today. Any server rate that differs is saved to Param5 or Param6 and replaces
    ''' PrecioHora or PrecioEstu in memory. Afterwards Param2 is set to VersionApp if they differ.
    ''' </summary>
    Private Sub CompararValores()
        Try
            Dim ParamDatos As String
            Dim VPrecioHoraR, VPrecioEstuR As Decimal
            Dim FechaArchAPL As String

            Dim appConfig As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            Dim appSettings As AppSettingsSection = appConfig.AppSettings

            If ConexInternet Then
                ParamDatos = Obtener_DatosUltimaActualizacion()
                If ParamDatos.Trim.Length > 0 Then
                    VPrecioHoraR = Replace(ParamDatos.Substring(0, ParamDatos.IndexOf(";")), ".", ",")
                    ParamDatos = ParamDatos.Substring(ParamDatos.IndexOf(";") + 1)

                    VPrecioEstuR = Replace(ParamDatos.Substring(0, ParamDatos.IndexOf(";")), ".", ",")
                    ParamDatos = ParamDatos.Substring(ParamDatos.IndexOf(";") + 1)

                    FechaArchAPL = ParamDatos
                    Dim Fa As String = ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param4").ToString)
                    If Fa.Trim >= FechaArchAPL.Trim Then
                        appSettings.Settings.Item("Param4").Value = ClassBase.Encriptar(FechaHoy)
                        appConfig.Save()
                        If VPrecioHoraR <> PrecioHora Then
                            appSettings.Settings.Item("Param5").Value = ClassBase.Encriptar(VPrecioHoraR)
                            appConfig.Save()
                            PrecioHora = VPrecioHoraR
                        End If
                        If VPrecioEstuR <> PrecioEstu Then
                            appSettings.Settings.Item("Param6").Value = ClassBase.Encriptar(VPrecioEstuR)
                            appConfig.Save()
                            PrecioEstu = VPrecioEstuR
                        End If
                    End If
                End If
                If VersionApp <> ClassBase.Desencriptar(ConfigurationManager.AppSettings("Param2").ToString) Then
                    appSettings.Settings.Item("Param2").Value = ClassBase.Encriptar(VersionApp)
                    appConfig.Save()
                End If
            End If
        Catch ex As Exception
            MsgBox("CompararValores - " + ex.Message)
        End Try
    End Sub

    Private Sub txtPrecio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress
        AddHandler txtPrecio.KeyPress, AddressOf Validar_Decimal_Keypress
    End Sub

    Private Sub txtPrecio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrecio.TextChanged
        AddHandler txtPrecio.KeyPress, AddressOf Validar_Decimal_Keypress
    End Sub

    Private Sub txtValor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
        AddHandler txtValor.KeyPress, AddressOf Validar_Decimal_Keypress
    End Sub

    Private Sub txtValor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValor.TextChanged
        AddHandler txtValor.KeyPress, AddressOf Validar_Decimal_Keypress
    End Sub

    ''' <summary>
    ''' When online, fetches the logo and the PDF library if either file is missing; the report is
    ''' built only when both exist. The A4 document goes to Reporteproductos.pdf, replacing any
    ''' earlier one; ExportarDatosPDF fills it and xdg-open opens it.
    ''' </summary>
    Private Sub btnPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDF.Click
        Dim BajoRef As Boolean = False
        Try
            If ConexInternet = True Then
                If System.IO.File.Exists("LogoColegio.jpg") = False Then
                    My.Computer.Network.DownloadFile("https://www.norbelio.example:1443/ar/descargas/varios/CalculaPrecio/LogoColegior.rar", "LogoColegio.jpg")
                End If
                If System.IO.File.Exists("itextsharp.dll") = False Then
                    My.Computer.Network.DownloadFile("https://www.norbelio.example:1443/ar/descargas/varios/CalculaPrecio/itextsharp.rar", "itextsharp.dll")
                End If
            End If
            If System.IO.File.Exists("itextsharp.dll") And System.IO.File.Exists("LogoColegio.jpg") Then
                BajoRef = True
            End If
            If BajoRef Then
                Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 30.0F, 10.0F, 8.0F, 4.0F)
                Dim SC As String = "Reporteproductos.pdf"
                Dim fs As New System.IO.FileStream(SC, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fs)
                doc.Open()
                ExportarDatosPDF(doc)
                doc.Close()
                System.Diagnostics.Process.Start("xdg-open", SC)
            Else
                Windows.Forms.MessageBox.Show("Faltan Archivos necesarios para generar el documento PDF. Necesita conección a Internet.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch exc As Exception
            System.Windows.Forms.MessageBox.Show("No se puede generar el documento PDF. " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prefixes 280 zeros and returns everything from position Largo, so the result has 280 +
    ''' digits − Largo characters; e.g. 42 with Largo 278 gives "0042".
    ''' </summary>
    Private Function Ceros(ByVal Numero As Integer, ByVal Largo As Integer)
        Dim recCeros = New String("0", 280)
        Return (recCeros + Numero.ToString.Trim).Trim.Substring(Largo)
    End Function

    ''' <summary>
    ''' Trims the text and pads it on the right to esp characters. Text longer than esp, or esp
    ''' beyond the length of the literal of spaces, makes Substring throw.
    ''' </summary>
    Private Function espaciosD(ByVal letras As String, ByVal esp As Integer) As String
        Dim varEsp As String = "                                                                                                                                                                                                                                                                                                            "

        letras = Trim(letras)
        espaciosD = letras + varEsp.Substring(0, esp - letras.Length)
    End Function

    ''' <summary>
    ''' Same padding, applied on the left for right-aligned text.
    ''' </summary>
    Private Function espaciosI(ByVal letras As String, ByVal esp As Integer) As String
        Dim varEsp As String = "                                                                                                                                                                                                                                                                                                            "

        letras = Trim(letras)
        espaciosI = varEsp.Substring(0, esp - letras.Length) + letras
    End Function

    ''' <summary>
    ''' Returns one width per grid column, in column order.
    ''' </summary>
    Private Function GetColumnasSize(ByVal dg As DataGridView) As Single()
        Dim values(dg.ColumnCount - 1) As Single
        For i = 0 To dg.ColumnCount - 1
            values(i) = dg.Columns(i).Width
        Next
        Return values
    End Function

    ''' <summary>
    ''' Builds the report: a centered logo table, title and date, the Farmacia, Domicilio and
    ''' Teléfono fields from the settings, the amount, the totals from the result labels and the
    ''' form type. A table of the chosen ingredients with an empty Observaciones column follows.
    ''' Values are taken from the controls as currently displayed.
    ''' </summary>
    Private Sub ExportarDatosPDF(ByVal document As iTextSharp.text.Document)
        Dim pdfTableheader As New iTextSharp.text.pdf.PdfPTable(1)
        pdfTableheader.WidthPercentage = 70
        pdfTableheader.DefaultCell.HorizontalAlignment = 1 'PdfPCell.ALIGN_CENTER

        Dim logo = "LogoColegio.jpg"
        Dim MyImg = iTextSharp.text.Image.GetInstance(logo)

        pdfTableheader.AddCell(MyImg)
        pdfTableheader.CompleteRow()
        Dim TamanioLetra, TamanioLetra2, tamanio3 As Integer
        TamanioLetra = 10
        TamanioLetra2 = 12
        tamanio3 = TamanioLetra2 + 4
        Dim fuentenueva As New iTextSharp.text.Font(iTextSharp.text.Font.FontFamily.TIMES_ROMAN, TamanioLetra, iTextSharp.text.Font.NORMAL)

        Dim n1 As New iTextSharp.text.Paragraph("      ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.HELVETICA, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim a As New iTextSharp.text.Paragraph("CALCULAPRECIO", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, 20, iTextSharp.text.Font.BOLD))
        a.Alignment = 1

        Dim f As New iTextSharp.text.Paragraph(Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.HELVETICA, TamanioLetra2, iTextSharp.text.Font.BOLD))
        f.Alignment = 1

        Dim pto1 As New iTextSharp.text.Phrase("Fórmula Cuali-Cuantitativa ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra2, iTextSharp.text.Font.NORMAL))

        Dim rotulo1 As New iTextSharp.text.Phrase(vbCr + "Farmacia: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato1 As New iTextSharp.text.Phrase(Farmacia.Trim() + vbCr, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, tamanio3, iTextSharp.text.Font.BOLD))

        Dim rotulo2 As New iTextSharp.text.Phrase("Domicilio: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato2 As New iTextSharp.text.Phrase(Domicilio.Trim() + vbCr, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, TamanioLetra2, iTextSharp.text.Font.BOLD))

        Dim rotulo3 As New iTextSharp.text.Phrase("Teléfono: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato3 As New iTextSharp.text.Phrase(Telefono.Trim() + vbCr, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, TamanioLetra2, iTextSharp.text.Font.BOLD))

        Dim rotulo4 As New iTextSharp.text.Phrase("Cantidad Total: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato4 As New iTextSharp.text.Phrase(txtCantElab.Text, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, TamanioLetra2, iTextSharp.text.Font.BOLD))

        Dim rotulo5 As New iTextSharp.text.Phrase("              Precio de Venta Total: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato5 As New iTextSharp.text.Phrase(lblTotGral.Text + vbCr, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, TamanioLetra2, iTextSharp.text.Font.BOLD))

        Dim rotulo6 As New iTextSharp.text.Phrase("              Precio de Venta Unitario: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato6 As New iTextSharp.text.Phrase(lblPrecioUnitario.Text + vbCr, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, TamanioLetra2, iTextSharp.text.Font.BOLD))

        Dim rotulo7 As New iTextSharp.text.Phrase("Forma Farmacéutica: ", iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.COURIER, TamanioLetra, iTextSharp.text.Font.NORMAL))
        Dim dato7 As New iTextSharp.text.Phrase(cmbFormFar.Text + vbCr, iTextSharp.text.FontFactory.GetFont(iTextSharp.text.FontFactory.TIMES_ROMAN, TamanioLetra2, iTextSharp.text.Font.BOLD))

        ' The table has one column fewer than the grid: grid columns 0 to ColumnCount−3 plus
        ' Observaciones, so the last two grid columns are left out. SetWidths needs one entry per
        ' column, so these seven widths fit an eight-column grid. The zeros collapse the columns
        ' at positions 0, 1 and 3.
        Dim pdfTable2 As iTextSharp.text.pdf.PdfPTable = New iTextSharp.text.pdf.PdfPTable(dtgIncorporados.ColumnCount - 1)
        pdfTable2.DefaultCell.Padding = 3
        Dim anchoColumnas() As Int32 = {0, 0, 40, 0, 10, 10, 30}
        pdfTable2.SetWidths(anchoColumnas)
        pdfTable2.WidthPercentage = 100
        pdfTable2.DefaultCell.BorderWidth = 2
        pdfTable2.DefaultCell.HorizontalAlignment = 1 'PdfPCell.ALIGN_CENTER

        Dim cont As Integer
        For cont = 0 To dtgIncorporados.ColumnCount - 3
            pdfTable2.AddCell(dtgIncorporados.Columns(cont).HeaderText)
        Next
        pdfTable2.AddCell("Observaciones")

        ' HeaderRows = 1 repeats the header row on every new page of the table.
        pdfTable2.HeaderRows = 1
        pdfTable2.DefaultCell.BorderWidth = 1

        pdfTable2.CompleteRow()

        ' Each grid row gives ColumnCount−2 cells plus an empty Observaciones cell, matching the
        ' header width.
        For k = 0 To dtgIncorporados.RowCount - 1
            For j = 0 To dtgIncorporados.ColumnCount - 3
                pdfTable2.AddCell(New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(dtgIncorporados.Item(j, k).Value.ToString, fuentenueva)))
            Next
            pdfTable2.AddCell("")
            pdfTable2.CompleteRow()
        Next

        ' Content is added in this fixed order; the n1 paragraphs of blanks act as spacers.
        document.Add(pdfTableheader)
        document.Add(a)
        document.Add(f)

        document.Add(rotulo1)
        document.Add(dato1)

        document.Add(rotulo2)
        document.Add(dato2)

        document.Add(rotulo3)
        document.Add(dato3)

        document.Add(n1)

        document.Add(pto1)

        document.Add(rotulo4)
        document.Add(dato4)

        document.Add(rotulo5)
        document.Add(dato5)

        document.Add(rotulo6)
        document.Add(dato6)

        document.Add(n1)
        document.Add(rotulo7)
        document.Add(dato7)

        document.Add(n1)
        document.Add(pdfTable2)

        document.Add(n1)
        document.Add(n1)
        document.Add(n1)
    End Sub

    ''' <summary>
    ''' Opens Url. PictureBox2 is disabled at load when Url is empty.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        System.Diagnostics.Process.Start("xdg-open", Url)
    End Sub

    ''' <summary>
    ''' Edits CalculaPrecio.exe.config as raw text rather than through ConfigurationManager. Each
    ''' existing Nombre, Domicilio and Telefono element is replaced from its "&lt;add key=" start
    ''' through its "/&gt;". If the text has no "Nombre", the three entries are inserted after the
    ''' Param7 element instead. SecurityElement.Escape keeps quotes, ampersands and angle brackets
    ''' valid in the XML. Farmacia and the labels keep their old values until the next load.
    ''' </summary>
    Private Sub btnActDatos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActDatos.Click
        Dim Modificado As Boolean = False
        Dim cadenart As String
        Dim VR, VR1 As String
        Dim lg As Integer

        Dim sr As IO.StreamReader = New IO.StreamReader("CalculaPrecio.exe.config")
        cadenart = sr.ReadToEnd()
        sr.Close()

        Dim Nombre As String = ""
        Dim NuevoDomicilio As String = ""
        Dim NuevoTelefono As String = ""

        Dim Datos As New frmDatos

        ' Pre-fills the dialog only when a name is already stored.
        If Not Farmacia Is Nothing Then
            If Not Farmacia.Trim = "" Then
                Datos.txtNombre.Text = Farmacia
                Datos.txtDomicilio.Text = Domicilio
                Datos.txtTelefono.Text = Telefono
            End If
        End If

        Dim bt As System.Windows.Forms.DialogResult = Datos.ShowDialog()

        If bt = DialogResult.OK Then
            Nombre = Datos.txtNombre.Text
            NuevoDomicilio = Datos.txtDomicilio.Text
            NuevoTelefono = Datos.txtTelefono.Text

            If Nombre.Trim <> Farmacia.Trim Or NuevoTelefono.Trim <> Telefono.Trim Or NuevoDomicilio.Trim <> Domicilio.Trim Then
                If cadenart.IndexOf("Nombre") > 0 Then
                    ' lg spans the element from its start up to and including "/>", so Replace
                    ' swaps the whole element.
                    lg = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Nombre")).IndexOf("/>") + 2
                    VR = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Nombre"), lg)
                    VR1 = "<add key=" + Chr(34) + "Nombre" + Chr(34) + " value=" + Chr(34) + _
                          System.Security.SecurityElement.Escape(Nombre.Trim) + Chr(34) + " />"
                    cadenart = cadenart.Replace(VR, VR1)
                    lg = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Domicilio")).IndexOf("/>") + 2
                    VR = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Domicilio"), lg)
                    VR1 = "<add key=" + Chr(34) + "Domicilio" + Chr(34) + " value=" + Chr(34) + _
                          System.Security.SecurityElement.Escape(NuevoDomicilio.Trim) + Chr(34) + " />"
                    cadenart = cadenart.Replace(VR, VR1)
                    lg = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Telefono")).IndexOf("/>") + 2
                    VR = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Telefono"), lg)
                    VR1 = "<add key=" + Chr(34) + "Telefono" + Chr(34) + " value=" + Chr(34) + _
                          System.Security.SecurityElement.Escape(NuevoTelefono.Trim) + Chr(34) + " />"
                    cadenart = cadenart.Replace(VR, VR1)
                Else
                    lg = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Param7")).IndexOf("/>") + 2
                    VR = cadenart.Substring(cadenart.IndexOf("<add key=" + Chr(34) + "Param7"), lg)
                    VR1 = VR + Chr(13) + _
                          "    <add key=" + Chr(34) + "Nombre" + Chr(34) + " value=" + Chr(34) + _
                          System.Security.SecurityElement.Escape(Nombre.Trim) + Chr(34) + " />" + Chr(13) + _
                          "    <add key=" + Chr(34) + "Domicilio" + Chr(34) + " value=" + Chr(34) + _
                          System.Security.SecurityElement.Escape(NuevoDomicilio.Trim) + Chr(34) + " />" + Chr(13) + _
                          "    <add key=" + Chr(34) + "Telefono" + Chr(34) + " value=" + Chr(34) + _
                          System.Security.SecurityElement.Escape(NuevoTelefono.Trim) + Chr(34) + " />"
                    cadenart = cadenart.Replace(VR, VR1)
                End If

                Modificado = True
            End If
        End If
        ' The file is rewritten only when the dialog was accepted with at least one changed field.
        If Modificado Then
            Dim sw As IO.StreamWriter = New IO.StreamWriter("CalculaPrecio.exe.config")
            sw.Write(cadenart)
            sw.Close()
        End If
    End Sub 'ActDatosFarmacia

    ''' <summary>
    ''' Rewrites ListaPropia.csv from scratch: a header, then code;description;unit;price for each
    ''' row. Semicolons in descriptions become commas so every line splits into the same four
    ''' fields. With no rows the file is only deleted, and CargarArchivos then skips
    ''' Cargar_Archivo_CSV.
    ''' </summary>
    Private Function TablaPropia_A_CSV() As Boolean
        If System.IO.File.Exists("ListaPropia.csv") Then System.IO.File.Delete("ListaPropia.csv")

        If TablaPropia.Rows.Count > 0 Then
            Dim sw As IO.StreamWriter = New IO.StreamWriter("ListaPropia.csv")
            Dim cadena As String = ""
            cadena = "Cod;Descripcion;UM;Precio;"
            sw.WriteLine(cadena)
            For i = 0 To TablaPropia.Rows.Count - 1
                cadena = TablaPropia.Rows(i)(0).ToString.Trim + ";" + _
                TablaPropia.Rows(i)(1).ToString.Trim.Replace(";", ",") + ";" + _
                TablaPropia.Rows(i)(2).ToString.Trim + ";" + _
                TablaPropia.Rows(i)(3).ToString.Trim
                sw.WriteLine(cadena)
            Next
            sw.Close()
        End If
    End Function

    ''' <summary>
    ''' Parses ListaPropia.csv the same way as ConstruirDatatable, splitting on ";". The header's
    ''' trailing separator adds a fifth column that data lines leave blank. Rows reach TablaPropia
    ''' only when the first code is not empty. A file without data rows throws on Rows(0), and the
    ''' empty Catch leaves TablaPropia as it was.
    ''' </summary>
    Private Sub Cargar_Archivo_CSV()

        Dim dtDatos As New DataTable("MyTable") 'Establecemos el nombre de la tabla
        Dim datRow As DataRow
        Dim linea() As String
        Dim i As Integer

        Try
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText("ListaPropia.csv")
            linea = sr.ReadLine().Split(";")

            For i = 0 To linea.Length - 1
                dtDatos.Columns.Add(New DataColumn(linea(i))) 'Añadimos las columnas
            Next

            While Not (sr.Peek() = -1)
                linea = sr.ReadLine().Split(";")
                datRow = dtDatos.NewRow 'Añadimos una nueva Fila

                For i = 0 To linea.Length - 1
                    datRow(i) = linea(i) 'Añadimos los datos
                Next

                dtDatos.Rows.Add(datRow)
            End While

            sr.Close()
            If dtDatos.Rows(0)(0).ToString <> "" Then
                CargarTablaPropia(dtDatos)
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
