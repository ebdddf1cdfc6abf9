Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

'Corre las pruebas en este proceso. Se inicia sin argumentos: Calcula toma cualquier argumento
'como el inicio de registro. Cada prueba copia la carpeta de este programa, que trae los dos.
Module Principal
    Function Main() As Integer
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
