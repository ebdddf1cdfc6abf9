Namespace org.dyndns.habilitacionservicios

    'Resultado de una llamada Async de Service1: el String que devolvio la operacion.
    Public MustInherit Class ResultadoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Values handed over when the call finished. Result reads only element 0, and the array is
        ''' kept by reference, not copied.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly can build one. The exception, cancelled and
        ''' userState arguments go to AsyncCompletedEventArgs, which exposes them as Error,
        ''' Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The one member the derived classes share; none of them adds a result property of its
        ''' own.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Check e.Error and e.Cancelled first: this throws InvalidOperationException for a
                ' cancelled call, and TargetInvocationException wrapping Error for a failed one.
                Me.RaiseExceptionIfNecessary()
                ' A Nothing or empty results array throws here instead of giving Nothing, while a
                ' Nothing element comes back as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Each operation pairs a handler delegate with an EventArgs subclass. The subclass adds
    ''' nothing beyond its constructor, so each completed event has a distinct type while Result
    ''' still comes from ResultadoCompletedEventArgs.
    ''' </summary>
    Public Delegate Sub ValidarHabilitacionServicioCompletedEventHandler(ByVal sender As Object, ByVal e As ValidarHabilitacionServicioCompletedEventArgs)

    ''' <summary>
    ''' Deriving is the only way to reach Result, since the MustInherit base cannot be created
    ''' directly.
    ''' </summary>
    Public Class ValidarHabilitacionServicioCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        ''' <summary>
        ''' Passes all four arguments up unchanged. Like the base constructor it is Friend, so code
        ''' outside this assembly cannot create these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub Registrar_ActualizacionCompletedEventHandler(ByVal sender As Object, ByVal e As Registrar_ActualizacionCompletedEventArgs)

    Public Class Registrar_ActualizacionCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub Obtener_DatosUltimaActualizacion_CalculaPrecioCompletedEventHandler(ByVal sender As Object, ByVal e As Obtener_DatosUltimaActualizacion_CalculaPrecioCompletedEventArgs)

    Public Class Obtener_DatosUltimaActualizacion_CalculaPrecioCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub Obtener_UltimaVersion_CalculaPrecioCompletedEventHandler(ByVal sender As Object, ByVal e As Obtener_UltimaVersion_CalculaPrecioCompletedEventArgs)

    Public Class Obtener_UltimaVersion_CalculaPrecioCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ActivarHabilitacionCompletedEventHandler(ByVal sender As Object, ByVal e As ActivarHabilitacionCompletedEventArgs)

    Public Class ActivarHabilitacionCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' One method whose parameter is ResultadoCompletedEventArgs can be attached to any of these
    ''' delegates, because a handler may take a base type of the delegate's parameter. That method
    ''' reads Result the same way for every operation.
    ''' </summary>
    Public Delegate Sub ActualizarCompletedEventHandler(ByVal sender As Object, ByVal e As ActualizarCompletedEventArgs)

    Public Class ActualizarCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ObtenerServiciosHabilitados_NMCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenerServiciosHabilitados_NMCompletedEventArgs)

    Public Class ObtenerServiciosHabilitados_NMCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub Agregar_SolicitudDeServicio_NMCompletedEventHandler(ByVal sender As Object, ByVal e As Agregar_SolicitudDeServicio_NMCompletedEventArgs)

    Public Class Agregar_SolicitudDeServicio_NMCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub Reenviar_Claves_NMCompletedEventHandler(ByVal sender As Object, ByVal e As Reenviar_Claves_NMCompletedEventArgs)

    Public Class Reenviar_Claves_NMCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub RegistrarErroresAppCompletedEventHandler(ByVal sender As Object, ByVal e As RegistrarErroresAppCompletedEventArgs)

    Public Class RegistrarErroresAppCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Adding an operation takes one more delegate and subclass of this shape, with a Friend
    ''' constructor forwarding to ResultadoCompletedEventArgs; Result needs no change.
    ''' </summary>
    Public Delegate Sub BajarBanner_CalculaPrecioCompletedEventHandler(ByVal sender As Object, ByVal e As BajarBanner_CalculaPrecioCompletedEventArgs)

    Public Class BajarBanner_CalculaPrecioCompletedEventArgs
        Inherits ResultadoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

End Namespace
