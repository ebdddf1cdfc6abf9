' STAND-IN for iTextSharp's pdf namespace (see Texto.vb): the writer and the tables that
' CalculaPrecio uses. Document lays the tables out; these classes only hold what the caller sets.
Namespace text.pdf

    Public Class PdfWriter
        Public Shared Function GetInstance(ByVal documento As Document, ByVal destino As IO.Stream) As PdfWriter
            documento.Destino = destino
            Return New PdfWriter
        End Function
    End Class

    Public Class PdfPCell
        Public HorizontalAlignment As Integer = 0
        Public Padding As Single = 2
        Public BorderWidth As Single = 0.5F
        Friend Frase As Phrase
        Friend Imagen As Image

        Public Sub New(ByVal frase As Phrase)
            Me.Frase = frase
        End Sub

        'Celda nueva con el formato de la celda por defecto de la tabla
        Friend Function Copiar() As PdfPCell
            Return CType(MemberwiseClone(), PdfPCell)
        End Function
    End Class

    Public Class PdfPTable
        Public WidthPercentage As Single = 80
        Public HeaderRows As Integer
        Public ReadOnly DefaultCell As New PdfPCell(Nothing)
        Friend Anchos() As Single
        Friend ReadOnly Celdas As New List(Of PdfPCell)

        Public Sub New(ByVal columnas As Integer)
            Anchos = Enumerable.Repeat(1.0F, columnas).ToArray()
        End Sub

        Public Sub SetWidths(ByVal anchos() As Integer)
            Me.Anchos = anchos.Select(Function(a) CSng(a)).ToArray()
        End Sub

        Public Sub AddCell(ByVal celda As PdfPCell)
            Celdas.Add(celda)
        End Sub

        Public Sub AddCell(ByVal texto As String)
            Dim celda = DefaultCell.Copiar()
            celda.Frase = New Phrase(texto, New Font(Font.FontFamily.HELVETICA, 12, Font.NORMAL))
            Celdas.Add(celda)
        End Sub

        Public Sub AddCell(ByVal imagen As Image)
            Dim celda = DefaultCell.Copiar()
            celda.Imagen = imagen
            Celdas.Add(celda)
        End Sub

        'Completa la fila en curso con celdas vacias
        Public Sub CompleteRow()
            While Celdas.Count Mod Anchos.Length <> 0
                AddCell(DefaultCell.Copiar())
            End While
        End Sub
    End Class

End Namespace
