' STAND-IN for the enabling web service (Service1, SOAP 1.1) and for the vendor's download site,
' neither of which this machine can reach. It answers on the localhost address of its own config
' the operations that the programs call, and a SOAP fault for any other. The licence operations
' always refuse. When it starts it leaves in the program folder (its argument, else the current
' folder) what a finished download leaves there, where it is missing.
Imports System.Configuration
Imports System.Net
Imports System.Security

Module Servicio
    'La licencia: este reemplazo la rechaza siempre
    Private Const Rechazo As String = "Clave no habilitada por el servicio de habilitación local"

    Sub Main(ByVal args() As String)
        DejarDescargas(If(args.Length > 0, args(0), "."))
        Dim oyente As New HttpListener
        oyente.Prefixes.Add(ConfigurationManager.AppSettings("Direccion"))
        oyente.Start()
        Console.WriteLine("Servicio de habilitación en " & ConfigurationManager.AppSettings("Direccion"))
        Do
            Atender(oyente.GetContext())
        Loop
    End Sub

    Private Sub DejarDescargas(ByVal programa As String)
        Dim aqui As String = AppDomain.CurrentDomain.BaseDirectory
        Dim lista As String = IO.Path.Combine(programa, "ListaDePrecios")
        If Not IO.File.Exists(lista) Then
            IO.File.WriteAllText(lista, CalculaPrecio.ClassBase.Encriptar(IO.File.ReadAllText(IO.Path.Combine(aqui, "ListaDePrecios.txt"))))
        End If
        For Each archivo In {"LogoColegio.jpg", "frmvrs"}
            If Not IO.File.Exists(IO.Path.Combine(programa, archivo)) Then IO.File.Copy(IO.Path.Combine(aqui, archivo), IO.Path.Combine(programa, archivo))
        Next
    End Sub

    Private Function Responder(ByVal operacion As String) As String
        Dim config = ConfigurationManager.AppSettings
        Select Case operacion
            Case "BajarBanner_CalculaPrecio"
                Return config("Banner")
            Case "Obtener_DatosUltimaActualizacion_CalculaPrecio"
                Return config("ValorHora") & ";" & config("ValorEstupefaciente") & ";" & config("FechaDatos")
            Case "Obtener_UltimaVersion_CalculaPrecio"
                Return config("Version") & ";" & config("FechaVersion")
            Case "ActivarHabilitacion"
                Return Rechazo
            Case "ValidarHabilitacionServicio"
                Return "0"
        End Select
        Return Nothing
    End Function

    Private Sub Atender(ByVal contexto As HttpListenerContext)
        Dim accion As String = If(contexto.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim operacion As String = accion.Substring(accion.LastIndexOf("/") + 1)
        Dim resultado As String = Responder(operacion)
        Dim cuerpo As String
        If resultado Is Nothing Then
            contexto.Response.StatusCode = 500
            cuerpo = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>Operación desconocida: " & SecurityElement.Escape(operacion) & "</faultstring></soap:Fault>"
        Else
            cuerpo = "<" & operacion & "Response xmlns=""http://tempuri.org/""><" & operacion & "Result>" & SecurityElement.Escape(resultado) & "</" & operacion & "Result></" & operacion & "Response>"
        End If
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & cuerpo & "</soap:Body></soap:Envelope>")
        contexto.Response.ContentType = "text/xml; charset=utf-8"
        contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        contexto.Response.Close()
    End Sub
End Module
