' Stand-in for Aspose.Words (a paid library, not to be used): the members the content deletion and
' replacement jobs call: a page layout collector (pages split as Aspose.Render.vb splits them: a new
' page at each section and after each explicit page break), section removal, the end-of-section
' test of a paragraph, a shape's size, and a section's page numbering.
Imports DocumentFormat.OpenXml
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing

Namespace Aspose.Words.Layout
    ''' <summary>The 1-based page each body node starts and ends on; 0 for a node outside the body (headers, footers).</summary>
    Public Class LayoutCollector
        Private ReadOnly Doc As Document
        Private Map As Dictionary(Of OpenXmlElement, Integer())

        Public Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub

        ''' <summary>Forgets the pages worked out so far (after the document has changed).</summary>
        Public Sub Clear()
            Map = Nothing
        End Sub

        Public Function GetStartPageIndex(ByVal Node As Node) As Integer
            Return PagesOf(Node)(0)
        End Function

        Public Function GetEndPageIndex(ByVal Node As Node) As Integer
            Return PagesOf(Node)(1)
        End Function

        Private Function PagesOf(ByVal Node As Node) As Integer()
            If Map Is Nothing Then Build()
            Dim P As Integer() = Nothing
            If Map.TryGetValue(Node.El, P) Then Return P
            Return {0, 0}
        End Function

        ''' <summary>Walks the sections as Rendering.Pages does: each section opens a page, each page break opens the next.</summary>
        Private Sub Build()
            Map = New Dictionary(Of OpenXmlElement, Integer())
            Dim Page As Integer = 0
            For Each S In Doc.Sections
                Page += 1
                Dim First As Integer = Page
                For Each B In S.BlockElements
                    Walk(B, Page)
                Next
                Map(S.SectPr) = {First, Page}
            Next
        End Sub

        ''' <summary>Records the element's pages and returns the page its last character is on; a page break sits on the page it ends, a paragraph mark after the paragraph's content.</summary>
        Private Function Walk(ByVal E As OpenXmlElement, ByRef Page As Integer) As Integer
            Dim First As Integer = Page, Last As Integer = Page
            If TypeOf E Is W.Break AndAlso CType(E, W.Break).Type IsNot Nothing AndAlso CType(E, W.Break).Type.Value = W.BreakValues.Page Then
                Map(E) = {Page, Page}
                Page += 1
                Return First
            End If
            If Not (TypeOf E Is W.DeletedText OrElse TypeOf E Is W.FieldCode) Then
                For Each C In E.ChildElements
                    Last = Walk(C, Page)
                Next
            End If
            If TypeOf E Is W.Paragraph Then Last = Page
            Map(E) = {First, Last}
            Return Last
        End Function
    End Class
End Namespace

Namespace Aspose.Words
    Partial Public Class Section
        ''' <summary>Removes the section with its content; when it is the last one, the section before it becomes the last (its properties move to the body's end).</summary>
        Public Shadows Sub Remove()
            Dim Blocks = BlockElements()
            Dim Prev As W.SectionProperties = Nothing
            If TypeOf SectPr.Parent Is W.Body Then
                Prev = Document.Body.Elements(Of W.Paragraph)().Where(Function(P) Not Blocks.Contains(P) AndAlso P.ParagraphProperties IsNot Nothing AndAlso P.ParagraphProperties.GetFirstChild(Of W.SectionProperties)() IsNot Nothing).Select(Function(P) P.ParagraphProperties.GetFirstChild(Of W.SectionProperties)()).LastOrDefault
                If Prev Is Nothing Then Blocks.ForEach(Sub(B) B.Remove()) : Return
            End If
            Blocks.ForEach(Sub(B) B.Remove())
            If Prev IsNot Nothing Then
                Prev.Remove()
                SectPr.InsertAfterSelf(Prev)
                SectPr.Remove()
            End If
        End Sub
    End Class

    Partial Public Class Paragraph
        ''' <summary>True for the paragraph that ends a section (it holds the section's properties, or is the body's last).</summary>
        Public ReadOnly Property IsEndOfSection As Boolean
            Get
                Dim P As W.Paragraph = El
                If P.ParagraphProperties IsNot Nothing AndAlso P.ParagraphProperties.GetFirstChild(Of W.SectionProperties)() IsNot Nothing Then Return True
                Return TypeOf P.Parent Is W.Body AndAlso P.Parent.Elements(Of W.Paragraph)().LastOrDefault Is P
            End Get
        End Property
    End Class

    Partial Public Class PageSetup
        Private Function PageNumbers() As W.PageNumberType
            Return SectPr.GetFirstChild(Of W.PageNumberType)()
        End Function

        ''' <summary>True where the section numbers its pages from PageStartingNumber instead of going on from the section before.</summary>
        Public ReadOnly Property RestartPageNumbering As Boolean
            Get
                Dim N = PageNumbers()
                Return N IsNot Nothing AndAlso N.Start IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property PageStartingNumber As Integer
            Get
                Dim N = PageNumbers()
                Return If(N Is Nothing OrElse N.Start Is Nothing, 1, N.Start.Value)
            End Get
        End Property
    End Class
End Namespace

Namespace Aspose.Words.Drawing
    Partial Public Class Shape
        ''' <summary>Width or height in points: a DrawingML extent, or a VML style size.</summary>
        Friend Function SizeOf(ByVal Name As String) As Double
            Dim Ext = El.Descendants(Of DW.Extent)().FirstOrDefault
            If Ext IsNot Nothing Then Return If(Name = "width", Ext.Cx.Value, Ext.Cy.Value) / 12700.0
            Dim Style = El.GetAttributes().FirstOrDefault(Function(A) A.LocalName = "style").Value
            Dim M = System.Text.RegularExpressions.Regex.Match(If(Style, ""), "(?:^|;)\s*" & Name & "\s*:\s*([\d.]+)\s*(pt|px|in|cm|mm)?", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not M.Success Then Return 0
            Dim V = Val(M.Groups(1).Value)
            Select Case M.Groups(2).Value.ToLower
                Case "in" : Return V * 72
                Case "cm" : Return V * 72 / 2.54
                Case "mm" : Return V * 72 / 25.4
                Case "pt" : Return V
                Case Else : Return V * 0.75
            End Select
        End Function
    End Class
End Namespace
