Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

'Corre las pruebas en este proceso. Se inicia sin argumentos: Calcula toma cualquier argumento
'como el inicio de registro. Cada prueba copia la carpeta de este programa, que trae los dos.
Module Principal
    Function Main() As Integer
        'Con PRUEBAS_INTERNET inicia la calculadora de su carpeta en este proceso, con Internet: aqui
        'responde www.google.com. Esa calculadora lee como suya la configuracion de Pruebas.exe.
        If Environment.GetEnvironmentVariable("PRUEBAS_INTERNET") IsNot Nothing Then
            Net.WebRequest.RegisterPrefix("https://www.google.com", New Internet)
            Return AppDomain.CurrentDomain.ExecuteAssembly("CalculaPrecio.exe")
        End If
        Prueba.Programa = AppDomain.CurrentDomain.BaseDirectory
        'El System.Web de Mono toma la configuracion del proceso en la primera llamada al servicio
        '(HttpRuntime): ocurre aqui, una vez, y cada inicio de las pruebas lee la de su programa.
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Web.HttpRuntime).TypeHandle)
        Dim corredor As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        corredor.Load(GetType(Principal).Assembly, New Dictionary(Of String, Object))
        Dim resultado = corredor.Run(TestListener.NULL, TestFilter.Empty)
        Informar(resultado)
        Console.WriteLine(resultado.PassCount & " passed, " & resultado.FailCount & " failed")
        Return If(resultado.FailCount = 0 AndAlso resultado.PassCount > 0, 0, 1)
    End Function

    Private Sub Informar(ByVal resultado As ITestResult)
        If Not resultado.HasChildren Then
            Console.WriteLine(resultado.ResultState.Status.ToString & " " & resultado.FullName)
            If resultado.ResultState.Status = TestStatus.Failed Then Console.WriteLine(resultado.Message & resultado.StackTrace & resultado.Output)
        End If
        For Each hijo In resultado.Children
            Informar(hijo)
        Next
    End Sub
End Module

'www.google.com para la calculadora que inicia Main: responde a todo
Class Internet
    Inherits Net.WebRequest
    Implements Net.IWebRequestCreate

    Public Function Create(ByVal uri As Uri) As Net.WebRequest Implements Net.IWebRequestCreate.Create
        Return New Internet
    End Function

    Public Overrides Function GetResponse() As Net.WebResponse
        Return New Respuesta
    End Function

    Private Class Respuesta
        Inherits Net.WebResponse

        Public Overrides Sub Close()
        End Sub
    End Class
End Class
