' Stand-in for Aspose.Words (a paid library, not to be used): what the header/footer and watermark
' jobs call. The builder moves into a section's header or footer, sets the paragraph alignment and
' inserts a PAGE field; a watermark is a floating VML shape (v:shape with a v:textpath for text, with
' a v:imagedata for a picture) inside w:pict, as Word writes its own watermarks. A picture's file is
' kept in the imagedata's src until the shape lands in a part; the image part is made there.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Aspose.Words
    Public Enum ParagraphAlignment
        Left = 0
        Center = 1
        Right = 2
        Justify = 3
        Distributed = 4
    End Enum

    ''' <summary>A paragraph's format.</summary>
    Public Class ParagraphFormat
        Private ReadOnly Para As W.Paragraph
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal Para As W.Paragraph, ByVal Doc As Document)
            Me.Para = Para
            Me.Doc = Doc
        End Sub

        Public Property Alignment As ParagraphAlignment
            Get
                Dim P = Para.ParagraphProperties
                If P Is Nothing OrElse P.Justification Is Nothing OrElse P.Justification.Val Is Nothing Then Return ParagraphAlignment.Left
                ' Distributed alignment, like any value not matched below, reads as Left in this
                ' stub. Aspose.Words reports Distributed for it.
                Dim V = P.Justification.Val.Value
                If V = W.JustificationValues.Center Then Return ParagraphAlignment.Center
                If V = W.JustificationValues.Right OrElse V = W.JustificationValues.End Then Return ParagraphAlignment.Right
                If V = W.JustificationValues.Both Then Return ParagraphAlignment.Justify
                Return ParagraphAlignment.Left
            End Get
            Set(ByVal value As ParagraphAlignment)
                Dim P = Para
                If P.ParagraphProperties Is Nothing Then P.PrependChild(New W.ParagraphProperties)
                ' The array has four entries, so Distributed (4) throws an
                ' IndexOutOfRangeException here. Aspose.Words sets distributed alignment for it.
                Dim V = {W.JustificationValues.Left, W.JustificationValues.Center, W.JustificationValues.Right, W.JustificationValues.Both}(CInt(value))
                P.ParagraphProperties.Justification = New W.Justification With {.Val = V}
            End Set
        End Property
    End Class

    Partial Public Class DocumentBuilder
        Private HfSection As Section

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(CurPara, Document)
            End Get
        End Property

        ''' <summary>Puts the cursor at the start of the section's body.</summary>
        Public Sub MoveToSection(ByVal SectionIndex As Integer)
            Dim S = Document.Sections(SectionIndex)
            HfSection = S
            For Each B In S.BlockElements
                Dim P = If(TypeOf B Is W.Paragraph, CType(B, W.Paragraph), B.Descendants(Of W.Paragraph)().FirstOrDefault)
                If P IsNot Nothing Then MoveTo(New Paragraph(P, Document)) : Return
            Next
        End Sub

        ''' <summary>Puts the cursor at the start of that header or footer of the current section; one is added where the section has none.</summary>
        Public Sub MoveToHeaderFooter(ByVal HeaderFooterType As HeaderFooterType)
            If CurPara.Ancestors(Of W.Body)().Any() OrElse HfSection Is Nothing Then HfSection = CurrentSection
            Dim Hf = HfSection.HeadersFooters(HeaderFooterType)
            If Hf Is Nothing Then Hf = HfSection.HeadersFooters.Add(HeaderFooterType)
            Dim P = Hf.El.GetFirstChild(Of W.Paragraph)()
            If P Is Nothing Then P = Hf.El.AppendChild(New W.Paragraph)
            MoveTo(New Paragraph(P, Document))
        End Sub

        ''' <summary>Inserts a field (begin, code, separator, result, end) at the cursor; the result is FieldValue.</summary>
        Public Sub InsertField(ByVal FieldCode As String, ByVal FieldValue As String)
            ' This stub returns nothing, whereas Aspose.Words' InsertField returns the Field it
            ' has inserted.
            InsertAtCursor(New W.Run(New W.FieldChar With {.FieldCharType = W.FieldCharValues.Begin}))
            InsertAtCursor(New W.Run(New W.FieldCode(" " & FieldCode & " ") With {.Space = SpaceProcessingModeValues.Preserve}))
            InsertAtCursor(New W.Run(New W.FieldChar With {.FieldCharType = W.FieldCharValues.Separate}))
            Write(FieldValue)
            InsertAtCursor(New W.Run(New W.FieldChar With {.FieldCharType = W.FieldCharValues.End}))
        End Sub

        ''' <summary>Inserts a shape (with its w:pict wrapper) or a run at the cursor.</summary>
        Public Function InsertNode(ByVal Node As Node) As Node
            Dim E = Drawing.Shape.Outer(Node.El)
            InsertAtCursor(E)
            Drawing.Shape.PlaceImages(E, Document)
            Return Node
        End Function
    End Class
End Namespace

Namespace Aspose.Words.Drawing
    Public Enum ShapeType
        Image = 75
        TextPlainText = 136
    End Enum

    Public Enum RelativeHorizontalPosition
        Margin = 0
        Page = 1
        Column = 2
    End Enum

    Public Enum RelativeVerticalPosition
        Margin = 0
        Page = 1
        Paragraph = 2
    End Enum

    Partial Public Class Shape
        Friend Const VmlNs As String = "urn:schemas-microsoft-com:vml"
        Friend Const OfficeNs As String = "urn:schemas-microsoft-com:office:office"
        Friend Const RelNs As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"

        ''' <summary>A new floating VML shape in its own run and w:pict: plain text along a path (with Word's shape type 136), or a picture frame.</summary>
        Public Sub New(ByVal Doc As Document, ByVal ShapeType As ShapeType)
            Me.New(NewVml(ShapeType), Doc)
        End Sub

        Private Shared Function NewVml(ByVal ShapeType As ShapeType) As OpenXmlElement
            Dim Ns = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"" xmlns:v=""" & VmlNs & """ xmlns:o=""" & OfficeNs & """"
            Dim Xml As String
            If ShapeType = ShapeType.TextPlainText Then
                Xml = "<w:r " & Ns & "><w:rPr><w:noProof/></w:rPr><w:pict>" &
                    "<v:shapetype id=""_x0000_t136"" coordsize=""21600,21600"" o:spt=""136"" adj=""10800"" path=""m@7,l@8,m@5,21600l@6,21600e""><v:formulas>" &
                    String.Concat({"sum #0 0 10800", "prod #0 2 1", "sum 21600 0 @1", "sum 0 0 @2", "sum 21600 0 @3", "if @0 @3 0", "if @0 21600 @1", "if @0 0 @2", "if @0 @4 21600", "mid @5 @6", "mid @8 @5", "mid @7 @8", "mid @6 @7", "sum @6 0 @5"}.Select(Function(F) "<v:f eqn=""" & F & """/>")) &
                    "</v:formulas><v:path textpathok=""t"" o:connecttype=""custom"" o:connectlocs=""@9,0;@10,10800;@11,21600;@12,10800"" o:connectangles=""270,180,90,0""/><v:textpath on=""t"" fitshape=""t""/>" &
                    "<v:handles><v:h position=""#0,bottomRight"" xrange=""6629,14971""/></v:handles><o:lock v:ext=""edit"" text=""t"" shapetype=""t""/></v:shapetype>" &
                    "<v:shape type=""#_x0000_t136"" style=""position:absolute;margin-left:0;margin-top:0;width:100pt;height:100pt"" o:allowincell=""f"" stroked=""f""><v:textpath style=""font-family:&quot;&quot;;font-size:1pt"" on=""t"" fitshape=""t"" string=""""/></v:shape></w:pict></w:r>"
            Else
                Xml = "<w:r " & Ns & "><w:rPr><w:noProof/></w:rPr><w:pict><v:shape style=""position:absolute;margin-left:0;margin-top:0;width:100pt;height:100pt"" o:allowincell=""f"" stroked=""f""><v:imagedata/></v:shape></w:pict></w:r>"
            End If
            Return New W.Run(Xml).Descendants.First(Function(E) E.NamespaceUri = VmlNs AndAlso E.LocalName = "shape")
        End Function

        ''' <summary>The element to insert for a shape: its run when it is a new shape not yet placed.</summary>
        Friend Shared Function Outer(ByVal E As OpenXmlElement) As OpenXmlElement
            If Not IsShapeElement(E) Then Return E
            Dim Top = E
            While Top.Parent IsNot Nothing AndAlso (TypeOf Top.Parent Is W.Picture OrElse TypeOf Top.Parent Is W.Run)
                Top = Top.Parent
            End While
            Return If(Top.Parent Is Nothing, Top, E)
        End Function

        ''' <summary>Gives each picture under E that still names its file an image part in the part holding E, and declares VML's prefixes there.</summary>
        Friend Shared Sub PlaceImages(ByVal E As OpenXmlElement, ByVal Doc As Document)
            Dim Root = TryCast(E.Ancestors.LastOrDefault, OpenXmlPartRootElement)
            If Root Is Nothing OrElse Root.OpenXmlPart Is Nothing Then Return
            Dim Prefix = {"v", "o", "r"}, Uri = {VmlNs, OfficeNs, RelNs}
            For I = 0 To 2
                If Root.LookupNamespace(Prefix(I)) Is Nothing Then Root.AddNamespaceDeclaration(Prefix(I), Uri(I))
            Next
            For Each D In E.Descendants.Where(Function(X) X.NamespaceUri = VmlNs AndAlso X.LocalName = "imagedata").ToList
                Dim Src = D.GetAttributes.FirstOrDefault(Function(A) A.LocalName = "src" AndAlso A.NamespaceUri = "")
                If Src.Value Is Nothing Then Continue For
                D.SetAttribute(New OpenXmlAttribute("r", "id", RelNs, AddImage(Root.OpenXmlPart, Src.Value)))
                D.RemoveAttribute("src", "")
            Next
        End Sub

        Public Overrides Function Clone(ByVal IsCloneChildren As Boolean) As Node
            Dim Top = Outer(El)
            If Top Is El Then Return New Shape(El.CloneNode(True), Document)
            Return New Shape(Top.CloneNode(True).Descendants.First(Function(E) IsShapeElement(E)), Document)
        End Function

        ''' <summary>The VML style's entries, in order.</summary>
        Private Function StyleOf() As List(Of KeyValuePair(Of String, String))
            Dim A = El.GetAttributes.FirstOrDefault(Function(X) X.LocalName = "style" AndAlso X.NamespaceUri = "")
            Dim L As New List(Of KeyValuePair(Of String, String))
            For Each Item In If(A.Value, "").Split(";"c)
                Dim I = Item.IndexOf(":"c)
                If I > 0 Then L.Add(New KeyValuePair(Of String, String)(Item.Substring(0, I).Trim, Item.Substring(I + 1).Trim))
            Next
            Return L
        End Function

        Private Function GetStyle(ByVal Key As String) As String
            Return StyleOf.Where(Function(P) P.Key = Key).Select(Function(P) P.Value).FirstOrDefault
        End Function

        Private Sub SetStyle(ByVal Key As String, ByVal Value As String)
            Dim L = StyleOf()
            Dim I = L.FindIndex(Function(P) P.Key = Key)
            If Value Is Nothing Then
                If I >= 0 Then L.RemoveAt(I)
            ElseIf I >= 0 Then
                L(I) = New KeyValuePair(Of String, String)(Key, Value)
            Else
                L.Add(New KeyValuePair(Of String, String)(Key, Value))
            End If
            El.SetAttribute(New OpenXmlAttribute("style", "", String.Join(";", L.Select(Function(P) P.Key & ":" & P.Value))))
        End Sub

        Private Shared Function Pt(ByVal V As Double) As String
            Return System.Math.Round(V, 2).ToString(Globalization.CultureInfo.InvariantCulture) & "pt"
        End Function

        Private Shared Function ToPt(ByVal S As String) As Double
            If S Is Nothing Then Return 0
            Dim V = Val(S)
            If S.EndsWith("in") Then Return V * 72
            If S.EndsWith("cm") Then Return V * 72 / 2.54
            If S.EndsWith("mm") Then Return V * 72 / 25.4
            If S.EndsWith("px") Then Return V * 0.75
            Return V
        End Function

        ''' <summary>True for a VML shape (in w:pict), False for DrawingML.</summary>
        Friend ReadOnly Property IsVml As Boolean
            Get
                Return El.NamespaceUri = VmlNs
            End Get
        End Property

        ''' <summary>A VML shape's size in points, set through its style.</summary>
        Private Sub SetVmlSize(ByVal Key As String, ByVal Value As Double)
            SetStyle(Key, Pt(Value))
        End Sub

        ''' <summary>A VML shape's rotation: degrees clockwise; VML keeps it as 0..359.</summary>
        Private Property VmlRotation As Double
            Get
                Dim V = Val(GetStyle("rotation"))
                Return If(V > 180, V - 360, V)
            End Get
            Set(ByVal value As Double)
                SetStyle("rotation", CStr(((CInt(value) Mod 360) + 360) Mod 360))
            End Set
        End Property

        ''' <summary>The shape's name: the VML id, or the DrawingML drawing's name.</summary>
        Public Property Name As String
            Get
                If TypeOf El Is W.Drawing Then
                    Dim D = El.Descendants(Of DocumentFormat.OpenXml.Drawing.Wordprocessing.DocProperties)().FirstOrDefault
                    Return If(D Is Nothing OrElse D.Name Is Nothing, "", D.Name.Value)
                End If
                Dim A = El.GetAttributes.FirstOrDefault(Function(X) X.LocalName = "id" AndAlso X.NamespaceUri = "")
                Return If(A.Value, "")
            End Get
            Set(ByVal value As String)
                El.SetAttribute(New OpenXmlAttribute("id", "", value))
            End Set
        End Property

        Private Shared Function Hex(ByVal C As System.Drawing.Color) As String
            Return "#" & C.R.ToString("X2") & C.G.ToString("X2") & C.B.ToString("X2")
        End Function

        ''' <summary>
        ''' Write-only in this stub; in Aspose.Words FillColor can also be read back.
        ''' </summary>
        Public WriteOnly Property FillColor As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                El.SetAttribute(New OpenXmlAttribute("fillcolor", "", Hex(value)))
            End Set
        End Property

        ''' <summary>
        ''' Write-only in this stub; in Aspose.Words StrokeColor can also be read back.
        ''' </summary>
        Public WriteOnly Property StrokeColor As System.Drawing.Color
            Set(ByVal value As System.Drawing.Color)
                El.SetAttribute(New OpenXmlAttribute("strokecolor", "", Hex(value)))
            End Set
        End Property

        ''' <summary>
        ''' Write-only in this stub; Aspose.Words also reads the relative horizontal position back.
        ''' </summary>
        Public WriteOnly Property RelativeHorizontalPosition As RelativeHorizontalPosition
            Set(ByVal value As RelativeHorizontalPosition)
                SetStyle("mso-position-horizontal-relative", {"margin", "page", "text"}(CInt(value)))
            End Set
        End Property

        ''' <summary>
        ''' Write-only in this stub; Aspose.Words also reads the relative vertical position back.
        ''' </summary>
        Public WriteOnly Property RelativeVerticalPosition As RelativeVerticalPosition
            Set(ByVal value As RelativeVerticalPosition)
                SetStyle("mso-position-vertical-relative", {"margin", "page", "text"}(CInt(value)))
            End Set
        End Property

        ''' <summary>A VML shape's alignment, wrapping (inline, or floating: position:absolute) and place behind the text (a negative z-index, as Word gives its watermarks).</summary>
        Private Sub SetVmlPlace(ByVal Key As String, ByVal Value As Integer)
            Select Case Key
                Case "mso-position-horizontal" : SetStyle(Key, If(Value = 0, Nothing, {"", "left", "center", "right"}(Value)))
                Case "mso-position-vertical" : SetStyle(Key, If(Value = 0, Nothing, {"", "top", "center", "bottom"}(Value)))
                Case "position" : SetStyle(Key, If(Value = 0, Nothing, "absolute"))
                Case "z-index" : SetStyle(Key, If(Value <> 0, "-251657216", "251659264"))
            End Select
        End Sub

        Public ReadOnly Property TextPath As TextPath
            Get
                Return New TextPath(El.Elements.First(Function(E) E.LocalName = "textpath"))
            End Get
        End Property
    End Class

    ''' <summary>The text of a WordArt shape (v:textpath).</summary>
    Public Class TextPath
        Private ReadOnly El As OpenXmlElement

        Friend Sub New(ByVal El As OpenXmlElement)
            Me.El = El
        End Sub

        Public Property Text As String
            Get
                Dim A = El.GetAttributes.FirstOrDefault(Function(X) X.LocalName = "string")
                Return If(A.Value, "")
            End Get
            Set(ByVal value As String)
                El.SetAttribute(New OpenXmlAttribute("string", "", value))
            End Set
        End Property

        ''' <summary>
        ''' Setting the font rewrites the whole textpath style, so any other entry there is lost and
        ''' font-size goes back to 1pt. In Aspose.Words, FontFamily only changes the font and can
        ''' also be read.
        ''' </summary>
        Public WriteOnly Property FontFamily As String
            Set(ByVal value As String)
                El.SetAttribute(New OpenXmlAttribute("style", "", "font-family:""" & value & """;font-size:1pt"))
            End Set
        End Property
    End Class

End Namespace
