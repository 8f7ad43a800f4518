' Stand-in for Aspose.Words (a paid library, not to be used): sections, headers and footers, tables
' and shapes. Each section is a w:sectPr (inside the paragraph that ends it, or the body's last one);
' its headers and footers are the parts its header/footer references point to.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

Namespace Aspose.Words
    Public Enum HeaderFooterType
        HeaderEven = 0
        HeaderPrimary = 1
        FooterEven = 2
        FooterPrimary = 3
        HeaderFirst = 4
        FooterFirst = 5
    End Enum

    Public Class SectionCollection
        Implements IEnumerable(Of Section)
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub

        Private Function List() As List(Of Section)
            Dim Body = Doc.Body
            Dim L = Body.Elements(Of W.Paragraph)().Select(Function(P) If(P.ParagraphProperties Is Nothing, Nothing, P.ParagraphProperties.GetFirstChild(Of W.SectionProperties))).Where(Function(S) S IsNot Nothing).ToList
            Dim Last = Body.GetFirstChild(Of W.SectionProperties)()
            ' Reading the sections appends an empty w:sectPr to a body that has none, so even
            ' Count can change the document; in Aspose.Words, reading Sections changes nothing.
            If Last Is Nothing Then Last = Body.AppendChild(New W.SectionProperties)
            L.Add(Last)
            ' Each call builds new Section wrappers, so Sections(0) read twice gives two different
            ' objects, where Aspose.Words gives the same node each time; compare sections by
            ' content, not by reference.
            Return L.Select(Function(S) New Section(S, Doc)).ToList
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Section
            Get
                Return List(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Section) Implements IEnumerable(Of Section).GetEnumerator
            Return List.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator
        End Function
    End Class

    Public Class Section
        Inherits Node

        Friend Sub New(ByVal SectPr As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(SectPr, Doc)
        End Sub

        Friend ReadOnly Property SectPr As W.SectionProperties
            Get
                Return El
            End Get
        End Property

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Section
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(SectPr, Document)
            End Get
        End Property

        Public ReadOnly Property HeadersFooters As HeaderFooterCollection
            Get
                Return New HeaderFooterCollection(Me)
            End Get
        End Property

        ''' <summary>The body paragraphs and tables of this section, in order.</summary>
        Friend Function BlockElements() As List(Of OpenXmlElement)
            Dim Body = Document.Body
            Dim L As New List(Of OpenXmlElement)
            Dim Mine As Boolean = False
            Dim Cur As New List(Of OpenXmlElement)
            For Each E In Body.ChildElements
                If TypeOf E Is W.SectionProperties Then Continue For
                Cur.Add(E)
                Dim S = If(TypeOf E Is W.Paragraph AndAlso CType(E, W.Paragraph).ParagraphProperties IsNot Nothing, CType(E, W.Paragraph).ParagraphProperties.GetFirstChild(Of W.SectionProperties), Nothing)
                If S IsNot Nothing Then
                    If S Is SectPr Then Return Cur
                    Cur = New List(Of OpenXmlElement)
                End If
            Next
            Return Cur
        End Function

        Public Overrides Function GetText() As String
            Return String.Concat(BlockElements.Select(Function(E) TextOf(E)))
        End Function
    End Class

    Public Class HeaderFooter
        Inherits CompositeNode

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.HeaderFooter
            End Get
        End Property

        Public ReadOnly Property IsHeader As Boolean
            Get
                Return TypeOf El Is W.Header
            End Get
        End Property

        Public ReadOnly Property Paragraphs As NodeCollection
            Get
                Return GetChildNodes(NodeType.Paragraph, False)
            End Get
        End Property
    End Class

    ''' <summary>The headers and footers a section's references point to.</summary>
    Public Class HeaderFooterCollection
        Implements IEnumerable(Of HeaderFooter)
        Private ReadOnly Sect As Section

        Friend Sub New(ByVal Sect As Section)
            Me.Sect = Sect
        End Sub

        Friend Shared Function RefType(ByVal T As HeaderFooterType) As W.HeaderFooterValues
            Select Case T
                Case HeaderFooterType.HeaderEven, HeaderFooterType.FooterEven : Return W.HeaderFooterValues.Even
                Case HeaderFooterType.HeaderFirst, HeaderFooterType.FooterFirst : Return W.HeaderFooterValues.First
                Case Else : Return W.HeaderFooterValues.Default
            End Select
        End Function

        Friend Shared Function IsHeaderType(ByVal T As HeaderFooterType) As Boolean
            Return T = HeaderFooterType.HeaderEven OrElse T = HeaderFooterType.HeaderPrimary OrElse T = HeaderFooterType.HeaderFirst
        End Function

        Private Function List() As List(Of HeaderFooter)
            Dim Main = Sect.Document.MainPart
            Dim L As New List(Of HeaderFooter)
            For Each R In Sect.SectPr.ChildElements.OfType(Of W.HeaderFooterReferenceType)()
                Dim Part = Main.GetPartById(R.Id.Value)
                If TypeOf Part Is HeaderPart Then L.Add(New HeaderFooter(CType(Part, HeaderPart).Header, Sect.Document))
                If TypeOf Part Is FooterPart Then L.Add(New HeaderFooter(CType(Part, FooterPart).Footer, Sect.Document))
            Next
            Return L
        End Function

        ''' <summary>The header or footer of that type, or Nothing where the section has none.</summary>
        Default Public ReadOnly Property Item(ByVal T As HeaderFooterType) As HeaderFooter
            Get
                Dim Main = Sect.Document.MainPart
                Dim Want = RefType(T)
                For Each R In Sect.SectPr.ChildElements.OfType(Of W.HeaderFooterReferenceType)()
                    If (TypeOf R Is W.HeaderReference) <> IsHeaderType(T) Then Continue For
                    Dim RT = If(TypeOf R Is W.HeaderReference, CType(R, W.HeaderReference).Type, CType(R, W.FooterReference).Type)
                    If If(RT Is Nothing, W.HeaderFooterValues.Default, RT.Value) <> Want Then Continue For
                    Dim Part = Main.GetPartById(R.Id.Value)
                    Return New HeaderFooter(If(TypeOf Part Is HeaderPart, CType(CType(Part, HeaderPart).Header, OpenXmlElement), CType(Part, FooterPart).Footer), Sect.Document)
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Adds an empty header or footer of that type to the section (a new part and its reference) and returns it.</summary>
        Public Function Add(ByVal T As HeaderFooterType) As HeaderFooter
            Dim Main = Sect.Document.MainPart
            Dim Old = Item(T)
            If Old IsNot Nothing Then Remove(T)
            Dim Ref As W.HeaderFooterReferenceType
            Dim Root As OpenXmlElement
            If IsHeaderType(T) Then
                Dim Part = Main.AddNewPart(Of HeaderPart)()
                Part.Header = New W.Header(New W.Paragraph)
                Root = Part.Header
                Ref = New W.HeaderReference With {.Type = RefType(T), .Id = Main.GetIdOfPart(Part)}
            Else
                Dim Part = Main.AddNewPart(Of FooterPart)()
                Part.Footer = New W.Footer(New W.Paragraph)
                Root = Part.Footer
                Ref = New W.FooterReference With {.Type = RefType(T), .Id = Main.GetIdOfPart(Part)}
            End If
            ' The references lead the section's properties, as the schema orders them.
            Sect.SectPr.PrependChild(Ref)
            Return New HeaderFooter(Root, Sect.Document)
        End Function

        ''' <summary>Drops the section's reference of that type (and its part).</summary>
        Public Sub Remove(ByVal T As HeaderFooterType)
            Dim Main = Sect.Document.MainPart
            Dim Want = RefType(T)
            For Each R In Sect.SectPr.ChildElements.OfType(Of W.HeaderFooterReferenceType)().ToList
                If (TypeOf R Is W.HeaderReference) <> IsHeaderType(T) Then Continue For
                Dim RT = If(TypeOf R Is W.HeaderReference, CType(R, W.HeaderReference).Type, CType(R, W.FooterReference).Type)
                If If(RT Is Nothing, W.HeaderFooterValues.Default, RT.Value) <> Want Then Continue For
                Dim Part = Main.GetPartById(R.Id.Value)
                R.Remove()
                If Not Main.Document.Descendants(Of W.HeaderFooterReferenceType)().Any(Function(X) X.Id.Value = R.Id.Value) Then Main.DeletePart(Part)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of HeaderFooter) Implements IEnumerable(Of HeaderFooter).GetEnumerator
            Return List.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator
        End Function
    End Class
