' Stand-in for Aspose.Words (a paid library, not to be used): picture members of Shape called by
' the picture items (PicsOps, ExtractImages, ConvertTextToHyperlink): size, wrapping, alignment,
' rotation, alternative text, hyperlink, screen tip and the image data (bytes, brightness, contrast,
' crop, a new image). Worked on DrawingML pictures (w:drawing, inline or anchored); on a VML shape
' (the watermarks of items 2) size, rotation, wrapping, alignment, behind-text and the picture work
' through its style and v:imagedata (Aspose.HeaderFooter.vb), the rest reads empty and does nothing.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

Namespace Aspose.Words.Drawing
    Public Enum WrapType
        Inline = 0
        TopBottom = 1
        Square = 2
        None = 3
        Tight = 4
        Through = 5
    End Enum

    ''' <summary>
    ''' Holds only None through Right. The Aspose.Words enum also has Inside and Outside, so code
    ''' that uses those will not compile against this stub.
    ''' </summary>
    Public Enum HorizontalAlignment
        None = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    ''' <summary>
    ''' Holds only None through Bottom. The Aspose.Words enum also has Inside and Outside, so code
    ''' that uses those will not compile against this stub.
    ''' </summary>
    Public Enum VerticalAlignment
        None = 0
        Top = 1
        Center = 2
        Bottom = 3
    End Enum

    Partial Public Class Shape
        ''' <summary>wp:inline or wp:anchor of a DrawingML shape, else Nothing.</summary>
        Private Function Frame() As OpenXmlCompositeElement
            If Not TypeOf El Is W.Drawing Then Return Nothing
            Return CType(El, W.Drawing).Elements(Of OpenXmlCompositeElement)().FirstOrDefault
        End Function

        Private Function Props() As DW.DocProperties
            Dim F = Frame()
            Return If(F Is Nothing, Nothing, F.GetFirstChild(Of DW.DocProperties)())
        End Function

        ''' <summary>The part (main, header or footer) holding the shape, for its relationships.</summary>
        Friend Function HostPart() As OpenXmlPart
            Dim Root = TryCast(El.Ancestors.LastOrDefault, OpenXmlPartRootElement)
            Return If(Root Is Nothing, Document.MainPart, Root.OpenXmlPart)
        End Function

        Public ReadOnly Property IsInline As Boolean
            Get
                Return Not TypeOf Frame() Is DW.Anchor
            End Get
        End Property

        ''' <summary>Width in points; setting it also sets the picture's own extent.</summary>
        Public Property Width As Double
            Get
                Return SizeOf("width")
            End Get
            Set(ByVal value As Double)
                If IsVml Then SetVmlSize("width", value)
                SetExtent(CLng(value * 12700), -1)
            End Set
        End Property

        Public Property Height As Double
            Get
                Return SizeOf("height")
            End Get
            Set(ByVal value As Double)
                If IsVml Then SetVmlSize("height", value)
                SetExtent(-1, CLng(value * 12700))
            End Set
        End Property

        Private Sub SetExtent(ByVal Cx As Long, ByVal Cy As Long)
            Dim F = Frame()
            If F Is Nothing Then Return
            For Each E In F.Descendants(Of A.Extents)().Cast(Of OpenXmlElement).Concat({F.GetFirstChild(Of DW.Extent)()})
                If Cx >= 0 Then E.SetAttribute(New OpenXmlAttribute("cx", "", Cx.ToString))
                If Cy >= 0 Then E.SetAttribute(New OpenXmlAttribute("cy", "", Cy.ToString))
            Next
        End Sub

        ''' <summary>Rotation in degrees, clockwise (a:xfrm rot).</summary>
        Public Property Rotation As Double
            Get
                If IsVml Then Return VmlRotation
                Dim X = El.Descendants(Of A.Transform2D)().FirstOrDefault
                Return If(X Is Nothing OrElse X.Rotation Is Nothing, 0, X.Rotation.Value / 60000.0)
            End Get
            Set(ByVal value As Double)
                If IsVml Then VmlRotation = value
                Dim X = El.Descendants(Of A.Transform2D)().FirstOrDefault
                If X IsNot Nothing Then X.Rotation = CInt(value * 60000)
            End Set
        End Property

        Public Property AlternativeText As String
            Get
                Dim P = Props()
                Return If(P Is Nothing OrElse P.Description Is Nothing, "", P.Description.Value)
            End Get
            Set(ByVal value As String)
                Dim P = Props()
                If P IsNot Nothing Then P.Description = value
            End Set
        End Property

        ''' <summary>The shape's own hyperlink (a:hlinkClick on its properties); "" for none, and setting "" removes it.</summary>
        Public Property HRef As String
            Get
                Dim L = Link()
                If L Is Nothing OrElse L.Id Is Nothing Then Return ""
                Dim R = HostPart.HyperlinkRelationships.FirstOrDefault(Function(X) X.Id = L.Id.Value)
                Return If(R Is Nothing, "", R.Uri.OriginalString)
            End Get
            Set(ByVal value As String)
                Dim P = Props()
                If P Is Nothing Then Return
                Dim Tip = ScreenTip
                P.RemoveAllChildren(Of A.HyperlinkOnClick)()
                If value = "" Then Return
                Dim R = HostPart.AddHyperlinkRelationship(New Uri(value, UriKind.RelativeOrAbsolute), True)
                P.PrependChild(New A.HyperlinkOnClick With {.Id = R.Id})
                If Tip <> "" Then ScreenTip = Tip
            End Set
        End Property

        Private Function Link() As A.HyperlinkOnClick
            Dim P = Props()
            Return If(P Is Nothing, Nothing, P.GetFirstChild(Of A.HyperlinkOnClick)())
        End Function

        ''' <summary>The tip of the shape's hyperlink; kept only while the shape has one.</summary>
        Public Property ScreenTip As String
            Get
                Dim L = Link()
                Return If(L Is Nothing OrElse L.Tooltip Is Nothing, "", L.Tooltip.Value)
            End Get
            Set(ByVal value As String)
                Dim L = Link()
                If L IsNot Nothing Then L.Tooltip = value
            End Set
        End Property

        ''' <summary>True for an anchored shape behind the text.</summary>
        Public Property BehindText As Boolean
            Get
                ' Reads only a DrawingML anchor. A VML shape gives False here even after
                ' BehindText was set on it, whereas Aspose.Words reads the value back for any
                ' floating shape.
                Dim F = TryCast(Frame(), DW.Anchor)
                Return F IsNot Nothing AndAlso F.BehindDoc IsNot Nothing AndAlso F.BehindDoc.Value
            End Get
            Set(ByVal value As Boolean)
                If IsVml Then SetVmlPlace("z-index", If(value, 1, 0))
                Dim F = TryCast(Frame(), DW.Anchor)
                If F IsNot Nothing Then F.BehindDoc = value
            End Set
        End Property

        ''' <summary>Inline, or the wrapping of an anchored shape; an inline shape set to another wrapping is anchored at its paragraph.</summary>
        Public Property WrapType As WrapType
            Get
                ' A VML shape has no wp:inline or wp:anchor, so it reads as Inline here whatever
                ' its style says, unlike Aspose.Words, which reports a floating VML shape's real
                ' wrapping.
                Dim F = Frame()
                If Not TypeOf F Is DW.Anchor Then Return WrapType.Inline
                If F.GetFirstChild(Of DW.WrapSquare)() IsNot Nothing Then Return WrapType.Square
                If F.GetFirstChild(Of DW.WrapTight)() IsNot Nothing Then Return WrapType.Tight
                If F.GetFirstChild(Of DW.WrapThrough)() IsNot Nothing Then Return WrapType.Through
                If F.GetFirstChild(Of DW.WrapTopBottom)() IsNot Nothing Then Return WrapType.TopBottom
                Return WrapType.None
            End Get
            Set(ByVal value As WrapType)
                If IsVml Then SetVmlPlace("position", value)
                Dim F = Frame()
                If F Is Nothing OrElse value = WrapType Then Return
                Dim Ext = F.GetFirstChild(Of DW.Extent)(), Eff = F.GetFirstChild(Of DW.EffectExtent)(), Dp = F.GetFirstChild(Of DW.DocProperties)()
                Dim Nv = F.GetFirstChild(Of DW.NonVisualGraphicFrameDrawingProperties)(), G = F.GetFirstChild(Of A.Graphic)()
                Dim Parts As OpenXmlElement() = {Ext, Eff, Dp, Nv, G}
                For Each P In Parts.Where(Function(X) X IsNot Nothing)
                    P.Remove()
                Next
                Dim NewF As OpenXmlCompositeElement
                If value = WrapType.Inline Then
                    NewF = New DW.Inline With {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI}
                    For Each P In Parts.Where(Function(X) X IsNot Nothing)
                        NewF.AppendChild(P)
                    Next
                Else
                    Dim Wrap As OpenXmlElement
                    Select Case value
                        Case WrapType.Square : Wrap = New DW.WrapSquare With {.WrapText = DW.WrapTextValues.BothSides}
                        Case WrapType.TopBottom : Wrap = New DW.WrapTopBottom
                        Case WrapType.Tight : Wrap = New DW.WrapTight(New DW.WrapPolygon(New DW.StartPoint With {.X = 0, .Y = 0}, New DW.LineTo With {.X = 0, .Y = 21600}, New DW.LineTo With {.X = 21600, .Y = 21600}, New DW.LineTo With {.X = 21600, .Y = 0}, New DW.LineTo With {.X = 0, .Y = 0}) With {.Edited = False}) With {.WrapText = DW.WrapTextValues.BothSides}
                        Case WrapType.Through : Wrap = New DW.WrapThrough(New DW.WrapPolygon(New DW.StartPoint With {.X = 0, .Y = 0}, New DW.LineTo With {.X = 0, .Y = 21600}, New DW.LineTo With {.X = 21600, .Y = 21600}, New DW.LineTo With {.X = 21600, .Y = 0}, New DW.LineTo With {.X = 0, .Y = 0}) With {.Edited = False}) With {.WrapText = DW.WrapTextValues.BothSides}
                        Case Else : Wrap = New DW.WrapNone
                    End Select
                    Dim Old = TryCast(F, DW.Anchor)
                    If Old IsNot Nothing Then
                        ' Keeps the anchor's position; only the wrapping element changes.
                        NewF = Old.CloneNode(False)
                        For Each C In Old.ChildElements.Where(Function(X) Not X.LocalName.StartsWith("wrap")).ToList
                            C.Remove() : NewF.AppendChild(C)
                        Next
                    Else
                        NewF = New DW.Anchor(New DW.SimplePosition With {.X = 0, .Y = 0},
                            New DW.HorizontalPosition(New DW.PositionOffset("0")) With {.RelativeFrom = DW.HorizontalRelativePositionValues.Column},
                            New DW.VerticalPosition(New DW.PositionOffset("0")) With {.RelativeFrom = DW.VerticalRelativePositionValues.Paragraph}) With {
                            .DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 114300UI, .DistanceFromRight = 114300UI,
                            .SimplePos = False, .RelativeHeight = 251659264UI, .BehindDoc = False, .Locked = False, .LayoutInCell = True, .AllowOverlap = True}
                    End If
                    ' Schema order: simplePos, positionH, positionV, extent, effectExtent, wrap, docPr, cNvGraphicFramePr, graphic.
                    For Each P In {Ext, Eff, Wrap, Dp, Nv, G}.Where(Function(X) X IsNot Nothing)
                        NewF.AppendChild(P)
                    Next
                End If
                F.InsertBeforeSelf(NewF) : F.Remove()
            End Set
        End Property

        ''' <summary>
        ''' Write-only in this stub, whereas Aspose.Words' Shape.HorizontalAlignment can also be
        ''' read, so code that reads it will not compile here.
        ''' </summary>
        Public WriteOnly Property HorizontalAlignment As HorizontalAlignment
            Set(ByVal value As HorizontalAlignment)
                If IsVml Then SetVmlPlace("mso-position-horizontal", value)
                Align(Of DW.HorizontalPosition)(value.ToString.ToLower)
            End Set
        End Property

        ''' <summary>
        ''' Write-only in this stub, whereas Aspose.Words' Shape.VerticalAlignment can also be read,
        ''' so code that reads it will not compile here.
        ''' </summary>
        Public WriteOnly Property VerticalAlignment As VerticalAlignment
            Set(ByVal value As VerticalAlignment)
                If IsVml Then SetVmlPlace("mso-position-vertical", value)
                Align(Of DW.VerticalPosition)(value.ToString.ToLower)
            End Set
        End Property

        ''' <summary>Puts an alignment in place of the offset of an anchored shape's position (none on an inline one).</summary>
        Private Sub Align(Of T As OpenXmlCompositeElement)(ByVal Value As String)
            Dim F = TryCast(Frame(), DW.Anchor)
            If F Is Nothing OrElse Value = "none" Then Return
            Dim P = F.GetFirstChild(Of T)()
            P.RemoveAllChildren()
            If TypeOf P Is DW.HorizontalPosition Then P.AppendChild(New DW.HorizontalAlignment(Value)) Else P.AppendChild(New DW.VerticalAlignment(Value))
        End Sub

        Public ReadOnly Property ImageData As ImageData
            Get
                Return New ImageData(Me)
            End Get
        End Property
    End Class

    ''' <summary>The picture a shape shows: its image part and the blip's effects.</summary>
    Public Class ImageData
        Private ReadOnly Shp As Shape

        Friend Sub New(ByVal Shp As Shape)
            Me.Shp = Shp
        End Sub

        Private Function Blip() As A.Blip
            Return Shp.El.Descendants(Of A.Blip)().FirstOrDefault
        End Function

        Private Function Part() As ImagePart
            Dim B = Blip()
            If B Is Nothing OrElse B.Embed Is Nothing Then Return Nothing
            Return TryCast(Shp.HostPart.GetPartById(B.Embed.Value), ImagePart)
        End Function

        Public ReadOnly Property HasImage As Boolean
            Get
                Return Part() IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property ImageBytes As Byte()
            Get
                Dim P = Part()
                If P Is Nothing Then Return Nothing
                Using S = P.GetStream(), Ms As New IO.MemoryStream
                    S.CopyTo(Ms)
                    Return Ms.ToArray
                End Using
            End Get
        End Property

        ''' <summary>A VML shape's v:imagedata.</summary>
        Private Function VmlData() As OpenXmlElement
            Return Shp.El.Elements.FirstOrDefault(Function(E) E.LocalName = "imagedata")
        End Function

        Public ReadOnly Property ImageSize As ImageSize
            Get
                Dim Src = If(VmlData() Is Nothing, Nothing, VmlData.GetAttributes.FirstOrDefault(Function(X) X.LocalName = "src" AndAlso X.NamespaceUri = "").Value)
                If Src IsNot Nothing Then
                    Using Img = System.Drawing.Image.FromFile(Src)
                        Return New ImageSize(Img.Width, Img.Height, If(Img.HorizontalResolution > 1, Img.HorizontalResolution, 96), If(Img.VerticalResolution > 1, Img.VerticalResolution, 96))
                    End Using
                End If
                Using Ms As New IO.MemoryStream(ImageBytes), Img = System.Drawing.Image.FromStream(Ms)
                    Return New ImageSize(Img.Width, Img.Height, If(Img.HorizontalResolution > 1, Img.HorizontalResolution, 96), If(Img.VerticalResolution > 1, Img.VerticalResolution, 96))
                End Using
            End Get
        End Property

        ''' <summary>Shows the file's picture instead: a new image part; the shape keeps its size.</summary>
        Public Sub SetImage(ByVal FileName As String)
            If VmlData() IsNot Nothing Then
                ' A VML picture takes the file's path; its image part is made when the shape is placed in a part.
                VmlData.SetAttribute(New OpenXmlAttribute("src", "", IO.Path.GetFullPath(FileName)))
                VmlData.SetAttribute(New OpenXmlAttribute("o", "title", Shape.OfficeNs, IO.Path.GetFileNameWithoutExtension(FileName)))
                Return
            End If
            Dim B = Blip()
            If B Is Nothing Then Return
            B.Embed = Shape.AddImage(Shp.HostPart, FileName)
        End Sub

        Private Function Lum() As A.LuminanceEffect
            Dim B = Blip()
            Dim L = B.GetFirstChild(Of A.LuminanceEffect)()
            If L Is Nothing Then L = B.AppendChild(New A.LuminanceEffect)
            Return L
        End Function

        ''' <summary>0 to 1, 0.5 unchanged (a:lum bright).</summary>
        Public Property Brightness As Double
            Get
                Dim L = Blip().GetFirstChild(Of A.LuminanceEffect)()
                Return If(L Is Nothing OrElse L.Brightness Is Nothing, 0.5, 0.5 + L.Brightness.Value / 200000.0)
            End Get
            Set(ByVal value As Double)
                Lum.Brightness = CInt((value - 0.5) * 200000)
            End Set
        End Property

        ''' <summary>0 to 1, 0.5 unchanged (a:lum contrast).</summary>
        Public Property Contrast As Double
            Get
                Dim L = Blip().GetFirstChild(Of A.LuminanceEffect)()
                Return If(L Is Nothing OrElse L.Contrast Is Nothing, 0.5, 0.5 + L.Contrast.Value / 200000.0)
            End Get
            Set(ByVal value As Double)
                Lum.Contrast = CInt((value - 0.5) * 200000)
            End Set
        End Property

        ''' <summary>The a:srcRect of the picture, made where missing (after the blip, as the schema orders it).</summary>
        Private Function SrcRect() As A.SourceRectangle
            Dim Fill = Shp.El.Descendants(Of PIC.BlipFill)().First
            Dim R = Fill.GetFirstChild(Of A.SourceRectangle)()
            If R Is Nothing Then R = New A.SourceRectangle : Fill.Blip.InsertAfterSelf(R)
            Return R
        End Function

        ''' <summary>Crops as fractions of the picture's side (0 to 1).</summary>
        Public Property CropTop As Double
            Get
                Return Frac(SrcRect.Top)
            End Get
            Set(ByVal value As Double)
                SrcRect.Top = CInt(value * 100000)
            End Set
        End Property

        Public Property CropBottom As Double
            Get
                Return Frac(SrcRect.Bottom)
            End Get
            Set(ByVal value As Double)
                SrcRect.Bottom = CInt(value * 100000)
            End Set
        End Property

        Public Property CropLeft As Double
            Get
                Return Frac(SrcRect.Left)
            End Get
            Set(ByVal value As Double)
                SrcRect.Left = CInt(value * 100000)
            End Set
        End Property

        Public Property CropRight As Double
            Get
                Return Frac(SrcRect.Right)
            End Get
            Set(ByVal value As Double)
                SrcRect.Right = CInt(value * 100000)
            End Set
        End Property

        Private Shared Function Frac(ByVal V As Int32Value) As Double
            Return If(V Is Nothing, 0, V.Value / 100000.0)
        End Function
    End Class

    ''' <summary>The stored picture's own size.</summary>
    Public Class ImageSize
        Public ReadOnly WidthPixels As Integer, HeightPixels As Integer, HorizontalResolution As Double, VerticalResolution As Double

        Friend Sub New(ByVal Wd As Integer, ByVal Ht As Integer, ByVal HRes As Double, ByVal VRes As Double)
            WidthPixels = Wd : HeightPixels = Ht : HorizontalResolution = HRes : VerticalResolution = VRes
        End Sub

        Public ReadOnly Property WidthPoints As Double
            Get
                Return WidthPixels * 72 / HorizontalResolution
            End Get
        End Property

        Public ReadOnly Property HeightPoints As Double
            Get
                Return HeightPixels * 72 / VerticalResolution
            End Get
        End Property
    End Class
End Namespace
