' Stand-in for Aspose.Words (a paid library, not to be used): breaks and whole-document insertion,
' as items 15, 21 and 26 call them. InsertDocument: the source's blocks go in
' before the cursor's paragraph when the cursor is at its start, after it when the cursor is at its
' end or the paragraph is empty, else between the halves of the split paragraph; they bring their
' pictures and other parts, links and missing styles, but not their lists (numbering is dropped),
' notes, comments or section settings.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing

Namespace Aspose.Words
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

    Partial Public Class Node
        ''' <summary>The nearest enclosing node of the type, or Nothing.</summary>
        Public Function GetAncestor(ByVal AncestorType As NodeType) As CompositeNode
            For Each A In El.Ancestors
                If Matches(A, AncestorType) Then Return TryCast(Wrap(A, Document), CompositeNode)
            Next
            Return Nothing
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
End Namespace
