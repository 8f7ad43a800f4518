' Stand-in for Aspose.Words (a paid library, not to be used): ParagraphAlignment, ParagraphFormat
' with Alignment, and Paragraph.IsEndOfSection, written exactly as main has them (in
' Aspose.HeaderFooter.vb and Aspose.Content.vb), so that this branch builds alone. Drop this file
' when merging onto main.
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Aspose.Words
    Public Enum ParagraphAlignment
        Left = 0
        Center = 1
        Right = 2
        Justify = 3
        Distributed = 4
    End Enum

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
                Dim V = P.Justification.Val.Value
                If V = W.JustificationValues.Center Then Return ParagraphAlignment.Center
                If V = W.JustificationValues.Right OrElse V = W.JustificationValues.End Then Return ParagraphAlignment.Right
                If V = W.JustificationValues.Both Then Return ParagraphAlignment.Justify
                Return ParagraphAlignment.Left
            End Get
            Set(ByVal value As ParagraphAlignment)
                Dim P = Para
                If P.ParagraphProperties Is Nothing Then P.PrependChild(New W.ParagraphProperties)
                Dim V = {W.JustificationValues.Left, W.JustificationValues.Center, W.JustificationValues.Right, W.JustificationValues.Both}(CInt(value))
                P.ParagraphProperties.Justification = New W.Justification With {.Val = V}
            End Set
        End Property
    End Class
End Namespace
