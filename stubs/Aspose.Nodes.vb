' Stand-in for Aspose.Words (a paid library, not to be used): the node tree. A small working
' replacement with only the members the program calls; each node wraps an element of the
' document's WordprocessingML, read and written through DocumentFormat.OpenXml.
Imports DocumentFormat.OpenXml
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Aspose.Words
    Public Enum NodeType
        Any = 0
        Document = 1
        Section = 2
        Body = 3
        HeaderFooter = 4
        Table = 5
        Row = 6
        Cell = 7
        Paragraph = 8
        Run = 21
        FieldStart = 22
        FieldSeparator = 23
        FieldEnd = 24
        Shape = 18
    End Enum

    Public Class Node
        Private ReadOnly ElField As OpenXmlElement
        Private ReadOnly OwnerDoc As Document

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            ElField = El
            OwnerDoc = Doc
        End Sub

        ''' <summary>The WordprocessingML element this node stands for.</summary>
        Friend Overridable ReadOnly Property El As OpenXmlElement
            Get
                Return ElField
            End Get
        End Property

        Public Overridable ReadOnly Property Document As Document
            Get
                Return OwnerDoc
            End Get
        End Property

        Public Overridable ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Any
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        Public ReadOnly Property ParentNode As Node
            Get
                Return Wrap(El.Parent, OwnerDoc)
            End Get
        End Property

        ''' <summary>The node's text: paragraph ends as vbCr, manual line breaks as vbVerticalTab, page breaks as vbFormFeed, tabs as vbTab.</summary>
        Public Overridable Function GetText() As String
            Return Node.TextOf(El)
        End Function

        Public Sub Remove()
            El.Remove()
        End Sub

        Friend Shared Function TextOf(ByVal E As OpenXmlElement) As String
            Dim Sb As New System.Text.StringBuilder
            AppendText(E, Sb)
            Return Sb.ToString
        End Function

        Private Shared Sub AppendText(ByVal E As OpenXmlElement, ByVal Sb As System.Text.StringBuilder)
            If TypeOf E Is W.Text Then
                Sb.Append(E.InnerText)
            ElseIf TypeOf E Is W.TabChar Then
                Sb.Append(vbTab)
            ElseIf TypeOf E Is W.Break Then
                Dim B As W.Break = E
                Sb.Append(If(B.Type IsNot Nothing AndAlso B.Type.Value = W.BreakValues.Page, vbFormFeed, vbVerticalTab))
            ElseIf TypeOf E Is W.DeletedText OrElse TypeOf E Is W.FieldCode Then
            Else
                For Each C In E.ChildElements
                    AppendText(C, Sb)
                Next
                If TypeOf E Is W.Paragraph Then Sb.Append(vbCr)
            End If
        End Sub

        ''' <summary>Gives the stand-in node for an element: Paragraph, Run, Shape, Table, HeaderFooter or Body.</summary>
        Friend Shared Function Wrap(ByVal E As OpenXmlElement, ByVal Doc As Document) As Node
            If E Is Nothing Then Return Nothing
            If TypeOf E Is W.Paragraph Then Return New Paragraph(E, Doc)
            If TypeOf E Is W.Run Then Return New Run(E, Doc)
            If Drawing.Shape.IsShapeElement(E) Then Return New Drawing.Shape(E, Doc)
            If TypeOf E Is W.Table Then Return New Tables.Table(E, Doc)
            If TypeOf E Is W.Header OrElse TypeOf E Is W.Footer Then Return New HeaderFooter(E, Doc)
            If TypeOf E Is W.Body Then Return New Body(E, Doc)
            If TypeOf E Is W.Document Then Return Doc
            Return New CompositeNode(E, Doc)
        End Function

        Friend Shared Function Matches(ByVal E As OpenXmlElement, ByVal T As NodeType) As Boolean
            Select Case T
                Case NodeType.Any : Return True
                Case NodeType.Paragraph : Return TypeOf E Is W.Paragraph
                Case NodeType.Run : Return TypeOf E Is W.Run
                Case NodeType.Table : Return TypeOf E Is W.Table
                Case NodeType.Row : Return TypeOf E Is W.TableRow
                Case NodeType.Cell : Return TypeOf E Is W.TableCell
                Case NodeType.Shape : Return Drawing.Shape.IsShapeElement(E)
                Case NodeType.HeaderFooter : Return TypeOf E Is W.Header OrElse TypeOf E Is W.Footer
                Case Else : Return False
            End Select
        End Function
    End Class

    Public Class CompositeNode
        Inherits Node

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        ''' <summary>Child nodes of the type; deep searches the whole subtree (a shape's inner content included).</summary>
        Public Overridable Function GetChildNodes(ByVal NodeType As NodeType, ByVal IsDeep As Boolean) As NodeCollection
            Dim L As New List(Of Node)
            For Each E In If(IsDeep, El.Descendants(), El.ChildElements)
                If Matches(E, NodeType) Then L.Add(Wrap(E, Document))
            Next
            Return New NodeCollection(L)
        End Function

        Public ReadOnly Property ChildNodes As NodeCollection
            Get
                Return GetChildNodes(NodeType.Any, False)
            End Get
        End Property

        Public ReadOnly Property FirstChild As Node
            Get
                Return Wrap(El.FirstChild, Document)
            End Get
        End Property

        Public ReadOnly Property LastChild As Node
            Get
                Return Wrap(El.LastChild, Document)
            End Get
        End Property

        ''' <summary>Appends a child; a new shape comes with its run and w:pict, and pictures in it get their image part in the part this node is in.</summary>
        Public Function AppendChild(ByVal NewChild As Node) As Node
            Dim E = Drawing.Shape.Outer(NewChild.El)
            El.AppendChild(E)
            Drawing.Shape.PlaceImages(E, Document)
            Return NewChild
        End Function
    End Class

    ''' <summary>A list of items fixed when it is handed out, as NodeCollection and FieldCollection are.</summary>
    Public Class ItemList(Of T)
        Implements IEnumerable(Of T)
        Protected ReadOnly Items As List(Of T)

        Friend Sub New(ByVal Items As List(Of T))
            Me.Items = Items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As T
            Get
                Return Items(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator
        End Function
    End Class

    Public Class NodeCollection
        Inherits ItemList(Of Node)

        Friend Sub New(ByVal Items As List(Of Node))
            MyBase.New(Items)
        End Sub

        Public Function ToArray() As Node()
            Return Items.ToArray
        End Function
    End Class

    Public Class Paragraph
        Inherits CompositeNode

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        Public Sub New(ByVal Doc As Document)
            MyBase.New(New W.Paragraph, Doc)
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Paragraph
            End Get
        End Property

        Public ReadOnly Property Runs As NodeCollection
            Get
                Return GetChildNodes(NodeType.Run, False)
            End Get
        End Property
    End Class

    Public Class Run
        Inherits Node

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Run
            End Get
        End Property

        Public Property Text As String
            Get
                Return GetText()
            End Get
            Set(ByVal value As String)
                Dim R As W.Run = El
                R.RemoveAllChildren(Of W.Text)()
                R.RemoveAllChildren(Of W.Break)()
                R.RemoveAllChildren(Of W.TabChar)()
                ' Tabs and line/page breaks in the text stay tabs and breaks, as Range.Text shows them.
                For Each Piece In System.Text.RegularExpressions.Regex.Split(value, "([\t\v\f])")
                    If Piece = vbTab Then R.AppendChild(New W.TabChar) Else If Piece = vbVerticalTab Then R.AppendChild(New W.Break) Else If Piece = vbFormFeed Then R.AppendChild(New W.Break With {.Type = W.BreakValues.Page}) Else If Piece <> "" Then R.AppendChild(New W.Text(Piece) With {.Space = SpaceProcessingModeValues.Preserve})
                Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Function() CType(El, W.Run).GetFirstChild(Of W.RunProperties), Function() CType(El, W.Run).PrependChild(New W.RunProperties))
            End Get
        End Property
    End Class

    Public Class Body
        Inherits CompositeNode

        Friend Sub New(ByVal El As OpenXmlElement, ByVal Doc As Document)
            MyBase.New(El, Doc)
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Body
            End Get
        End Property

        Public ReadOnly Property Paragraphs As NodeCollection
            Get
                Return GetChildNodes(NodeType.Paragraph, False)
            End Get
        End Property
    End Class

    ''' <summary>A text range: a node's text, and find/replace over it.</summary>
    Public Class Range
        Private ReadOnly Owner As Node

        Friend Sub New(ByVal Owner As Node)
            Me.Owner = Owner
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return Owner.GetText()
            End Get
        End Property

        ''' <summary>Replaces plain text; returns the number of replacements.</summary>
        Public Function Replace(ByVal Pattern As String, ByVal Replacement As String, ByVal IsMatchCase As Boolean, ByVal IsMatchWholeWord As Boolean) As Integer
            ' In the pattern &l stands for a manual line break and &m for a page break, as in the replacement.
            Dim Rx As String = System.Text.RegularExpressions.Regex.Escape(Pattern.Replace("&l", vbVerticalTab).Replace("&m", vbFormFeed))
            If IsMatchWholeWord Then Rx = "\b" & Rx & "\b"
            Return Replace(New System.Text.RegularExpressions.Regex(Rx, If(IsMatchCase, System.Text.RegularExpressions.RegexOptions.None, System.Text.RegularExpressions.RegexOptions.IgnoreCase)), Replacement.Replace("$", "$$"))
        End Function

        ''' <summary>Replaces regular-expression matches paragraph by paragraph; the replaced text keeps the format of the run where the match starts.</summary>
        Public Function Replace(ByVal Pattern As System.Text.RegularExpressions.Regex, ByVal Replacement As String) As Integer
            Dim N As Integer = 0
            ' In the replacement &p starts a new paragraph, &l is a line break and &m a page break.
            Replacement = Replacement.Replace("&p", vbCr).Replace("&l", vbVerticalTab).Replace("&m", vbFormFeed)
            Dim Paras As IEnumerable(Of W.Paragraph) = If(TypeOf Owner.El Is W.Paragraph, {CType(Owner.El, W.Paragraph)}, Owner.El.Descendants(Of W.Paragraph)().ToList)
            For Each P In Paras
                ' A run that holds a text box is left out: the box's paragraphs are searched as paragraphs of their own.
                Dim Runs = P.Descendants(Of W.Run)().Where(Function(R) R.Ancestors(Of W.Paragraph)().First Is P AndAlso Not R.Descendants(Of W.Paragraph)().Any).ToList
                Dim Parts = Runs.Select(Function(R) Node.TextOf(R)).ToList
                Dim Whole As String = String.Concat(Parts)
                Dim Ms = Pattern.Matches(Whole)
                If Ms.Count = 0 Then Continue For
                N += Ms.Count
                ' Rebuild each run's share of the text: a match is written into the run where it starts.
                Dim Starts As New List(Of Integer)
                Dim Pos As Integer = 0
                For Each Pt In Parts
                    Starts.Add(Pos) : Pos += Pt.Length
                Next
                Dim NewText(Runs.Count - 1) As System.Text.StringBuilder
                For I = 0 To Runs.Count - 1
                    NewText(I) = New System.Text.StringBuilder
                Next
                Dim Cur As Integer = 0
                For Each M As System.Text.RegularExpressions.Match In Ms
                    AddSpan(Whole, Starts, NewText, Cur, M.Index)
                    Dim RI As Integer = RunAt(Starts, Parts, M.Index)
                    NewText(RI).Append(M.Result(Replacement))
                    Cur = M.Index + M.Length
                Next
                AddSpan(Whole, Starts, NewText, Cur, Whole.Length)
                For I = 0 To Runs.Count - 1
                    If NewText(I).ToString <> Parts(I) Then SetRunText(Runs(I), NewText(I).ToString)
                Next
            Next
            Return N
        End Function

        Private Shared Function RunAt(ByVal Starts As List(Of Integer), ByVal Parts As List(Of String), ByVal Index As Integer) As Integer
            For I = Starts.Count - 1 To 0 Step -1
                If Starts(I) <= Index AndAlso (Parts(I).Length > 0 OrElse I = 0) Then Return I
            Next
            Return 0
        End Function

        Private Shared Sub AddSpan(ByVal Whole As String, ByVal Starts As List(Of Integer), ByVal NewText() As System.Text.StringBuilder, ByVal FromI As Integer, ByVal ToI As Integer)
            For I = 0 To Starts.Count - 1
                Dim S As Integer = System.Math.Max(FromI, Starts(I))
                Dim E As Integer = System.Math.Min(ToI, If(I + 1 < Starts.Count, Starts(I + 1), Whole.Length))
                If E > S Then NewText(I).Append(Whole.Substring(S, E - S))
            Next
        End Sub

        ''' <summary>Writes text into a run: vbCr (or vbCrLf) starts a new paragraph, vbVerticalTab a line break, vbFormFeed a page break. Returns the run the text ends in.</summary>
        Friend Shared Function SetRunText(ByVal R As W.Run, ByVal S As String) As W.Run
            S = S.Replace(vbCrLf, vbCr)
            For Each C In R.ChildElements.ToList
                If TypeOf C Is W.Text OrElse TypeOf C Is W.Break OrElse TypeOf C Is W.TabChar Then C.Remove()
            Next
            Dim Pieces = System.Text.RegularExpressions.Regex.Split(S, "([\t\v\f\r])")
            Dim Target As W.Run = R
            For Each Piece In Pieces
                Select Case Piece
                    Case "" : Continue For
                    Case vbTab : Target.AppendChild(New W.TabChar)
                    Case vbVerticalTab : Target.AppendChild(New W.Break)
                    Case vbFormFeed : Target.AppendChild(New W.Break With {.Type = W.BreakValues.Page})
                    Case vbCr : Target = SplitParagraphAfter(Target)
                    Case Else : Target.AppendChild(New W.Text(Piece) With {.Space = SpaceProcessingModeValues.Preserve})
                End Select
            Next
            Return Target
        End Function

        ''' <summary>Ends the paragraph after run R; what followed R moves to a new paragraph, which gets an empty run of R's format to write into.</summary>
        Private Shared Function SplitParagraphAfter(ByVal R As W.Run) As W.Run
            Dim P As W.Paragraph = R.Parent
            Dim NewP As New W.Paragraph
            If P.ParagraphProperties IsNot Nothing Then
                NewP.AppendChild(P.ParagraphProperties.CloneNode(True))
                P.ParagraphProperties.RemoveAllChildren(Of W.SectionProperties)()
            End If
            Dim NewR As New W.Run
            If R.RunProperties IsNot Nothing Then NewR.AppendChild(R.RunProperties.CloneNode(True))
            NewP.AppendChild(NewR)
            Dim Nx = R.NextSibling
            While Nx IsNot Nothing
                Dim Nn = Nx.NextSibling
                Nx.Remove() : NewP.AppendChild(Nx)
                Nx = Nn
            End While
            P.InsertAfterSelf(NewP)
            Return NewR
        End Function
    End Class
End Namespace
