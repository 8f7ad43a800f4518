' Stand-in for Aspose.Words (a paid library, not to be used): the builder's breaks and the insertion
' of a whole document at the cursor, as the merge of item 21 calls them. Not rebuilt: import format
' modes (the source's styles, lists and numbering are not carried over; its text, paragraph and run
' properties, pictures and hyperlinks are), and the source's own last section properties are dropped.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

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

    Partial Public Class DocumentBuilder
        ''' <summary>A paragraph break, a page/column/line break at the cursor, or a section break: the section then ends with the cursor's paragraph and the cursor moves into the new section.</summary>
        Public Sub InsertBreak(ByVal Type As BreakType)
            Select Case Type
                Case BreakType.ParagraphBreak
                    InsertParagraph()
                Case BreakType.PageBreak, BreakType.ColumnBreak, BreakType.LineBreak
                    Dim R = NewRun()
                    Dim B As New W.Break
                    If Type = BreakType.PageBreak Then B.Type = W.BreakValues.Page
                    If Type = BreakType.ColumnBreak Then B.Type = W.BreakValues.Column
                    R.AppendChild(B)
                    InsertAtCursor(R)
                Case Else
                    Dim Sp As W.SectionProperties = CurrentSection.SectPr.CloneNode(True)
                    Dim Ended = CurPara
                    InsertParagraph()
                    Dim NewType As W.SectionMarkValues = W.SectionMarkValues.NextPage
                    If Type = BreakType.SectionBreakContinuous Then NewType = W.SectionMarkValues.Continuous
                    If Type = BreakType.SectionBreakNewColumn Then NewType = W.SectionMarkValues.NextColumn
                    If Type = BreakType.SectionBreakEvenPage Then NewType = W.SectionMarkValues.EvenPage
                    If Type = BreakType.SectionBreakOddPage Then NewType = W.SectionMarkValues.OddPage
                    ' The new section's properties (those that follow the break) say how it starts.
                    Dim Following = CurrentSection.SectPr
                    Following.RemoveAllChildren(Of W.SectionType)()
                    Following.PrependChild(New W.SectionType With {.Val = NewType})
                    If Ended.ParagraphProperties Is Nothing Then Ended.PrependChild(New W.ParagraphProperties)
                    Ended.ParagraphProperties.AppendChild(Sp)
            End Select
        End Sub

        ''' <summary>Inserts the source's body at the cursor: after the cursor's paragraph, which is split first when text follows the cursor. The cursor ends after the inserted content.</summary>
        Public Sub InsertDocument(ByVal Src As Document, ByVal Mode As ImportFormatMode)
            Dim Anchor As OpenXmlElement = CurPara
            If CurBefore IsNot Nothing Then
                InsertParagraph()
                Anchor = CurPara.PreviousSibling
            End If
            While Not TypeOf Anchor.Parent Is W.Body
                Anchor = Anchor.Parent
            End While
            Dim Main = Document.MainPart
            Dim Last As OpenXmlElement = Nothing
            For Each E In Src.Body.ChildElements
                If TypeOf E Is W.SectionProperties Then Continue For
                Dim C = E.CloneNode(True)
                ImportRelationships(Src.MainPart, Main, C)
                Anchor.InsertAfterSelf(C)
                Anchor = C
                Last = C
            Next
            If CurBefore Is Nothing AndAlso TypeOf Last Is W.Paragraph Then CurPara = Last
        End Sub

        ''' <summary>Pictures and other related parts are copied into this document, hyperlink targets added; the element's relationship ids are rewritten to the new ones.</summary>
        Private Shared Sub ImportRelationships(ByVal From As MainDocumentPart, ByVal Into As MainDocumentPart, ByVal E As OpenXmlElement)
            Const RNs As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
            For Each D In E.Descendants.Concat({E}).ToList
                For Each A In D.GetAttributes.Where(Function(X) X.NamespaceUri = RNs).ToList
                    Dim NewId As String = Nothing
                    Dim Hl = From.HyperlinkRelationships.FirstOrDefault(Function(H) H.Id = A.Value)
                    If Hl IsNot Nothing Then
                        NewId = Into.AddHyperlinkRelationship(Hl.Uri, Hl.IsExternal).Id
                    Else
                        Dim P = From.Parts.FirstOrDefault(Function(Pp) Pp.RelationshipId = A.Value)
                        If P.OpenXmlPart IsNot Nothing Then NewId = Into.GetIdOfPart(Into.AddPart(P.OpenXmlPart))
                    End If
                    If NewId IsNot Nothing Then D.SetAttribute(New OpenXmlAttribute(A.Prefix, A.LocalName, A.NamespaceUri, NewId))
                Next
            Next
        End Sub
    End Class
End Namespace
