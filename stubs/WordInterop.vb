' Stand-in for Microsoft Word's automation objects (Microsoft.Office.Interop.Word). Word is a host
' program and there is no COM here: this is a plain stand-in that opens, edits and saves documents
' through the Aspose.Words stand-in. There is no printer here, so printing does nothing.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word
    <ProgId("Word.Application")>
    Public Class Application
        Public Visible As Object = False
        Public DisplayAlerts As Object = 0
        Public ReadOnly Documents As New Documents(Me)
        Public ReadOnly Selection As New Selection(Me)
        Public ActiveDocument As Document
        Public ActivePrinter As Object = ""

        ''' <summary>Prints the active document: no printer here, so nothing is done.</summary>
        Public Sub PrintOut(Optional ByVal Background As Object = Nothing, Optional ByVal Append As Object = Nothing, Optional ByVal Range As Object = Nothing, Optional ByVal OutputFileName As Object = Nothing, Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Item As Object = Nothing, Optional ByVal Copies As Object = Nothing, Optional ByVal Pages As Object = Nothing, Optional ByVal PageType As Object = Nothing, Optional ByVal PrintToFile As Object = Nothing, Optional ByVal Collate As Object = Nothing, Optional ByVal FileName As Object = Nothing, Optional ByVal ActivePrinterMacGX As Object = Nothing, Optional ByVal ManualDuplexPrint As Object = Nothing)
        End Sub

        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing)
            Documents.Items.Clear()
            ActiveDocument = Nothing
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Documents
        Private ReadOnly App As Application
        Friend ReadOnly Items As New List(Of Document)

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        ''' <summary>
        ''' ReadOnly and ConfirmConversions are ignored, so the document is opened for editing
        ''' whatever ReadOnly says, unlike Word.
        ''' </summary>
        Public Function Open(ByVal FileName As Object, Optional ByVal ConfirmConversions As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Document
            Dim D As New Document(App, New Global.Aspose.Words.Document(CStr(FileName)))
            Items.Add(D)
            App.ActiveDocument = D
            Return D
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class Document
        Private ReadOnly App As Application
        Friend ReadOnly Doc As Global.Aspose.Words.Document
        Public Saved As Boolean = True

        Friend Sub New(ByVal App As Application, ByVal Doc As Global.Aspose.Words.Document)
            Me.App = App
            Me.Doc = Doc
        End Sub

        Public Sub SaveAs(ByVal FileName As Object)
            Doc.Save(CStr(FileName))
            Saved = True
        End Sub

        ''' <summary>Statistic 2 (wdStatisticPages): the page count as the Aspose.Words stand-in lays the pages out.</summary>
        Public Function ComputeStatistics(ByVal Statistic As Object) As Integer
            If CInt(Statistic) = 2 Then Return Doc.PageCount
            Throw New NotSupportedException("Statistic " & Statistic)
        End Function

        Public ReadOnly Property Sections As Global.Aspose.Words.SectionCollection
            Get
                Return Doc.Sections
            End Get
        End Property

        ''' <summary>
        ''' SaveChanges is ignored: nothing is saved and nothing is asked, where Word follows
        ''' SaveChanges or prompts to save.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            App.Documents.Items.Remove(Me)
            If App.ActiveDocument Is Me Then App.ActiveDocument = Nothing
        End Sub
    End Class

    Public Class Selection
        Public ReadOnly Find As Find

        Friend Sub New(ByVal App As Application)
            Find = New Find(App)
        End Sub
    End Class

    Public Class Replacement
        Public Text As String = ""

        Public Sub ClearFormatting()
        End Sub
    End Class

    Public Class Find
        Private ReadOnly App As Application
        Public Text As String = ""
        Public ReadOnly Replacement As New Replacement
        Public Forward As Object = True, Wrap As Object = 0, Format As Object = False
        Public MatchCase As Object = False, MatchWholeWord As Object = False, MatchByte As Object = False
        Public MatchWildcards As Object = False, MatchSoundsLike As Object = False, MatchAllWordForms As Object = False

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        Public Sub ClearFormatting()
        End Sub

        ''' <summary>Replace:=2 replaces every match in the active document, 1 only the first; Word's ^l and ^p become the stand-in's &amp;l and &amp;p.</summary>
        Public Function Execute(Optional ByVal FindText As Object = Nothing, Optional ByVal Replace As Object = 0) As Boolean
            ' FindText is ignored and only the Text field is searched; Replace 0 returns False
            ' without searching, where Word would find and select the match.
            If App.ActiveDocument Is Nothing OrElse CInt(Replace) = 0 Then Return False
            Dim N As Integer = App.ActiveDocument.Doc.Range.Replace(Text.Replace("^", "&"), Replacement.Text.Replace("^", "&"), CBool(MatchCase), CBool(MatchWholeWord))
            If N > 0 Then App.ActiveDocument.Saved = False
            Return N > 0
        End Function
    End Class
End Namespace
