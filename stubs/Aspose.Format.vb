' Stand-in for Aspose.Words (a paid library, not to be used): paragraph format, breaks, inserting
' a document, word count and clearing properties, as items 7, 8, 9, 15 and 22 call them. Plain
' stand-ins: the built-in Title/Subtitle styles are added with a simple look (centred, bold title);
' an inserted document brings its paragraphs, tables, pictures, links and missing styles, but not its
' lists (numbering is dropped), notes, comments or section settings; the word count counts each
' Chinese character and each other run of non-space characters as one word.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing

Namespace Aspose.Words
    Public Enum LineSpacingRule
        AtLeast = 0
        Exactly = 1
        Multiple = 2
    End Enum

    Public Enum ParagraphAlignment
        Left = 0
        Center = 1
        Right = 2
        Justify = 3
        Distributed = 4
    End Enum

    Public Enum StyleIdentifier
        Normal = 0
        Title = 62
        Subtitle = 74
    End Enum

    Public Enum BreakType
        ParagraphBreak = 0
        PageBreak = 1
        ColumnBreak = 2
        SectionBreakContinuous = 3
        SectionBreakNewColumn = 4
        SectionBreakNewPage = 5
        SectionBreakEvenPage = 6
        SectionBreakOddPage = 7
        LineBreak = 8
    End Enum

    Public Enum ImportFormatMode
        UseDestinationStyles = 0
        KeepSourceFormatting = 1
        KeepDifferentStyles = 2
    End Enum

    ''' <summary>A paragraph's w:pPr: spacing and line spacing in points, alignment, indent in characters, style.</summary>
    Public Class ParagraphFormat
        Private ReadOnly Para As W.Paragraph
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal Para As W.Paragraph, ByVal Doc As Document)
            Me.Para = Para
            Me.Doc = Doc
        End Sub

        Private Function Props() As W.ParagraphProperties
            If Para.ParagraphProperties Is Nothing Then Para.PrependChild(New W.ParagraphProperties)
            Return Para.ParagraphProperties
        End Function

        Private Function Spacing() As W.SpacingBetweenLines
            Dim P = Props()
            If P.SpacingBetweenLines Is Nothing Then P.SpacingBetweenLines = New W.SpacingBetweenLines
            Return P.SpacingBetweenLines
        End Function

        Private Function Twips(ByVal S As StringValue) As Double
            Return If(S Is Nothing, 0, Val(S.Value) / 20)
        End Function

        ''' <summary>Points; a value in lines (w:beforeLines), which Word would prefer, is dropped.</summary>
        Public Property SpaceBefore As Double
            Get
                Return If(Para.ParagraphProperties Is Nothing OrElse Para.ParagraphProperties.SpacingBetweenLines Is Nothing, 0, Twips(Para.ParagraphProperties.SpacingBetweenLines.Before))
            End Get
            Set(ByVal value As Double)
                Dim S = Spacing()
                S.Before = CStr(CInt(System.Math.Round(value * 20))) : S.BeforeLines = Nothing : S.BeforeAutoSpacing = Nothing
            End Set
        End Property

        Public Property SpaceAfter As Double
            Get
                Return If(Para.ParagraphProperties Is Nothing OrElse Para.ParagraphProperties.SpacingBetweenLines Is Nothing, 0, Twips(Para.ParagraphProperties.SpacingBetweenLines.After))
            End Get
            Set(ByVal value As Double)
                Dim S = Spacing()
                S.After = CStr(CInt(System.Math.Round(value * 20))) : S.AfterLines = Nothing : S.AfterAutoSpacing = Nothing
            End Set
        End Property

        ''' <summary>Points; with Multiple, 12 points are one line.</summary>
        Public Property LineSpacing As Double
            Get
                Return If(Para.ParagraphProperties Is Nothing OrElse Para.ParagraphProperties.SpacingBetweenLines Is Nothing, 12, Twips(Para.ParagraphProperties.SpacingBetweenLines.Line))
            End Get
            Set(ByVal value As Double)
                Spacing().Line = CStr(CInt(System.Math.Round(value * 20)))
            End Set
        End Property

        Public Property LineSpacingRule As LineSpacingRule
            Get
                Dim S = If(Para.ParagraphProperties Is Nothing, Nothing, Para.ParagraphProperties.SpacingBetweenLines)
                If S Is Nothing OrElse S.LineRule Is Nothing Then Return LineSpacingRule.Multiple
                If S.LineRule.Value = W.LineSpacingRuleValues.Exact Then Return LineSpacingRule.Exactly
                If S.LineRule.Value = W.LineSpacingRuleValues.AtLeast Then Return LineSpacingRule.AtLeast
                Return LineSpacingRule.Multiple
            End Get
            Set(ByVal value As LineSpacingRule)
                Spacing().LineRule = If(value = LineSpacingRule.Exactly, W.LineSpacingRuleValues.Exact, If(value = LineSpacingRule.AtLeast, W.LineSpacingRuleValues.AtLeast, W.LineSpacingRuleValues.Auto))
            End Set
        End Property

        Public Property Alignment As ParagraphAlignment
            Get
                Dim J = If(Para.ParagraphProperties Is Nothing, Nothing, Para.ParagraphProperties.Justification)
                If J Is Nothing OrElse J.Val Is Nothing Then Return ParagraphAlignment.Left
                If J.Val.Value = W.JustificationValues.Both Then Return ParagraphAlignment.Justify
                If J.Val.Value = W.JustificationValues.Center Then Return ParagraphAlignment.Center
                If J.Val.Value = W.JustificationValues.Right Then Return ParagraphAlignment.Right
                If J.Val.Value = W.JustificationValues.Distribute Then Return ParagraphAlignment.Distributed
                Return ParagraphAlignment.Left
            End Get
            Set(ByVal value As ParagraphAlignment)
                Dim V = {W.JustificationValues.Left, W.JustificationValues.Center, W.JustificationValues.Right, W.JustificationValues.Both, W.JustificationValues.Distribute}(CInt(value))
                Props().Justification = New W.Justification With {.Val = V}
            End Set
        End Property

        ''' <summary>Left indent in characters (w:leftChars, hundredths of a character).</summary>
        Public Property CharacterUnitLeftIndent As Double
            Get
                Dim I = If(Para.ParagraphProperties Is Nothing, Nothing, Para.ParagraphProperties.Indentation)
                Return If(I Is Nothing OrElse I.LeftChars Is Nothing, 0, I.LeftChars.Value / 100)
            End Get
            Set(ByVal value As Double)
                Dim P = Props()
                If P.Indentation Is Nothing Then P.Indentation = New W.Indentation
                P.Indentation.LeftChars = CInt(System.Math.Round(value * 100))
            End Set
        End Property

        Public Property StyleIdentifier As StyleIdentifier
            Get
                Dim S = If(Para.ParagraphProperties Is Nothing, Nothing, Para.ParagraphProperties.ParagraphStyleId)
                If S Is Nothing Then Return StyleIdentifier.Normal
                If S.Val.Value = "Title" Then Return StyleIdentifier.Title
                If S.Val.Value = "Subtitle" Then Return StyleIdentifier.Subtitle
                Return StyleIdentifier.Normal
            End Get
            Set(ByVal value As StyleIdentifier)
                Dim Id = value.ToString
                EnsureStyle(Id)
                Props().ParagraphStyleId = New W.ParagraphStyleId With {.Val = Id}
            End Set
        End Property

        ''' <summary>Adds the built-in paragraph style to the styles part when the document lacks it.</summary>
        Private Sub EnsureStyle(ByVal Id As String)
            Dim Main = Doc.MainPart
            Dim Sp = Main.StyleDefinitionsPart
            If Sp Is Nothing Then Sp = Main.AddNewPart(Of StyleDefinitionsPart)()
            If Sp.Styles Is Nothing Then Sp.Styles = New W.Styles
            If Sp.Styles.Elements(Of W.Style).Any(Function(S) S.StyleId IsNot Nothing AndAlso S.StyleId.Value = Id) Then Return
            Dim St As New W.Style(New W.StyleName With {.Val = Id}, New W.BasedOn With {.Val = "Normal"}, New W.NextParagraphStyle With {.Val = "Normal"}, New W.PrimaryStyle) With {.Type = W.StyleValues.Paragraph, .StyleId = Id}
            If Id <> "Normal" Then
                St.Append(New W.StyleParagraphProperties(New W.Justification With {.Val = W.JustificationValues.Center}))
                St.Append(New W.StyleRunProperties(If(Id = "Title", CType(New W.Bold, OpenXmlElement), New W.Italic), New W.FontSize With {.Val = If(Id = "Title", "32", "24")}))
            End If
            Sp.Styles.Append(St)
        End Sub
    End Class

    Partial Public Class Node
        ''' <summary>The nearest enclosing node of the type, or Nothing.</summary>
        Public Function GetAncestor(ByVal AncestorType As NodeType) As CompositeNode
            For Each A In El.Ancestors
                If Matches(A, AncestorType) OrElse (AncestorType = NodeType.Body AndAlso TypeOf A Is W.Body) Then Return TryCast(Wrap(A, Document), CompositeNode)
            Next
            Return Nothing
        End Function
    End Class

    Partial Public Class Paragraph
        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(El, Document)
            End Get
        End Property

        ''' <summary>True for the paragraph that ends a section (it holds the section's w:sectPr, or is the body's last).</summary>
        Public ReadOnly Property IsEndOfSection As Boolean
            Get
                Dim P As W.Paragraph = El
                If P.ParagraphProperties IsNot Nothing AndAlso P.ParagraphProperties.GetFirstChild(Of W.SectionProperties)() IsNot Nothing Then Return True
                Return TypeOf P.Parent Is W.Body AndAlso P.Parent.Elements(Of W.Paragraph)().LastOrDefault Is P
            End Get
        End Property
    End Class

    Partial Public Class Section
        ''' <summary>Nodes of the type in the section: its body and its headers and footers.</summary>
        Public Function GetChildNodes(ByVal NodeType As NodeType, ByVal IsDeep As Boolean) As NodeCollection
            Dim L As New List(Of Node)
            Dim Roots As New List(Of OpenXmlElement)(BlockElements())
            For Each Hf In HeadersFooters
                Roots.Add(Hf.El)
            Next
            For Each R In Roots
                If Matches(R, NodeType) Then L.Add(Wrap(R, Document))
                If IsDeep Then
                    For Each E In R.Descendants
                        If Matches(E, NodeType) Then L.Add(Wrap(E, Document))
                    Next
                End If
            Next
            Return New NodeCollection(L)
        End Function
    End Class

    Partial Public Class DocumentBuilder
        ''' <summary>Paragraph, line, page and section breaks at the cursor.</summary>
        Public Sub InsertBreak(ByVal Type As BreakType)
            Select Case Type
                Case BreakType.ParagraphBreak
                    InsertParagraph()
                Case BreakType.LineBreak, BreakType.PageBreak, BreakType.ColumnBreak
                    Dim R = NewRun()
                    R.AppendChild(If(Type = BreakType.LineBreak, New W.Break, New W.Break With {.Type = If(Type = BreakType.PageBreak, W.BreakValues.Page, W.BreakValues.Column)}))
                    InsertAtCursor(R)
                Case Else
                    ' The paragraph ends at the cursor and closes a new section, a copy of the one
                    ' holding the cursor; the section that follows starts as the break type says.
                    Dim After = CurrentSection.SectPr
                    Dim Done As W.Paragraph = InsertParagraph().El
                    If Done.ParagraphProperties Is Nothing Then Done.PrependChild(New W.ParagraphProperties)
                    Done.ParagraphProperties.AppendChild(After.CloneNode(True))
                    After.RemoveAllChildren(Of W.SectionType)()
                    Dim Kind = If(Type = BreakType.SectionBreakContinuous, W.SectionMarkValues.Continuous, If(Type = BreakType.SectionBreakNewColumn, W.SectionMarkValues.NextColumn, If(Type = BreakType.SectionBreakEvenPage, W.SectionMarkValues.EvenPage, If(Type = BreakType.SectionBreakOddPage, W.SectionMarkValues.OddPage, W.SectionMarkValues.NextPage))))
                    Dim Before = After.ChildElements.FirstOrDefault(Function(C) Not {"headerReference", "footerReference", "footnotePr", "endnotePr"}.Contains(C.LocalName))
                    Dim St As New W.SectionType With {.Val = Kind}
                    If Before Is Nothing Then After.AppendChild(St) Else Before.InsertBeforeSelf(St)
            End Select
        End Sub

        ''' <summary>
        ''' Inserts the source's body at the cursor: before the cursor's paragraph when the cursor is
        ''' at its start, after it when the cursor is at its end or the paragraph is empty, else
        ''' between the two halves of the split paragraph. The cursor ends after the inserted content.
        ''' Returns the first inserted node.
        ''' </summary>
        Public Function InsertDocument(ByVal SrcDoc As Document, ByVal Mode As ImportFormatMode) As Node
            Dim Blocks = SrcDoc.Body.ChildElements.Where(Function(E) Not TypeOf E Is W.SectionProperties).Select(Function(E) E.CloneNode(True)).ToList
            If Blocks.Count = 0 Then Return Nothing
            ImportContent(SrcDoc, Blocks)
            Dim Content = CurPara.ChildElements.Where(Function(E) Not TypeOf E Is W.ParagraphProperties).ToList
            If Content.Count = 0 OrElse CurBefore Is Nothing Then
                Dim Anchor As OpenXmlElement = CurPara
                For Each B In Blocks
                    Anchor = Anchor.InsertAfterSelf(B)
                Next
                Dim Nx = TryCast(Anchor.NextSibling, W.Paragraph)
                If Nx IsNot Nothing Then
                    CurPara = Nx : CurBefore = Nx.Elements.FirstOrDefault(Function(E) Not TypeOf E Is W.ParagraphProperties)
                ElseIf TypeOf Anchor Is W.Paragraph Then
                    CurPara = Anchor : CurBefore = Nothing
                End If
            Else
                If CurBefore IsNot Content(0) Then InsertParagraph()
                For Each B In Blocks
                    CurPara.InsertBeforeSelf(B)
                Next
            End If
            Return Node.Wrap(Blocks(0), Doc)
        End Function

        ''' <summary>Carries over what the blocks refer to: parts (pictures, ...), links, missing styles; drops list numbering and sets new drawing ids.</summary>
        Private Sub ImportContent(ByVal SrcDoc As Document, ByVal Blocks As List(Of OpenXmlElement))
            Const RelNs As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
            Dim Src = SrcDoc.MainPart, Dst = Doc.MainPart
            Dim Map As New Dictionary(Of String, String)
            Dim NextId As UInteger = CUInt(Dst.Document.Descendants(Of DW.DocProperties)().Select(Function(D) CLng(D.Id.Value)).DefaultIfEmpty(0).Max + 1)
            For Each B In Blocks
                For Each E In {B}.Concat(B.Descendants).ToList
                    For Each A In E.GetAttributes.Where(Function(X) X.NamespaceUri = RelNs).ToList
                        If Not Map.ContainsKey(A.Value) Then
                            Dim NewId As String = Nothing
                            Dim H = Src.HyperlinkRelationships.FirstOrDefault(Function(R) R.Id = A.Value)
                            Dim X = Src.ExternalRelationships.FirstOrDefault(Function(R) R.Id = A.Value)
                            If H IsNot Nothing Then
                                NewId = Dst.AddHyperlinkRelationship(H.Uri, H.IsExternal).Id
                            ElseIf X IsNot Nothing Then
                                NewId = Dst.AddExternalRelationship(X.RelationshipType, X.Uri).Id
                            Else
                                Dim Part As OpenXmlPart = Nothing
                                If Src.Parts.Any(Function(P) P.RelationshipId = A.Value) Then Part = Src.GetPartById(A.Value)
                                If Part IsNot Nothing Then NewId = Dst.GetIdOfPart(Dst.AddPart(Part))
                            End If
                            Map(A.Value) = NewId
                        End If
                        If Map(A.Value) IsNot Nothing Then E.SetAttribute(New OpenXmlAttribute(A.Prefix, A.LocalName, A.NamespaceUri, Map(A.Value)))
                    Next
                    If TypeOf E Is DW.DocProperties Then CType(E, DW.DocProperties).Id = NextId : NextId += 1UI
                Next
                For Each N In B.Descendants(Of W.NumberingProperties)().ToList
                    N.Remove()
                Next
                For Each S In B.Descendants(Of W.SectionProperties)().ToList
                    S.Remove()
                Next
            Next
            ' Styles the blocks use and the destination lacks come over with their base styles.
            Dim SrcStyles = If(Src.StyleDefinitionsPart Is Nothing, Nothing, Src.StyleDefinitionsPart.Styles)
            If SrcStyles Is Nothing Then Return
            If Dst.StyleDefinitionsPart Is Nothing Then Dst.AddNewPart(Of StyleDefinitionsPart)()
            If Dst.StyleDefinitionsPart.Styles Is Nothing Then Dst.StyleDefinitionsPart.Styles = New W.Styles
            Dim DstStyles = Dst.StyleDefinitionsPart.Styles
            Dim Want As New Queue(Of String)(Blocks.SelectMany(Function(B) B.Descendants).Where(Function(S) {"pStyle", "rStyle", "tblStyle"}.Contains(S.LocalName)).Select(Function(S) S.GetAttribute("val", S.NamespaceUri).Value))
            While Want.Count > 0
                Dim Id = Want.Dequeue
                If DstStyles.Elements(Of W.Style).Any(Function(S) S.StyleId IsNot Nothing AndAlso S.StyleId.Value = Id) Then Continue While
                Dim Found = SrcStyles.Elements(Of W.Style).FirstOrDefault(Function(S) S.StyleId IsNot Nothing AndAlso S.StyleId.Value = Id)
                If Found Is Nothing Then Continue While
                DstStyles.Append(Found.CloneNode(True))
                If Found.BasedOn IsNot Nothing Then Want.Enqueue(Found.BasedOn.Val.Value)
            End While
        End Sub
    End Class

    Partial Public Class Document
        Public ReadOnly Property CustomDocumentProperties As Properties.CustomDocumentProperties
            Get
                Return New Properties.CustomDocumentProperties(Package)
            End Get
        End Property

        ''' <summary>Counts the body's words into BuiltInDocumentProperties.Words.</summary>
        Public Sub UpdateWordCount()
            Dim N = System.Text.RegularExpressions.Regex.Matches(Range.Text, "[\u3001-\u303F\u3400-\u4DBF\u4E00-\u9FFF\uF900-\uFAFF\uFF01-\uFFEF]|[^\s\u3000-\u303F\u3400-\u4DBF\u4E00-\u9FFF\uF900-\uFAFF\uFF01-\uFFEF]+").Count
            BuiltInDocumentProperties.Words = N
        End Sub
    End Class
End Namespace

Namespace Aspose.Words.Properties
    Partial Public Class BuiltInDocumentProperties
        ''' <summary>Empties the core properties and the extended (app.xml) ones.</summary>
        Public Sub Clear()
            Dim P = Pkg.PackageProperties
            P.Title = Nothing : P.Subject = Nothing : P.Creator = Nothing : P.Keywords = Nothing : P.Description = Nothing
            P.Category = Nothing : P.LastModifiedBy = Nothing : P.ContentStatus = Nothing : P.Identifier = Nothing
            P.Language = Nothing : P.Revision = Nothing : P.Version = Nothing
            P.Created = Nothing : P.Modified = Nothing : P.LastPrinted = Nothing
            Dim Part = Pkg.ExtendedFilePropertiesPart
            If Part IsNot Nothing AndAlso Part.Properties IsNot Nothing Then Part.Properties.RemoveAllChildren()
        End Sub

        Public Property Words As Integer
            Get
                Return CInt(Val(GetApp(Of DocumentFormat.OpenXml.ExtendedProperties.Words)()))
            End Get
            Set(ByVal value As Integer)
                SetApp(Of DocumentFormat.OpenXml.ExtendedProperties.Words)(CStr(value))
            End Set
        End Property
    End Class

    ''' <summary>The custom properties (docProps/custom.xml).</summary>
    Public Class CustomDocumentProperties
        Private ReadOnly Pkg As WordprocessingDocument

        Friend Sub New(ByVal Pkg As WordprocessingDocument)
            Me.Pkg = Pkg
        End Sub

        Public Sub Clear()
            If Pkg.CustomFilePropertiesPart IsNot Nothing Then Pkg.DeletePart(Pkg.CustomFilePropertiesPart)
        End Sub
    End Class
End Namespace
