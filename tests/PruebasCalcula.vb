Public Class PruebasCalcula
    Inherits Prueba

    Private Function Calcula() As CalculaPrecio.Calcula
        Return CType(Iniciar(New CalculaPrecio.My.MyApplication, "CalculaPrecio.exe"), CalculaPrecio.Calcula)
    End Function

    'La configuracion que deja el inicio de registro: valor hora 1500 y estupefacientes 50
    Private Sub Registrada()
        Configurar("CalculaPrecio.exe", "Param5", CalculaPrecio.ClassBase.Encriptar("1500"))
        Configurar("CalculaPrecio.exe", "Param6", CalculaPrecio.ClassBase.Encriptar("50"))
    End Sub

    Private Sub Farmacia()
        Configurar("CalculaPrecio.exe", "Nombre", "Central")
        Configurar("CalculaPrecio.exe", "Domicilio", "San Martín 123")
        Configurar("CalculaPrecio.exe", "Telefono", "4555-1234")
    End Sub

    Private Shared Function Descripciones(ByVal grilla As DataGridView) As String()
        Return grilla.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
    End Function

    <Test>
    Public Sub Arranca_con_la_farmacia_el_valor_hora_y_los_productos_de_las_dos_listas_ordenados()
        Registrada()
        Farmacia()
        IO.File.WriteAllLines("ListaPropia.csv", {"Cod;Descripcion;UM;Precio;", "80000/888;Base Propia;Kg;100,00"})
        Dim ventana = Calcula()

        Assert.AreEqual("CalculaPrecio 5.1", ventana.Text)
        Assert.AreEqual("Fcia. Central", ventana.lblNombreFarm.Text)
        Assert.AreEqual("Dirección: San Martín 123", ventana.lblDomiFarma.Text)
        Assert.AreEqual("1.500,00", ventana.txtValor.Text)
        CollectionAssert.AreEqual({"ÁCIDO SALICÍLICO", "ALCOHOL ETÍLICO 96°", "BASE PROPIA", "ÓXIDO DE ZINC", "VASELINA SÓLIDA"}, Descripciones(ventana.dtgProductos))
        Assert.IsEmpty(Dialogos.Mensajes)
    End Sub
End Class
