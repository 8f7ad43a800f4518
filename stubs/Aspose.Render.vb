' Stand-in for Aspose.Words (a paid library, not to be used): page layout and rendering. Not
' rebuilt: this is a plain stand-in. Pages are split only at explicit page breaks and section
' breaks; a page is drawn as its paragraphs' text, wrapped to the page width, with System.Drawing.
' PDF and XPS are written as one picture a page: a minimal PDF whose pages each show a JPEG image
' (/DCTDecode), and a minimal XPS package whose FixedPages are each filled with a JPEG image.
' TIFF is written here too (see SaveTiff).
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression
Imports DocumentFormat.OpenXml
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Aspose.Words
    Friend Class PageInfo
        Public Text As New System.Text.StringBuilder
        Public WidthPt As Double = 612, HeightPt As Double = 792, MarginPt As Double = 72
    End Class

    Friend Module Rendering
        ''' <summary>The body's pages: a new page after each page break and each section break.</summary>
        Friend Function Pages(ByVal Doc As Document) As List(Of PageInfo)
            Dim L As New List(Of PageInfo)
            For Each S In Doc.Sections
                Dim Ps = S.PageSetup
                ' Only the left margin is taken and then used for all four sides, while
                ' Aspose.Words applies the top, right, bottom and left margins separately.
                Dim Cur As New PageInfo With {.WidthPt = Ps.PageWidth, .HeightPt = Ps.PageHeight, .MarginPt = Ps.LeftMargin}
                L.Add(Cur)
                For Each B In S.BlockElements
                    Dim Parts = Node.TextOf(B).Split(vbFormFeed)
                    For I = 0 To Parts.Length - 1
                        If I > 0 Then
                            Cur = New PageInfo With {.WidthPt = Cur.WidthPt, .HeightPt = Cur.HeightPt, .MarginPt = Cur.MarginPt}
                            L.Add(Cur)
                        End If
                        Cur.Text.Append(Parts(I).Replace(vbCr, vbLf).Replace(vbVerticalTab, vbLf))
                    Next
                Next
            Next
            Return L
        End Function

        ''' <summary>
        ''' Draws only the body's plain text, in one 11-point serif font, black on white.
        ''' Aspose.Words renders the document's own fonts, formatting, pictures, headers and
        ''' footers.
        ''' </summary>
        Friend Function DrawPage(ByVal P As PageInfo, ByVal Dpi As Single) As Bitmap
            Dim Bmp As New Bitmap(System.Math.Max(1, CInt(P.WidthPt / 72 * Dpi)), System.Math.Max(1, CInt(P.HeightPt / 72 * Dpi)))
            Bmp.SetResolution(Dpi, Dpi)
            ' Drawn in pixels (11 points, margins in points, times Dpi / 72): libgdiplus draws no text
            ' into a layout rectangle in point units and sizes text as at 96 dpi.
            Dim K = Dpi / 72
            Using G = Graphics.FromImage(Bmp), F As New System.Drawing.Font(FontFamily.GenericSerif, 11 * K, GraphicsUnit.Pixel)
                G.Clear(System.Drawing.Color.White)
                Dim M = CSng(P.MarginPt)
                G.DrawString(P.Text.ToString, F, Brushes.Black, New RectangleF(M * K, M * K, (CSng(P.WidthPt) - 2 * M) * K, (CSng(P.HeightPt) - 2 * M) * K))
            End Using
            Return Bmp
        End Function

        Friend Sub Save(ByVal Doc As Document, ByVal FileName As String, ByVal Options As Saving.SaveOptions)
            ' libgdiplus opens the file itself, past Mono's mapping of "\" in paths (MONO_IOMAP).
            FileName = FileName.Replace("\"c, Path.DirectorySeparatorChar)
            Dim All = Pages(Doc)
            Dim Io = TryCast(Options, Saving.ImageSaveOptions)
            Dim Dpi As Single = If(Io Is Nothing, 96, Io.Resolution)
            Dim First As Integer = If(Io Is Nothing, 0, System.Math.Min(Io.PageIndex, All.Count - 1))
            Dim Count As Integer = If(Io Is Nothing, All.Count, System.Math.Min(Io.PageCount, All.Count - First))
            Dim Sel = All.Skip(First).Take(Count).ToList
            Select Case Options.SaveFormat
                Case SaveFormat.Tiff
                    SaveTiff(Sel, FileName, Dpi, Io)
                Case SaveFormat.Jpeg, SaveFormat.Png, SaveFormat.Bmp, SaveFormat.Gif
                    Using Bmp = DrawPage(Sel(0), Dpi)
                        If Options.SaveFormat = SaveFormat.Jpeg Then
                            Dim Ep As New EncoderParameters(1)
                            Ep.Param(0) = New EncoderParameter(Encoder.Quality, CLng(If(Io Is Nothing, 90, Io.JpegQuality)))
                            Bmp.Save(FileName, ImageCodecInfo.GetImageEncoders.First(Function(C) C.MimeType = "image/jpeg"), Ep)
                        Else
                            Bmp.Save(FileName, If(Options.SaveFormat = SaveFormat.Png, ImageFormat.Png, If(Options.SaveFormat = SaveFormat.Bmp, ImageFormat.Bmp, ImageFormat.Gif)))
                        End If
                    End Using
                Case SaveFormat.Pdf
                    SavePdf(Sel, FileName, Dpi)
                Case SaveFormat.Xps
                    SaveXps(Sel, FileName, Dpi)
                Case Else
                    Throw New NotSupportedException("Saving as " & Options.SaveFormat.ToString & " is not supported by the stand-in.")
            End Select
        End Sub

        Private Function JpegOf(ByVal P As PageInfo, ByVal Dpi As Single, ByRef Px As Size) As Byte()
            Using Bmp = DrawPage(P, Dpi), Ms As New MemoryStream
                Px = Bmp.Size
                Bmp.Save(Ms, ImageFormat.Jpeg)
                Return Ms.ToArray
            End Using
        End Function

        ''' <summary>PDF 1.4: a page object a page, its content stream (the image over the whole page) and its JPEG image.</summary>
        Private Sub SavePdf(ByVal Sel As List(Of PageInfo), ByVal FileName As String, ByVal Dpi As Single)
            ' Each page is stored only as a JPEG picture, so its text cannot be selected or
            ' searched, unlike the PDF Aspose.Words writes, which keeps text as text.
            Dim Ms As New MemoryStream, Offsets As New List(Of Long)
            Dim Put = Sub(T As String)
                          Dim B = System.Text.Encoding.ASCII.GetBytes(T)
                          Ms.Write(B, 0, B.Length)
                      End Sub
            Dim Inv = Globalization.CultureInfo.InvariantCulture
            Put("%PDF-1.4" & vbLf)
            Offsets.Add(Ms.Position) : Put("1 0 obj" & vbLf & "<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)
            Offsets.Add(Ms.Position) : Put("2 0 obj" & vbLf & "<< /Type /Pages /Count " & Sel.Count & " /Kids [" & String.Join(" ", Enumerable.Range(0, Sel.Count).Select(Function(I) (3 + 3 * I) & " 0 R")) & "] >>" & vbLf & "endobj" & vbLf)
            For I = 0 To Sel.Count - 1
                Dim Px As Size, Jpg = JpegOf(Sel(I), Dpi, Px)
                Dim Wd = Sel(I).WidthPt.ToString("0.##", Inv), Ht = Sel(I).HeightPt.ToString("0.##", Inv)
                Dim Cs = "q " & Wd & " 0 0 " & Ht & " 0 0 cm /Im0 Do Q"
                Offsets.Add(Ms.Position) : Put((3 + 3 * I) & " 0 obj" & vbLf & "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & Wd & " " & Ht & "] /Resources << /XObject << /Im0 " & (5 + 3 * I) & " 0 R >> >> /Contents " & (4 + 3 * I) & " 0 R >>" & vbLf & "endobj" & vbLf)
                Offsets.Add(Ms.Position) : Put((4 + 3 * I) & " 0 obj" & vbLf & "<< /Length " & Cs.Length & " >>" & vbLf & "stream" & vbLf & Cs & vbLf & "endstream" & vbLf & "endobj" & vbLf)
                Offsets.Add(Ms.Position) : Put((5 + 3 * I) & " 0 obj" & vbLf & "<< /Type /XObject /Subtype /Image /Width " & Px.Width & " /Height " & Px.Height & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & Jpg.Length & " >>" & vbLf & "stream" & vbLf)
                Ms.Write(Jpg, 0, Jpg.Length)
                Put(vbLf & "endstream" & vbLf & "endobj" & vbLf)
            Next
            Dim XRef = Ms.Position
            Put("xref" & vbLf & "0 " & (Offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf & String.Concat(Offsets.Select(Function(O) O.ToString("0000000000") & " 00000 n " & vbLf)))
            Put("trailer" & vbLf & "<< /Size " & (Offsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & XRef & vbLf & "%%EOF" & vbLf)
            File.WriteAllBytes(FileName, Ms.ToArray)
        End Sub

        ''' <summary>XPS: one FixedDocument whose FixedPages (1/96 inch units) are each filled with their page's JPEG.</summary>
        Private Sub SaveXps(ByVal Sel As List(Of PageInfo), ByVal FileName As String, ByVal Dpi As Single)
            ' Each FixedPage holds only a JPEG of its page, with no Glyphs elements, so its text
            ' cannot be selected, unlike the XPS that Aspose.Words writes.
            Const Ns = "http://schemas.microsoft.com/xps/2005/06", RelNs = "http://schemas.openxmlformats.org/package/2006/relationships"
            Dim Inv = Globalization.CultureInfo.InvariantCulture
            Using Fs = File.Create(FileName), Zip As New ZipArchive(Fs, ZipArchiveMode.Create)
                Dim Add = Sub(Name As String, Data As Byte())
                              Using S = Zip.CreateEntry(Name).Open()
                                  S.Write(Data, 0, Data.Length)
                              End Using
                          End Sub
                Dim AddXml = Sub(Name As String, T As String) Add(Name, System.Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" & T))
                AddXml("[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""fdseq"" ContentType=""application/vnd.ms-package.xps-fixeddocumentsequence+xml""/><Default Extension=""fdoc"" ContentType=""application/vnd.ms-package.xps-fixeddocument+xml""/><Default Extension=""fpage"" ContentType=""application/vnd.ms-package.xps-fixedpage+xml""/><Default Extension=""jpeg"" ContentType=""image/jpeg""/></Types>")
                AddXml("_rels/.rels", "<Relationships xmlns=""" & RelNs & """><Relationship Id=""R0"" Type=""http://schemas.microsoft.com/xps/2005/06/fixedrepresentation"" Target=""/FixedDocumentSequence.fdseq""/></Relationships>")
                AddXml("FixedDocumentSequence.fdseq", "<FixedDocumentSequence xmlns=""" & Ns & """><DocumentReference Source=""/Documents/1/FixedDocument.fdoc""/></FixedDocumentSequence>")
                AddXml("Documents/1/FixedDocument.fdoc", "<FixedDocument xmlns=""" & Ns & """>" & String.Concat(Enumerable.Range(1, Sel.Count).Select(Function(I) "<PageContent Source=""/Documents/1/Pages/" & I & ".fpage""/>")) & "</FixedDocument>")
                For I = 1 To Sel.Count
                    Dim Px As Size, Jpg = JpegOf(Sel(I - 1), Dpi, Px)
                    Dim Img = "/Documents/1/Resources/Images/" & I & ".jpeg"
                    Dim Wd = (Sel(I - 1).WidthPt * 96 / 72).ToString("0.##", Inv), Ht = (Sel(I - 1).HeightPt * 96 / 72).ToString("0.##", Inv)
                    Dim Vb = (Px.Width * 96 / Dpi).ToString("0.##", Inv) & "," & (Px.Height * 96 / Dpi).ToString("0.##", Inv)
                    Add(Img.Substring(1), Jpg)
                    AddXml("Documents/1/Pages/" & I & ".fpage", "<FixedPage xmlns=""" & Ns & """ Width=""" & Wd & """ Height=""" & Ht & """ xml:lang=""und""><Path Data=""M 0,0 L " & Wd & ",0 " & Wd & "," & Ht & " 0," & Ht & " Z""><Path.Fill><ImageBrush ImageSource=""" & Img & """ Viewbox=""0,0," & Vb & """ ViewboxUnits=""Absolute"" Viewport=""0,0," & Wd & "," & Ht & """ ViewportUnits=""Absolute""/></Path.Fill></Path></FixedPage>")
                    AddXml("Documents/1/Pages/_rels/" & I & ".fpage.rels", "<Relationships xmlns=""" & RelNs & """><Relationship Id=""R0"" Type=""http://schemas.microsoft.com/xps/2005/06/required-resource"" Target=""" & Img & """/></Relationships>")
                Next
            End Using
        End Sub

        ''' <summary>
        ''' A multi-page TIFF written here, as libgdiplus writes neither several pages nor compressed
        ''' TIFF: one Deflate-compressed strip a page; colour pages as 24-bit RGB (in place of LZW),
        ''' black-and-white pages (Ccitt3) as 1 bit a pixel (in place of CCITT).
        ''' </summary>
        Private Sub SaveTiff(ByVal Sel As List(Of PageInfo), ByVal FileName As String, ByVal Dpi As Single, ByVal Io As Saving.ImageSaveOptions)
            Dim Bw As Boolean = Io IsNot Nothing AndAlso Io.TiffCompression = Saving.TiffCompression.Ccitt3
            Using Fs = File.Create(FileName), Wr As New BinaryWriter(Fs)
                Wr.Write(&H2A4949) : Wr.Write(0) ' "II", 42, first IFD offset (patched below)
                Dim Link As Long = 4
                For Each P In Sel
                    Dim Wd, Ht As Integer, Px As Byte()
                    Using Bmp = DrawPage(P, Dpi)
                        Wd = Bmp.Width : Ht = Bmp.Height
                        Dim Bd = Bmp.LockBits(New Rectangle(0, 0, Wd, Ht), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                        Dim Argb(Bd.Stride * Ht - 1) As Byte
                        Runtime.InteropServices.Marshal.Copy(Bd.Scan0, Argb, 0, Argb.Length)
                        Bmp.UnlockBits(Bd)
                        Dim Row As Integer = If(Bw, (Wd + 7) \ 8, Wd * 3)
                        ReDim Px(Row * Ht - 1)
                        For Y = 0 To Ht - 1
                            For X = 0 To Wd - 1
                                Dim I = Y * Bd.Stride + X * 4
                                If Bw Then
                                    If CInt(Argb(I)) + Argb(I + 1) + Argb(I + 2) >= 384 Then Px(Y * Row + X \ 8) = Px(Y * Row + X \ 8) Or CByte(&H80 >> (X Mod 8))
                                Else
                                    Px(Y * Row + X * 3) = Argb(I + 2) : Px(Y * Row + X * 3 + 1) = Argb(I + 1) : Px(Y * Row + X * 3 + 2) = Argb(I)
                                End If
                            Next
                        Next
                    End Using
                    ' zlib stream: header, raw Deflate data, Adler-32 of the pixels.
                    Dim Data As New MemoryStream
                    Data.WriteByte(&H78) : Data.WriteByte(&H9C)
                    Using Df As New DeflateStream(Data, CompressionMode.Compress, True)
                        Df.Write(Px, 0, Px.Length)
                    End Using
                    Dim A As Long = 1, B As Long = 0
                    For Each C In Px
                        A = (A + C) Mod 65521 : B = (B + A) Mod 65521
                    Next
                    Dim Ad = BitConverter.GetBytes(CUInt(B << 16 Or A)) : Array.Reverse(Ad) : Data.Write(Ad, 0, 4)
                    Dim DataAt = Fs.Position
                    Data.WriteTo(Fs)
                    If Fs.Position Mod 2 = 1 Then Fs.WriteByte(0)
                    ' Extra values: bits per sample (3 shorts) and the two resolutions (rationals).
                    Dim ExtraAt = Fs.Position
                    Wr.Write(CShort(8)) : Wr.Write(CShort(8)) : Wr.Write(CShort(8)) : Wr.Write(CShort(0))
                    Wr.Write(CInt(Dpi)) : Wr.Write(1) : Wr.Write(CInt(Dpi)) : Wr.Write(1)
                    Dim IfdAt = Fs.Position
                    Fs.Position = Link : Wr.Write(CInt(IfdAt)) : Fs.Position = IfdAt
                    Dim Tags = {({256, 4, 1, Wd}), ({257, 4, 1, Ht}), ({258, 3, If(Bw, 1, 3), If(Bw, 1, CInt(ExtraAt))}), ({259, 3, 1, 8}), ({262, 3, 1, If(Bw, 1, 2)}),
                                ({273, 4, 1, CInt(DataAt)}), ({277, 3, 1, If(Bw, 1, 3)}), ({278, 4, 1, Ht}), ({279, 4, 1, CInt(Data.Length)}),
                                ({282, 5, 1, CInt(ExtraAt) + 8}), ({283, 5, 1, CInt(ExtraAt) + 16}), ({296, 3, 1, 2})}
                    Wr.Write(CShort(Tags.Length))
                    For Each T In Tags
                        Wr.Write(CShort(T(0))) : Wr.Write(CShort(T(1))) : Wr.Write(T(2))
                        If T(1) = 3 AndAlso T(2) = 1 Then Wr.Write(CShort(T(3))) : Wr.Write(CShort(0)) Else Wr.Write(T(3))
                    Next
                    Link = Fs.Position : Wr.Write(0)
                Next
            End Using
        End Sub
    End Module
End Namespace
