' Stand-in for Aspose.Words (a paid library, not to be used): Document, its properties, protection
' and saving. The document lives as a WordprocessingML package in memory (DocumentFormat.OpenXml).
' Not rebuilt here: the binary .doc format (a .doc path is written as an OOXML package and a real
' binary .doc fails to load), an open password (OoxmlSaveOptions.Password: no working package
' encryption is served for this host, so the file is saved without it), and page layout (see
' Aspose.Render.vb).
Imports System.IO
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Aspose.Words
    Public Enum SaveFormat
        Unknown = 0
        Doc = 10
        Dot = 11
        Docx = 20
        Docm = 21
        Dotx = 22
        Dotm = 23
        FlatOpc = 24
        Rtf = 30
        Pdf = 40
        Xps = 41
        Html = 50
        Text = 70
        Tiff = 100
        Png = 101
        Bmp = 102
        Jpeg = 104
        Gif = 105
    End Enum

    Public Enum ProtectionType
        AllowOnlyRevisions = 0
        AllowOnlyComments = 1
        AllowOnlyFormFields = 2
        [ReadOnly] = 3
        NoProtection = -1
    End Enum

    Public Class ConvertUtil
        Public Shared Function InchToPoint(ByVal Inches As Double) As Double
            Return Inches * 72
        End Function

        Public Shared Function MillimeterToPoint(ByVal Mm As Double) As Double
            Return Mm * 72 / 25.4
        End Function

        Public Shared Function PointToInch(ByVal Points As Double) As Double
            Return Points / 72
        End Function
    End Class

    Public Class Document
        Inherits CompositeNode
        Friend Stream As MemoryStream
        Friend Package As WordprocessingDocument

        Public Sub New()
            Me.New(BlankPackage())
        End Sub

        Public Sub New(ByVal FileName As String)
            Me.New(New MemoryStream(File.ReadAllBytes(FileName)))
        End Sub

        Private Sub New(ByVal Ms As MemoryStream)
            MyBase.New(Nothing, Nothing)
            Dim Copy As New MemoryStream
            Ms.Position = 0 : Ms.CopyTo(Copy)
            Stream = Copy
            Package = WordprocessingDocument.Open(Stream, True)
            ' Only a WordprocessingML package with a main document part loads in this stub, so
            ' RTF, HTML and plain-text files fail here, unlike Aspose.Words, which detects and
            ' opens those formats.
            If Package.MainDocumentPart Is Nothing OrElse Package.MainDocumentPart.Document Is Nothing Then Throw New InvalidDataException("Not a Word document")
            If Package.MainDocumentPart.Document.Body Is Nothing Then Package.MainDocumentPart.Document.AppendChild(New W.Body)
        End Sub

        ''' <summary>An empty document: one empty paragraph, Letter paper, 1 inch margins.</summary>
        Private Shared Function BlankPackage() As MemoryStream
            Dim Ms As New MemoryStream
            Using P = WordprocessingDocument.Create(Ms, WordprocessingDocumentType.Document)
                Dim Main = P.AddMainDocumentPart()
                Main.Document = New W.Document(New W.Body(New W.Paragraph, New W.SectionProperties(
                    New W.PageSize With {.Width = 12240UI, .Height = 15840UI},
                    New W.PageMargin With {.Top = 1440, .Bottom = 1440, .Left = 1440UI, .Right = 1440UI, .Header = 720UI, .Footer = 720UI, .Gutter = 0UI})))
            End Using
            Return Ms
        End Function

        Public Overrides ReadOnly Property Document As Document
            Get
                Return Me
            End Get
        End Property

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Document
            End Get
        End Property

        Friend ReadOnly Property MainPart As MainDocumentPart
            Get
                Return Package.MainDocumentPart
            End Get
        End Property

        Friend ReadOnly Property Body As W.Body
            Get
                Return MainPart.Document.Body
            End Get
        End Property

        Friend Overrides ReadOnly Property El As OpenXmlElement
            Get
                Return MainPart.Document
            End Get
        End Property

        Public ReadOnly Property Sections As SectionCollection
            Get
                Return New SectionCollection(Me)
            End Get
        End Property

        Public ReadOnly Property FirstSection As Section
            Get
                Return Sections(0)
            End Get
        End Property

        Public ReadOnly Property LastSection As Section
            Get
                Dim S = Sections
                Return S(S.Count - 1)
            End Get
        End Property

        Public ReadOnly Property BuiltInDocumentProperties As Properties.BuiltInDocumentProperties
            Get
                Return New Properties.BuiltInDocumentProperties(Package)
            End Get
        End Property

        ''' <summary>A deep copy: the whole package.</summary>
        Public Overloads Function Clone() As Document
            Package.Save()
            Return New Document(Stream)
        End Function

        Friend Function Settings() As W.Settings
            Dim Sp = MainPart.DocumentSettingsPart
            If Sp Is Nothing Then Sp = MainPart.AddNewPart(Of DocumentSettingsPart)() : Sp.Settings = New W.Settings
            If Sp.Settings Is Nothing Then Sp.Settings = New W.Settings
            Return Sp.Settings
        End Function

        ''' <summary>Turns on document protection (w:documentProtection, enforced) with the password's SHA-512 hash.</summary>
        Public Sub Protect(ByVal Type As ProtectionType, Optional ByVal Password As String = "")
            Unprotect()
            Dim Edit = {W.DocumentProtectionValues.TrackedChanges, W.DocumentProtectionValues.Comments, W.DocumentProtectionValues.Forms, W.DocumentProtectionValues.ReadOnly}(CInt(Type))
            Dim P As New W.DocumentProtection With {.Edit = Edit, .Enforcement = True}
            If Password <> "" Then
                Dim Salt(15) As Byte
                Security.Cryptography.RandomNumberGenerator.Create().GetBytes(Salt)
                Dim Hash As Byte()
                Using Sha = Security.Cryptography.SHA512.Create()
                    Hash = Sha.ComputeHash(Salt.Concat(System.Text.Encoding.Unicode.GetBytes(Password)).ToArray)
                    For I = 0 To 99999
                        Hash = Sha.ComputeHash(Hash.Concat(BitConverter.GetBytes(I)).ToArray)
                    Next
                End Using
                P.AlgorithmName = "SHA-512" : P.SpinCount = 100000
                P.HashValue = Convert.ToBase64String(Hash) : P.SaltValue = Convert.ToBase64String(Salt)
            End If
            Dim S = Settings()
            Dim Before As OpenXmlElement = S.ChildElements.FirstOrDefault(Function(C) C.LocalName = "defaultTabStop" OrElse C.LocalName = "autoHyphenation" OrElse C.LocalName = "evenAndOddHeaders" OrElse C.LocalName = "characterSpacingControl" OrElse C.LocalName = "compat" OrElse C.LocalName = "rsids")
            If Before Is Nothing Then S.AppendChild(P) Else Before.InsertBeforeSelf(P)
        End Sub

        Public Sub Unprotect()
            Dim Sp = MainPart.DocumentSettingsPart
            If Sp IsNot Nothing AndAlso Sp.Settings IsNot Nothing Then Sp.Settings.RemoveAllChildren(Of W.DocumentProtection)()
        End Sub

        Public ReadOnly Property ProtectionType As ProtectionType
            Get
                Dim Sp = MainPart.DocumentSettingsPart
                Dim P = If(Sp Is Nothing OrElse Sp.Settings Is Nothing, Nothing, Sp.Settings.GetFirstChild(Of W.DocumentProtection))
                If P Is Nothing OrElse P.Enforcement Is Nothing OrElse Not P.Enforcement.Value OrElse P.Edit Is Nothing Then Return ProtectionType.NoProtection
                If P.Edit.Value = W.DocumentProtectionValues.ReadOnly Then Return ProtectionType.ReadOnly
                If P.Edit.Value = W.DocumentProtectionValues.Comments Then Return ProtectionType.AllowOnlyComments
                If P.Edit.Value = W.DocumentProtectionValues.Forms Then Return ProtectionType.AllowOnlyFormFields
                If P.Edit.Value = W.DocumentProtectionValues.TrackedChanges Then Return ProtectionType.AllowOnlyRevisions
                Return ProtectionType.NoProtection
            End Get
        End Property

        Public Sub Save(ByVal FileName As String)
            Save(FileName, FormatOf(FileName))
        End Sub

        Public Sub Save(ByVal FileName As String, ByVal Format As SaveFormat)
            Save(FileName, Saving.SaveOptions.CreateSaveOptions(Format))
        End Sub

        Public Sub Save(ByVal FileName As String, ByVal Options As Saving.SaveOptions)
            Select Case Options.SaveFormat
                Case SaveFormat.Text
                    File.WriteAllText(FileName, Range.Text.Replace(vbCr, vbCrLf).Replace(vbFormFeed, vbCrLf).Replace(vbVerticalTab, vbCrLf), System.Text.Encoding.UTF8)
                Case SaveFormat.Html
                    SaveHtml(FileName)
                Case SaveFormat.Pdf, SaveFormat.Xps, SaveFormat.Jpeg, SaveFormat.Png, SaveFormat.Bmp, SaveFormat.Gif, SaveFormat.Tiff
                    Rendering.Save(Me, FileName, Options)
                Case Else
                    ' Rtf and FlatOpc also end up here and are written as a zipped OOXML package,
                    ' unlike Aspose.Words, which writes RTF markup and a single flat XML file for
                    ' them.
                    SavePackage(FileName, Options.SaveFormat)
            End Select
        End Sub

        Friend Shared Function FormatOf(ByVal FileName As String) As SaveFormat
            Select Case Path.GetExtension(FileName).ToLower
                Case ".docm" : Return SaveFormat.Docm
                Case ".dotx" : Return SaveFormat.Dotx
                Case ".dotm" : Return SaveFormat.Dotm
                Case ".doc" : Return SaveFormat.Doc
                Case ".dot" : Return SaveFormat.Dot
                Case ".txt" : Return SaveFormat.Text
                Case ".htm", ".html" : Return SaveFormat.Html
                Case ".pdf" : Return SaveFormat.Pdf
                Case ".xps" : Return SaveFormat.Xps
                Case ".jpg", ".jpeg" : Return SaveFormat.Jpeg
                Case ".png" : Return SaveFormat.Png
                Case ".bmp" : Return SaveFormat.Bmp
                Case ".gif" : Return SaveFormat.Gif
                Case ".tif", ".tiff" : Return SaveFormat.Tiff
                ' .rtf and .odt fall through to Docx in this stub, unlike Aspose.Words, which
                ' saves those extensions as RTF and ODT.
                Case Else : Return SaveFormat.Docx
            End Select
        End Function

        ''' <summary>Writes the package; Docm/Dotx/Dotm get their own content type, Doc/Dot are written as OOXML.</summary>
        Private Sub SavePackage(ByVal FileName As String, ByVal Format As SaveFormat)
            Package.Save()
            Dim Ms As New MemoryStream
            Stream.Position = 0 : Stream.CopyTo(Ms)
            Using P = WordprocessingDocument.Open(Ms, True)
                Dim T As WordprocessingDocumentType = WordprocessingDocumentType.Document
                If Format = SaveFormat.Docm Then T = WordprocessingDocumentType.MacroEnabledDocument
                If Format = SaveFormat.Dotx OrElse Format = SaveFormat.Dot Then T = WordprocessingDocumentType.Template
                If Format = SaveFormat.Dotm Then T = WordprocessingDocumentType.MacroEnabledTemplate
                If P.DocumentType <> T Then P.ChangeDocumentType(T)
            End Using
            File.WriteAllBytes(FileName, Ms.ToArray)
        End Sub

        ''' <summary>Plain HTML: one p element a paragraph, the text escaped.</summary>
        Private Sub SaveHtml(ByVal FileName As String)
            ' Only paragraph text is exported: character and paragraph formatting, table
            ' structure, images, headers and footers are dropped, and table-cell paragraphs become
            ' flat p elements, unlike Aspose.Words, whose HTML export keeps them.
            Dim Sb As New System.Text.StringBuilder("<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset=""utf-8""></head><body>" & vbCrLf)
            For Each P In Body.Descendants(Of W.Paragraph)()
                Sb.Append("<p>").Append(Net.WebUtility.HtmlEncode(TextOf(P).TrimEnd(ChrW(13))).Replace(vbVerticalTab, "<br>")).Append("</p>" & vbCrLf)
            Next
            Sb.Append("</body></html>")
            File.WriteAllText(FileName, Sb.ToString, System.Text.Encoding.UTF8)
        End Sub

        Public ReadOnly Property PageCount As Integer
            Get
                Return Rendering.Pages(Me).Count
            End Get
        End Property
    End Class
End Namespace

Namespace Aspose.Words.Properties
    ''' <summary>The core (docProps/core.xml) and extended (docProps/app.xml) properties.</summary>
    Public Class BuiltInDocumentProperties
        Private ReadOnly Pkg As WordprocessingDocument

        Friend Sub New(ByVal Pkg As WordprocessingDocument)
            Me.Pkg = Pkg
        End Sub

        Private Function App() As DocumentFormat.OpenXml.ExtendedProperties.Properties
            Dim Part = Pkg.ExtendedFilePropertiesPart
            If Part Is Nothing Then Part = Pkg.AddExtendedFilePropertiesPart()
            If Part.Properties Is Nothing Then Part.Properties = New DocumentFormat.OpenXml.ExtendedProperties.Properties
            Return Part.Properties
        End Function

        Private Function GetApp(Of T As OpenXmlLeafTextElement)() As String
            Dim Part = Pkg.ExtendedFilePropertiesPart
            If Part Is Nothing OrElse Part.Properties Is Nothing Then Return ""
            Dim E = Part.Properties.GetFirstChild(Of T)()
            Return If(E Is Nothing, "", E.Text)
        End Function

        Private Sub SetApp(Of T As {OpenXmlLeafTextElement, New})(ByVal Value As String)
            Dim P = App()
            Dim E = P.GetFirstChild(Of T)()
            If E Is Nothing Then E = P.AppendChild(New T)
            E.Text = Value
        End Sub

        Public Property Title As String
            Get
                Return If(Pkg.PackageProperties.Title, "")
            End Get
            Set(ByVal value As String)
                Pkg.PackageProperties.Title = value
            End Set
        End Property

        Public Property Subject As String
            Get
                Return If(Pkg.PackageProperties.Subject, "")
            End Get
            Set(ByVal value As String)
                Pkg.PackageProperties.Subject = value
            End Set
        End Property

        Public Property Author As String
            Get
                Return If(Pkg.PackageProperties.Creator, "")
            End Get
            Set(ByVal value As String)
                Pkg.PackageProperties.Creator = value
            End Set
        End Property

        Public Property Keywords As String
            Get
                Return If(Pkg.PackageProperties.Keywords, "")
            End Get
            Set(ByVal value As String)
                Pkg.PackageProperties.Keywords = value
            End Set
        End Property

        Public Property Comments As String
            Get
                Return If(Pkg.PackageProperties.Description, "")
            End Get
            Set(ByVal value As String)
                Pkg.PackageProperties.Description = value
            End Set
        End Property

        Public Property Category As String
            Get
                Return If(Pkg.PackageProperties.Category, "")
            End Get
            Set(ByVal value As String)
                Pkg.PackageProperties.Category = value
            End Set
        End Property

        Public Property Company As String
            Get
                Return GetApp(Of DocumentFormat.OpenXml.ExtendedProperties.Company)()
            End Get
            Set(ByVal value As String)
                SetApp(Of DocumentFormat.OpenXml.ExtendedProperties.Company)(value)
            End Set
        End Property

        Public Property Manager As String
            Get
                Return GetApp(Of DocumentFormat.OpenXml.ExtendedProperties.Manager)()
            End Get
            Set(ByVal value As String)
                SetApp(Of DocumentFormat.OpenXml.ExtendedProperties.Manager)(value)
            End Set
        End Property

        Public Property HyperlinkBase As String
            Get
                Return GetApp(Of DocumentFormat.OpenXml.ExtendedProperties.HyperlinkBase)()
            End Get
            Set(ByVal value As String)
                SetApp(Of DocumentFormat.OpenXml.ExtendedProperties.HyperlinkBase)(value)
            End Set
        End Property
    End Class
