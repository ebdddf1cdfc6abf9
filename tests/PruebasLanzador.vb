''' <summary>
''' Checks the Lanzador registration window, which Lanza builds inside this process. On load it
''' writes the banner address and the pharmacy data from Dialogos.Farmacia into CalculaPrecio.exe's
''' settings and shows the identifier from ObtenerMac. The local service then refuses the key, so
''' the window stays open. Other tests cover a settings file without Param7, the connection button
''' and the limit of three attempts.
''' </summary>
Public Class PruebasLanzador
    Inherits Prueba

    Private Const Banner As String = "http://localhost:8731/banner"
    ''' <summary>
    ''' Text of the service's refusal, which the tests count in Dialogos.Mensajes.
    ''' </summary>
    Private Const Rechazo As String = "Clave no habilitada por el servicio de habilitación local"

    Private Function Lanza() As Lanzador.Lanza
        Return CType(Iniciar(New Lanzador.My.MyApplication, "Lanzador.exe"), Lanzador.Lanza)
    End Function

    <Test>
    Public Sub Arranca_escribe_banner_y_farmacia_y_el_servicio_rechaza_la_clave_sin_iniciar_la_calculadora()
        Dialogos.Farmacia = {"Farmacia Central", "San Martín 123", "4555-1234"}
        Dim ventana = Lanza()

        Assert.AreEqual("Registrar Aplicación", ventana.Text)
        Assert.AreEqual("CHEQUEAR ESTADO DE  CONECCIÓN -> 'SIN CONECCIÓN'", ventana.btnTestInternet.Text)
        Assert.AreEqual("Identificador: " & CalculaPrecio.ClassBase.ObtenerMac(), ventana.lblIdenti.Text)
        Assert.AreEqual(Banner, Leer("CalculaPrecio.exe", "Param7"))
        Assert.AreEqual("Farmacia Central", Leer("CalculaPrecio.exe", "Nombre"))
        Assert.AreEqual("San Martín 123", Leer("CalculaPrecio.exe", "Domicilio"))
        Assert.AreEqual("4555-1234", Leer("CalculaPrecio.exe", "Telefono"))
        Assert.AreEqual(Rechazo, Dialogos.Mensajes.Last())
        Assert.IsFalse(ventana.IsDisposed, "rechazada la clave, no se inicia la calculadora")

        ventana.Close()
        ' The second start finds the data already saved and does not ask again, so Recibidos still
        ' holds one entry.
        Lanza()
        Assert.AreEqual(1, Dialogos.Recibidos.Count, "los datos de la farmacia se piden una vez")
    End Sub

    <Test>
    Public Sub Sin_Param7_lo_agrega_despues_de_Param6()
        Dim config As String = IO.File.ReadAllText("CalculaPrecio.exe.config")
        ' Removes the Param7 element together with the whitespace before it, so Lanza has to write
        ' it again right after Param6, as the pattern below checks.
        IO.File.WriteAllText("CalculaPrecio.exe.config", System.Text.RegularExpressions.Regex.Replace(config, "\s*<add key=""Param7""[^>]*>", ""))
        Dialogos.Farmacia = {"Farmacia Central", "San Martín 123", "4555-1234"}
        Lanza()

        config = IO.File.ReadAllText("CalculaPrecio.exe.config")
        StringAssert.IsMatch("Param6[^>]*>\s*<add key=""Param7"" value=""" & Banner & """", config)
        Assert.AreEqual("Farmacia Central", Leer("CalculaPrecio.exe", "Nombre"))
    End Sub

    <Test>
    Public Sub El_boton_de_coneccion_muestra_que_no_hay_coneccion()
        Dialogos.Farmacia = {"Farmacia Central", "", ""}
        Dim ventana = Lanza()
        ventana.btnTestInternet.PerformClick()

        Assert.AreEqual("CHEQUEAR ESTADO DE  CONECCIÓN ( SIN CONECCIÓN )", ventana.btnTestInternet.Text)
        Assert.AreEqual(Drawing.Color.Salmon, ventana.btnTestInternet.BackColor)
        Assert.IsFalse(ventana.txtClave.Enabled)
    End Sub

    <Test>
    Public Sub El_tercer_intento_cierra_el_lanzador()
        Dialogos.Farmacia = {"Farmacia Central", "", ""}
        Dim ventana = Lanza()
        ' Loading already made one refused attempt, so this click is the second: two refusals,
        ' with the window still open.
        Llamar(ventana.btnAceptar, "OnClick", EventArgs.Empty)
        Assert.AreEqual(2, Dialogos.Mensajes.Where(Function(m) m = Rechazo).Count())
        Assert.IsFalse(ventana.IsDisposed)

        ' On the third attempt the launcher reports it and disposes its window.
        Llamar(ventana.btnAceptar, "OnClick", EventArgs.Empty)
        Assert.AreEqual("Ha Relizado Tres Intentos Fallidos", Dialogos.Mensajes.Last())
        Assert.IsTrue(ventana.IsDisposed)
    End Sub
End Class
