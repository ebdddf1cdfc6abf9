''' <summary>
''' Drives the CalculaPrecio window inside this process through the helpers of Prueba. Tests prepare
''' settings and files, build the window with Calcula, and work its controls or raise their
''' protected handlers through Llamar. They then check labels, grids, settings read back with Leer,
''' files on disk and the texts gathered in Dialogos. Registrada and Farmacia run before Calcula,
''' because closing and rebuilding the window is how a test sees settings take effect. Two tests
''' start separate mono processes instead, one for the registration start with arguments and one
''' through Pruebas.exe for the start with Internet. Both use xdotool to find windows by their
''' title.
''' </summary>
Public Class PruebasCalcula
    Inherits Prueba

    Private Function Calcula() As CalculaPrecio.Calcula
        ' Iniciar receives the application object and the program whose settings apply, and CType
        ' throws if the form it returns is not a Calcula.
        Return CType(Iniciar(New CalculaPrecio.My.MyApplication, "CalculaPrecio.exe"), CalculaPrecio.Calcula)
    End Function

    'Una instalacion registrada: valor hora 1500 y estupefacientes 50
    Private Sub Registrada()
        ' Param5 and Param6 are stored encrypted, and the tests read them back with
        ' ClassBase.Desencriptar.
        Configurar("CalculaPrecio.exe", "Param5", CalculaPrecio.ClassBase.Encriptar("1500"))
        Configurar("CalculaPrecio.exe", "Param6", CalculaPrecio.ClassBase.Encriptar("50"))
    End Sub

    ''' <summary>
    ''' These values are stored as plain text, and the window labels add "Fcia. " and "Dirección: "
    ''' in front when they show them.
    ''' </summary>
    Private Sub Farmacia()
        Configurar("CalculaPrecio.exe", "Nombre", "Central")
        Configurar("CalculaPrecio.exe", "Domicilio", "San Martín 123")
        Configurar("CalculaPrecio.exe", "Telefono", "4555-1234")
    End Sub

    ''' <summary>
    ''' Header line of ListaPropia.csv, with fields separated by ';' and a trailing ';'.
    ''' </summary>
    Private Const Cabecera As String = "Cod;Descripcion;UM;Precio;"

    Private Shared Function Descripciones(ByVal grilla As DataGridView) As String()
        ' Column 2 holds the description in both grids, read in display order, so the result shows
        ' both sorting and filtering.
        Return grilla.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
    End Function

    Private Shared Function Elegir(ByVal grilla As DataGridView, ByVal descripcion As String, Optional ByVal columna As Integer = 2) As Integer
        ' First throws when no row has that description, so a misspelt name fails the test here
        ' instead of acting on another row.
        Dim fila = grilla.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(2).Value) = descripcion).Index
        ' Making the cell current selects its row, and that is how the Borrar test points at a
        ' product.
        grilla.CurrentCell = grilla.Rows(fila).Cells(columna)
        Return fila
    End Function

    'Un clic en el boton de la fila: Agregar en los productos, Sacar en la formula
    Private Shared Sub Boton(ByVal grilla As DataGridView, ByVal descripcion As String)
        ' The event carries column 0, the button column, and the row found by Elegir, which also
        ' makes that row current.
        Llamar(grilla, "OnCellContentClick", New DataGridViewCellEventArgs(0, Elegir(grilla, descripcion, 0)))
    End Sub

    'Dosis, cantidad y monto de un insumo de la formula
    Private Shared Function Formula(ByVal ventana As CalculaPrecio.Calcula, ByVal fila As Integer) As Decimal()
        ' Columns 4, 5 and 7 of a formula row are dosis, cantidad and monto, read as Decimal so
        ' the comparisons are exact.
        Return {4, 5, 7}.Select(Function(c) CDec(ventana.dtgIncorporados.Rows(fila).Cells(c).Value)).ToArray()
    End Function

    Private Shared Sub NuevoInsumo(ByVal ventana As CalculaPrecio.Calcula, ByVal descripcion As String, ByVal precio As String)
        ' Nuevo opens the edit fields before they are filled, and Grabar then checks the fields
        ' and saves, as the tests on an empty description and on ';' show.
        ventana.btnNuevo.PerformClick()
        ventana.txtDescripcion.Text = descripcion
        ventana.txtPrecio.Text = precio
        ventana.btnGrabar.PerformClick()
    End Sub

    Private Shared Function Correr(ByVal argumentos As String) As Process
        ' Starts CalculaPrecio.exe under mono in its own process and returns at once, so the
        ' caller has to wait for it or send it keys.
        Return Process.Start(New ProcessStartInfo("mono", "CalculaPrecio.exe " & argumentos) With {.UseShellExecute = False})
    End Function

    <Test>
    Public Sub Arranca_con_la_farmacia_el_valor_hora_y_los_productos_de_las_dos_listas_ordenados()
        Registrada()
        Farmacia()
        ' One own product with a mixed-case description, which the grid shows upper-cased and
        ' merged in order with the price list.
        IO.File.WriteAllLines("ListaPropia.csv", {Cabecera, "80000/888;Base Propia;Kg;100,00"})
        'La copia temporal que dejo una carga interrumpida se reemplaza
        IO.File.WriteAllText("c:\stemp\ListaDePrecios", "")
        Dim ventana = Calcula()

        Assert.AreEqual("CalculaPrecio 5.1", ventana.Text)
        Assert.AreEqual("Fcia. Central", ventana.lblNombreFarm.Text)
        Assert.AreEqual("Dirección: San Martín 123", ventana.lblDomiFarma.Text)
        Assert.AreEqual("1.500,00", ventana.txtValor.Text)
        ' Sorted by description, with the accented initials Á and Ó placed among A and O.
        CollectionAssert.AreEqual({"ÁCIDO SALICÍLICO", "ALCOHOL ETÍLICO 96°", "BASE PROPIA", "ÓXIDO DE ZINC", "VASELINA SÓLIDA"}, Descripciones(ventana.dtgProductos))
        Assert.IsEmpty(Dialogos.Mensajes)
    End Sub

    <Test>
    Public Sub Con_Internet_el_inicio_guarda_los_valores_del_servicio()
        Registrada()
        ' Param4 already holds the same value that the service sends as its third field.
        Configurar("CalculaPrecio.exe", "Param4", CalculaPrecio.ClassBase.Encriptar("20261201"))
        'Pruebas.exe inicia la calculadora con Internet (ver Principal) y lee esta configuracion como suya
        IO.File.Copy("CalculaPrecio.exe.config", "Pruebas.exe.config", True)
        ' UseShellExecute must be False for EnvironmentVariables to reach the child, and the
        ' variable makes Principal start the calculator with the Internet stub.
        Dim inicio As New ProcessStartInfo("mono", "Pruebas.exe") With {.UseShellExecute = False}
        inicio.EnvironmentVariables("PRUEBAS_INTERNET") = "1"
        Using proceso = Process.Start(inicio)
            'Cargada la ventana, que al final de Load toma su titulo
            Dim buscar = Process.Start("xdotool", "search --sync --name ""^CalculaPrecio 5.1$""")
            ' With --sync, xdotool waits until the title appears; if it is still waiting after 60
            ' seconds it is killed and the asserts below decide.
            If Not buscar.WaitForExit(60000) Then buscar.Kill()
            ' The calculator is only needed until it has loaded, so it is killed rather than
            ' closed.
            proceso.Kill()
        End Using

        'El servicio manda 1500.00;52.75;20261201
        Assert.AreEqual("1500", CalculaPrecio.ClassBase.Desencriptar(Leer("Pruebas.exe", "Param5")))
        ' The service's 52.75 is stored with a comma as 52,75, unlike the 50 set by Registrada, so
        ' the check proves that the write happened.
        Assert.AreEqual("52,75", CalculaPrecio.ClassBase.Desencriptar(Leer("Pruebas.exe", "Param6")))
    End Sub

    <Test>
    Public Sub Sin_lista_de_precios_avisa_y_arranca_sin_productos()
        ' Without the price list the load shows one message and the product grid stays empty.
        IO.File.Delete("ListaDePrecios")
        Dim ventana = Calcula()

        StringAssert.StartsWith("No es posible cargar el archivo de Precios.", Dialogos.Mensajes.Single())
        Assert.AreEqual(0, ventana.dtgProductos.RowCount)
    End Sub

    <Test>
    Public Sub Calcula_el_precio_con_tiempo_materia_prima_envases_y_estupefacientes()
        Registrada()
        Dim ventana = Calcula()
        ' With valor hora 1500 from Registrada, 60 minutes give lblTiempo 1500,00.
        ventana.txtMinutos.Text = "60"
        ventana.txtCostoMP.Text = "124,6"
        ventana.txtCostoEnv.Text = "12,46"
        ventana.txtCantEnv.Text = "2"
        ' A lambda, so each call reads the labels again after a change.
        Dim resultado = Function() {ventana.lblTiempo, ventana.lblCostoMP, ventana.lblCostoEnv, ventana.lblDesgaste, ventana.lblEstupefacientes,
                                    ventana.lblTotGral, ventana.lblRentabilidad, ventana.lblPrecioUnitario}.Select(Function(l) l.Text).ToArray()
        ' The unit price is half the total: 2354,94 / 2 = 1177,47.
        CollectionAssert.AreEqual({"1500,00", "200,00", "20,00", "150,00", "0,00", "2354,94", "15,75", "1177,47"}, resultado())

        ' Checking Estupefacientes adds Param6's 50,00, and the total rises by 62,30 to 2417,24,
        ' so the unit price becomes 2417,24 / 2 = 1208,62 while rentabilidad stays 15,75.
        ventana.chkbxEstupefacientes.Checked = True
        CollectionAssert.AreEqual({"1500,00", "200,00", "20,00", "150,00", "50,00", "2417,24", "15,75", "1208,62"}, resultado())
    End Sub

    <Test>
    Public Sub Agregar_y_Sacar_arman_la_formula_y_su_costo_de_materia_prima()
        Dim ventana = Calcula()
        Boton(ventana.dtgProductos, "ÁCIDO SALICÍLICO")
        CollectionAssert.AreEqual({1D, 0.01D, 0.46D}, Formula(ventana, 0))
        ' A second Agregar of the same product adds to its existing row instead of opening a new
        ' one: dosis 2, cantidad 0,02, monto 0,92.
        Boton(ventana.dtgProductos, "ÁCIDO SALICÍLICO")
        CollectionAssert.AreEqual({2D, 0.02D, 0.92D}, Formula(ventana, 0))

        ' The numbers fit cantidad = dosis × cantidad a elaborar / 100: 2 × 1 / 100 = 0,02 before
        ' and 2 × 100 / 100 = 2 now, and the row's monto of 91,60 also appears in txtCostoMP.
        ventana.txtCantElab.Text = "100"
        CollectionAssert.AreEqual({2D, 2D, 91.6D}, Formula(ventana, 0))
        Assert.AreEqual("91,60", ventana.txtCostoMP.Text)

        ' In the formula grid the same column 0 button removes the row, and with no rows costo MP
        ' shows an unformatted 0.
        Boton(ventana.dtgIncorporados, "ÁCIDO SALICÍLICO")
        Assert.AreEqual(0, ventana.dtgIncorporados.RowCount)
        Assert.AreEqual("0", ventana.txtCostoMP.Text)
    End Sub

    <Test>
    Public Sub En_unidades_los_gramos_van_por_unidad_y_los_kilos_en_milesimos_y_la_dosis_se_edita()
        Dim ventana = Calcula()
        ' Index 1 of the form list switches to units, where, going by the test name, gram products
        ' count per unit and kilo products in thousandths.
        ventana.cmbFormFar.SelectedIndex = 1
        ventana.txtCantElab.Text = "30"
        Boton(ventana.dtgProductos, "ÓXIDO DE ZINC")
        Boton(ventana.dtgProductos, "ÁCIDO SALICÍLICO")
        ' Zinc: 1 × 30 = 30, and 1072,5 / 30 = 35,75 per unit.
        CollectionAssert.AreEqual({1D, 30D, 1072.5D}, Formula(ventana, 0))
        ' Ácido: 1 × 30 / 1000 = 0,03, with its monto rounded to 1,37.
        CollectionAssert.AreEqual({1D, 0.03D, 1.37D}, Formula(ventana, 1))

        ' Making cell 4 current, setting its value and then moving to cell 2 walks through an edit
        ' of the dosis, and the test relies on leaving the cell for the recalculation.
        ventana.dtgIncorporados.CurrentCell = ventana.dtgIncorporados.Rows(0).Cells(4)
        ventana.dtgIncorporados.Rows(0).Cells(4).Value = 0.5D
        ventana.dtgIncorporados.CurrentCell = ventana.dtgIncorporados.Rows(0).Cells(2)
        ' Half the dosis halves cantidad and monto to 15 and 536,25, and costo MP adds the other
        ' row: 536,25 + 1,37 = 537,62.
        CollectionAssert.AreEqual({0.5D, 15D, 536.25D}, Formula(ventana, 0))
        Assert.AreEqual("537,62", ventana.txtCostoMP.Text)
    End Sub

    <Test>
    Public Sub Una_cantidad_a_elaborar_de_cero_avisa_y_vuelve_a_uno()
        Dim ventana = Calcula()
        Boton(ventana.dtgProductos, "ÁCIDO SALICÍLICO")
        ventana.txtCantElab.Text = "0"
        ' The check runs when the box is left, so OnLeave is raised; the box then returns to 1 and
        ' the formula goes back to its values for 1.
        Llamar(ventana.txtCantElab, "OnLeave", EventArgs.Empty)

        Assert.AreEqual("La Cantidad a elaborar no puede ser igual o menor que Cero", Dialogos.Mensajes.Last())
        Assert.AreEqual("1", ventana.txtCantElab.Text)
        CollectionAssert.AreEqual({1D, 0.01D, 0.46D}, Formula(ventana, 0))
    End Sub

    <Test>
    Public Sub Filtra_los_productos_por_descripcion()
        Dim ventana = Calcula()
        ' The filter matches part of the description, not only its start.
        ventana.txtFiltro.Text = "ZINC"
        CollectionAssert.AreEqual({"ÓXIDO DE ZINC"}, Descripciones(ventana.dtgProductos))
    End Sub

    <Test>
    Public Sub Los_insumos_propios_nuevos_se_guardan_en_ListaPropia_con_codigos_correlativos()
        Dim ventana = Calcula()
        ' Codes run up from 80000/888, one per new product, and prices are written with two
        ' decimals.
        NuevoInsumo(ventana, "BASE EMOLIENTE", "2500")
        NuevoInsumo(ventana, "CREMA BASE", "1800,5")

        CollectionAssert.AreEqual({Cabecera, "80000/888;BASE EMOLIENTE;KG;2500,00", "80001/888;CREMA BASE;Kg;1800,50"}, IO.File.ReadAllLines("ListaPropia.csv"))
        CollectionAssert.Contains(Descripciones(ventana.dtgProductos), "CREMA BASE")

        'El separador del archivo no entra en la descripcion
        NuevoInsumo(ventana, "GEL; NEUTRO", "900")
        Assert.AreEqual("80002/888;GEL, NEUTRO;Kg;900,00", IO.File.ReadAllLines("ListaPropia.csv").Last())
        CollectionAssert.IsSubsetOf({"BASE EMOLIENTE", "CREMA BASE", "GEL, NEUTRO"}, Descripciones(ventana.dtgProductos))
        ' After Grabar the buttons are back in their normal state, with Nuevo visible.
        Assert.IsTrue(ventana.btnNuevo.Visible)
    End Sub

    <Test>
    Public Sub Sin_descripcion_no_se_guarda_y_Cancelar_vuelve_sin_guardar()
        Dim ventana = Calcula()
        NuevoInsumo(ventana, "", "100")
        ' An empty description saves nothing and does not even create the file, and Cancelar then
        ' leaves the edit mode.
        Assert.IsFalse(IO.File.Exists("ListaPropia.csv"))
        ventana.btnCancelar.PerformClick()

        ventana.btnNuevo.PerformClick()
        ventana.txtDescripcion.Text = "Base"
        ventana.txtPrecio.Text = "100"
        ' Cancelar after filling the fields discards them and restores the buttons, with Nuevo
        ' shown and Grabar hidden.
        ventana.btnCancelar.PerformClick()
        Assert.IsFalse(IO.File.Exists("ListaPropia.csv"))
        Assert.IsTrue(ventana.btnNuevo.Visible)
        Assert.IsFalse(ventana.btnGrabar.Visible)
    End Sub

    <Test>
    Public Sub Doble_clic_en_un_insumo_propio_lo_modifica_en_la_lista_y_en_la_formula()
        IO.File.WriteAllLines("ListaPropia.csv", {Cabecera, "80000/888;BASE EMOLIENTE;KG;2000,00"})
        Dim ventana = Calcula()
        ' The product goes into the formula first so that the change can be checked there too.
        Boton(ventana.dtgProductos, "BASE EMOLIENTE")
        ' A double click on column 2 of its row loads the product into the edit fields.
        Llamar(ventana.dtgProductos, "OnCellDoubleClick", New DataGridViewCellEventArgs(2, Elegir(ventana.dtgProductos, "BASE EMOLIENTE")))
        Assert.AreEqual("BASE EMOLIENTE", ventana.txtDescripcion.Text)
        Assert.AreEqual(2000D, CDec(ventana.txtPrecio.Text))

        ventana.txtPrecio.Text = "3000"
        ventana.btnGrabar.PerformClick()
        CollectionAssert.AreEqual({Cabecera, "80000/888;BASE EMOLIENTE;KG;3000,00"}, IO.File.ReadAllLines("ListaPropia.csv"))
        ' 3000 per KG is 3 per gram in column 6, so monto becomes 0,01 × 3 = 0,03.
        Assert.AreEqual(3D, CDec(ventana.dtgIncorporados.Rows(0).Cells(6).Value), "precio por gramo")
        CollectionAssert.AreEqual({1D, 0.01D, 0.03D}, Formula(ventana, 0))
    End Sub

    <Test>
    Public Sub Borrar_quita_el_insumo_propio_pero_no_los_de_la_lista_de_precios()
        IO.File.WriteAllLines("ListaPropia.csv", {Cabecera, "80000/888;BASE EMOLIENTE;KG;2000,00", "80001/888;CREMA BASE;KG;1500,00"})
        Dim ventana = Calcula()
        Elegir(ventana.dtgProductos, "BASE EMOLIENTE")
        ventana.btnBorrar.PerformClick()
        ' The confirmation question is recorded in Dialogos.Mensajes, and the file keeps the
        ' header and the other product.
        Assert.AreEqual("Elimina Insumo Propio BASE EMOLIENTE?", Dialogos.Mensajes.Last())
        CollectionAssert.AreEqual({Cabecera, "80001/888;CREMA BASE;KG;1500,00"}, IO.File.ReadAllLines("ListaPropia.csv"))
        CollectionAssert.DoesNotContain(Descripciones(ventana.dtgProductos), "BASE EMOLIENTE")

        Elegir(ventana.dtgProductos, "ÓXIDO DE ZINC")
        ' A product from the price list is refused with a message and stays in the grid.
        ventana.btnBorrar.PerformClick()
        Assert.AreEqual("El producto indicado no es un insumo propio", Dialogos.Mensajes.Last())
        CollectionAssert.Contains(Descripciones(ventana.dtgProductos), "ÓXIDO DE ZINC")
    End Sub

    <Test>
    Public Sub El_PDF_lleva_la_farmacia_los_totales_y_la_formula_y_se_abre()
        Registrada()
        Farmacia()
        Dim ventana = Calcula()
        Boton(ventana.dtgProductos, "ÁCIDO SALICÍLICO")
        Assert.IsTrue(ventana.btnPDF.Visible AndAlso ventana.btnPDF.Enabled)
        ventana.btnPDF.PerformClick()

        ' Abierto gives what the program asked to open, and if it fails the collected messages
        ' show why.
        Assert.AreEqual("Reporteproductos.pdf", Abierto(), String.Join("|", Dialogos.Mensajes))
        Using pdf = UglyToad.PdfPig.PdfDocument.Open("Reporteproductos.pdf")
            ' Words from every page are joined with spaces, so multiword parts such as "Farmacia:
            ' Central" can be found.
            Dim texto = String.Join(" ", pdf.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
            For Each parte In {"CALCULAPRECIO", "Farmacia: Central", "Domicilio: San Martín 123", "Teléfono: 4555-1234",
                               "Fórmula Cuali-Cuantitativa", "ÁCIDO SALICÍLICO", "Observaciones", "Solidos/Semisolidos/Liquidos (%)"}
                StringAssert.Contains(parte, texto)
            Next
            StringAssert.DoesNotContain("10010", texto, "la columna del codigo no se muestra")
        End Using
    End Sub

    <Test>
    Public Sub Sin_el_logo_el_PDF_avisa_que_faltan_archivos()
        ' Without the logo no PDF file is written at all.
        IO.File.Delete("LogoColegio.jpg")
        Dim ventana = Calcula()
        Boton(ventana.dtgProductos, "ÁCIDO SALICÍLICO")
        ventana.btnPDF.PerformClick()

        StringAssert.StartsWith("Faltan Archivos necesarios para generar el documento PDF.", Dialogos.Mensajes.Last())
        Assert.IsFalse(IO.File.Exists("Reporteproductos.pdf"))
    End Sub

    <Test>
    Public Sub Los_datos_de_la_farmacia_se_guardan_y_el_siguiente_inicio_los_muestra()
        Dim ventana = Calcula()
        ' Answers the data dialog returns, in the order name, address, phone.
        Dialogos.Farmacia = {"Norte", "Belgrano 45", "555-0101"}
        ventana.btnActDatos.PerformClick()
        ' Closing the window and building a new one shows that the saved data is read again on
        ' load.
        ventana.Close()

        ventana = Calcula()
        Assert.AreEqual("Fcia. Norte", ventana.lblNombreFarm.Text)
        Assert.AreEqual("Dirección: Belgrano 45", ventana.lblDomiFarma.Text)
        Assert.AreEqual("555-0101", Leer("CalculaPrecio.exe", "Telefono"))
    End Sub

    <Test>
    Public Sub Cambiar_los_datos_de_la_farmacia_los_trae_y_los_reemplaza()
        Farmacia()
        Dim ventana = Calcula()
        Dialogos.Farmacia = {"Norte", "San Martín 123", "4555-1234"}
        ventana.btnActDatos.PerformClick()

        ' Recibidos records what the dialog was shown, which is the current Central data from the
        ' settings.
        CollectionAssert.AreEqual({"Central", "San Martín 123", "4555-1234"}, Dialogos.Recibidos.Single())
        Assert.AreEqual("Norte", Leer("CalculaPrecio.exe", "Nombre"))
        ' Only one Nombre key remains in the file, so the value was replaced rather than added.
        Assert.AreEqual(1, System.Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText("CalculaPrecio.exe.config"), "key=""Nombre""").Count)
    End Sub

    <Test>
    Public Sub La_ayuda_abre_el_manual()
        Calcula().btnAyuda.PerformClick()
        Assert.AreEqual("AyudaCalculaPrecios.mht", Abierto())
    End Sub

    <Test>
    Public Sub El_banner_abre_la_direccion_de_Param7_y_sin_ella_queda_deshabilitado()
        Dim ventana = Calcula()
        ' Without Param7 the banner cannot be clicked.
        Assert.IsFalse(ventana.PictureBox2.Enabled)
        ventana.Close()

        Configurar("CalculaPrecio.exe", "Param7", "http://localhost:8731/banner")
        ventana = Calcula()
        Assert.IsTrue(ventana.PictureBox2.Enabled)
        ' OnClick is raised directly, and Abierto returns the address taken from Param7.
        Llamar(ventana.PictureBox2, "OnClick", EventArgs.Empty)
        Assert.AreEqual("http://localhost:8731/banner", Abierto())
    End Sub

    <Test>
    Public Sub Sin_Internet_actualizar_la_lista_de_precios_avisa()
        ' The tests have no Internet here, so updating the list only warns.
        Calcula().btnActualizacion.PerformClick()
        StringAssert.StartsWith("Ud. No Tiene Acceso a Internet", Dialogos.Mensajes.Last())
    End Sub

    <Test>
    Public Sub El_inicio_de_registro_guarda_los_datos_del_servicio_avisa_y_cierra()
        Dim proceso = Correr("A1 B2 5.1")
        'Guarda la configuracion y espera que se acepte el aviso de cierre (la ventana CalculaPrecio)
        Dim limite = Now.AddSeconds(60)
        ' Every second, until the process exits or 60 seconds pass, xdotool focuses the window
        ' titled exactly CalculaPrecio and presses Return to accept the notice.
        Do Until proceso.WaitForExit(1000) OrElse Now > limite
            Process.Start("xdotool", "search --name ^CalculaPrecio$ windowfocus %1 key Return").WaitForExit()
        Loop
        Assert.IsTrue(proceso.HasExited)

        ' Param1 to Param3 keep the arguments in a different order (first, third, second), and
        ' Param4 to Param6 come from the service, with 52.75 stored as 52,75.
        CollectionAssert.AreEqual({"A1", "5.1", "B2", "20261201", "1500", "52,75"},
                                  Enumerable.Range(1, 6).Select(Function(i) CalculaPrecio.ClassBase.Desencriptar(Leer("CalculaPrecio.exe", "Param" & i))))
        ' A normal start afterwards shows the saved valor hora.
        Assert.AreEqual("1.500,00", Calcula().txtValor.Text)
    End Sub

    <Test>
    Public Sub Con_un_solo_argumento_cierra_enseguida_sin_registrar()
        ' With a single argument the process ends on its own within 60 seconds, and Param5 stays
        ' empty.
        Assert.IsTrue(Correr("0").WaitForExit(60000))
        Assert.AreEqual("", Leer("CalculaPrecio.exe", "Param5"))
    End Sub

    <Test>
    Public Sub Salir_cierra()
        Dim ventana = Calcula()
        ventana.btnSalir.PerformClick()
        ' Salir closes the form, which disposes it.
        Assert.IsTrue(ventana.IsDisposed)
    End Sub
End Class