End Namespace

Namespace Aspose.Words.Saving
    Public Enum OoxmlCompliance
        Ecma376_2006 = 0
        Iso29500_2008_Transitional = 1
        Iso29500_2008_Strict = 2
    End Enum

    Public Enum TiffCompression
        None = 0
        Rle = 1
        Lzw = 2
        Ccitt3 = 3
        Ccitt4 = 4
    End Enum

    Public Class SaveOptions
        Public Property SaveFormat As SaveFormat

        Public Shared Function CreateSaveOptions(ByVal Format As SaveFormat) As SaveOptions
            Select Case Format
                Case SaveFormat.Jpeg, SaveFormat.Png, SaveFormat.Bmp, SaveFormat.Gif, SaveFormat.Tiff
                    Return New ImageSaveOptions(Format)
                Case SaveFormat.Docx, SaveFormat.Docm, SaveFormat.Dotx, SaveFormat.Dotm
                    Return New OoxmlSaveOptions(Format)
                Case Else
                    ' Pdf, Xps, Html, Text, Rtf, Doc and FlatOpc get a plain SaveOptions in this
                    ' stub, unlike Aspose.Words, where SaveOptions is abstract and this factory
                    ' returns a format-specific subclass such as PdfSaveOptions, HtmlSaveOptions
                    ' or TxtSaveOptions.
                    Return New SaveOptions With {.SaveFormat = Format}
            End Select
        End Function
    End Class

    Public Class OoxmlSaveOptions
        Inherits SaveOptions
        ''' <summary>
        ''' Only stored: Save hands SavePackage just the format, so the written package does not
        ''' depend on this value, unlike Aspose.Words, which writes Strict or Transitional markup
        ''' according to it.
        ''' </summary>
        Public Property Compliance As OoxmlCompliance
        ''' <summary>Kept, not applied: the file is written without encryption (see the file's top).</summary>
        Public Property Password As String

        Public Sub New(ByVal Format As SaveFormat)
            SaveFormat = Format
        End Sub

        Public Sub New()
            SaveFormat = SaveFormat.Docx
        End Sub
    End Class

    Public Class ImageSaveOptions
        Inherits SaveOptions
        Public Property PageIndex As Integer = 0
        Public Property PageCount As Integer = Integer.MaxValue
        Public Property Resolution As Single = 96
        Public Property JpegQuality As Integer = 95
        Public Property TiffCompression As TiffCompression = TiffCompression.Lzw
        Public Property UseHighQualityRendering As Boolean
        Public Property UseAntiAliasing As Boolean

        Public Sub New(ByVal Format As SaveFormat)
            SaveFormat = Format
        End Sub
    End Class
End Namespace
