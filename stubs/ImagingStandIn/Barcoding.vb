' Stand-in for the barcode reader that ImageBursting calls (Atalasoft's BarcodeReader), which no
' registry here serves: only the members ImageBursting uses, handing reading on to ZXing.Net.
Imports Atalasoft.Imaging
Imports ZXing

Namespace Atalasoft.Barcoding

    Public Enum Symbologies
        Code39 = BarcodeFormat.CODE_39
    End Enum

    Public Enum Directions
        ' Left to right.
        East
    End Enum

    Public Class ReadOpts
        Public Property Symbology As Symbologies
        Public Property Direction As Directions
    End Class

    Public Class BarCode
        Public Property DataString As String
    End Class

    Public Class BarReader
        Private ReadOnly oImage As AtalaImage

        Public Sub New(ByVal image As AtalaImage)
            oImage = image
        End Sub

        ''' <summary>
        ''' Every bar code of options.Symbology on the page that reads left to right; none gives an
        ''' empty array.
        ''' </summary>
        Public Function ReadBars(ByVal options As ReadOpts) As BarCode()
            Dim oReader As New BarcodeReaderGeneric
            oReader.Options.PossibleFormats = {CType(options.Symbology, BarcodeFormat)}
            oReader.Options.TryHarder = True
            Dim aResults As Result() = oReader.DecodeMultiple(New RGBLuminanceSource(oImage.Pixels, oImage.Width, oImage.Height, RGBLuminanceSource.BitmapFormat.Gray8))
            If aResults Is Nothing Then
                Return New BarCode() {}
            End If
            ' ZXing also reads a bar code turned or upside down, and notes its orientation.
            Return aResults.Where(Function(r) r.ResultMetadata Is Nothing OrElse Not r.ResultMetadata.ContainsKey(ResultMetadataType.ORIENTATION) OrElse CInt(r.ResultMetadata(ResultMetadataType.ORIENTATION)) = 0) _
                .Select(Function(r) New BarCode With {.DataString = r.Text}).ToArray()
        End Function
    End Class

End Namespace
