Imports System.Configuration
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

'Lo que comparten las pruebas: cada una trabaja en una copia nueva de la carpeta del programa,
'arranca la ventana por el inicio del programa con la configuracion de ese programa y responde
'los mensajes y dialogos que se abren.
<Apartment(Threading.ApartmentState.STA)>
Public MustInherit Class Prueba
    Public Shared Programa As String
    Private Const Todo As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Protected Dialogos As Dialogos

    <SetUp>
    Public Sub Preparar()
        Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "calculaprecio-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(carpeta)
        For Each archivo In IO.Directory.GetFiles(Programa)
            IO.File.Copy(archivo, IO.Path.Combine(carpeta, IO.Path.GetFileName(archivo)))
        Next
        Environment.CurrentDirectory = carpeta
        Dialogos = New Dialogos
    End Sub

    <TearDown>
    Public Sub Terminar()
        For Each ventana In Application.OpenForms.Cast(Of Form).ToList()
            ventana.Close()
        Next
        Dialogos.Dispose()
    End Sub

    Protected Shared Function Iniciar(ByVal aplicacion As WindowsFormsApplicationBase, ByVal exe As String) As Form
        UsarConfiguracion(exe)
        Llamar(aplicacion, "OnCreateMainForm")
        Dim ventana = CType(GetType(WindowsFormsApplicationBase).GetProperty("MainForm", Todo).GetValue(aplicacion), Form)
        ventana.Show()
        Application.DoEvents()
        Return ventana
    End Function

    'Cada inicio es un proceso nuevo del programa, que lee su propia configuracion. Mono lee la del
    'proceso una sola vez (y System.Web la reemplaza en la primera llamada al servicio): se le
    'indica la del programa y se la lee de nuevo.
    Private Shared Sub UsarConfiguracion(ByVal exe As String)
        Dim setup = CType(GetType(AppDomain).GetMethod("getSetup", Todo).Invoke(AppDomain.CurrentDomain, Nothing), AppDomainSetup)
        setup.ConfigurationFile = IO.Path.GetFullPath(exe & ".config")
        Dim cliente = GetType(ConfigurationManager).Assembly.GetType("System.Configuration.ClientConfigurationSystem")
        GetType(ConfigurationManager).GetField("configSystem", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Activator.CreateInstance(cliente, True))
    End Sub

    'Lo que hace un evento de la ventana: llama su metodo protegido On...
    Protected Shared Function Llamar(ByVal objeto As Object, ByVal metodo As String, ByVal ParamArray argumentos() As Object) As Object
        Return objeto.GetType.GetMethod(metodo, Todo).Invoke(objeto, argumentos)
    End Function

    Protected Shared Sub Configurar(ByVal exe As String, ByVal clave As String, ByVal valor As String)
        Dim config = ConfigurationManager.OpenExeConfiguration(IO.Path.GetFullPath(exe))
        If config.AppSettings.Settings(clave) Is Nothing Then
            config.AppSettings.Settings.Add(clave, valor)
        Else
            config.AppSettings.Settings(clave).Value = valor
        End If
        config.Save()
    End Sub

    Protected Shared Function Leer(ByVal exe As String, ByVal clave As String) As String
        Dim valor = ConfigurationManager.OpenExeConfiguration(IO.Path.GetFullPath(exe)).AppSettings.Settings(clave)
        Return If(valor Is Nothing, Nothing, valor.Value)
    End Function

    'Espera hasta diez segundos a que se cumpla la condicion
    Protected Shared Function Esperar(ByVal condicion As Func(Of Boolean)) As Boolean
        Dim limite = Now.AddSeconds(10)
        Do Until condicion() OrElse Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
        Return condicion()
    End Function

    'Lo que el programa pidio abrir al escritorio (tests/abridor/xdg-open lo anota)
    Protected Shared Function Abierto() As String
        Esperar(Function() IO.File.Exists("abierto.txt"))
        Return If(IO.File.Exists("abierto.txt"), IO.File.ReadAllText("abierto.txt").Trim(), "")
    End Function
End Class

'Responde los mensajes y dialogos modales de la ventana en prueba y guarda lo que dicen
Public Class Dialogos
    Implements IDisposable

    Private Const Todo As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
    Public ReadOnly Mensajes As New List(Of String)
    'Respuesta a las preguntas Si/No
    Public Respuesta As DialogResult = DialogResult.Yes
    'Lo que se escribe en frmDatos (Nombre, Domicilio, Telefono); Nothing lo cancela
    Public Farmacia() As String
    'Lo que traia frmDatos cada vez que se abrio
    Public ReadOnly Recibidos As New List(Of String())
    Private WithEvents Reloj As New Timer With {.Interval = 50}

    Public Sub New()
        Reloj.Start()
    End Sub

    Private Sub Reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Reloj.Tick
        For Each ventana In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
            Dim datos = TryCast(ventana, CalculaPrecio.frmDatos)
            If datos IsNot Nothing Then
                Recibidos.Add({datos.txtNombre.Text, datos.txtDomicilio.Text, datos.txtTelefono.Text})
                If Farmacia Is Nothing Then
                    datos.btnCancelar.PerformClick()
                Else
                    datos.txtNombre.Text = Farmacia(0)
                    datos.txtDomicilio.Text = Farmacia(1)
                    datos.txtTelefono.Text = Farmacia(2)
                    datos.btnAceptar.PerformClick()
                End If
            Else
                Mensajes.Add(CStr(ventana.GetType.GetField("msgbox_text", Todo).GetValue(ventana)))
                Dim botones = CType(ventana.GetType.GetField("msgbox_buttons", Todo).GetValue(ventana), MessageBoxButtons)
                ventana.DialogResult = If(botones = MessageBoxButtons.YesNo, Respuesta, DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Dispose()
    End Sub
End Class
