' Calls eleven operations of a remote SOAP web service over HTTP, each either blocking or in the
' background. Every operation has a blocking function that passes its arguments to the base Invoke
' and returns the first result as a String. Each also has two Async overloads that start the same
' call through InvokeAsync. A background call finishes in a private handler that rebuilds the base
' completion arguments into that operation's own event, which is raised only when a handler is
' attached. The constructor reads the endpoint from application settings. The Url and
' UseDefaultCredentials properties share one flag, so the current user's default credentials are
' switched off automatically only when a caller never chose them.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace org.dyndns.habilitacionservicios
    
    ''' <summary>
    ''' The binding attribute ties the class to the service's Service1Soap binding. Every SOAP
    ''' action and request/response namespace below uses the same namespace as this binding, so
    ''' changing one without the others breaks message matching. DebuggerStepThrough makes the
    ''' debugger step over these members instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3190.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field holds the completion delegate for one operation. It starts
        ''' as Nothing, is created the first time that operation's Async overload runs, and is
        ''' reused for every later call on the same proxy.
        ''' </summary>
        Private ValidarHabilitacionServicioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Registrar_ActualizacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Obtener_DatosUltimaActualizacion_CalculaPrecioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Obtener_UltimaVersion_CalculaPrecioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActivarHabilitacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActualizarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ObtenerServiciosHabilitados_NMOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Agregar_SolicitudDeServicio_NMOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Reenviar_Claves_NMOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegistrarErroresAppOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BajarBanner_CalculaPrecioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes True once a caller, or the constructor for a non-local endpoint, has settled the
        ''' credentials. The Url setter reads it, so leaving a local endpoint switches default
        ''' credentials off only while nobody chose them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Construction order matters: the URL is stored first, then inspected, then credentials
        ''' and the flag are set from the result.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter, which tests the base class's
            ' current URL first. If that URL is still Nothing or String.Empty, the test returns
            ' False and the setter stores the settings value without touching credentials.
            Me.Url = My.MySettings.Default.CalculaPrecio_org_dyndns_habilitacionservicios_Service1
            ' New Uri inside the check throws for a relative or malformed settings value, so a bad
            ' configured URL makes construction fail here. Local means the host is localhost and
            ' the port is 1024 or above.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowed UseDefaultCredentials setter marks the flag True, so the next line
                ' must reset it to False. That records that the constructor, not a caller, chose
                ' these credentials. Swapping the two lines would stop the Url setter from ever
                ' switching them off later.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the flag becomes True without touching credentials. After
                ' that, no Url change alters UseDefaultCredentials on its own, even moving to
                ' localhost on port 8080 and back.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so this logic runs only when the property is reached
        ''' through a Service1-typed reference. Code that holds the object as SoapHttpClientProtocol
        ''' sets the base Url directly and skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Worked case: the proxy is built for localhost on port 8080, so default
                ' credentials are on and the flag is False. Setting Url to a remote host then
                ' passes all three tests and switches the credentials off. Moving to another
                ' localhost port, or assigning after a caller set UseDefaultCredentials, leaves
                ' them as they are. The old URL is tested before the new one is stored, which is
                ' why MyBase.Url is read first.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark the choice explicit and disable this
                    ' switch for good.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored whether or not credentials changed. AndAlso
                ' short-circuits, so the new value is parsed only when the first two tests already
                ' passed.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here counts as an explicit choice, even one that repeats the value
        ''' already held. After it, the Url setter never switches credentials off for this instance,
        ''' because only the constructor sets the flag back to False. Like Url, this runs only
        ''' through a Service1-typed reference.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' One completion event per operation follows. Each is raised from the matching private
        ''' handler with that call's results, error, cancellation flag and user state.
        ''' </summary>
        Public Event ValidarHabilitacionServicioCompleted As ValidarHabilitacionServicioCompletedEventHandler
        
        Public Event Registrar_ActualizacionCompleted As Registrar_ActualizacionCompletedEventHandler
        
        Public Event Obtener_DatosUltimaActualizacion_CalculaPrecioCompleted As Obtener_DatosUltimaActualizacion_CalculaPrecioCompletedEventHandler
        
        Public Event Obtener_UltimaVersion_CalculaPrecioCompleted As Obtener_UltimaVersion_CalculaPrecioCompletedEventHandler
        
        Public Event ActivarHabilitacionCompleted As ActivarHabilitacionCompletedEventHandler
        
        Public Event ActualizarCompleted As ActualizarCompletedEventHandler
        
        Public Event ObtenerServiciosHabilitados_NMCompleted As ObtenerServiciosHabilitados_NMCompletedEventHandler
        
        Public Event Agregar_SolicitudDeServicio_NMCompleted As Agregar_SolicitudDeServicio_NMCompletedEventHandler
        
        Public Event Reenviar_Claves_NMCompleted As Reenviar_Claves_NMCompletedEventHandler
        
        Public Event RegistrarErroresAppCompleted As RegistrarErroresAppCompletedEventHandler
        
        Public Event BajarBanner_CalculaPrecioCompleted As BajarBanner_CalculaPrecioCompletedEventHandler
        
        ''' <summary>
        ''' Wrapped literal document style sends the arguments as child elements of a wrapper named
        ''' after the operation, in the order of the Object array. The array's order and count must
        ''' therefore match the service's parameter list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidarHabilitacionServicio", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidarHabilitacionServicio(ByVal idservicio As Integer, ByVal identificador As String) As String
            ' Invoke finds this method's SOAP attributes by the name passed and blocks until the
            ' response arrives. SOAP faults and transport failures surface as exceptions rather
            ' than as a returned value.
            Dim results() As Object = Me.Invoke("ValidarHabilitacionServicio", New Object() {idservicio, identificador})
            ' The service's single return value is the first element of the deserialized results.
            ' CType only converts that object to String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call with Nothing as user state, which leaves no state object for CancelAsync
        ''' to match. It also gives the event handler no way to tell concurrent completions apart.
        ''' </summary>
        Public Overloads Sub ValidarHabilitacionServicioAsync(ByVal idservicio As Integer, ByVal identificador As String)
            Me.ValidarHabilitacionServicioAsync(idservicio, identificador, Nothing)
        End Sub
        
        Public Overloads Sub ValidarHabilitacionServicioAsync(ByVal idservicio As Integer, ByVal identificador As String, ByVal userState As Object)
            ' The Nothing check creates the delegate once. This check has no locking, so two
            ' threads racing here can each build a delegate, but both point at the same handler.
            If (Me.ValidarHabilitacionServicioOperationCompleted Is Nothing) Then
                Me.ValidarHabilitacionServicioOperationCompleted = AddressOf Me.OnValidarHabilitacionServicioOperationCompleted
            End If
            ' InvokeAsync returns at once. The response comes back later through the callback, and
            ' userState is handed back unchanged in the completion arguments.
            Me.InvokeAsync("ValidarHabilitacionServicio", New Object() {idservicio, identificador}, Me.ValidarHabilitacionServicioOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion object as Object and converts it to
        ''' InvokeCompletedEventArgs before anything else.
        ''' </summary>
        Private Sub OnValidarHabilitacionServicioOperationCompleted(ByVal arg As Object)
            ' ValidarHabilitacionServicioCompletedEvent is the hidden backing field that VB
            ' creates for the event. With no handler attached, the outcome of the call, including
            ' any error, is dropped without notice.
            If (Not (Me.ValidarHabilitacionServicioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results array, Error, Cancelled and UserState on unchanged. The
                ' subscriber sees exactly the error or cancellation the base class recorded.
                RaiseEvent ValidarHabilitacionServicioCompleted(Me, New ValidarHabilitacionServicioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends three strings in the order Identificador, Version, Tipo. Because all are strings,
        ''' the client applies no formatting and the caller supplies the exact text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Registrar_Actualizacion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Registrar_Actualizacion(ByVal Identificador As String, ByVal Version As String, ByVal Tipo As String) As String
            Dim results() As Object = Me.Invoke("Registrar_Actualizacion", New Object() {Identificador, Version, Tipo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Registrar_ActualizacionAsync(ByVal Identificador As String, ByVal Version As String, ByVal Tipo As String)
            Me.Registrar_ActualizacionAsync(Identificador, Version, Tipo, Nothing)
        End Sub
        
        Public Overloads Sub Registrar_ActualizacionAsync(ByVal Identificador As String, ByVal Version As String, ByVal Tipo As String, ByVal userState As Object)
            If (Me.Registrar_ActualizacionOperationCompleted Is Nothing) Then
                Me.Registrar_ActualizacionOperationCompleted = AddressOf Me.OnRegistrar_ActualizacionOperationCompleted
            End If
            Me.InvokeAsync("Registrar_Actualizacion", New Object() {Identificador, Version, Tipo}, Me.Registrar_ActualizacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegistrar_ActualizacionOperationCompleted(ByVal arg As Object)
            ' Same pattern as every handler here: without a subscriber, the outcome is discarded.
            If (Not (Me.Registrar_ActualizacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Registrar_ActualizacionCompleted(Me, New Registrar_ActualizacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Obtener_DatosUltimaActualizacion_CalculaPrecio", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Obtener_DatosUltimaActualizacion_CalculaPrecio() As String
            ' New Object(-1) {} is a zero-length array because the operation takes no parameters,
            ' so the request wrapper is sent empty.
            Dim results() As Object = Me.Invoke("Obtener_DatosUltimaActualizacion_CalculaPrecio", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Obtener_DatosUltimaActualizacion_CalculaPrecioAsync()
            Me.Obtener_DatosUltimaActualizacion_CalculaPrecioAsync(Nothing)
        End Sub
        
        Public Overloads Sub Obtener_DatosUltimaActualizacion_CalculaPrecioAsync(ByVal userState As Object)
            If (Me.Obtener_DatosUltimaActualizacion_CalculaPrecioOperationCompleted Is Nothing) Then
                Me.Obtener_DatosUltimaActualizacion_CalculaPrecioOperationCompleted = AddressOf Me.OnObtener_DatosUltimaActualizacion_CalculaPrecioOperationCompleted
            End If
            ' The async form also passes the zero-length array. Only userState differs between
            ' calls.
            Me.InvokeAsync("Obtener_DatosUltimaActualizacion_CalculaPrecio", New Object(-1) {}, Me.Obtener_DatosUltimaActualizacion_CalculaPrecioOperationCompleted, userState)
        End Sub
        
        Private Sub OnObtener_DatosUltimaActualizacion_CalculaPrecioOperationCompleted(ByVal arg As Object)
            If (Not (Me.Obtener_DatosUltimaActualizacion_CalculaPrecioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Obtener_DatosUltimaActualizacion_CalculaPrecioCompleted(Me, New Obtener_DatosUltimaActualizacion_CalculaPrecioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Obtener_UltimaVersion_CalculaPrecio", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Obtener_UltimaVersion_CalculaPrecio() As String
            ' A parameterless operation like the previous one; its single String result is taken
            ' from results(0).
            Dim results() As Object = Me.Invoke("Obtener_UltimaVersion_CalculaPrecio", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Obtener_UltimaVersion_CalculaPrecioAsync()
            Me.Obtener_UltimaVersion_CalculaPrecioAsync(Nothing)
        End Sub
        
        Public Overloads Sub Obtener_UltimaVersion_CalculaPrecioAsync(ByVal userState As Object)
            If (Me.Obtener_UltimaVersion_CalculaPrecioOperationCompleted Is Nothing) Then
                Me.Obtener_UltimaVersion_CalculaPrecioOperationCompleted = AddressOf Me.OnObtener_UltimaVersion_CalculaPrecioOperationCompleted
            End If
            Me.InvokeAsync("Obtener_UltimaVersion_CalculaPrecio", New Object(-1) {}, Me.Obtener_UltimaVersion_CalculaPrecioOperationCompleted, userState)
        End Sub
        
        Private Sub OnObtener_UltimaVersion_CalculaPrecioOperationCompleted(ByVal arg As Object)
            If (Not (Me.Obtener_UltimaVersion_CalculaPrecioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Obtener_UltimaVersion_CalculaPrecioCompleted(Me, New Obtener_UltimaVersion_CalculaPrecioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivarHabilitacion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivarHabilitacion(ByVal identificador As String, ByVal clave As String) As String
            ' Sends identificador and clave in that order as two string elements of the request.
            Dim results() As Object = Me.Invoke("ActivarHabilitacion", New Object() {identificador, clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ActivarHabilitacionAsync(ByVal identificador As String, ByVal clave As String)
            Me.ActivarHabilitacionAsync(identificador, clave, Nothing)
        End Sub
        
        Public Overloads Sub ActivarHabilitacionAsync(ByVal identificador As String, ByVal clave As String, ByVal userState As Object)
            If (Me.ActivarHabilitacionOperationCompleted Is Nothing) Then
                Me.ActivarHabilitacionOperationCompleted = AddressOf Me.OnActivarHabilitacionOperationCompleted
            End If
            Me.InvokeAsync("ActivarHabilitacion", New Object() {identificador, clave}, Me.ActivarHabilitacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivarHabilitacionOperationCompleted(ByVal arg As Object)
            If (Not (Me.ActivarHabilitacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivarHabilitacionCompleted(Me, New ActivarHabilitacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' All six values are strings, including the three Fecha arguments. The caller therefore
        ''' decides their text format, and this method passes them through as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Actualizar", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Actualizar(ByVal ValorHora As String, ByVal ValorEstupefaciente As String, ByVal VersionApp As String, ByVal FechaApp As String, ByVal FechaDatos As String, ByVal FechaDesde As String) As String
            ' The array has exactly six elements, in the declared parameter order.
            Dim results() As Object = Me.Invoke("Actualizar", New Object() {ValorHora, ValorEstupefaciente, VersionApp, FechaApp, FechaDatos, FechaDesde})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ActualizarAsync(ByVal ValorHora As String, ByVal ValorEstupefaciente As String, ByVal VersionApp As String, ByVal FechaApp As String, ByVal FechaDatos As String, ByVal FechaDesde As String)
            Me.ActualizarAsync(ValorHora, ValorEstupefaciente, VersionApp, FechaApp, FechaDatos, FechaDesde, Nothing)
        End Sub
        
        Public Overloads Sub ActualizarAsync(ByVal ValorHora As String, ByVal ValorEstupefaciente As String, ByVal VersionApp As String, ByVal FechaApp As String, ByVal FechaDatos As String, ByVal FechaDesde As String, ByVal userState As Object)
            If (Me.ActualizarOperationCompleted Is Nothing) Then
                Me.ActualizarOperationCompleted = AddressOf Me.OnActualizarOperationCompleted
            End If
            Me.InvokeAsync("Actualizar", New Object() {ValorHora, ValorEstupefaciente, VersionApp, FechaApp, FechaDatos, FechaDesde}, Me.ActualizarOperationCompleted, userState)
        End Sub
        
        Private Sub OnActualizarOperationCompleted(ByVal arg As Object)
            If (Not (Me.ActualizarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActualizarCompleted(Me, New ActualizarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' fecha is a Date, so the XML serializer writes it as an XML dateTime. This differs from
        ''' the free-text dates that Actualizar takes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ObtenerServiciosHabilitados_NM", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenerServiciosHabilitados_NM(ByVal fecha As Date) As String
            Dim results() As Object = Me.Invoke("ObtenerServiciosHabilitados_NM", New Object() {fecha})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ObtenerServiciosHabilitados_NMAsync(ByVal fecha As Date)
            Me.ObtenerServiciosHabilitados_NMAsync(fecha, Nothing)
        End Sub
        
        Public Overloads Sub ObtenerServiciosHabilitados_NMAsync(ByVal fecha As Date, ByVal userState As Object)
            If (Me.ObtenerServiciosHabilitados_NMOperationCompleted Is Nothing) Then
                Me.ObtenerServiciosHabilitados_NMOperationCompleted = AddressOf Me.OnObtenerServiciosHabilitados_NMOperationCompleted
            End If
            Me.InvokeAsync("ObtenerServiciosHabilitados_NM", New Object() {fecha}, Me.ObtenerServiciosHabilitados_NMOperationCompleted, userState)
        End Sub
        
        Private Sub OnObtenerServiciosHabilitados_NMOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenerServiciosHabilitados_NMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenerServiciosHabilitados_NMCompleted(Me, New ObtenerServiciosHabilitados_NMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' xml_in is a String, so any XML inside it travels as escaped text within one element, not
        ''' as child elements of the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Agregar_SolicitudDeServicio_NM", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Agregar_SolicitudDeServicio_NM(ByVal xml_in As String) As String
            Dim results() As Object = Me.Invoke("Agregar_SolicitudDeServicio_NM", New Object() {xml_in})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Agregar_SolicitudDeServicio_NMAsync(ByVal xml_in As String)
            Me.Agregar_SolicitudDeServicio_NMAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub Agregar_SolicitudDeServicio_NMAsync(ByVal xml_in As String, ByVal userState As Object)
            If (Me.Agregar_SolicitudDeServicio_NMOperationCompleted Is Nothing) Then
                Me.Agregar_SolicitudDeServicio_NMOperationCompleted = AddressOf Me.OnAgregar_SolicitudDeServicio_NMOperationCompleted
            End If
            Me.InvokeAsync("Agregar_SolicitudDeServicio_NM", New Object() {xml_in}, Me.Agregar_SolicitudDeServicio_NMOperationCompleted, userState)
        End Sub
        
        Private Sub OnAgregar_SolicitudDeServicio_NMOperationCompleted(ByVal arg As Object)
            If (Not (Me.Agregar_SolicitudDeServicio_NMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Agregar_SolicitudDeServicio_NMCompleted(Me, New Agregar_SolicitudDeServicio_NMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TipoDoc goes as text, while NroDoc and IdServicio go as XML integers. Integer limits
        ''' NroDoc to the Int32 range, so a number above 2,147,483,647 cannot be passed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Reenviar_Claves_NM", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Reenviar_Claves_NM(ByVal TipoDoc As String, ByVal NroDoc As Integer, ByVal IdServicio As Integer) As String
            Dim results() As Object = Me.Invoke("Reenviar_Claves_NM", New Object() {TipoDoc, NroDoc, IdServicio})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Reenviar_Claves_NMAsync(ByVal TipoDoc As String, ByVal NroDoc As Integer, ByVal IdServicio As Integer)
            Me.Reenviar_Claves_NMAsync(TipoDoc, NroDoc, IdServicio, Nothing)
        End Sub
        
        Public Overloads Sub Reenviar_Claves_NMAsync(ByVal TipoDoc As String, ByVal NroDoc As Integer, ByVal IdServicio As Integer, ByVal userState As Object)
            If (Me.Reenviar_Claves_NMOperationCompleted Is Nothing) Then
                Me.Reenviar_Claves_NMOperationCompleted = AddressOf Me.OnReenviar_Claves_NMOperationCompleted
            End If
            ' The order is TipoDoc, NroDoc, IdServicio, which must match the signature above and
            ' the service's parameter list.
            Me.InvokeAsync("Reenviar_Claves_NM", New Object() {TipoDoc, NroDoc, IdServicio}, Me.Reenviar_Claves_NMOperationCompleted, userState)
        End Sub
        
        Private Sub OnReenviar_Claves_NMOperationCompleted(ByVal arg As Object)
            If (Not (Me.Reenviar_Claves_NMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Reenviar_Claves_NMCompleted(Me, New Reenviar_Claves_NMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like xml_in, XMLErrores is sent as escaped text inside one element, and the reply comes
        ''' back as a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegistrarErroresApp", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegistrarErroresApp(ByVal XMLErrores As String) As String
            Dim results() As Object = Me.Invoke("RegistrarErroresApp", New Object() {XMLErrores})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegistrarErroresAppAsync(ByVal XMLErrores As String)
            Me.RegistrarErroresAppAsync(XMLErrores, Nothing)
        End Sub
        
        Public Overloads Sub RegistrarErroresAppAsync(ByVal XMLErrores As String, ByVal userState As Object)
            If (Me.RegistrarErroresAppOperationCompleted Is Nothing) Then
                Me.RegistrarErroresAppOperationCompleted = AddressOf Me.OnRegistrarErroresAppOperationCompleted
            End If
            Me.InvokeAsync("RegistrarErroresApp", New Object() {XMLErrores}, Me.RegistrarErroresAppOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegistrarErroresAppOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegistrarErroresAppCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegistrarErroresAppCompleted(Me, New RegistrarErroresAppCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns the service's answer as a single String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BajarBanner_CalculaPrecio", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BajarBanner_CalculaPrecio() As String
            Dim results() As Object = Me.Invoke("BajarBanner_CalculaPrecio", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub BajarBanner_CalculaPrecioAsync()
            Me.BajarBanner_CalculaPrecioAsync(Nothing)
        End Sub
        
        Public Overloads Sub BajarBanner_CalculaPrecioAsync(ByVal userState As Object)
            If (Me.BajarBanner_CalculaPrecioOperationCompleted Is Nothing) Then
                Me.BajarBanner_CalculaPrecioOperationCompleted = AddressOf Me.OnBajarBanner_CalculaPrecioOperationCompleted
            End If
            ' Uses the same zero-length argument array as the blocking call.
            Me.InvokeAsync("BajarBanner_CalculaPrecio", New Object(-1) {}, Me.BajarBanner_CalculaPrecioOperationCompleted, userState)
        End Sub
        
        Private Sub OnBajarBanner_CalculaPrecioOperationCompleted(ByVal arg As Object)
            If (Not (Me.BajarBanner_CalculaPrecioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BajarBanner_CalculaPrecioCompleted(Me, New BajarBanner_CalculaPrecioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending call started with this userState.
        ''' Because this method shadows, callers holding a Service1 reference land here. Both paths
        ''' end in the same base call.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host text is localhost, in any letter case, with a
        ''' port of 1024 or higher. The constructor and the Url setter use this test to decide
        ''' credential handling.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance itself, returns False before any parsing, so
            ' an unset base URL never throws here.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws for relative or malformed text. Callers receive that exception
            ' instead of a False result.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
