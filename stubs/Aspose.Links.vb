' Stand-in for Aspose.Words (a paid library, not to be used): hyperlinks and the node members the
' hyperlink and mail-merge items (HypersEdit, DCMailMerge, ConvertTextToHyperlink) call: the
' document's hyperlink fields (Range.Fields; a w:hyperlink element or a HYPERLINK field, simple or
' complex within one paragraph), DocumentBuilder.InsertHyperlink, and cloning and
' inserting nodes. Other field types are listed with Type FieldNone and not evaluated.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports AF = Aspose.Words.Fields

Namespace Aspose.Words
    Partial Public Class Node
        Public Overridable Function Clone(ByVal IsCloneChildren As Boolean) As Node
            Return Wrap(El.CloneNode(IsCloneChildren), Document)
        End Function

    End Class

    Partial Public Class CompositeNode
        ''' <summary>
        ''' A RefChild of Nothing throws here, where Aspose appends NewChild at the end. The stub
        ''' never checks that RefChild is a child of this node. A NewChild that is still in a tree
        ''' makes the Open XML SDK throw, where Aspose moves it.
        ''' </summary>
        Public Function InsertBefore(ByVal NewChild As Node, ByVal RefChild As Node) As Node
            RefChild.El.InsertBeforeSelf(NewChild.El)
            Return NewChild
        End Function

        ''' <summary>
        ''' A RefChild of Nothing throws here, where Aspose inserts NewChild as the first child.
        ''' </summary>
        Public Function InsertAfter(ByVal NewChild As Node, ByVal RefChild As Node) As Node
            RefChild.El.InsertAfterSelf(NewChild.El)
            Return NewChild
        End Function
    End Class

    Partial Public Class Range
        ''' <summary>The fields in the range, in document order.</summary>
        Public ReadOnly Property Fields As AF.FieldCollection
            Get
                Dim L As New List(Of AF.Field)
                For Each E In Owner.El.Descendants.ToList
                    If TypeOf E Is W.Hyperlink Then
                        L.Add(New AF.FieldHyperlink({E}.ToList, Owner.Document))
                    ElseIf TypeOf E Is W.SimpleField Then
                        L.Add(AF.Field.Make({E}.ToList, CType(E, W.SimpleField).Instruction.Value, Owner.Document))
                    ElseIf TypeOf E Is W.Run AndAlso E.Elements(Of W.FieldChar).Any(Function(C) C.FieldCharType.Value = W.FieldCharValues.Begin) Then
                        ' A complex field: the runs from its begin to its matching end, nested fields counted.
                        Dim Els As New List(Of OpenXmlElement), Depth As Integer = 0, Code As New System.Text.StringBuilder, InCode As Boolean = True
                        Dim Cur As OpenXmlElement = E
                        Do While Cur IsNot Nothing
                            Els.Add(Cur)
                            For Each C In Cur.Elements(Of W.FieldChar)()
                                If C.FieldCharType.Value = W.FieldCharValues.Begin Then Depth += 1
                                If C.FieldCharType.Value = W.FieldCharValues.End Then Depth -= 1
                                If C.FieldCharType.Value = W.FieldCharValues.Separate AndAlso Depth = 1 Then InCode = False
                            Next
                            If InCode AndAlso Depth = 1 Then Code.Append(String.Concat(Cur.Elements(Of W.FieldCode).Select(Function(C) C.Text)))
                            If Depth = 0 Then Exit Do
                            Cur = Cur.NextSibling
                        Loop
                        ' A complex field whose end is not in the same paragraph is left out,
                        ' while Aspose lists fields that span paragraphs.
                        If Depth = 0 Then L.Add(AF.Field.Make(Els, Code.ToString, Owner.Document))
                    End If
                Next
                Return New AF.FieldCollection(L)
            End Get
        End Property
    End Class

    Partial Public Class DocumentBuilder
        ''' <summary>Writes the text as a hyperlink (w:hyperlink) to the address, or to the bookmark of that name.</summary>
        Public Function InsertHyperlink(ByVal DisplayText As String, ByVal UrlOrBookmark As String, ByVal IsBookmark As Boolean) As AF.Field
            ' Writes a w:hyperlink element, where Aspose inserts a HYPERLINK field with start,
            ' separator and end nodes.
            Dim H As New W.Hyperlink
            If IsBookmark Then
                H.Anchor = UrlOrBookmark
            Else
                Dim Host As OpenXmlPart = CType(CurPara.Ancestors.Last, OpenXmlPartRootElement).OpenXmlPart
                H.Id = Host.AddHyperlinkRelationship(New Uri(UrlOrBookmark, UriKind.RelativeOrAbsolute), True).Id
            End If
            Dim R = NewRun()
            H.AppendChild(R)
            Range.SetRunText(R, DisplayText)
            InsertAtCursor(H)
            Return New AF.FieldHyperlink({CType(H, OpenXmlElement)}.ToList, Doc)
        End Function

    End Class
End Namespace

Namespace Aspose.Words.MailMerging
    ''' <summary>Fills a document's MERGEFIELD fields.</summary>
    Public Class MailMerge
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal Doc As Document)
            Me.Doc = Doc
        End Sub

        ''' <summary>Puts each value, as text in the field result's format, in place of every MERGEFIELD of the same name (case ignored).</summary>
        Public Sub Execute(ByVal FieldNames() As String, ByVal FieldValues() As Object)
            For Each F In Doc.Range.Fields
                Dim M = System.Text.RegularExpressions.Regex.Match(F.Code, "^\s*MERGEFIELD\s+(?:""([^""]*)""|(\S+))", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If Not M.Success Then Continue For
                Dim I = Array.FindIndex(FieldNames, Function(N) String.Equals(N, M.Groups(1).Value & M.Groups(2).Value, StringComparison.OrdinalIgnoreCase))
                If I < 0 OrElse I > UBound(FieldValues) Then Continue For
                Dim Res = F.ResultElements.OfType(Of W.Run).FirstOrDefault
                Dim R As W.Run = If(Res Is Nothing, New W.Run, Res.CloneNode(True))
                ' The value becomes text through CStr, and the field's switches (\b, \f, \@, \#)
                ' are not applied, unlike Aspose, which applies them.
                Range.SetRunText(R, CStr(FieldValues(I)))
                F.Els(0).InsertBeforeSelf(R)
                F.Remove()
            Next
        End Sub
    End Class
End Namespace

Namespace Aspose.Words
    Partial Public Class Document
        Public ReadOnly Property MailMerge As MailMerging.MailMerge
            Get
                Return New MailMerging.MailMerge(Me)
            End Get
        End Property
    End Class
End Namespace

Namespace Aspose.Words.Fields
    Public Enum FieldType
        FieldNone = 0
        FieldHyperlink = 88
    End Enum

    ''' <summary>A field: the elements it spans (a w:hyperlink, a w:fldSimple, or the runs of a complex field).</summary>
    Public Class Field
        Friend ReadOnly Els As List(Of OpenXmlElement)
        Friend ReadOnly Doc As Document

        Friend Sub New(ByVal Els As List(Of OpenXmlElement), ByVal Doc As Document)
            Me.Els = Els
            Me.Doc = Doc
        End Sub

        Friend Shared Function Make(ByVal Els As List(Of OpenXmlElement), ByVal Code As String, ByVal Doc As Document) As Field
            If Code.Trim.StartsWith("HYPERLINK", StringComparison.OrdinalIgnoreCase) Then Return New FieldHyperlink(Els, Doc)
            Return New Field(Els, Doc)
        End Function

        Public Overridable ReadOnly Property Type As FieldType
            Get
                Return FieldType.FieldNone
            End Get
        End Property

        ''' <summary>The field code: a w:hyperlink gives "".</summary>
        Friend Function Code() As String
            If TypeOf Els(0) Is W.SimpleField Then Return CType(Els(0), W.SimpleField).Instruction.Value
            Return String.Concat(Els.SelectMany(Function(E) E.Elements(Of W.FieldCode)()).Select(Function(C) C.Text))
        End Function

        ''' <summary>The node where the field starts.</summary>
        Public ReadOnly Property Start As Node
            Get
                ' Gives the wrapped first element (a w:hyperlink, a w:fldSimple or the run holding
                ' the begin mark), where Aspose gives a FieldStart node.
                Return Node.Wrap(Els(0), Doc)
            End Get
        End Property

        ''' <summary>The elements of the field's result (what it shows).</summary>
        Friend Function ResultElements() As List(Of OpenXmlElement)
            If Els.Count = 1 Then Return Els(0).Elements.Where(Function(X) Not TypeOf X Is W.FieldCode).ToList
            Dim L As New List(Of OpenXmlElement), Depth As Integer = 0, InResult As Boolean = False
            For Each E In Els
                Dim Own As Boolean = False
                For Each C In E.Elements(Of W.FieldChar)()
                    If C.FieldCharType.Value = W.FieldCharValues.Begin Then Depth += 1 : Own = Own Or Depth = 1
                    If C.FieldCharType.Value = W.FieldCharValues.Separate AndAlso Depth = 1 Then InResult = True : Own = True
                    If C.FieldCharType.Value = W.FieldCharValues.End Then Own = Own Or Depth = 1 : Depth -= 1
                Next
                If InResult AndAlso Not Own Then L.Add(E)
            Next
            Return L
        End Function

        Public ReadOnly Property Result As String
            Get
                Return String.Concat(ResultElements.Select(Function(E) Node.TextOf(E)))
            End Get
        End Property

        ''' <summary>Removes the field, result included.</summary>
        Public Sub Remove()
            For Each E In Els
                E.Remove()
            Next
        End Sub

        ''' <summary>Puts the field's result in its place as plain content.</summary>
        Public Function Unlink() As Boolean
            Dim Res = ResultElements()
            For Each E In Res
                E.Remove() : Els(0).InsertBeforeSelf(E)
            Next
            For Each E In Els.Except(Res)
                E.Remove()
            Next
            ' Always True, while Aspose returns False when a field was not unlinked.
            Return True
        End Function
    End Class

    Public Class FieldHyperlink
        Inherits Field

        Friend Sub New(ByVal Els As List(Of OpenXmlElement), ByVal Doc As Document)
            MyBase.New(Els, Doc)
        End Sub

        Public Overrides ReadOnly Property Type As FieldType
            Get
                Return FieldType.FieldHyperlink
            End Get
        End Property

        Private Function Host() As OpenXmlPart
            Return CType(Els(0).Ancestors.Last, OpenXmlPartRootElement).OpenXmlPart
        End Function

        ''' <summary>The link's address (a bookmark link gives the bookmark's name); setting it links to that address.</summary>
        Public Property Address As String
            Get
                If TypeOf Els(0) Is W.Hyperlink Then
                    Dim H As W.Hyperlink = Els(0)
                    ' Aspose gives a bookmark link's name through SubAddress instead.
                    If H.Id Is Nothing Then Return If(H.Anchor Is Nothing, "", H.Anchor.Value)
                    Dim R = Host.HyperlinkRelationships.FirstOrDefault(Function(X) X.Id = H.Id.Value)
                    Return If(R Is Nothing, "", R.Uri.OriginalString)
                End If
                Dim M = System.Text.RegularExpressions.Regex.Match(Code, "HYPERLINK\s+(?:\\l\s+)?(?:""([^""]*)""|(\S+))", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Return If(M.Success, M.Groups(1).Value & M.Groups(2).Value, "")
            End Get
            Set(ByVal value As String)
                If TypeOf Els(0) Is W.Hyperlink Then
                    Dim H As W.Hyperlink = Els(0)
                    H.Anchor = Nothing
                    H.Id = Host.AddHyperlinkRelationship(New Uri(value, UriKind.RelativeOrAbsolute), True).Id
                ElseIf TypeOf Els(0) Is W.SimpleField Then
                    CType(Els(0), W.SimpleField).Instruction = "HYPERLINK """ & value & """"
                Else
                    Dim Codes = Els.SelectMany(Function(E) E.Elements(Of W.FieldCode)()).ToList
                    For Each C In Codes
                        ' The whole code is rewritten, so switches such as \l, \o or \t are
                        ' dropped, while Aspose changes only the address.
                        C.Text = If(C Is Codes(0), " HYPERLINK """ & value & """ ", "")
                    Next
                End If
            End Set
        End Property
    End Class

    Public Class FieldCollection
        Inherits ItemList(Of Field)

        Friend Sub New(ByVal Items As List(Of Field))
            MyBase.New(Items)
        End Sub
    End Class
End Namespace
