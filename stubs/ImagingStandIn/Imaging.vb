' Stand-in for the imaging SDK that ImageBursting calls (Atalasoft DotImage), which no registry
' here serves: only the members ImageBursting uses, handing TIFF reading and writing on to
' BitMiracle.LibTiff.NET. A page is kept as 8-bit grey and written bilevel.
Imports System.Collections.ObjectModel
Imports System.IO
Imports BitMiracle.LibTiff.Classic

Namespace Atalasoft.Imaging

    ''' <summary>
    ''' The SDK's licence text; kept only, the stand-in checks no licence.
    ''' </summary>
    Public Class DotImageLicense
        Public Shared Property AssemblyLicense As String
    End Class

    ''' <summary>
    ''' One page: a byte a pixel, rows from the top, 0 black to 255 white.
    ''' </summary>
    Public Class AtalaImage
        Friend Width As Integer
        Friend Height As Integer
        Friend Pixels As Byte()

        Friend Sub New(ByVal iWidth As Integer, ByVal iHeight As Integer)
            Width = iWidth
            Height = iHeight
            ReDim Pixels(iWidth * iHeight - 1)
        End Sub
    End Class

    Public Class ImageCollection
        Inherits Collection(Of AtalaImage)

        ''' <summary>
        ''' Writes every page into one multi-page TIFF, bilevel (dark pixels black).
        ''' </summary>
        Public Sub Save(ByVal fileName As String, ByVal encoder As Codec.TiffEncoder, ByVal progress As Object)
            ' The progress argument is never used, so this save raises no progress events, unlike
            ' the SDK's Save, which reports progress through it.
            Using oTiff As Tiff = Tiff.Open(fileName, "w")
                If oTiff Is Nothing Then
                    Throw New IOException("Can not write " & fileName)
                End If
                For iPage As Integer = 0 To Count - 1
                    Dim oImage As AtalaImage = Me(iPage)
                    oTiff.SetField(TiffTag.SUBFILETYPE, FileType.PAGE)
                    oTiff.SetField(TiffTag.PAGENUMBER, iPage, Count)
                    oTiff.SetField(TiffTag.IMAGEWIDTH, oImage.Width)
                    oTiff.SetField(TiffTag.IMAGELENGTH, oImage.Height)
                    oTiff.SetField(TiffTag.BITSPERSAMPLE, 1)
                    oTiff.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                    oTiff.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
                    oTiff.SetField(TiffTag.COMPRESSION, CType(encoder.Compression, Compression))
                    oTiff.SetField(TiffTag.ROWSPERSTRIP, oImage.Height)
                    For Each oTag As Metadata.TiffTag In encoder.TiffTags
                        oTiff.SetField(CType(oTag.ID, TiffTag), oTag.Data)
                    Next
                    Dim aRow((oImage.Width + 7) \ 8 - 1) As Byte
                    For y As Integer = 0 To oImage.Height - 1
                        Array.Clear(aRow, 0, aRow.Length)
                        For x As Integer = 0 To oImage.Width - 1
                            If oImage.Pixels(y * oImage.Width + x) < 128 Then
                                aRow(x >> 3) = aRow(x >> 3) Or CByte(&H80 >> (x And 7))
                            End If
                        Next
                        oTiff.WriteScanline(aRow, y)
                    Next
                    oTiff.WriteDirectory()
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace Atalasoft.Imaging.Codec

    Public Class ImageInfo
        Public Property FrameCount As Integer
    End Class

    Public Enum TiffCompression
        Ccitt4 = Compression.CCITTFAX4
    End Enum

    Public Class TiffEncoder
        Public Property Compression As TiffCompression
        Public Property TiffTags As New Metadata.TiffTagCollection
    End Class

    Public Class TiffDecoder

        Public Function GetImageInfo(ByVal stream As Stream) As ImageInfo
            Using oTiff As Tiff = OpenTiff(stream)
                ' Only FrameCount is filled in, while the SDK's ImageInfo also gives the page
                ' size, resolution and pixel format.
                Return New ImageInfo With {.FrameCount = oTiff.NumberOfDirectories()}
            End Using
        End Function

        ''' <summary>
        ''' Reads page frameIndex (from 0) of any TIFF that LibTiff reads, as grey.
        ''' </summary>
        Public Function Read(ByVal stream As Stream, ByVal frameIndex As Integer, ByVal progress As Object) As AtalaImage
            ' The progress argument is ignored here as well.
            Using oTiff As Tiff = OpenTiff(stream)
                If Not oTiff.SetDirectory(CShort(frameIndex)) Then
                    Throw New ArgumentOutOfRangeException("frameIndex")
                End If
                Dim oImage As New AtalaImage(oTiff.GetField(TiffTag.IMAGEWIDTH)(0).ToInt(), oTiff.GetField(TiffTag.IMAGELENGTH)(0).ToInt())
                Dim aRaster(oImage.Pixels.Length - 1) As Integer
                If Not oTiff.ReadRGBAImageOriented(oImage.Width, oImage.Height, aRaster, Orientation.TOPLEFT) Then
                    Throw New InvalidDataException("Can not read page " & frameIndex)
                End If
                For i As Integer = 0 To aRaster.Length - 1
                    oImage.Pixels(i) = CByte((Tiff.GetR(aRaster(i)) * 299 + Tiff.GetG(aRaster(i)) * 587 + Tiff.GetB(aRaster(i)) * 114) \ 1000)
                Next
                Return oImage
            End Using
        End Function

        Private Function OpenTiff(ByVal stream As Stream) As Tiff
            Dim oTiff As Tiff = Tiff.ClientOpen("stream", "r", stream, New CallerOwnedStream)
            If oTiff Is Nothing Then
                Throw New InvalidDataException("The stream is no TIFF.")
            End If
            Return oTiff
        End Function

        ''' <summary>
        ''' The caller reads further pages from the same stream, so closing the Tiff leaves it open.
        ''' </summary>
        Private Class CallerOwnedStream
            Inherits TiffStream

            Public Overrides Sub Close(ByVal clientData As Object)
            End Sub
        End Class
    End Class

End Namespace

Namespace Atalasoft.Imaging.Metadata

    Public Enum TiffTagID
        Software = BitMiracle.LibTiff.Classic.TiffTag.SOFTWARE
    End Enum

    Public Class TiffTag
        Public ReadOnly ID As TiffTagID
        Public ReadOnly Data As Object

        Public Sub New(ByVal id As TiffTagID, ByVal data As Object)
            Me.ID = id
            Me.Data = data
        End Sub
    End Class

    Public Class TiffTagCollection
        Inherits Collection(Of TiffTag)
    End Class

End Namespace

Namespace Atalasoft.Imaging.ImageProcessing

    ''' <summary>
    ''' Bin 0 counts the light (background) pixels, bin 1 the dark (ink) pixels.
    ''' </summary>
    Public Class Histogram
        Private ReadOnly oImage As AtalaImage

        Public Sub New(ByVal image As AtalaImage)
            oImage = image
        End Sub

        Public Function GetDocumentHistogram() As Integer()
            Dim aBins(1) As Integer
            For Each bPixel As Byte In oImage.Pixels
                aBins(If(bPixel < 128, 1, 0)) += 1
            Next
            Return aBins
        End Function
    End Class

End Namespace

Namespace Atalasoft.Imaging.ImageProcessing.Transforms

    Public Class RotateCommand
        Public Property Angle As Double

        ''' <summary>
        ''' A new image turned by Angle degrees clockwise: 90, 180 or 270.
        ''' </summary>
        Public Function ApplyToImage(ByVal image As AtalaImage) As AtalaImage
            ' Other angles throw here, while the SDK's RotateCommand turns an image by any angle.
            If Angle <> 90 AndAlso Angle <> 180 AndAlso Angle <> 270 Then
                Throw New ArgumentException("Only 90, 180 and 270 degrees are turned.", "Angle")
            End If
            For iTurn As Integer = 1 To CInt(Angle) \ 90
                Dim oTurned As New AtalaImage(image.Height, image.Width)
                For y As Integer = 0 To image.Height - 1
                    For x As Integer = 0 To image.Width - 1
                        oTurned.Pixels(x * oTurned.Width + image.Height - 1 - y) = image.Pixels(y * image.Width + x)
                    Next
                Next
                image = oTurned
            Next
            Return image
        End Function
    End Class

End Namespace
