' Stand-in for Microsoft PowerPoint: the text of a shape (TextFrame, TextRange with its font and
' paragraph format, and the TextFrame2 view of the same text). Paragraphs and lines are the text
' split after each vbCr; nothing is laid out, so the bound sizes are 0.
Namespace Microsoft.Office.Interop.PowerPoint

    Partial Public Class TextFrame
        Friend ReadOnly Tvar As Shape
        ' The whole text of the shape.
        Friend Obsah As String = ""
        Private _textRange As TextRange

        Friend Sub New(tvar As Shape)
            Me.Tvar = tvar
        End Sub

        Public ReadOnly Property TextRange As TextRange
            Get
                If _textRange Is Nothing Then _textRange = New TextRange(Me, Nothing, "", -1, 0)
                Return _textRange
            End Get
        End Property

        ' msoAnchorTop until set.
        Public Property VerticalAnchor As Integer = 1
        Public Property WordWrap As Integer = -1
        Public ReadOnly Property Ruler As New Ruler
    End Class

    Partial Public Class Ruler
        Public ReadOnly Property Levels As New RulerLevels
    End Class

    ' The five outline levels of a ruler.
    Partial Public Class RulerLevels
        Private ReadOnly urovne As New List(Of RulerLevel) From {New RulerLevel, New RulerLevel, New RulerLevel, New RulerLevel, New RulerLevel}

        Default Public ReadOnly Property Item(Index As Integer) As RulerLevel
            Get
                Return urovne(Index - 1)
            End Get
        End Property
    End Class

    Partial Public Class RulerLevel
        Public Property FirstMargin As Single
        Public Property LeftMargin As Single
    End Class

    ' A part of a shape's text: the whole text, or some of its characters, words, lines or
    ' paragraphs, counted within the range it was taken from. A part is the same object each time
    ' it is asked for, so the formats written to it stay.
    Partial Public Class TextRange
        ' The text is shared by every cut and paste.
        Private Shared schranka As String = ""

        Friend ReadOnly Ramec As TextFrame
        Private ReadOnly rodic As TextRange
        ' "C" characters, "W" words, "L" lines, "P" paragraphs, "" the whole text.
        Private ReadOnly druh As String
        ' The first part (1-based, -1 for all of them) and how many parts.
        Private ReadOnly prvni, kolik As Integer
        Private ReadOnly casti As New Dictionary(Of String, TextRange)
        Private _font As Font
        Private _paragraphFormat As ParagraphFormat

        Friend Sub New(ramec As TextFrame, rodic As TextRange, druh As String, prvni As Integer, kolik As Integer)
            Me.Ramec = ramec
            Me.rodic = rodic
            Me.druh = druh
            Me.prvni = prvni
            Me.kolik = kolik
        End Sub

        ' The parts of text s of the given kind, each as {start, length}: a paragraph or line ends
        ' after its vbCr, a word after the spaces behind it.
        Private Shared Function Rozdel(s As String, druh As String) As List(Of Integer())
            Dim vysledek As New List(Of Integer())
            Dim i = 0
            While i < s.Length
                Dim j = i + 1
                Select Case druh
                    Case "P", "L"
                        j = s.IndexOf(vbCr, i) + 1
                        If j = 0 Then j = s.Length
                    Case "W"
                        j = i
                        While j < s.Length AndAlso s(j) <> " "c AndAlso s(j) <> vbCr
                            j += 1
                        End While
                        While j < s.Length AndAlso s(j) = " "c
                            j += 1
                        End While
                        If j < s.Length AndAlso s(j) = vbCr Then j += 1
                End Select
                vysledek.Add({i, j - i})
                i = j
            End While
            Return vysledek
        End Function

        ' Where this part lies in the shape's text: {start, length}.
        Private Function Rozsah() As Integer()
            If rodic Is Nothing Then Return {0, Ramec.Obsah.Length}
            Dim r = rodic.Rozsah()
            If prvni < 0 Then Return r
            Dim c = Rozdel(Ramec.Obsah.Substring(r(0), r(1)), druh)
            If prvni > c.Count Then Return {r(0) + r(1), 0}
            Dim posledni = c(Math.Min(prvni + kolik - 1, c.Count) - 1)
            Return {r(0) + c(prvni - 1)(0), posledni(0) + posledni(1) - c(prvni - 1)(0)}
        End Function

        ' The start (0-based) and length of the part in the shape's text.
        Friend ReadOnly Property Zacatek As Integer
            Get
                Return Rozsah()(0)
            End Get
        End Property

        Friend ReadOnly Property Delka As Integer
            Get
                Return Rozsah()(1)
            End Get
        End Property

        Private Function Cast(druhCasti As String, Start As Integer, Length As Integer) As TextRange
            If Start < 0 Then Length = 0 Else If Length < 0 Then Length = 1
            Dim klic = druhCasti & Start & "," & Length
            If Not casti.ContainsKey(klic) Then casti(klic) = New TextRange(Ramec, Me, druhCasti, Start, Length)
            Return casti(klic)
        End Function

        Public Property Text As String
            Get
                Dim r = Rozsah()
                Return Ramec.Obsah.Substring(r(0), r(1))
            End Get
            Set(value As String)
                Dim r = Rozsah()
                Ramec.Obsah = Ramec.Obsah.Substring(0, r(0)) & value & Ramec.Obsah.Substring(r(0) + r(1))
            End Set
        End Property

        ' The text without the spaces and breaks at its end.
        Public ReadOnly Property TrimText As String
            Get
                Return Text.TrimEnd(" "c, vbCr, vbLf, vbTab, ChrW(11))
            End Get
        End Property

        ' How many parts of its kind the range holds; 1 for a whole text.
        Public ReadOnly Property Count As Integer
            Get
                Return If(druh = "", 1, Rozdel(Text, druh).Count)
            End Get
        End Property

        Public Function Characters(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Cast("C", Start, Length)
        End Function

        Public Function Words(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Cast("W", Start, Length)
        End Function

        Public Function Lines(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Cast("L", Start, Length)
        End Function

        Public Function Paragraphs(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Cast("P", Start, Length)
        End Function

        ' Returns the inserted text.
        Public Function InsertAfter(NewText As String) As TextRange
            Dim konec = Zacatek + Delka
            Ramec.Obsah = Ramec.Obsah.Insert(konec, NewText)
            Return Ramec.TextRange.Characters(konec + 1, NewText.Length)
        End Function

        Public Sub Cut()
            schranka = Text
            Text = ""
        End Sub

        ' The text last cut replaces this range.
        Public Function Paste() As TextRange
            Text = schranka
            Return Me
        End Function

        Public ReadOnly Property BoundWidth As Single
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property BoundHeight As Single
            Get
                Return 0
            End Get
        End Property

        Public Property IndentLevel As Integer = 1

        Public ReadOnly Property Font As Font
            Get
                If _font Is Nothing Then _font = New Font
                Return _font
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                If _paragraphFormat Is Nothing Then _paragraphFormat = New ParagraphFormat
                Return _paragraphFormat
            End Get
        End Property
    End Class

    Partial Public Class Font
        Friend _color As New ColorFormat
        ' What TextRange2's Font2 sets on the same characters.
        Friend Stin As New ShadowFormat
        Friend Vypln As New FillFormat With {._foreColor = _color}
        Friend Proklad As Single
        Friend StylWordArt As Integer

        Public Property Size As Single
        Public Property Name As String = ""
        Public Property Bold As Integer
        Public Property Subscript As Integer
        Public Property Superscript As Integer

        Public ReadOnly Property Color As ColorFormat
            Get
                Return _color
            End Get
        End Property
    End Class

    Partial Public Class ParagraphFormat
        ' ppAlignLeft until set.
        Public Property Alignment As Integer = 1
        Public Property SpaceWithin As Single = 1
        Public Property SpaceAfter As Single
        Public ReadOnly Property Bullet As New BulletFormat
    End Class

    Partial Public Class BulletFormat
        Public Property Visible As Integer
        Public Property Type As Integer
        Public Property StartValue As Integer = 1
        Public Property Character As Integer
        Public Property RelativeSize As Single = 1
        Public ReadOnly Property Font As New Font
    End Class

    Partial Public Class ShadowFormat
        Public Property Visible As Integer
    End Class

    ' The Office view of a shape's text: the same text, with the same font.
    Partial Public Class TextFrame2
        Private ReadOnly ramec As TextFrame

        Friend Sub New(ramec As TextFrame)
            Me.ramec = ramec
        End Sub

        Public ReadOnly Property TextRange As TextRange2
            Get
                Return New TextRange2(ramec.TextRange)
            End Get
        End Property
    End Class

    Partial Public Class TextRange2
        Private ReadOnly rozsah As TextRange

        Friend Sub New(rozsah As TextRange)
            Me.rozsah = rozsah
        End Sub

        Public Property Text As String
            Get
                Return rozsah.Text
            End Get
            Set(value As String)
                rozsah.Text = value
            End Set
        End Property

        Public ReadOnly Property Font As Font2
            Get
                Return New Font2(rozsah.Font)
            End Get
        End Property
    End Class

    Partial Public Class Font2
        Private ReadOnly pismo As Font

        Friend Sub New(pismo As Font)
            Me.pismo = pismo
        End Sub

        Public ReadOnly Property Shadow As ShadowFormat
            Get
                Return pismo.Stin
            End Get
        End Property

        ' The fill of the characters; its fore color is the font color.
        Public ReadOnly Property Fill As FillFormat
            Get
                Return pismo.Vypln
            End Get
        End Property

        Public Property Spacing As Single
            Get
                Return pismo.Proklad
            End Get
            Set(value As Single)
                pismo.Proklad = value
            End Set
        End Property

        Public Property WordArtFormat As Integer
            Get
                Return pismo.StylWordArt
            End Get
            Set(value As Integer)
                pismo.StylWordArt = value
            End Set
        End Property
    End Class

End Namespace
