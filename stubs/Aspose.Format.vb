' Stand-in for Aspose.Words (a paid library, not to be used): paragraph spacing, indent and style,
' a section's nodes, word count and clearing properties, as items 7, 8, 9 and 22 call them (breaks
' and inserting a document: Aspose.Format.Shared.vb). Plain stand-ins: the built-in Title/Subtitle
' styles are added with a simple look (centred, bold title); the word count counts each Chinese
' character and each other run of non-space characters as one word.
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

    Public Enum StyleIdentifier
        Normal = 0
        Title = 62
        Subtitle = 74
    End Enum

    ''' <summary>A paragraph's w:pPr: spacing and line spacing in points, indent in characters, style.</summary>
    Partial Public Class ParagraphFormat
        Private Function FmtProps() As W.ParagraphProperties
            If Para.ParagraphProperties Is Nothing Then Para.PrependChild(New W.ParagraphProperties)
            Return Para.ParagraphProperties
        End Function

        Private Function FmtSpacing() As W.SpacingBetweenLines
            Dim P = FmtProps()
            If P.SpacingBetweenLines Is Nothing Then P.SpacingBetweenLines = New W.SpacingBetweenLines
            Return P.SpacingBetweenLines
        End Function

        Private Function FmtTwips(ByVal S As StringValue) As Double
            Return If(S Is Nothing, 0, Val(S.Value) / 20)
        End Function

        ''' <summary>Points; a value in lines (w:beforeLines), which Word would prefer, is dropped.</summary>
        Public Property SpaceBefore As Double
            Get
                Return If(Para.ParagraphProperties Is Nothing OrElse Para.ParagraphProperties.SpacingBetweenLines Is Nothing, 0, FmtTwips(Para.ParagraphProperties.SpacingBetweenLines.Before))
            End Get
            Set(ByVal value As Double)
                Dim S = FmtSpacing()
                S.Before = CStr(CInt(System.Math.Round(value * 20))) : S.BeforeLines = Nothing : S.BeforeAutoSpacing = Nothing
            End Set
        End Property

        Public Property SpaceAfter As Double
            Get
                Return If(Para.ParagraphProperties Is Nothing OrElse Para.ParagraphProperties.SpacingBetweenLines Is Nothing, 0, FmtTwips(Para.ParagraphProperties.SpacingBetweenLines.After))
            End Get
            Set(ByVal value As Double)
                Dim S = FmtSpacing()
                S.After = CStr(CInt(System.Math.Round(value * 20))) : S.AfterLines = Nothing : S.AfterAutoSpacing = Nothing
            End Set
        End Property

        ''' <summary>Points; with Multiple, 12 points are one line.</summary>
        Public Property LineSpacing As Double
            Get
                Return If(Para.ParagraphProperties Is Nothing OrElse Para.ParagraphProperties.SpacingBetweenLines Is Nothing, 12, FmtTwips(Para.ParagraphProperties.SpacingBetweenLines.Line))
            End Get
            Set(ByVal value As Double)
                FmtSpacing().Line = CStr(CInt(System.Math.Round(value * 20)))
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
                FmtSpacing().LineRule = If(value = LineSpacingRule.Exactly, W.LineSpacingRuleValues.Exact, If(value = LineSpacingRule.AtLeast, W.LineSpacingRuleValues.AtLeast, W.LineSpacingRuleValues.Auto))
            End Set
        End Property

        ''' <summary>Left indent in characters (w:leftChars, hundredths of a character).</summary>
        Public Property CharacterUnitLeftIndent As Double
            Get
                Dim I = If(Para.ParagraphProperties Is Nothing, Nothing, Para.ParagraphProperties.Indentation)
                Return If(I Is Nothing OrElse I.LeftChars Is Nothing, 0, I.LeftChars.Value / 100)
            End Get
            Set(ByVal value As Double)
                Dim P = FmtProps()
                If P.Indentation Is Nothing Then P.Indentation = New W.Indentation
                P.Indentation.LeftChars = CInt(System.Math.Round(value * 100))
            End Set
        End Property

        Public Property StyleIdentifier As StyleIdentifier
            Get
                Dim S = If(Para.ParagraphProperties Is Nothing, Nothing, Para.ParagraphProperties.ParagraphStyleId)
                If S Is Nothing Then Return StyleIdentifier.Normal
                ' Only the style ids Title and Subtitle are recognised, and any other paragraph
                ' style reads as Normal here. Aspose.Words instead gives that style's own
                ' identifier, or User for a custom style.
                If S.Val.Value = "Title" Then Return StyleIdentifier.Title
                If S.Val.Value = "Subtitle" Then Return StyleIdentifier.Subtitle
                Return StyleIdentifier.Normal
            End Get
            Set(ByVal value As StyleIdentifier)
                Dim Id = value.ToString
                EnsureStyle(Id)
                FmtProps().ParagraphStyleId = New W.ParagraphStyleId With {.Val = Id}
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

    Partial Public Class Paragraph
        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(El, Document)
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

    Partial Public Class Document
        ''' <summary>Deep, the nodes of every section, its headers and footers included, as a document's tree holds them in Aspose.Words.</summary>
        Public Overrides Function GetChildNodes(ByVal NodeType As NodeType, ByVal IsDeep As Boolean) As NodeCollection
            If Not IsDeep Then Return MyBase.GetChildNodes(NodeType, False)
            Return New NodeCollection(Sections.SelectMany(Function(S) S.GetChildNodes(NodeType, True)).ToList)
        End Function

        Public ReadOnly Property CustomDocumentProperties As Properties.CustomDocumentProperties
            Get
                Return New Properties.CustomDocumentProperties(Package)
            End Get
        End Property

        ''' <summary>Counts the body's words into BuiltInDocumentProperties.Words.</summary>
        Public Sub UpdateWordCount()
            Dim N = System.Text.RegularExpressions.Regex.Matches(Range.Text, "[\u3001-\u303F\u3400-\u4DBF\u4E00-\u9FFF\uF900-\uFAFF\uFF01-\uFFEF]|[^\s\u3000-\u303F\u3400-\u4DBF\u4E00-\u9FFF\uF900-\uFAFF\uFF01-\uFFEF]+").Count
            ' Only the Words property is written here. Aspose.Words' UpdateWordCount also
            ' refreshes the character and paragraph counts among the built-in properties.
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
