' Stand-in for Aspose.Words (a paid library, not to be used): DocumentBuilder, Font and PageSetup,
' written straight into the document's WordprocessingML.
Imports System.IO
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

Namespace Aspose.Words
    Public Enum Underline
        None = 0
        [Single] = 1
        Words = 2
        [Double] = 3
        Dotted = 4
        Thick = 6
        Dash = 7
        DashHeavy = 23
    End Enum

    Public Enum Orientation
        Portrait = 1
        Landscape = 2
    End Enum

    Public Enum PaperSize
        A3 = 0
        A4 = 1
        A5 = 2
        B4 = 3
        B5 = 4
        Executive = 5
        Folio = 6
        Ledger = 7
        Legal = 8
        Letter = 9
        EnvelopeDL = 10
        Quarto = 11
        Statement = 12
        Tabloid = 13
        Paper10x14 = 14
        Paper11x17 = 15
        Custom = 16
    End Enum

    ''' <summary>Character format of a run's properties (or of what a builder writes next).</summary>
    Public Class Font
        Private ReadOnly GetProps As Func(Of W.RunProperties)
        Private ReadOnly MakeProps As Func(Of W.RunProperties)

        Friend Sub New(ByVal GetProps As Func(Of W.RunProperties), ByVal MakeProps As Func(Of W.RunProperties))
            Me.GetProps = GetProps
            Me.MakeProps = MakeProps
        End Sub

        Private Function Props() As W.RunProperties
            Dim P = GetProps()
            If P Is Nothing Then P = MakeProps()
            Return P
        End Function

        ''' <summary>Puts a property element in, replacing one of its kind.</summary>
        Private Sub Put(Of T As OpenXmlElement)(ByVal E As T)
            Dim P = Props()
            P.RemoveAllChildren(Of T)()
            If E IsNot Nothing Then P.AddChild(E)
        End Sub

        Private Function GetOf(Of T As OpenXmlElement)() As T
            Dim P = GetProps()
            Return If(P Is Nothing, Nothing, P.GetFirstChild(Of T)())
        End Function

        Private Shared Function OnOff(ByVal E As W.OnOffType) As Boolean
            Return E IsNot Nothing AndAlso (E.Val Is Nothing OrElse E.Val.Value)
        End Function

        Public Property Name As String
            Get
                Dim F = GetOf(Of W.RunFonts)()
                Return If(F Is Nothing OrElse F.Ascii Is Nothing, "", F.Ascii.Value)
            End Get
            Set(ByVal value As String)
                Put(New W.RunFonts With {.Ascii = value, .HighAnsi = value, .EastAsia = value, .ComplexScript = value})
            End Set
        End Property

        ''' <summary>Size in points (stored in half points).</summary>
        Public Property Size As Double
            Get
                Dim F = GetOf(Of W.FontSize)()
                Return If(F Is Nothing, 10, Val(F.Val.Value) / 2)
            End Get
            Set(ByVal value As Double)
                Put(Of W.FontSize)(New W.FontSize With {.Val = CStr(CInt(System.Math.Round(value * 2)))})
                Put(Of W.FontSizeComplexScript)(New W.FontSizeComplexScript With {.Val = CStr(CInt(System.Math.Round(value * 2)))})
            End Set
        End Property

        Public Property Color As System.Drawing.Color
            Get
                Dim C = GetOf(Of W.Color)()
                If C Is Nothing OrElse C.Val Is Nothing OrElse C.Val.Value = "auto" Then Return System.Drawing.Color.Empty
                Return System.Drawing.Color.FromArgb(&HFF000000 Or Convert.ToInt32(C.Val.Value, 16))
            End Get
            Set(ByVal value As System.Drawing.Color)
                Put(New W.Color With {.Val = If(value.IsEmpty, "auto", value.R.ToString("X2") & value.G.ToString("X2") & value.B.ToString("X2"))})
            End Set
        End Property

        Public Property Bold As Boolean
            Get
                Return OnOff(GetOf(Of W.Bold)())
            End Get
            Set(ByVal value As Boolean)
                Put(If(value, New W.Bold, Nothing))
            End Set
        End Property

        Public Property Italic As Boolean
            Get
                Return OnOff(GetOf(Of W.Italic)())
            End Get
            Set(ByVal value As Boolean)
                Put(If(value, New W.Italic, Nothing))
            End Set
        End Property

        Public Property StrikeThrough As Boolean
            Get
                Return OnOff(GetOf(Of W.Strike)())
            End Get
            Set(ByVal value As Boolean)
                Put(If(value, New W.Strike, Nothing))
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return OnOff(GetOf(Of W.Vanish)())
            End Get
            Set(ByVal value As Boolean)
                Put(If(value, New W.Vanish, Nothing))
            End Set
        End Property

        Public Property Underline As Underline
            Get
                Dim U = GetOf(Of W.Underline)()
                If U Is Nothing OrElse U.Val Is Nothing Then Return Underline.None
                If U.Val.Value = W.UnderlineValues.DashedHeavy Then Return Underline.DashHeavy
                If U.Val.Value = W.UnderlineValues.None Then Return Underline.None
                Return Underline.Single
            End Get
            Set(ByVal value As Underline)
                Select Case value
                    Case Underline.None : Put(Of W.Underline)(Nothing)
                    Case Underline.DashHeavy : Put(New W.Underline With {.Val = W.UnderlineValues.DashedHeavy})
                    Case Underline.Double : Put(New W.Underline With {.Val = W.UnderlineValues.Double})
                    Case Else : Put(New W.Underline With {.Val = W.UnderlineValues.Single})
                End Select
            End Set
        End Property

        Public Sub ClearFormatting()
            Dim P = GetProps()
            If P IsNot Nothing Then P.RemoveAllChildren()
        End Sub
    End Class

    ''' <summary>A section's page settings (w:pgSz, w:pgMar, w:titlePg); measures in points.</summary>
    Public Class PageSetup
        Private ReadOnly SectPr As W.SectionProperties
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal SectPr As W.SectionProperties, ByVal Doc As Document)
            Me.SectPr = SectPr
            Me.Doc = Doc
        End Sub

        Friend Shared ReadOnly PaperPoints As Integer(,) = {{842, 1191}, {595, 842}, {420, 595}, {729, 1032}, {516, 729}, {522, 756}, {612, 936}, {1224, 792}, {612, 1008}, {612, 792}, {312, 624}, {610, 780}, {396, 612}, {792, 1224}, {720, 1008}, {792, 1224}}

        Private Function Size() As W.PageSize
            Dim S = SectPr.GetFirstChild(Of W.PageSize)()
            If S Is Nothing Then S = New W.PageSize With {.Width = 12240UI, .Height = 15840UI} : Place(S)
            Return S
        End Function

        Private Function Margin() As W.PageMargin
            Dim M = SectPr.GetFirstChild(Of W.PageMargin)()
            If M Is Nothing Then M = New W.PageMargin With {.Top = 1440, .Bottom = 1440, .Left = 1440UI, .Right = 1440UI, .Header = 720UI, .Footer = 720UI, .Gutter = 0UI} : Place(M)
            Return M
        End Function

        ''' <summary>Puts a child into the section properties in schema order (after the header/footer references, before the rest).</summary>
        Private Sub Place(ByVal E As OpenXmlElement)
            Dim Order = {"headerReference", "footerReference", "footnotePr", "endnotePr", "type", "pgSz", "pgMar", "paperSrc", "pgBorders", "lnNumType", "pgNumType", "cols", "formProt", "vAlign", "noEndnote", "titlePg", "textDirection", "bidi", "rtlGutter", "docGrid", "printerSettings", "sectPrChange"}
            Dim Mine = Array.IndexOf(Order, E.LocalName)
            Dim After = SectPr.ChildElements.FirstOrDefault(Function(C) Array.IndexOf(Order, C.LocalName) > Mine)
            If After Is Nothing Then SectPr.AppendChild(E) Else After.InsertBeforeSelf(E)
        End Sub

        Public Property PageWidth As Double
            Get
                Return Size.Width.Value / 20.0
            End Get
            Set(ByVal value As Double)
                Size.Width = CUInt(System.Math.Round(value * 20))
            End Set
        End Property

        Public Property PageHeight As Double
            Get
                Return Size.Height.Value / 20.0
            End Get
            Set(ByVal value As Double)
                Size.Height = CUInt(System.Math.Round(value * 20))
            End Set
        End Property

        Public Property LeftMargin As Double
            Get
                Return Margin.Left.Value / 20.0
            End Get
            Set(ByVal value As Double)
                Margin.Left = CUInt(System.Math.Round(value * 20))
            End Set
        End Property

        Public Property RightMargin As Double
            Get
                Return Margin.Right.Value / 20.0
            End Get
            Set(ByVal value As Double)
                Margin.Right = CUInt(System.Math.Round(value * 20))
            End Set
        End Property

        Public Property TopMargin As Double
            Get
                Return Margin.Top.Value / 20.0
            End Get
            Set(ByVal value As Double)
                Margin.Top = CInt(System.Math.Round(value * 20))
            End Set
        End Property

        Public Property BottomMargin As Double
            Get
                Return Margin.Bottom.Value / 20.0
            End Get
            Set(ByVal value As Double)
                Margin.Bottom = CInt(System.Math.Round(value * 20))
            End Set
        End Property

        Public Property Orientation As Orientation
            Get
                Dim S = Size()
                Return If(S.Orient IsNot Nothing AndAlso S.Orient.Value = W.PageOrientationValues.Landscape, Orientation.Landscape, Orientation.Portrait)
            End Get
            Set(ByVal value As Orientation)
                Dim S = Size()
                Dim Wide As Boolean = value = Orientation.Landscape
                If (S.Width.Value > S.Height.Value) <> Wide Then
                    Dim T = S.Width.Value : S.Width = S.Height.Value : S.Height = T
                End If
                S.Orient = If(Wide, W.PageOrientationValues.Landscape, W.PageOrientationValues.Portrait)
            End Set
        End Property

        ''' <summary>The paper whose size matches (either way round), else Custom; setting it keeps the orientation.</summary>
        Public Property PaperSize As PaperSize
            Get
                Dim A = System.Math.Min(PageWidth, PageHeight), B = System.Math.Max(PageWidth, PageHeight)
                For I = 0 To PaperPoints.GetLength(0) - 1
                    If System.Math.Abs(System.Math.Min(PaperPoints(I, 0), PaperPoints(I, 1)) - A) < 2 AndAlso System.Math.Abs(System.Math.Max(PaperPoints(I, 0), PaperPoints(I, 1)) - B) < 2 Then Return CType(I, PaperSize)
                Next
                Return PaperSize.Custom
            End Get
            Set(ByVal value As PaperSize)
                If value = PaperSize.Custom Then Return
                Dim Wide As Boolean = Orientation = Orientation.Landscape
                Dim Wd As Double = PaperPoints(value, 0), Ht As Double = PaperPoints(value, 1)
                If (Wd > Ht) <> Wide Then
                    Dim T = Wd : Wd = Ht : Ht = T
                End If
                PageWidth = Wd : PageHeight = Ht
            End Set
        End Property

        Public Property DifferentFirstPageHeaderFooter As Boolean
            Get
                Dim T = SectPr.GetFirstChild(Of W.TitlePage)()
                Return T IsNot Nothing AndAlso (T.Val Is Nothing OrElse T.Val.Value)
            End Get
            Set(ByVal value As Boolean)
                SectPr.RemoveAllChildren(Of W.TitlePage)()
                If value Then Place(New W.TitlePage)
            End Set
        End Property

        ''' <summary>A document-wide setting (w:evenAndOddHeaders), as in Word.</summary>
        Public Property OddAndEvenPagesHeaderFooter As Boolean
            Get
                Return Doc.Settings.GetFirstChild(Of W.EvenAndOddHeaders)() IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                Dim S = Doc.Settings
                S.RemoveAllChildren(Of W.EvenAndOddHeaders)()
                If value Then S.PrependChild(New W.EvenAndOddHeaders)
            End Set
        End Property
    End Class

    ''' <summary>Writes at a cursor: before a given element of a paragraph, or at the paragraph's end.</summary>
    Public Class DocumentBuilder
        Private ReadOnly Doc As Document
        Friend CurPara As W.Paragraph
        Friend CurBefore As OpenXmlElement
        Private ReadOnly FontProps As New W.RunProperties
        Private FontObj As Font

        Public Sub New(ByVal Doc As Document)
            Me.Doc = Doc
            MoveToDocumentStart()
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return Doc
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                If FontObj Is Nothing Then FontObj = New Font(Function() FontProps, Function() FontProps)
                Return FontObj
            End Get
        End Property

        ''' <summary>The section holding the cursor.</summary>
        Public ReadOnly Property CurrentSection As Section
            Get
                For Each S In Doc.Sections
                    If S.BlockElements.Contains(TopBlock(CurPara)) Then Return S
                Next
                Return Doc.LastSection
            End Get
        End Property

        Public ReadOnly Property CurrentParagraph As Paragraph
            Get
                Return New Paragraph(CurPara, Doc)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return CurrentSection.PageSetup
            End Get
        End Property

        Private Shared Function TopBlock(ByVal E As OpenXmlElement) As OpenXmlElement
            While E.Parent IsNot Nothing AndAlso Not TypeOf E.Parent Is W.Body
                E = E.Parent
            End While
            Return E
        End Function

        Public Sub MoveToDocumentStart()
            CurPara = Doc.Body.Descendants(Of W.Paragraph)().FirstOrDefault
            If CurPara Is Nothing Then CurPara = Doc.Body.PrependChild(New W.Paragraph)
            CurBefore = CurPara.Elements.FirstOrDefault(Function(E) Not TypeOf E Is W.ParagraphProperties)
        End Sub

        Public Sub MoveToDocumentEnd()
            CurPara = Doc.Body.Elements(Of W.Paragraph)().LastOrDefault
            If CurPara Is Nothing Then
                CurPara = New W.Paragraph
                Dim S = Doc.Body.GetFirstChild(Of W.SectionProperties)()
                If S Is Nothing Then Doc.Body.AppendChild(CurPara) Else S.InsertBeforeSelf(CurPara)
            End If
            CurBefore = Nothing
        End Sub

        ''' <summary>Puts the cursor at the start of the paragraph, or at its end with CharacterIndex -1.</summary>
        Public Sub MoveTo(ByVal Node As Node)
            If TypeOf Node.El Is W.Paragraph Then
                CurPara = Node.El
                CurBefore = CurPara.Elements.FirstOrDefault(Function(E) Not TypeOf E Is W.ParagraphProperties)
            Else
                CurPara = Node.El.Ancestors(Of W.Paragraph)().First
                CurBefore = Node.El
                While CurBefore.Parent IsNot CurPara
                    CurBefore = CurBefore.Parent
                End While
            End If
        End Sub

        Friend Sub InsertAtCursor(ByVal E As OpenXmlElement)
            If CurBefore Is Nothing Then CurPara.AppendChild(E) Else CurBefore.InsertBeforeSelf(E)
        End Sub

        Private Function NewRun() As W.Run
            Dim R As New W.Run
            If FontProps.HasChildren Then R.AppendChild(FontProps.CloneNode(True))
            Return R
        End Function

        Public Function Write(ByVal Text As String) As Run
            Dim R = NewRun()
            InsertAtCursor(R)
            Range.SetRunText(R, Text)
            Return New Run(R, Doc)
        End Function

        ''' <summary>Writes the text and ends the paragraph; the cursor moves into the new paragraph.</summary>
        Public Sub Writeln(Optional ByVal Text As String = "")
            If Text <> "" Then Write(Text)
            InsertParagraph()
        End Sub

        ''' <summary>Ends the current paragraph at the cursor; what follows the cursor moves to a new paragraph.</summary>
        Public Function InsertParagraph() As Paragraph
            Dim NewP As New W.Paragraph
            If CurPara.ParagraphProperties IsNot Nothing Then
                NewP.AppendChild(CurPara.ParagraphProperties.CloneNode(True))
                CurPara.ParagraphProperties.RemoveAllChildren(Of W.SectionProperties)()
            End If
            Dim Nx = CurBefore
            While Nx IsNot Nothing
                Dim Nn = Nx.NextSibling
                Nx.Remove() : NewP.AppendChild(Nx)
                Nx = Nn
            End While
            CurPara.InsertAfterSelf(NewP)
            Dim Done = CurPara
            CurPara = NewP
            CurBefore = NewP.Elements.FirstOrDefault(Function(E) Not TypeOf E Is W.ParagraphProperties)
            Return New Paragraph(Done, Doc)
        End Function

        ''' <summary>Inserts a picture inline at its own size (96 dpi where the file gives none), shrunk to the page's text width.</summary>
        Public Function InsertImage(ByVal FileName As String) As Drawing.Shape
            Dim Wd, Ht As Double
            Using Img = System.Drawing.Image.FromFile(FileName)
                Dim Dpi = If(Img.HorizontalResolution > 1, Img.HorizontalResolution, 96)
                Wd = Img.Width * 72 / Dpi : Ht = Img.Height * 72 / If(Img.VerticalResolution > 1, Img.VerticalResolution, 96)
            End Using
            Dim Ps = PageSetup
            Dim MaxW = Ps.PageWidth - Ps.LeftMargin - Ps.RightMargin
            If Wd > MaxW AndAlso MaxW > 0 Then Ht = Ht * MaxW / Wd : Wd = MaxW
            Return InsertImage(FileName, Wd, Ht)
        End Function

        ''' <summary>Inserts a picture inline, Width x Height in points.</summary>
        Public Function InsertImage(ByVal FileName As String, ByVal Width As Double, ByVal Height As Double) As Drawing.Shape
            Dim Drawing = Words.Drawing.Shape.NewPicture(Doc, CurPara, FileName, Width, Height)
            Dim R = NewRun()
            R.AppendChild(Drawing)
            InsertAtCursor(R)
            Return New Drawing.Shape(Drawing, Doc)
        End Function
    End Class
End Namespace
