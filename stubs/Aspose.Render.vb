' Stand-in for Aspose.Words (a paid library, not to be used): page layout and rendering. Not
' rebuilt: this is a plain stand-in. Pages are split only at explicit page breaks and section
' breaks; a page is drawn as its paragraphs' text, wrapped to the page width, with System.Drawing.
Imports System.Drawing
Imports System.Drawing.Imaging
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

        Friend Function DrawPage(ByVal P As PageInfo, ByVal Dpi As Single) As Bitmap
            Dim Bmp As New Bitmap(System.Math.Max(1, CInt(P.WidthPt / 72 * Dpi)), System.Math.Max(1, CInt(P.HeightPt / 72 * Dpi)))
            Bmp.SetResolution(Dpi, Dpi)
            Using G = Graphics.FromImage(Bmp), F As New System.Drawing.Font(FontFamily.GenericSerif, 11, GraphicsUnit.Point)
                G.Clear(System.Drawing.Color.White)
                G.PageUnit = GraphicsUnit.Point
                Dim M = CSng(P.MarginPt)
                G.DrawString(P.Text.ToString, F, Brushes.Black, New RectangleF(M, M, CSng(P.WidthPt) - 2 * M, CSng(P.HeightPt) - 2 * M))
            End Using
            Return Bmp
        End Function

        Friend Sub Save(ByVal Doc As Document, ByVal FileName As String, ByVal Options As Saving.SaveOptions)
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
                Case Else
                    Throw New NotSupportedException("Saving as " & Options.SaveFormat.ToString & " is not supported by the stand-in.")
            End Select
        End Sub

        Private Sub SaveTiff(ByVal Sel As List(Of PageInfo), ByVal FileName As String, ByVal Dpi As Single, ByVal Io As Saving.ImageSaveOptions)
            Dim Codec = ImageCodecInfo.GetImageEncoders.First(Function(C) C.MimeType = "image/tiff")
            Dim Comp As Long = If(Io IsNot Nothing AndAlso Io.TiffCompression = Saving.TiffCompression.Ccitt3, CLng(EncoderValue.CompressionCCITT3), CLng(EncoderValue.CompressionLZW))
            Dim Bmps = Sel.Select(Function(P) DrawPage(P, Dpi)).ToList
            Dim Ep As New EncoderParameters(2)
            Ep.Param(0) = New EncoderParameter(Encoder.Compression, Comp)
            Ep.Param(1) = New EncoderParameter(Encoder.SaveFlag, CLng(EncoderValue.MultiFrame))
            Bmps(0).Save(FileName, Codec, Ep)
            For I = 1 To Bmps.Count - 1
                Dim Ep2 As New EncoderParameters(2)
                Ep2.Param(0) = New EncoderParameter(Encoder.Compression, Comp)
                Ep2.Param(1) = New EncoderParameter(Encoder.SaveFlag, CLng(EncoderValue.FrameDimensionPage))
                Bmps(0).SaveAdd(Bmps(I), Ep2)
            Next
            Dim Ep3 As New EncoderParameters(1)
            Ep3.Param(0) = New EncoderParameter(Encoder.SaveFlag, CLng(EncoderValue.Flush))
            Bmps(0).SaveAdd(Ep3)
            Bmps.ForEach(Sub(B) B.Dispose())
        End Sub
    End Module
End Namespace
