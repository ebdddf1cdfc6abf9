Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Configuration

''' <summary>
''' Launcher form that checks connectivity, may refresh the main program's config file, and checks
''' whether the stored registration matches this machine. It then starts CalculaPrecio.exe, or it
''' asks for a registration code.
''' </summary>
Public Class Lanza
    ''' <summary>
    ''' Counts calls to Registro across the load and every Accept click. An unregistered load uses
    ''' the first call, so two failed clicks reach the third call and close the form.
    ''' </summary>
    Private Intentos As Integer
    ''' <summary>
    ''' Physical address of the first Ethernet interface, set during load before any registration
    ''' check or service call uses it. It is an empty string if no such interface exists.
    ''' </summary>
    Private MAC As String
    ''' <summary>
    ''' Holds the part before ";" of the service's latest-version string. BajoAct or
    ''' CambioAppRegistracion fills it, and Registro reads it after CambioAppRegistracion has set
    ''' it.
    ''' </summary>
    Private VersionApp As String
    ''' <summary>
    ''' Result of the most recent connectivity probe. It gates every download and whether the code
    ''' box and Accept button are enabled.
    ''' </summary>
    Private ConexInternet As Boolean

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtClave.Text = "000000000"
            '--------------------Determino si hay Coneccion------------------------'
            ConexInternet = ConsultoInternet()
            ' When online and ConsultoCambio finds no line with the expected marker, the main
            ' program's config file is replaced by the downloaded one.
            If ConexInternet Then
                If Not ConsultoCambio() Then
                    DescargarActualizacionEspecial()
                End If
            End If
            '------------------------------------'
            If ConexInternet Then
                btnTestInternet.Text = "ESTADO DE  CONECCIÓN -> 'OK'"
                btnTestInternet.BackColor = System.Drawing.Color.MediumSeaGreen
                ' Registration goes through the web service, so the code box and Accept button are
                ' usable only while online.
                EstadoObjetos(True)
            Else
                btnTestInternet.Text = "CHEQUEAR ESTADO DE  CONECCIÓN -> 'SIN CONECCIÓN'"
                btnTestInternet.BackColor = System.Drawing.Color.Salmon
                EstadoObjetos(False)
            End If
            '------------------------------------'
            ReemplazaPublicidad()

            '------------------------------------'
            Dim Identificador As String = ConfigurationManager.AppSettings("Param3").ToString
            ' Read before the registration test because ChequeaIntegridad compares against it and
            ' every service call sends it.
            MAC = ObtenerMac()
            lblIdenti.Text = "Identificador: " & MAC

            ' Param3 holds the encrypted machine identifier. Desencriptar returns "" on any
            ' failure, so a blank, unreadable or cleared value all take the unregistered branch.
            If Desencriptar(Identificador).Trim.Length > 0 Then 'LA APP ESTA REGISTRADA
                ' The decrypted identifier must equal this machine's address, so a config copied
                ' from another machine is rejected.
                If Not ChequeaIntegridad(Identificador) Then
                    MsgBox("Esta es una Instalación No Valida - Consulte al Proveedor", MsgBoxStyle.Exclamation, Me.AcceptButton)
                    Me.Close()
                Else
                    If ConexInternet Then
                        ' The logo and PDF library are fetched only when the file is missing. Each
                        ' download is saved directly under its final name.
                        If Not System.IO.File.Exists("LogoColegio.jpg") Then
                            My.Computer.Network.DownloadFile("https://descargas.example:1443/ar/descargas/varios/CalculaPrecio/LogoColegio.rar", "LogoColegio.jpg")
                        End If
                        If Not System.IO.File.Exists("itextsharp.dll") Then
                            My.Computer.Network.DownloadFile("https://descargas.example:1443/ar/descargas/varios/CalculaPrecio/itextsharp.rar", "itextsharp.dll")
                        End If
                        ' Asks the service whether this machine may keep updating; it always ends
                        ' by launching the main program.
                        ValidoParaActualizar()
                    Else
                        MessageBox.Show("Debe tener Acceso a Internet para Matener Actualizada la Aplicación")
                        ' Offline start of a registered copy: launch with no arguments and skip
                        ' the update check.
                        Llama("")
                    End If
                End If
            Else
                ' Unregistered: this counts as the first attempt in Intentos.
                Registro()
            End If
        Catch ex As Exception
            ' Exceptions rethrown by ValidoParaActualizar and ValidarRegistrar also end here.
            MsgBox("Load - " & ex.Message)
        End Try
    End Sub
    Private Sub DescargarActualizacionEspecial()
        Try
            ' DownloadFile without the overwrite flag throws if the target exists, so a leftover
            ' temporary file is removed first.
            If System.IO.File.Exists("CalculaCF") Then
                System.IO.File.Delete("CalculaCF")
            End If
            If ConexInternet Then
                My.Computer.Network.DownloadFile("https://descargas.example:1443/ar/descargas/varios/CalculaPrecio/CalculaCF.rar", "CalculaCF")
                ' The live config is replaced only if the download produced a file. File.Copy
                ' without overwrite needs the target deleted first. Exceptions here are swallowed
                ' with no message.
                If System.IO.File.Exists("CalculaCF") Then
                    System.IO.File.Delete("CalculaPrecio.exe.config")
                    System.IO.File.Copy("CalculaCF", "CalculaPrecio.exe.config")
                    System.IO.File.Delete("CalculaCF")
                End If
            Else
                MsgBox("Hay una nueva actualizacion disponible. Requiere de Internet para descargarla.")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any line of CalculaPrecio.exe.config contains the marker text. The reader
    ''' is opened outside the Try, so a missing file throws to the caller.
    ''' </summary>
    Private Function ConsultoCambio() As Boolean
        Dim SetActualizacion As Boolean = False
        Dim objReader As New System.IO.StreamReader("CalculaPrecio.exe.config")
        Try
            Dim linea As String
            Do While objReader.Peek() <> -1
                linea = objReader.ReadLine()
                If String.IsNullOrEmpty(linea) Then
                    'No entra
                Else
                    If linea.Contains("servidor-licencias.example/Hab") Then
                        SetActualizacion = True
                    End If
                End If
            Loop
            objReader.Close()
            Return SetActualizacion
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
    Private Sub EstadoObjetos(ByVal Estado As Boolean)
        txtClave.Enabled = Estado
        btnAceptar.Enabled = Estado
    End Sub
    ''' <summary>
    ''' Builds the command line from the current directory, not the executable's folder. Shell with
    ''' Wait False returns at once and the launcher closes. Codigo is "" for a normal start, "0"
    ''' after deregistration, or "code address version" after registration.
    ''' </summary>
    Private Sub Llama(ByVal Codigo As String)
        Try
            Dim myDir As String = System.Environment.CurrentDirectory
            Dim argsStr As String
            argsStr = myDir & "\CalculaPrecio.exe " & Codigo
            Shell(argsStr, AppWinStyle.NormalFocus, False)
            Me.Close()
        Catch ex As Exception
            MsgBox("Llama - " & ex.Message)
        End Try
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            Registro()
        Catch ex As Exception
            MsgBox("BtnAceptar " & ex.Message)
        End Try
    End Sub
    Private Sub Registro()
        Intentos = Intentos + 1
        If Intentos > 2 Then
            MessageBox.Show("Ha Relizado Tres Intentos Fallidos", "ATENCION")
            Me.Close()
        Else
            If txtClave.Text.Length > 0 Then
                ' On success, the settings are saved first so that VersionApp is set before it is
                ' passed on the command line.
                If ValidarRegistrar() Then
                    CambioAppRegistracion(txtClave.Text.Trim, MAC.Trim)
                    Llama(txtClave.Text.Trim & " " & MAC.Trim & " " & VersionApp.Trim)
                Else
                    txtClave.Focus()
                End If
            Else
                MessageBox.Show("Debe Ingresar el Codigo para Registrar la Aplicación", "ATENCION")
                txtClave.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The service's ActivarHabilitacion returns a blank string when the code is accepted for this
    ''' address. Otherwise it returns a message, which is shown. Service exceptions are rethrown to
    ''' Registro's caller.
    ''' </summary>
    Private Function ValidarRegistrar() As Boolean
        Try
            Dim CodigoHab As String

            Dim Servicio As New org.dyndns.habilitacionservicios.Service1
            CodigoHab = Servicio.ActivarHabilitacion(MAC, txtClave.Text)
            If CodigoHab.Trim = "" Then
                Return True
            Else
                MsgBox(CodigoHab, MsgBoxStyle.Critical, Nothing)
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Private Function MasCeros(ByVal Cadena As String) As String
        Dim Ceros As String = "000000000"
        Return Ceros.Substring(0, 9 - Cadena.Trim.Length) & Cadena.Trim
    End Function
    ''' <summary>
    ''' The code is compared as a string, so any value sorting after "0" counts as enabled: "1" or
    ''' "12" update and launch normally, while "0" or "" deregisters.
    ''' </summary>
    Private Sub ValidoParaActualizar()
        Try
            Dim Codigo As String
            Dim Servicio As New org.dyndns.habilitacionservicios.Service1
            Codigo = Servicio.ValidarHabilitacionServicio(1, MAC)
            If Codigo.Trim > "0" Then
                DescargarActualizacion()
                Llama("")
            Else
                'BORRO LA ACTUALIZACION DEL EQUIPO PARA QUE NO SEA POSIBLE USAR LA APP
                CambioAppBaja()
                Llama("0")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Only replaces the executable when BajoAct reports a newer version. It downloads to a
    ''' temporary name and swaps it in. It then records the new version and today's stamp, so the
    ''' same update is not fetched again.
    ''' </summary>
    Private Sub DescargarActualizacion()
        Try
            If System.IO.File.Exists("CalculaPrecioN") Then
                System.IO.File.Delete("CalculaPrecioN")
            End If
            If BajoAct() Then
                If ConexInternet Then
                    My.Computer.Network.DownloadFile("https://descargas.example:1443/ar/descargas/varios/CalculaPrecio/CalculaPrecio.rar", "CalculaPrecioN")
                    If System.IO.File.Exists("CalculaPrecioN") Then
                        System.IO.File.Delete("CalculaPrecio.exe")
                        System.IO.File.Copy("CalculaPrecioN", "CalculaPrecio.exe")
                        System.IO.File.Delete("CalculaPrecioN")
                        CambioAppActualizacion()
                    End If
                Else
                    MsgBox("Hay una nueva actualizacion disponible. Requiere de Internet para descargarla.")
                End If
            End If
        Catch ex As Exception
            MsgBox("ERROR en DescargarActualizacion - " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same download-and-swap pattern as the executable, for the banner file frmvrs.
    ''' </summary>
    Private Sub DescargarBanner()
        Try
            If ConexInternet Then
                If System.IO.File.Exists("frmvrsN") Then
                    System.IO.File.Delete("frmvrsN")
                End If
                My.Computer.Network.DownloadFile("https://descargas.example:1443/ar/descargas/varios/CalculaPrecio/frmvrs.rar", "frmvrsN")
                If System.IO.File.Exists("frmvrsN") Then
                    System.IO.File.Delete("frmvrs")
                    System.IO.File.Copy("frmvrsN", "frmvrs")
                    System.IO.File.Delete("frmvrsN")
                End If
            End If
        Catch ex As Exception
            MsgBox("ERROR en DescargarBanner - " & ex.Message)
        End Try

    End Sub
    Private Sub RegistrarActualizacion()
        Try
            Dim Servicio As New org.dyndns.habilitacionservicios.Service1
            Dim rslt As String = Servicio.Registrar_Actualizacion(MAC, VersionApp, "A")
            If rslt.Trim <> "" Then
                MsgBox(rslt, MsgBoxStyle.Critical, "Registra Actualizacion App")
            End If
        Catch ex As Exception
            MsgBox("ERROR en RegistrarActualizacion - " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Expects the service string as "version;stamp". Dots are removed from both versions, for
    ''' example "1.5" becomes "15" and stored "1.4" becomes "14". Both version and stamp are
    ''' compared as strings, character by character. A newer version or stamp sets VersionApp. Any
    ''' exception, such as a missing ";", yields False and so no update.
    ''' </summary>
    Private Function BajoAct() As Boolean
        Try
            Dim Ultima As String = Obtener_UltimaVersion()
            Dim ActualApp As String = Replace(Desencriptar(ConfigurationManager.AppSettings("Param2").ToString), ".", "")
            Dim UltimaApp As String = Replace(Ultima.Substring(0, Ultima.IndexOf(";")), ".", "")
            ' Or evaluates both sides, so both decryptions and substrings always run.
            If Ultima.Substring(Ultima.IndexOf(";") + 1) > Desencriptar(ConfigurationManager.AppSettings("Param4").ToString) Or UltimaApp > ActualApp Then
                VersionApp = Ultima.Substring(0, Ultima.IndexOf(";"))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Saves to the running executable's configuration. A missing Param4 or Param2 key makes Item
    ''' return Nothing, and the failure is only reported in a message.
    ''' </summary>
    Private Sub CambioAppActualizacion()
        Try
            Dim Config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            Dim Seccion As AppSettingsSection = Config.AppSettings
            Seccion.Settings.Item("Param4").Value = Encriptar(FechaHoy)
            Seccion.Settings.Item("Param2").Value = Encriptar(VersionApp)
            Config.Save()
        Catch ex As Exception
            MsgBox("ERROR en CambioAppActualizacion - " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Year followed by zero-padded month and day: "0" is prefixed and the last two characters
    ''' kept. Month 3 gives "03" to "03", and month 11 gives "011" to "11".
    ''' </summary>
    Private Function FechaHoy() As String
        Return Today.Year.ToString & ("0" & Today.Month.ToString.Trim).Substring(("0" & Today.Month.ToString.Trim).Length - 2) & ("0" & Today.Day.ToString.Trim).Substring(("0" & Today.Day.ToString.Trim).Length - 2)
    End Function
    ''' <summary>
    ''' Any completed response means online. Any exception, whether DNS, timeout or HTTP error,
    ''' means offline.
    ''' </summary>
    Private Function ConsultoInternet() As Boolean
        Try
            ' formo el objeto con la Url o Ip Address
            Dim Req As Uri = New Uri("https://www.google.com")
            Dim Wbr As System.Net.WebRequest = System.Net.WebRequest.Create(Req)
            Dim Response As System.Net.WebResponse
            Response = Wbr.GetResponse
            Response.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Picks the first interface of type Ethernet in enumeration order, whatever its operational
    ''' status. PhysicalAddress formats as hex digits with no separators.
    ''' </summary>
    Private Function ObtenerMac() As String
        Dim macID As String = ""
        Dim myAdaptateurs() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
        For Each UneInterface As System.Net.NetworkInformation.NetworkInterface In myAdaptateurs
            If UneInterface.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet Then
                macID = String.Format("{0}", UneInterface.GetPhysicalAddress)
                Exit For
            End If
        Next
        Return macID
    End Function
    Private Function ChequeaIntegridad(ByVal Identificador As String) As Boolean
        Try
            If Desencriptar(Identificador).Trim <> MAC.Trim Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' TripleDES with a fixed key and IV, using the provider's default mode and padding. It takes
    ''' UTF-8 input and gives Base64 output, or "" on any error. Encrypting "" still gives a
    ''' non-empty padded block that decrypts back to "".
    ''' </summary>
    Private Function Encriptar(ByVal Input As String) As String
        Try
            Dim IV = Encoding.ASCII.GetBytes("IV_8_BYT")
            Dim Key = Convert.FromBase64String("CLAVE_TRIPLEDES_BASE64")
            Dim Data = Encoding.UTF8.GetBytes(Input)
            Dim Provider = New TripleDESCryptoServiceProvider()
            Provider.Key = Key
            Provider.IV = IV

            Dim msEncrypt = Provider.CreateEncryptor().TransformFinalBlock(Data, 0, Data.Length())
            Return Convert.ToBase64String(msEncrypt)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The inverse of Encriptar. Invalid Base64, a wrong length or bad padding all return "", which
    ''' callers treat as unregistered.
    ''' </summary>
    Private Function Desencriptar(ByVal Input As String) As String
        Try
            Dim IV = Encoding.ASCII.GetBytes("IV_8_BYT")
            Dim Key = Convert.FromBase64String("CLAVE_TRIPLEDES_BASE64")
            Dim Data = Convert.FromBase64String(Input)
            Dim TripleDES = New TripleDESCryptoServiceProvider()
            TripleDES.Key = Key
            TripleDES.IV = IV
            Dim msDecrypt = TripleDES.CreateDecryptor().TransformFinalBlock(Data, 0, Data.Length())
            Return Encoding.UTF8.GetString(msDecrypt)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Stores the encrypted code (Param1), machine identifier (Param3), latest version (Param2) and
    ''' service stamp (Param4). It also sets VersionApp, which Registro passes to the main program.
    ''' </summary>
    Private Sub CambioAppRegistracion(ByVal Serie As String, ByVal Id As String)
        Try
            Dim Config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            Dim Seccion As AppSettingsSection = Config.AppSettings
            Dim Vs As String = Obtener_UltimaVersion()
            VersionApp = Vs.Substring(0, Vs.IndexOf(";"))
            Seccion.Settings.Item("Param1").Value = Encriptar(Serie)
            Seccion.Settings.Item("Param3").Value = Encriptar(Id)
            Seccion.Settings.Item("Param2").Value = Encriptar(VersionApp)
            Seccion.Settings.Item("Param4").Value = Encriptar(Vs.Substring(Vs.IndexOf(";") + 1))
            Config.Save()
        Catch ex As Exception
            MsgBox("CambioAppRegistracion - " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each setting is written as the encryption of "", so all four decrypt to empty and load
    ''' treats the copy as unregistered.
    ''' </summary>
    Private Sub CambioAppBaja()
        Try
            Dim Config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            Dim Seccion As AppSettingsSection = Config.AppSettings
            Seccion.Settings.Item("Param1").Value = Encriptar("")
            Seccion.Settings.Item("Param3").Value = Encriptar("")
            Seccion.Settings.Item("Param2").Value = Encriptar("")
            Seccion.Settings.Item("Param4").Value = Encriptar("")
            Config.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only re-probes and toggles the controls; it does not re-run the update or registration flow.
    ''' </summary>
    Private Sub btnTestInternet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestInternet.Click
        ConexInternet = ConsultoInternet()
        If ConexInternet Then
            btnTestInternet.Text = "CHEQUEAR ESTADO DE  CONECCIÓN ( OK )"
            btnTestInternet.BackColor = System.Drawing.Color.MediumSeaGreen
            EstadoObjetos(True)
        Else
            btnTestInternet.Text = "CHEQUEAR ESTADO DE  CONECCIÓN ( SIN CONECCIÓN )"
            btnTestInternet.BackColor = System.Drawing.Color.Salmon
            EstadoObjetos(False)
        End If
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Callers split the result at ";" into version and stamp.
    ''' </summary>
    Private Function Obtener_UltimaVersion() As String
        Dim Servicio As New org.dyndns.habilitacionservicios.Service1
        Return Servicio.Obtener_UltimaVersion_CalculaPrecio()
    End Function
    Private Function BajarURLBanner() As String
        Dim Servicio As New org.dyndns.habilitacionservicios.Service1
        Return Servicio.BajarBanner_CalculaPrecio()
    End Function
    ''' <summary>
    ''' Edits CalculaPrecio.exe.config as plain text. It keeps the banner address in Param7, adding
    ''' it after Param6 when absent. On first use it collects name, address and phone once. It
    ''' rewrites the file and downloads the banner when anything changed or the banner file is
    ''' missing. A blank address from the service skips all of this.
    ''' </summary>
    Private Sub ReemplazaPublicidad()
        Try
            Dim Url As String = BajarURLBanner.Trim
            Dim Modifi As Boolean = False
            If Url.Length > 0 Then
                'LEO EL ARCHIVO CalculaPrecio.exe.config y SI CORRESPODE CAMBIO POR LO DESCARGADO
                'BAJO EL ARCHIVO PARA EL BANNER
                Dim objReader As New System.IO.StreamReader("CalculaPrecio.exe.config")
                Dim Mensaje As String = objReader.ReadToEnd
                objReader.Close()
                If Mensaje.IndexOf("Param7") > 0 Then
                    ' Porcion starts at the same index as the element, so L is the distance to
                    ' "/>". Sub1 becomes the value text, from the opening quote up to just before
                    ' "/>".
                    Dim Porcion As String = Mensaje.Substring(Mensaje.IndexOf("<add key=""Param7"""))
                    Dim L As Integer = Porcion.IndexOf("/>")
                    Dim Sub1 As String = Mensaje.Substring(Mensaje.IndexOf("<add key=""Param7"""), L)
                    Sub1 = Sub1.Substring(Sub1.IndexOf("value=") + 6)
                    If Sub1 <> """" & Url & """" Then
                        'Reemplazo el text
                        Mensaje = Mensaje.Replace(Sub1, """" & Url & """")
                        Modifi = True
                    End If
                Else
                    Dim Porcion As String = Mensaje.Substring(Mensaje.IndexOf("<add key=""Param6"""))
                    ' The +2 keeps "/>" in Sub1, so the new Param7 element is appended after the
                    ' complete Param6 element on a new line.
                    Dim L As Integer = Porcion.IndexOf("/>") + 2
                    Dim Sub1 As String = Mensaje.Substring(Mensaje.IndexOf("<add key=""Param6"""), L)
                    Mensaje = Mensaje.Replace(Sub1, Sub1 & vbCr & "    <add key=""Param7"" value=""" & Url.Trim & """ />")
                    Modifi = True
                End If

                ' Searches the whole text, so any occurrence of "Nombre" anywhere skips the data
                ' prompt.
                If Not Mensaje.IndexOf("Nombre") > 0 Then
                    Dim Nombre As String = ""
                    Dim Domicilio As String = ""
                    Dim Telefono As String = ""

                    Dim Datos As New frmDatos
                    Dim Resul As DialogResult
                    Resul = Datos.ShowDialog
                    If Resul = DialogResult.OK Then
                        ' Escape turns XML special characters into entities, so the typed text can
                        ' sit inside a quoted attribute value.
                        Nombre = SecurityElement.Escape(Datos.txtNombre.Text)
                        Domicilio = SecurityElement.Escape(Datos.txtDomicilio.Text)
                        Telefono = SecurityElement.Escape(Datos.txtTelefono.Text)
                        Dim Porcion As String = Mensaje.Substring(Mensaje.IndexOf("<add key=""Param7"""))
                        Dim L As Integer = Porcion.IndexOf("/>") + 2
                        Dim Sub1 As String = Mensaje.Substring(Mensaje.IndexOf("<add key=""Param7"""), L)
                        Mensaje = Mensaje.Replace(Sub1, Sub1 & vbCr & "    <add key=""Nombre"" value=""" & Nombre.Trim & """ />" & vbCr & "    <add key=""Domicilio"" value=""" & Domicilio.Trim & """ />" & vbCr & "    <add key=""Telefono"" value=""" & Telefono.Trim & """ />")
                        Modifi = True

                        MsgBox("La aplicación demorará un momento en actualizarse. Sea paciente.")

                    End If
                End If

                If Modifi Then
                    Dim Archivo As New System.IO.StreamWriter("CalculaPrecio.exe.config")
                    Archivo.Write(Mensaje)
                    Archivo.Close()
                    DescargarBanner()
                End If

                ' Also runs when nothing changed, so a deleted banner file is fetched again.
                If Not System.IO.File.Exists("frmvrs") Then
                    DescargarBanner()
                End If
            End If
        Catch ex As Exception
            MsgBox("ReeplazaPublicidad - " & ex.Message)
        End Try
    End Sub
End Class