End Namespace

Namespace Aspose.Words.Tables
    Public Class Table
        Inherits CompositeNode

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Table
            End Get
        End Property
    End Class
End Namespace

Namespace Aspose.Words.Drawing
    ''' <summary>A drawing: a DrawingML w:drawing, or a VML shape inside w:pict (watermarks, WordArt, text boxes).</summary>
    Public Class Shape
        Inherits CompositeNode

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        Friend Shared Function IsShapeElement(ByVal E As OpenXmlElement) As Boolean
            Return TypeOf E Is W.Drawing OrElse (E.NamespaceUri = "urn:schemas-microsoft-com:vml" AndAlso (E.LocalName = "shape" OrElse E.LocalName = "rect" OrElse E.LocalName = "roundrect" OrElse E.LocalName = "oval"))
        End Function

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Shape
            End Get
        End Property

        ''' <summary>True for a VML shape that draws text along a path (WordArt, as text watermarks are).</summary>
        Public ReadOnly Property IsWordArt As Boolean
            Get
                Return El.NamespaceUri = "urn:schemas-microsoft-com:vml" AndAlso El.Elements.Any(Function(C) C.LocalName = "textpath")
            End Get
        End Property

        ''' <summary>Stores the picture file as an image part of Host (the main part, a header or a footer); returns its relationship id.</summary>
        Friend Shared Function AddImage(ByVal Host As OpenXmlPart, ByVal FileName As String) As String
            Dim Ext = IO.Path.GetExtension(FileName).ToLower
            Dim Type = If(Ext = ".png", ImagePartType.Png, If(Ext = ".gif", ImagePartType.Gif, If(Ext = ".bmp", ImagePartType.Bmp, If(Ext = ".tif" OrElse Ext = ".tiff", ImagePartType.Tiff, ImagePartType.Jpeg))))
            Dim Part As ImagePart
            If TypeOf Host Is MainDocumentPart Then Part = CType(Host, MainDocumentPart).AddImagePart(Type) Else If TypeOf Host Is HeaderPart Then Part = CType(Host, HeaderPart).AddImagePart(Type) Else Part = CType(Host, FooterPart).AddImagePart(Type)
            Using Fs = IO.File.OpenRead(FileName)
                Part.FeedData(Fs)
            End Using
            Return Host.GetIdOfPart(Part)
        End Function

        ''' <summary>A new inline DrawingML picture of the file, Width x Height in points, its image stored in the part that holds Para.</summary>
        Friend Shared Function NewPicture(ByVal Doc As Document, ByVal Para As OpenXmlElement, ByVal FileName As String, ByVal Width As Double, ByVal Height As Double) As W.Drawing
            Dim Root = Para.Ancestors.Last
            Dim Host As OpenXmlPart = Doc.MainPart
            If TypeOf Root Is W.Header OrElse TypeOf Root Is W.Footer Then Host = CType(Root, OpenXmlPartRootElement).OpenXmlPart
            Dim RelId = AddImage(Host, FileName)
            Dim Cx As Long = CLng(Width * 12700), Cy As Long = CLng(Height * 12700)
            Dim Id As UInteger = CUInt(Doc.MainPart.Document.Descendants(Of DW.DocProperties)().Count + 1 + Doc.MainPart.HeaderParts.Count * 100)
            Dim Name = IO.Path.GetFileName(FileName)
            Return New W.Drawing(New DW.Inline(
                New DW.Extent With {.Cx = Cx, .Cy = Cy},
                New DW.EffectExtent With {.LeftEdge = 0, .TopEdge = 0, .RightEdge = 0, .BottomEdge = 0},
                New DW.DocProperties With {.Id = Id, .Name = "Picture " & Id, .Description = ""},
                New DW.NonVisualGraphicFrameDrawingProperties(New A.GraphicFrameLocks With {.NoChangeAspect = True}),
                New A.Graphic(New A.GraphicData(
                    New PIC.Picture(
                        New PIC.NonVisualPictureProperties(New PIC.NonVisualDrawingProperties With {.Id = 0UI, .Name = Name}, New PIC.NonVisualPictureDrawingProperties),
                        New PIC.BlipFill(New A.Blip With {.Embed = RelId}, New A.Stretch(New A.FillRectangle)),
                        New PIC.ShapeProperties(New A.Transform2D(New A.Offset With {.X = 0, .Y = 0}, New A.Extents With {.Cx = Cx, .Cy = Cy}), New A.PresetGeometry(New A.AdjustValueList) With {.Preset = A.ShapeTypeValues.Rectangle}))
                ) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"})
            ) With {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI})
        End Function

        ''' <summary>True where the shape shows a picture (a DrawingML pic or a VML imagedata).</summary>
        Public ReadOnly Property HasImage As Boolean
            Get
                Return El.Descendants.Any(Function(C) C.LocalName = "blip" OrElse C.LocalName = "imagedata")
            End Get
        End Property
    End Class
End Namespace
