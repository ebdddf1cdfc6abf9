' STAND-IN for iTextSharp (itextsharp.dll), which the package registry does not serve.
' Only the members that CalculaPrecio's Calcula.vb calls. It lays out what the caller adds, in
' order, and hands the drawing on to PdfPig with TrueType fonts: DejaVu (fonts-dejavu-core) and
' Noto Sans Mono (fonts-noto-mono).
Imports UglyToad.PdfPig.Core
Imports UglyToad.PdfPig.Writer

Namespace text

    Public Class Rectangle
        Friend ReadOnly Ancho, Alto As Single

        Public Sub New(ByVal ancho As Single, ByVal alto As Single)
            Me.Ancho = ancho
            Me.Alto = alto
        End Sub
    End Class

    Public NotInheritable Class PageSize
        Public Shared ReadOnly A4 As New Rectangle(595, 842)
    End Class

    Public Class Font
        Public Enum FontFamily
            COURIER
            HELVETICA
            TIMES_ROMAN
        End Enum

        Public Const NORMAL As Integer = 0
        Public Const BOLD As Integer = 1

        Friend ReadOnly Familia As FontFamily
        Friend ReadOnly Tamanio As Single
        Friend ReadOnly Estilo As Integer

        Public Sub New(ByVal familia As FontFamily, ByVal tamanio As Single, ByVal estilo As Integer)
            Me.Familia = familia
            Me.Tamanio = tamanio
            Me.Estilo = estilo
        End Sub

        'Interlineado de iText: una vez y media el tamanio
        Friend ReadOnly Property Interlineado() As Double
            Get
                Return Tamanio * 1.5
            End Get
        End Property

        'Courier va con NotoSansMono (fonts-noto-mono): PdfPig no puede recortar DejaVuSansMono
        Friend ReadOnly Property Archivo() As String
            Get
                ' Only the bold bit is read, so any other style bit, such as iText's ITALIC (2),
                ' draws as regular in this stub, where iText would draw it.
                Dim negrita As Boolean = (Estilo And BOLD) <> 0
                If Familia = FontFamily.COURIER Then Return "/usr/share/fonts/truetype/noto/NotoSansMono-" & If(negrita, "Bold", "Regular") & ".ttf"
                ' Glyphs come from these font files, which must exist at these paths, instead of
                ' iText's built-in standard fonts that need no file. Their widths differ, so text
                ' wraps at other points than in iText.
                Return "/usr/share/fonts/truetype/dejavu/" & If(Familia = FontFamily.TIMES_ROMAN, "DejaVuSerif", "DejaVuSans") & If(negrita, "-Bold", "") & ".ttf"
            End Get
        End Property
    End Class

    Public NotInheritable Class FontFactory
        Public Const COURIER As String = "Courier"
        Public Const HELVETICA As String = "Helvetica"
        Public Const TIMES_ROMAN As String = "Times-Roman"

        Public Shared Function GetFont(ByVal nombre As String, ByVal tamanio As Single, ByVal estilo As Integer) As Font
            Dim familia As Font.FontFamily = Font.FontFamily.HELVETICA
            If nombre = COURIER Then familia = Font.FontFamily.COURIER
            If nombre = TIMES_ROMAN Then familia = Font.FontFamily.TIMES_ROMAN
            Return New Font(familia, tamanio, estilo)
        End Function
    End Class

    Public Class Phrase
        Friend ReadOnly Texto As String
        Friend ReadOnly Fuente As Font

        Public Sub New(ByVal texto As String, ByVal fuente As Font)
            Me.Texto = texto
            Me.Fuente = fuente
        End Sub
    End Class

    Public Class Paragraph
        Inherits Phrase

        Public Alignment As Integer

        Public Sub New(ByVal texto As String, ByVal fuente As Font)
            MyBase.New(texto, fuente)
        End Sub
    End Class

    Public Class Image
        Friend Bytes() As Byte
        Friend Ancho, Alto As Integer

        ''' <summary>
        ''' Any format System.Drawing can open passes here, but the bytes later go unchanged to
        ''' PdfPig's AddJpeg. iText reads PNG, GIF and other formats itself.
        ''' </summary>
        Public Shared Function GetInstance(ByVal ruta As String) As Image
            Dim img As New Image
            img.Bytes = IO.File.ReadAllBytes(ruta)
            Using bmp = System.Drawing.Image.FromStream(New IO.MemoryStream(img.Bytes))
                img.Ancho = bmp.Width
                img.Alto = bmp.Height
            End Using
            Return img
        End Function
    End Class

    Public Class Document
        Private ReadOnly Tamanio As Rectangle
        Private ReadOnly Izquierda, Derecha, Arriba, Abajo As Single
        Friend Destino As IO.Stream
        Private Constructor As PdfDocumentBuilder
        Private Pagina As PdfPageBuilder
        Private Y As Double
        Private ReadOnly Fuentes As New Dictionary(Of String, PdfDocumentBuilder.AddedFont)
        'Linea en curso: trozos de texto que aun no se dibujaron
        Private ReadOnly Linea As New List(Of Phrase)
        Private AnchoLinea, AltoLinea As Double
        Private Alineacion As Integer

        Public Sub New(ByVal tamanio As Rectangle, ByVal izquierda As Single, ByVal derecha As Single, ByVal arriba As Single, ByVal abajo As Single)
            Me.Tamanio = tamanio
            Me.Izquierda = izquierda
            Me.Derecha = derecha
            Me.Arriba = arriba
            Me.Abajo = abajo
        End Sub

        Private ReadOnly Property AnchoUtil() As Double
            Get
                Return Tamanio.Ancho - Izquierda - Derecha
            End Get
        End Property

        Public Sub Open()
            Constructor = New PdfDocumentBuilder()
            NuevaPagina()
        End Sub

        Private Sub NuevaPagina()
            Pagina = Constructor.AddPage(Tamanio.Ancho, Tamanio.Alto)
            Y = Tamanio.Alto - Arriba
        End Sub

        ''' <summary>
        ''' Nothing checks that Open came first, while iText throws a DocumentException for content
        ''' added to a document that is not open.
        ''' </summary>
        Public Function Add(ByVal frase As Phrase) As Boolean
            Dim parrafo = TryCast(frase, Paragraph)
            If parrafo IsNot Nothing Then
                If Linea.Count > 0 Then CerrarLinea()
                Alineacion = parrafo.Alignment
            End If
            Dim lineas() As String = Partes(frase.Texto)
            For i = 0 To lineas.Length - 1
                If i > 0 Then CerrarLinea()
                AltoLinea = Math.Max(AltoLinea, frase.Fuente.Interlineado)
                For Each palabra In Palabras(lineas(i)).Where(Function(p) p <> "")
                    Dim ancho = Medir(palabra, frase.Fuente)
                    If Linea.Count > 0 AndAlso AnchoLinea + ancho > AnchoUtil Then CerrarLinea() : AltoLinea = frase.Fuente.Interlineado
                    Linea.Add(New Phrase(palabra, frase.Fuente))
                    AnchoLinea += ancho
                Next
            Next
            If parrafo IsNot Nothing Then
                CerrarLinea()
                Alineacion = 0
            End If
            Return True
        End Function

        'AltoLinea ya es el mayor interlineado de los trozos de la linea
        Private Sub CerrarLinea()
            If Y - AltoLinea < Abajo Then NuevaPagina()
            ' Only Alignment 1 (center) moves the line. Right (2) and justified (3), which iText
            ' honours, come out left-aligned here, and table cells treat 3 as left too.
            Dim x As Double = Izquierda + If(Alineacion = 1, (AnchoUtil - AnchoLinea) / 2, 0)
            For Each trozo In Linea
                x += Escribir(trozo.Texto, trozo.Fuente, x, Y - AltoLinea * 0.75)
            Next
            Y -= AltoLinea
            Linea.Clear()
            AnchoLinea = 0
            AltoLinea = 0
        End Sub

        Public Function Add(ByVal tabla As pdf.PdfPTable) As Boolean
            If Linea.Count > 0 Then CerrarLinea()
            Dim total As Double = AnchoUtil * tabla.WidthPercentage / 100
            Dim suma As Double = tabla.Anchos.Sum()
            Dim anchos() As Double = tabla.Anchos.Select(Function(a) total * a / suma).ToArray()
            Dim x0 As Double = Izquierda + (AnchoUtil - total) / 2
            Dim filas = Enumerable.Range(0, CInt(Math.Ceiling(tabla.Celdas.Count / anchos.Length))).
                Select(Function(f) tabla.Celdas.Skip(f * anchos.Length).Take(anchos.Length).ToList()).ToList()
            For f = 0 To filas.Count - 1
                ' A row that does not fit starts a new page whole and is never split, so a row
                ' taller than the page runs past the bottom margin. iText splits such rows by
                ' default.
                If Y - AltoFila(filas(f), anchos) < Abajo AndAlso f >= tabla.HeaderRows Then
                    NuevaPagina()
                    For h = 0 To tabla.HeaderRows - 1
                        DibujarFila(filas(h), anchos, x0)
                    Next
                End If
                DibujarFila(filas(f), anchos, x0)
            Next
            Return True
        End Function

        Private Function AltoFila(ByVal fila As List(Of pdf.PdfPCell), ByVal anchos() As Double) As Double
            Dim alto As Double = 0
            For c = 0 To fila.Count - 1
                If anchos(c) > 0 Then alto = Math.Max(alto, AltoContenido(fila(c), anchos(c) - 2 * fila(c).Padding) + 2 * fila(c).Padding)
            Next
            Return alto
        End Function

        Private Function AltoContenido(ByVal celda As pdf.PdfPCell, ByVal ancho As Double) As Double
            If celda.Imagen IsNot Nothing Then Return ancho * celda.Imagen.Alto / celda.Imagen.Ancho
            If celda.Frase Is Nothing Then Return 0
            Return Partir(celda.Frase, ancho).Count * celda.Frase.Fuente.Interlineado
        End Function

        Private Sub DibujarFila(ByVal fila As List(Of pdf.PdfPCell), ByVal anchos() As Double, ByVal x As Double)
            Dim alto = AltoFila(fila, anchos)
            For c = 0 To fila.Count - 1
                Dim celda = fila(c)
                If anchos(c) > 0 Then
                    If celda.BorderWidth > 0 Then Pagina.DrawRectangle(New PdfPoint(x, Y - alto), anchos(c), alto, celda.BorderWidth)
                    Dim interior As Double = anchos(c) - 2 * celda.Padding
                    If celda.Imagen IsNot Nothing Then
                        Dim altoImagen = AltoContenido(celda, interior)
                        Pagina.AddJpeg(celda.Imagen.Bytes, New PdfRectangle(x + celda.Padding, Y - celda.Padding - altoImagen, x + celda.Padding + interior, Y - celda.Padding))
                    ElseIf celda.Frase IsNot Nothing Then
                        Dim fuente = celda.Frase.Fuente
                        Dim base As Double = Y - celda.Padding
                        For Each renglon In Partir(celda.Frase, interior)
                            Dim libre As Double = interior - Medir(renglon, fuente)
                            Dim sangria As Double = If(celda.HorizontalAlignment = 1, libre / 2, If(celda.HorizontalAlignment = 2, libre, 0))
                            Escribir(renglon, fuente, x + celda.Padding + sangria, base - fuente.Interlineado * 0.75)
                            base -= fuente.Interlineado
                        Next
                    End If
                End If
                x += anchos(c)
            Next
            Y -= alto
        End Sub

        'Renglones de una frase en el ancho dado: corta en vbCr y entre palabras
        Private Function Partir(ByVal frase As Phrase, ByVal ancho As Double) As List(Of String)
            Dim renglones As New List(Of String)
            For Each parte In Partes(frase.Texto)
                Dim renglon As String = ""
                For Each palabra In Palabras(parte)
                    If renglon <> "" AndAlso Medir(renglon & palabra, frase.Fuente) > ancho Then
                        renglones.Add(renglon)
                        renglon = ""
                    End If
                    renglon &= palabra
                Next
                renglones.Add(renglon)
            Next
            Return renglones
        End Function

        'Las partes del texto que separan vbCr o vbLf, y las palabras de una parte con su espacio
        Private Shared Function Partes(ByVal texto As String) As String()
            Return texto.Replace(vbCrLf, vbCr).Split(CChar(vbCr), CChar(vbLf))
        End Function

        Private Shared Function Palabras(ByVal parte As String) As String()
            Return System.Text.RegularExpressions.Regex.Split(parte, "(?<= )")
        End Function

        Private Function Fuente(ByVal f As Font) As PdfDocumentBuilder.AddedFont
            If Not Fuentes.ContainsKey(f.Archivo) Then Fuentes(f.Archivo) = Constructor.AddTrueTypeFont(IO.File.ReadAllBytes(f.Archivo))
            Return Fuentes(f.Archivo)
        End Function

        Private Function Medir(ByVal texto As String, ByVal f As Font) As Double
            Return Ancho(Pagina.MeasureText(texto, f.Tamanio, New PdfPoint(0, 0), Fuente(f)))
        End Function

        Private Function Escribir(ByVal texto As String, ByVal f As Font, ByVal x As Double, ByVal base As Double) As Double
            Return Ancho(Pagina.AddText(texto, f.Tamanio, New PdfPoint(x, base), Fuente(f)))
        End Function

        Private Shared Function Ancho(ByVal letras As IReadOnlyList(Of UglyToad.PdfPig.Content.Letter)) As Double
            Return If(letras.Count = 0, 0, letras.Last().EndBaseLine.X - letras.First().StartBaseLine.X)
        End Function

        Public Sub Close()
            If Linea.Count > 0 Then CerrarLinea()
            Dim bytes() As Byte = Constructor.Build()
            Destino.Write(bytes, 0, bytes.Length)
            Destino.Close()
        End Sub
    End Class

End Namespace
