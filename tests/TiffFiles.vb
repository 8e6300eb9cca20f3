Imports System.IO
Imports BitMiracle.LibTiff.Classic
Imports Xunit
Imports ZXing

''' <summary>
''' Makes grey multi-page TIFFs for the tests and reads back what ImageBursting wrote. Each page
''' is told apart by its height.
''' </summary>
Friend Module TiffFiles
    Public Const PageWidth As Integer = 400

    ''' <summary>
    ''' A white page with a block of ink, or with a small speck only when blank, and a Code 39 bar
    ''' code of szBarcode at its top.
    ''' </summary>
    Public Function MakePage(ByVal iHeight As Integer, Optional ByVal szBarcode As String = Nothing, Optional ByVal bBlank As Boolean = False) As Byte()
        Dim aPixels(PageWidth * iHeight - 1) As Byte
        For i As Integer = 0 To aPixels.Length - 1
            aPixels(i) = 255
        Next
        Ink(aPixels, 0, 0, If(bBlank, 8, 50), If(bBlank, 8, 50))
        If Not bBlank Then Ink(aPixels, 40, 150, 320, 100)
        If szBarcode IsNot Nothing Then
            Dim oBars As Common.BitMatrix = New OneD.Code39Writer().encode(szBarcode, BarcodeFormat.CODE_39, 320, 60)
            For y As Integer = 0 To oBars.Height - 1
                For x As Integer = 0 To oBars.Width - 1
                    If oBars(x, y) Then aPixels((60 + y) * PageWidth + 40 + x) = 0
                Next
            Next
        End If
        Return aPixels
    End Function

    Private Sub Ink(ByVal aPixels As Byte(), ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer)
        For y As Integer = iTop To iTop + iHeight - 1
            For x As Integer = iLeft To iLeft + iWidth - 1
                aPixels(y * PageWidth + x) = 0
            Next
        Next
    End Sub

    Public Sub WriteTiff(ByVal szFile As String, ByVal ParamArray aPages As Byte()())
        Using oTiff As Tiff = Tiff.Open(szFile, "w")
            For Each aPixels As Byte() In aPages
                Dim iHeight As Integer = aPixels.Length \ PageWidth
                oTiff.SetField(TiffTag.IMAGEWIDTH, PageWidth)
                oTiff.SetField(TiffTag.IMAGELENGTH, iHeight)
                oTiff.SetField(TiffTag.BITSPERSAMPLE, 8)
                oTiff.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                oTiff.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISBLACK)
                oTiff.SetField(TiffTag.ROWSPERSTRIP, iHeight)
                For y As Integer = 0 To iHeight - 1
                    oTiff.WriteScanline(aPixels.Skip(y * PageWidth).Take(PageWidth).ToArray(), y)
                Next
                oTiff.WriteDirectory()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The heights of a written file's pages, each checked to be CCITT Group 4 with a Software tag.
    ''' </summary>
    Public Function PageHeights(ByVal szFile As String) As Integer()
        Dim aHeights As New List(Of Integer)
        Using oTiff As Tiff = Tiff.Open(szFile, "r")
            Do
                Assert.Equal(Compression.CCITTFAX4, CType(oTiff.GetField(TiffTag.COMPRESSION)(0).ToInt(), Compression))
                Assert.NotEmpty(oTiff.GetField(TiffTag.SOFTWARE)(0).ToString())
                aHeights.Add(oTiff.GetField(TiffTag.IMAGELENGTH)(0).ToInt())
            Loop While oTiff.ReadDirectory()
        End Using
        Return aHeights.ToArray()
    End Function

    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function
End Module
