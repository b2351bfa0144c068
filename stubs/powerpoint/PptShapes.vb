' Stand-in for Microsoft PowerPoint: shapes on slides, masters and layouts, as the code reaches them
' late-bound. It keeps what the code writes and gives it back; it computes no layout.
Namespace Microsoft.Office.Interop.PowerPoint

    ' The shapes of one slide, master or custom layout, in z-order (item 1 is at the back).
    Partial Public Class Shapes
        Inherits Polozky(Of Shape)
        ' The slide, master or custom layout that holds these shapes.
        Friend ReadOnly Parent As Object

        Friend Sub New(parent As Object)
            Me.Parent = parent
        End Sub

        ' Appends a new shape of the given type on top, with a unique ID and the name PowerPoint
        ' gives it from its kind and ID ("Picture 3" for ID 4).
        Friend Function Pridej(typ As Integer, nazev As String, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim s As New Shape(Me) With {.Type = typ, .Druh = nazev, .Left = left, .Top = top, .Width = width, .Height = height}
            s.Name = nazev & " " & (s.Id - 1)
            Seznam.Add(s)
            Return s
        End Function

        ' Puts a shape that belonged elsewhere (a copy, an ungrouped shape) at position index.
        Friend Sub Vloz(s As Shape, Optional index As Integer = -1)
            s.Parent = Parent
            s.Kolekce = Me
            Seznam.Insert(If(index < 0, Seznam.Count, index), s)
        End Sub

        Friend Sub Odeber(s As Shape)
            Seznam.Remove(s)
        End Sub

        ' PowerPoint's type codes: msoAutoShape 1, msoGroup 6, msoPicture 13, msoPlaceholder 14,
        ' msoTextBox 17.
        Public Function AddShape(Type As Integer, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Dim s = Pridej(1, If(Type = 1, "Rectangle", If(Type = 9, "Oval", "AutoShape")), Left, Top, Width, Height)
            s.AutoShapeType = Type
            s.Fill.Visible = -1
            s.Line.Visible = -1
            Return s
        End Function

        Public Function AddTextbox(Orientation As Integer, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Return Pridej(17, "TextBox", Left, Top, Width, Height)
        End Function

        ' WordArt: a rectangle holding the text in the given font.
        Public Function AddTextEffect(PresetTextEffect As Integer, Text As String, FontName As String, FontSize As Single, FontBold As Integer, FontItalic As Integer, Left As Single, Top As Single) As Shape
            Dim s = Pridej(1, "Rectangle", Left, Top, 0, 0)
            s.PresetTextEffect = PresetTextEffect
            s.TextFrame.Obsah = Text
            With s.TextFrame.TextRange.Font
                .Name = FontName
                .Size = FontSize
                .Bold = FontBold
            End With
            Return s
        End Function

        ' The file must exist. The image is not read, so the picture's size stays 0 until set.
        Public Function AddPicture(FileName As String, LinkToFile As Integer, SaveWithDocument As Integer, Left As Single, Top As Single) As Shape
            If Not IO.File.Exists(FileName) Then Throw New IO.FileNotFoundException("The picture file was not found.", FileName)
            Return Pridej(13, "Picture", Left, Top, 0, 0)
        End Function

        ' A connector is an AutoShape without a shape type of its own (msoShapeMixed).
        Public Function AddConnector(Type As Integer, BeginX As Single, BeginY As Single, EndX As Single, EndY As Single) As Shape
            Dim s = Pridej(1, "Connector", Math.Min(BeginX, EndX), Math.Min(BeginY, EndY), Math.Abs(EndX - BeginX), Math.Abs(EndY - BeginY))
            s.AutoShapeType = -2
            s.Spojnice = New ConnectorFormat With {.Type = Type}
            s.Line.Visible = -1
            Return s
        End Function

        ' A placeholder of a layout; its position and size stay 0 until set.
        Public Function AddPlaceholder(Type As Integer) As Shape
            Dim s = Pridej(14, "Placeholder", 0, 0, 0, 0)
            s.Zastupce = New PlaceholderFormat
            Return s
        End Function

        Public Sub SelectAll()
            If Seznam.Count > 0 Then Seznam(0).Prezentace.Okno.Oznaceni.Oznac(Seznam, True)
        End Sub
    End Class

    Partial Public Class Shape
        Private Shared posledniId As Integer = 1
        ' The formats the last PickUp took, for Apply.
        Private Shared zvednuty As Shape

        ' The slide, master or custom layout that holds the shape, and its Shapes.
        Friend Parent As Object
        Friend Kolekce As Shapes
        ' The kind the shape's name comes from, e.g. "Picture".
        Friend Druh As String = "Shape"
        Friend Spojnice As ConnectorFormat
        Friend Zastupce As PlaceholderFormat
        ' The shapes of a group, in order.
        Friend Clenove As List(Of Shape)
        Private _fill As FillFormat
        Private _line As LineFormat
        Private _threeD As ThreeDFormat
        Private _reflection As ReflectionFormat
        Private _textFrame As TextFrame
        ' The WordArt style (msoTextEffect1 = 0 ...).
        Friend PresetTextEffect As Integer

        Friend Sub New(kolekce As Shapes)
            Me.Kolekce = kolekce
            If kolekce IsNot Nothing Then Parent = kolekce.Parent
            Id = Threading.Interlocked.Increment(posledniId)
        End Sub

        Friend Sub NoveId()
            Id = Threading.Interlocked.Increment(posledniId)
            Name = Druh & " " & (Id - 1)
        End Sub

        ' The presentation the shape is in.
        Friend ReadOnly Property Prezentace As Presentation
            Get
                If TypeOf Parent Is Slide Then Return DirectCast(Parent, Slide).Parent
                If TypeOf Parent Is Master Then Return DirectCast(Parent, Master).Prezentace
                If TypeOf Parent Is CustomLayout Then Return DirectCast(Parent, CustomLayout).Master.Prezentace
                Return Nothing
            End Get
        End Property

        ' Unique among the shapes; a copied slide keeps its shapes' IDs, as in PowerPoint.
        Public Property Id As Integer
        Public Property Name As String
        Public Property Type As Integer
        ' msoShapeRectangle unless the shape was added as another kind.
        Public Property AutoShapeType As Integer = 1
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Integer = -1

        ' msoTrue for a connector.
        Public ReadOnly Property Connector As Integer
            Get
                Return If(Spojnice Is Nothing, 0, -1)
            End Get
        End Property

        Public ReadOnly Property ConnectorFormat As ConnectorFormat
            Get
                If Spojnice Is Nothing Then Throw New InvalidOperationException("This shape is not a connector.")
                Return Spojnice
            End Get
        End Property

        Public ReadOnly Property PlaceholderFormat As PlaceholderFormat
            Get
                If Zastupce Is Nothing Then Throw New InvalidOperationException("This shape is not a placeholder.")
                Return Zastupce
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                If _textFrame Is Nothing Then _textFrame = New TextFrame(Me)
                Return _textFrame
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return New TextFrame2(TextFrame)
            End Get
        End Property

        Public ReadOnly Property TextEffect As TextEffectFormat
            Get
                Return New TextEffectFormat(Me)
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                If _fill Is Nothing Then _fill = New FillFormat
                Return _fill
            End Get
        End Property

        Public ReadOnly Property Line As LineFormat
            Get
                If _line Is Nothing Then _line = New LineFormat
                Return _line
            End Get
        End Property

        Public ReadOnly Property ThreeD As ThreeDFormat
            Get
                If _threeD Is Nothing Then _threeD = New ThreeDFormat
                Return _threeD
            End Get
        End Property

        Public ReadOnly Property Reflection As ReflectionFormat
            Get
                If _reflection Is Nothing Then _reflection = New ReflectionFormat
                Return _reflection
            End Get
        End Property

        ' The position among the shapes of its slide, 1 at the back.
        Public ReadOnly Property ZOrderPosition As Integer
            Get
                Return Kolekce.Seznam.IndexOf(Me) + 1
            End Get
        End Property

        ' msoBringToFront 0, msoSendToBack 1, msoBringForward 2, msoSendBackward 3.
        Public Sub ZOrder(ZOrderCmd As Integer)
            Dim s = Kolekce.Seznam
            Dim i = s.IndexOf(Me)
            s.RemoveAt(i)
            Select Case ZOrderCmd
                Case 0 : s.Add(Me)
                Case 1 : s.Insert(0, Me)
                Case 2 : s.Insert(Math.Min(i + 1, s.Count), Me)
                Case 3 : s.Insert(Math.Max(i - 1, 0), Me)
                Case Else : s.Insert(i, Me)
            End Select
        End Sub

        Public Sub Delete()
            Kolekce.Odeber(Me)
        End Sub

        ' The copy goes on top, at the same place, with an ID and a name of its own.
        Public Function Duplicate() As ShapeRange
            Dim kopie = Kopirovani.Zkopiruj(Me)
            kopie.NoveId()
            Kolekce.Vloz(kopie)
            Return New ShapeRange({kopie})
        End Function

        ' Replace: msoTrue replaces the selection, msoFalse adds to it.
        Public Sub [Select](Optional Replace As Integer = -1)
            Prezentace.Okno.Oznaceni.Oznac({Me}, Replace <> 0)
        End Sub

        ' PickUp keeps the shape's fill, line and 3-D formats; Apply gives them to another shape.
        Public Sub PickUp()
            zvednuty = Kopirovani.Zkopiruj(Me)
        End Sub

        Public Sub Apply()
            If zvednuty Is Nothing Then Throw New InvalidOperationException("No format has been picked up.")
            _fill = Kopirovani.Zkopiruj(zvednuty._fill)
            _line = Kopirovani.Zkopiruj(zvednuty._line)
            _threeD = Kopirovani.Zkopiruj(zvednuty._threeD)
            _reflection = Kopirovani.Zkopiruj(zvednuty._reflection)
        End Sub
    End Class

    ' Some shapes of one slide, e.g. the selected ones.
    Partial Public Class ShapeRange
        Friend ReadOnly Seznam As List(Of Shape)

        Friend Sub New(tvary As IEnumerable(Of Shape))
            Seznam = tvary.ToList()
        End Sub

        Public Sub [Select]()
            If Seznam.Count > 0 Then Seznam(0).Prezentace.Okno.Oznaceni.Oznac(Seznam, True)
        End Sub

        ' The shapes become one group shape (msoGroup) where the topmost of them was.
        Public Function Group() As Shape
            Dim kolekce = Seznam(0).Kolekce
            Dim poradi = Seznam.OrderBy(Function(s) kolekce.Seznam.IndexOf(s)).ToList()
            Dim misto = kolekce.Seznam.IndexOf(poradi.Last()) - poradi.Count + 1
            For Each s In poradi
                kolekce.Odeber(s)
            Next
            Dim skupina = kolekce.Pridej(6, "Group", poradi.Min(Function(s) s.Left), poradi.Min(Function(s) s.Top), 0, 0)
            skupina.Width = poradi.Max(Function(s) s.Left + s.Width) - skupina.Left
            skupina.Height = poradi.Max(Function(s) s.Top + s.Height) - skupina.Top
            skupina.AutoShapeType = -2
            skupina.Clenove = poradi
            kolekce.Odeber(skupina)
            kolekce.Vloz(skupina, misto)
            Return skupina
        End Function

        ' Each group gives its shapes back in its place.
        Public Function UnGroup() As ShapeRange
            Dim vysledek As New List(Of Shape)
            For Each skupina In Seznam
                If skupina.Clenove Is Nothing Then Throw New InvalidOperationException("This shape is not a group.")
                Dim kolekce = skupina.Kolekce
                Dim misto = kolekce.Seznam.IndexOf(skupina)
                kolekce.Odeber(skupina)
                For Each s In skupina.Clenove
                    kolekce.Vloz(s, misto)
                    misto += 1
                Next
                vysledek.AddRange(skupina.Clenove)
            Next
            Return New ShapeRange(vysledek)
        End Function
    End Class

    Partial Public Class ConnectorFormat
        Private _endConnectedShape As Shape

        ' msoConnectorStraight 1, msoConnectorElbow 2, msoConnectorCurve 3.
        Public Property Type As Integer

        Public ReadOnly Property EndConnectedShape As Shape
            Get
                Return _endConnectedShape
            End Get
        End Property

        ' Only the end's shape is read back.
        Public Sub BeginConnect(ConnectedShape As Shape, ConnectionSite As Integer)
        End Sub

        Public Sub EndConnect(ConnectedShape As Shape, ConnectionSite As Integer)
            _endConnectedShape = ConnectedShape
        End Sub
    End Class

    Partial Public Class PlaceholderFormat
        ' The kind of object the placeholder holds: msoAutoShape (1) while it holds none.
        Public Property ContainedType As Integer = 1
    End Class

    Partial Public Class ColorFormat
        Public Property RGB As Integer
        Public Property SchemeColor As Integer
    End Class

    Partial Public Class FillFormat
        Friend _foreColor As New ColorFormat

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return _foreColor
            End Get
        End Property

        Public Property Visible As Integer

        ' A solid fill in the fore color.
        Public Sub Solid()
            Visible = -1
        End Sub
    End Class

    Partial Public Class LineFormat
        Public ReadOnly Property ForeColor As New ColorFormat
        Public Property Weight As Single
        Public Property Visible As Integer
        Public Property BeginArrowheadStyle As Integer
        Public Property EndArrowheadStyle As Integer
    End Class

    Partial Public Class ThreeDFormat
        Public Property PresetCamera As Integer
        Public Property BevelTopType As Integer

        Public Sub SetPresetCamera(PresetCamera As Integer)
            Me.PresetCamera = PresetCamera
        End Sub
    End Class

    Partial Public Class ReflectionFormat
        Public Property Type As Integer
    End Class

    ' WordArt settings of a shape: its text and font are those of the shape's text.
    Partial Public Class TextEffectFormat
        Private ReadOnly tvar As Shape

        Friend Sub New(tvar As Shape)
            Me.tvar = tvar
        End Sub

        Public Property PresetTextEffect As Integer
            Get
                Return tvar.PresetTextEffect
            End Get
            Set(value As Integer)
                tvar.PresetTextEffect = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return tvar.TextFrame.TextRange.Text
            End Get
            Set(value As String)
                tvar.TextFrame.TextRange.Text = value
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return tvar.TextFrame.TextRange.Font.Size
            End Get
            Set(value As Single)
                tvar.TextFrame.TextRange.Font.Size = value
            End Set
        End Property
    End Class

    ' Copies of shapes and formats, for Duplicate, PickUp and copied slides and layouts: every
    ' field is copied in depth, except the objects around the copied part, which are shared.
    Friend Module Kopirovani
        Private ReadOnly sdilene As Type() = {GetType(Application), GetType(Presentation), GetType(Slides), GetType(Slide), GetType(Shapes), GetType(Master), GetType(CustomLayout)}

        Friend Function Zkopiruj(Of T)(puvodni As T) As T
            Return DirectCast(Zkopiruj(puvodni, New Dictionary(Of Object, Object)(New PodleOdkazu)), T)
        End Function

        Private Function Zkopiruj(o As Object, hotove As Dictionary(Of Object, Object)) As Object
            If o Is Nothing Then Return Nothing
            Dim typ = o.GetType()
            If typ.IsPrimitive OrElse typ.IsEnum OrElse TypeOf o Is String OrElse TypeOf o Is Decimal OrElse TypeOf o Is Date OrElse sdilene.Contains(typ) Then Return o
            Dim kopie As Object = Nothing
            If hotove.TryGetValue(o, kopie) Then Return kopie
            If TypeOf o Is [Delegate] Then
                Dim d = DirectCast(o, [Delegate])
                kopie = If(d.Target Is Nothing, d, [Delegate].CreateDelegate(typ, Zkopiruj(d.Target, hotove), d.Method))
                hotove(o) = kopie
                Return kopie
            End If
            If typ.IsArray Then
                Dim pole = DirectCast(DirectCast(o, Array).Clone(), Array)
                hotove(o) = pole
                For n = 0 To pole.Length - 1
                    Dim indexy(pole.Rank - 1) As Integer, zbytek = n
                    For r = pole.Rank - 1 To 0 Step -1
                        indexy(r) = pole.GetLowerBound(r) + zbytek Mod pole.GetLength(r)
                        zbytek \= pole.GetLength(r)
                    Next
                    pole.SetValue(Zkopiruj(pole.GetValue(indexy), hotove), indexy)
                Next
                Return pole
            End If
            kopie = System.Runtime.Serialization.FormatterServices.GetUninitializedObject(typ)
            hotove(o) = kopie
            Dim t = typ
            While t IsNot Nothing
                For Each f In t.GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.DeclaredOnly)
                    f.SetValue(kopie, Zkopiruj(f.GetValue(o), hotove))
                Next
                t = t.BaseType
            End While
            Return kopie
        End Function

        Private Class PodleOdkazu
            Implements IEqualityComparer(Of Object)

            Public Shadows Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function

            Public Shadows Function GetHashCode(o As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(o)
            End Function
        End Class
    End Module

End Namespace
