' Splits multi-page TIFF files into several TIFF files and rotates their pages, using the
' Atalasoft imaging and barcode libraries. BPSeparateTiff breaks documents at blank pages, and
' BCSeparateTiff breaks them at pages that carry a Code 39 barcode. RotatePages rotates every page
' into a single output file. Each of these opens the source file as one stream, reads its page
' count, and then decodes pages one at a time by index, gathering them in an ImageCollection.
' SaveTiff writes each collection as a CCITT Group 4 TIFF named after the source plus a suffix.
' Failures are appended to a log file through WriteError.
Imports Atalasoft.Barcoding
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports System.IO
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging.Metadata

Public Class ImageBursting
    ''' <summary>
    ''' Options passed by value to the separation methods. BlankPercent is the fraction used by
    ''' IsBlankPage, Rotation is the angle in degrees given to RotateCommand, and PrefixValue is
    ''' matched against the start of barcode text when PrefixBreak is set.
    ''' </summary>
    Public Structure TNJSettings
        Dim SeparationType As Integer
        Dim RotatePages As Boolean
        Dim TargetPath As String
        Dim Rotation As Integer
        Dim BlankPercent As Single
        Dim OverwriteTarget As Boolean
        Dim DeleteBlank As Boolean
        Dim DeleteBC As Boolean
        Dim CopyWithoutBreak As Boolean
        'Zone
        Dim PrefixBreak As Boolean
        Dim PrefixValue As String
    End Structure


#Region "Blank Page"

    ''' <summary>
    ''' Returns False when the second histogram bucket is larger than iPercentage times the total of
    ''' both buckets. For example, with buckets 100 and 900 and iPercentage 0.95, the threshold is
    ''' 950 and 900 does not exceed it, so the page counts as blank. With iPercentage 0.8 the
    ''' threshold is 800, so the same page is not blank.
    ''' </summary>
    Private Overloads Function IsBlankPage(ByVal oImage As AtalaImage, ByVal iPercentage As Single) As Boolean
        Dim ip As Histogram
        Dim ah As Integer()
        Dim ic As Single

        Try
            ip = New Histogram(oImage)

            ah = ip.GetDocumentHistogram()

            ic = (ah(0) + ah(1)) * iPercentage

            If ah(1) > ic Then 'It has more white.
                Return False
            End If

            Return True  'It is blank
        Catch
            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' RotateCommand produces a new image, so callers must use the returned image. The parameter
    ''' assignment does not change the caller's variable.
    ''' </summary>
    Private Function RotatePage(ByVal oImage As AtalaImage, ByVal dDegrees As Double)
        Dim oRotate As RotateCommand

        oRotate = New RotateCommand
        oRotate.Angle = dDegrees
        oImage = oRotate.ApplyToImage(oImage)

        Return oImage

    End Function
    Public Sub ProcessImage(ByVal szfile As String, ByVal osettings As String)

    End Sub
    ''' <summary>
    ''' Splits at blank pages, which are never written. Returns -1 when the file cannot be opened,
    ''' otherwise the result of the last SaveTiff; a failed save stops the remaining pages.
    ''' </summary>
    Public Function BPSeparateTiff(ByVal szFile As String, ByVal oSettings As TNJSettings)

        Dim sImage As Stream
        Dim aIC As ImageCollection
        Dim oImage As AtalaImage
        Dim bWriteOnNextBP As Boolean
        Dim iPage, iPageCount, iFileCount, iResult As Integer


        sImage = LoadImage(szFile)
        If sImage Is Nothing Then
            Return -1
        End If

        iPageCount = GetPageCount(sImage)

        aIC = New ImageCollection

        iFileCount = 0
        iPage = 0
        bWriteOnNextBP = False

        ' iPage counts the pages gathered since the last save. If GetPageCount returned -1, the
        ' loop does not run and the result stays 0.
        For iPageIndex As Integer = 0 To iPageCount - 1
            Try
                oImage = GetPageFromStream(sImage, iPageIndex)
            Catch
                sImage.Close()
                ' The stream is closed before the read failure propagates to the caller.
                Throw
            End Try
            If oImage IsNot Nothing Then
                If oSettings.RotatePages Then
                    Try
                        oImage = RotatePage(oImage, oSettings.Rotation)
                    Catch ex As Exception
                        ' A failed rotation is logged, and the page goes on to blank detection
                        ' unrotated.
                        WriteError("Error: 225" & vbTab & "Can not rotate page " & iPageIndex & " in stream.")
                    End Try
                End If
                If IsBlankPage(oImage, oSettings.BlankPercent) Then
                    ' A blank page closes a document only if pages have been gathered since the
                    ' last save. Leading blank pages and runs of blank pages therefore produce no
                    ' empty files. The blank page itself is never added.
                    If iPage > 0 Then
                        iFileCount = iFileCount + 1
                        iPage = 0
                        iResult = SaveTiff(aIC, szFile, oSettings.TargetPath, "_" + iFileCount.ToString, oSettings.OverwriteTarget)
                        aIC.Clear()
                        ' This marks that at least one break happened, so the pages after the last
                        ' blank page will also be written.
                        bWriteOnNextBP = True
                        If iResult <> 0 Then
                            Exit For
                        End If
                    End If
                Else
                    If iPage >= 0 Then
                        iPage = iPage + 1
                        aIC.Add(oImage)
                    End If
                End If

            End If
        Next


        ' Trailing pages are saved only after an earlier break or when CopyWithoutBreak is set. A
        ' file with no blank pages therefore produces no output unless CopyWithoutBreak is set.
        ' For pages N N B N B N, this writes _1 (pages 1 and 2), _2 (page 4) and, here, _3 (page
        ' 6).
        If (bWriteOnNextBP) Or (oSettings.CopyWithoutBreak) Then
            If aIC.Count > 0 Then
                iFileCount = iFileCount + 1
                iResult = SaveTiff(aIC, szFile, oSettings.TargetPath, "_" + iFileCount.ToString, oSettings.OverwriteTarget)
            End If
        End If


        sImage.Close()

        Return iResult

    End Function

#Region "Get Page"
    Private Function GetPageFromStream(ByVal Stream As System.IO.Stream, ByVal Page As Integer)
        Dim tiffDecoder As New Codec.TiffDecoder
        Dim oImage As AtalaImage

        ' The stream is rewound so that each decode starts from the beginning of the file,
        ' whatever earlier reads did to the stream's position.
        Stream.Seek(0, SeekOrigin.Begin)
        oImage = tiffDecoder.Read(Stream, Page, Nothing)
        If oImage Is Nothing Then
            WriteError("Error: 200" & vbTab & "Can not open page " & Page & " from stream.")
            Return Nothing
        End If
        Return oImage

    End Function
#End Region

#Region "LoadImage"
    ''' <summary>
    ''' Returns an open read stream, or Nothing after logging error 13. The caller must close the
    ''' stream.
    ''' </summary>
    Private Function LoadImage(ByVal szFile As String)

        Try
            Return System.IO.File.OpenRead(szFile)
        Catch ex As Exception
            WriteError("Error: 13" & vbTab & "Can not open source image.")
            Return Nothing
        End Try

    End Function
#End Region

#Region "Get Page Count"

    ''' <summary>
    ''' Returns the TIFF frame count, or -1 after logging error 14.
    ''' </summary>
    Private Function GetPageCount(ByVal sFile As System.IO.Stream)
        Dim iFrameCount As Integer
        Dim oinfo As Codec.ImageInfo
        Dim tiffDecoder As New Codec.TiffDecoder

        'Get Page Count.
        Try
            oinfo = tiffDecoder.GetImageInfo(sFile)
            iFrameCount = oinfo.FrameCount
            oinfo = Nothing
        Catch ex As Exception
            WriteError("Error: 14" & vbTab & "Can not read page count from source image.")
            Return -1
        End Try

        Return iFrameCount

    End Function

#End Region

#Region "Rotate Pages"
    ''' <summary>
    ''' Decodes, rotates and collects every page, then writes all of them to one file named exactly
    ''' like the source inside szTarget, overwriting any existing file.
    ''' </summary>
    Public Function RotatePages(ByVal szFile As String, ByVal dDegrees As Double, ByVal szTarget As String)

        Dim tiffDecoder As New Codec.TiffDecoder
        Dim iFrameCount As Integer
        Dim iPage As Integer = 0, oinfo As Codec.ImageInfo
        Dim sImage As System.IO.FileStream
        Dim aIC As New ImageCollection

        'Read Source Image
        Try
            sImage = File.OpenRead(szFile)
        Catch ex As Exception
            WriteError("Error: 13" & vbTab & "Can not open source image.")
            Exit Function
        End Try

        'Get Page Count.
        Try
            oinfo = tiffDecoder.GetImageInfo(sImage)
            iFrameCount = oinfo.FrameCount
            oinfo = Nothing
        Catch ex As Exception
            WriteError("Error: 14" & vbTab & "Can not read page count from source image.")
            sImage.Close()
            Exit Function
        End Try

        ' for each page
        ' Rotate.

        Try
            For iPage = 0 To iFrameCount - 1
                sImage.Seek(0, SeekOrigin.Begin)
                Dim oImage As AtalaImage = tiffDecoder.Read(sImage, iPage, Nothing)
                Dim ob As RotateCommand = New RotateCommand
                ob.Angle = dDegrees
                oImage = ob.ApplyToImage(oImage)


                aIC.Add(oImage)
            Next
        Catch
            sImage.Close()
            Throw
        End Try

        ' The source is closed before saving, so the output can replace the source file when
        ' szTarget is the source's own folder.
        sImage.Close()

        ' Write Output File.

        SaveTiff(aIC, szFile, szTarget, "", True)
    End Function

#End Region

#Region "Barcode Separate"
    ''' <summary>
    ''' Returns 13 or 14 when the file cannot be opened or its page count cannot be read, and -1
    ''' when a page cannot be decoded. Otherwise it returns the last SaveTiff result, which is 0 if
    ''' nothing was written.
    ''' </summary>
    Public Function BCSeparateTiff(ByVal szFile As String, ByVal oSettings As TNJSettings)
        Dim tiffDecoder As New Codec.TiffDecoder
        Dim oReader As BarReader
        Dim oBarcodes() As BarCode, oBC As BarCode
        Dim iFrameCount, iFileNumber As Integer
        Dim iPage As Integer = 0, iResult As Integer, oinfo As Codec.ImageInfo
        Dim sImage As FileStream = Nothing
        Dim aIC As New ImageCollection
        Dim oRO As ReadOpts = New ReadOpts

        'Read Source Image
        Try
            sImage = New FileStream(szFile, FileMode.Open)
        Catch ex As Exception
            WriteError("Error: 13" & vbTab & "Can not open source image.")
            Return 13
        End Try

        'Get Page Count.
        Try
            oinfo = tiffDecoder.GetImageInfo(sImage)
            iFrameCount = oinfo.FrameCount
            oinfo = Nothing
        Catch ex As Exception
            WriteError("Error: 14" & vbTab & "Can not read page count from source image.")
            sImage.Close()
            Return 14
        End Try

        ' Only Code 39 barcodes read in the East direction can trigger a break.
        oRO.Direction = Directions.East
        oRO.Symbology = Symbologies.Code39

        ' for each page
        ' Read Barcode.
        ' Check for Blank
        iFileNumber = 0
        For iPage = 0 To iFrameCount - 1 'cycle through the pages
            'Output File

            Dim blankPageDetected As Boolean = False
            sImage.Seek(0, SeekOrigin.Begin)

            Dim oImage As AtalaImage
            Try
                oImage = tiffDecoder.Read(sImage, iPage, Nothing)
            Catch ex As Exception
                WriteError(ex.Message)
                sImage.Close()
                Return -1
            End Try

            ' Blank detection runs on the page before rotation. A page is flagged blank only when
            ' DeleteBlank is set.
            If oSettings.DeleteBlank Then
                If IsBlankPage(oImage, oSettings.BlankPercent) Then
                    blankPageDetected = True
                End If
            End If
            If oSettings.RotatePages Then
                Try
                    oImage = RotatePage(oImage, oSettings.Rotation)
                Catch ex As Exception
                    WriteError("Error: 225" & vbTab & "Can not rotate page " & iPage & " in stream.")
                End Try
            End If
            oReader = New BarReader(oImage)


            If Not blankPageDetected Then
                oBarcodes = oReader.ReadBars(oRO)
            Else
                ' A flagged blank page is not scanned and gets an empty barcode list, so it can
                ' never cause a break.
                oBarcodes = New BarCode() {}
            End If

            Dim performBreak As Boolean = False

            If oBarcodes.Length > 0 Then   'barcode found
                If oSettings.PrefixBreak Then  'also search for zone value
                    For Each oBC In oBarcodes
                        ' Left returns the whole string when PrefixValue is longer, so a shorter
                        ' barcode cannot match a longer prefix. A match on any barcode on the page
                        ' is enough.
                        If (Left(oBC.DataString, oSettings.PrefixValue.Length) = oSettings.PrefixValue) Then  'Barcode Value
                            performBreak = True

                            Exit For
                        End If
                    Next
                Else
                    performBreak = True
                End If
            End If


            If performBreak Then
                ' A break saves the pages gathered so far as the next numbered file. The barcode
                ' page then begins the next document unless DeleteBC drops it.
                If aIC.Count > 0 Then
                    iFileNumber = iFileNumber + 1
                    iResult = SaveTiff(aIC, szFile, oSettings.TargetPath, "_" + iFileNumber.ToString, oSettings.OverwriteTarget)
                    aIC.Clear()
                End If
                If Not oSettings.DeleteBC Then 'Then ignore the BC page or put it in last doc'
                    aIC.Add(oImage)
                End If
            ElseIf (Not (blankPageDetected) Or (blankPageDetected And Not oSettings.DeleteBlank)) Then
                aIC.Add(oImage)
            End If

            ' On the last page, whatever remains is written as a final numbered file.
            If iPage = (iFrameCount - 1) And aIC.Count > 0 Then 'Still pages to write
                iFileNumber = iFileNumber + 1
                iResult = SaveTiff(aIC, szFile, oSettings.TargetPath, "_" + iFileNumber.ToString, oSettings.OverwriteTarget)
                aIC.Clear()
            End If
            ' Any nonzero save result stops processing, and that result is returned.
            If iResult <> 0 Then
                Exit For
            End If
        Next

        sImage.Close()

        Return iResult

    End Function

#End Region

#Region "Save Tiff"

    Private Function SaveTiff(ByVal aIC As ImageCollection, ByVal szFile As String, ByVal szTarget As String, Optional ByVal szNameSuffix As String = "", Optional ByVal bOverwrite As Boolean = False)
        Dim szBase As String, szExt As String, szTargetFile As String, sWriteTarget As String, oEncoder As Codec.TiffEncoder

        ' This ensures exactly one separator between the folder and the file name.
        If Right(szTarget, 1) = "\" Then
            sWriteTarget = szTarget
        Else
            sWriteTarget = szTarget + "\"
        End If

        szBase = Path.GetFileNameWithoutExtension(szFile)
        szExt = Path.GetExtension(szFile)
        ' For example, a source file C:\in\scan.tif with target D:\out and suffix _2 produces
        ' D:\out\scan_2.tif.
        szTargetFile = sWriteTarget + szBase + szNameSuffix + szExt

        oEncoder = New Codec.TiffEncoder
        oEncoder.Compression = Codec.TiffCompression.Ccitt4

        ' Write File
        Dim oTc As Metadata.TiffTagCollection = New Metadata.TiffTagCollection
        ' Every file written here carries this fixed Software tag.
        Dim oTag As New TiffTag(TiffTagID.Software, "DrabeZa Business Systems Tiff Ninja")
        oTc.Add(oTag)
        oEncoder.TiffTags = oTc


        'If the Overwrite Bit is 'true', then attempt to write the file
        '  without first deleting it.  If the file exists, it will be 
        '  overwritten, if it doesn't exist, it will be written.
        If bOverwrite Then
            ' Overwrite mode saves directly, replacing any existing file. A failed save returns
            ' -10.
            Try
                aIC.Save(szTargetFile, oEncoder, Nothing)
            Catch ex As Exception
                WriteError("Error: 10" & vbTab & "Unable to write file.  Overwrite = True")
                Return -10
            End Try
        Else
            '  OVERWRITE = FALSE
            Try
                'If the file already exists, it is not written.
                If File.Exists(szTargetFile) Then
                    ' When not overwriting, an existing target returns -18 and nothing is written.
                    ' A failed save returns -11, and a failed existence check returns -12. Success
                    ' returns 0.
                    WriteError("Error: 18" & vbTab & "Unable to write file.  File already exists. Overwrite = False")
                    Return -18
                End If
                Try
                    aIC.Save(szTargetFile, oEncoder, Nothing)
                Catch ex As Exception
                    WriteError("Error: 11" & vbTab & "Unable to write file.  Overwrite = False")
                    Return -11
                End Try
            Catch ex As Exception
                WriteError("Error: 12" & vbTab & "Unable to check file existance.  Overwrite = False")
                Return -12
            End Try
        End If

        ' Return Success
        Return 0

    End Function

#End Region

#Region "Write Error"
    ''' <summary>
    ''' Each call opens the log file in append mode, writes one line made of a timestamp, a tab and
    ''' the message, and then closes the file.
    ''' </summary>
    Private Sub WriteError(ByVal szMessage As String)
        Dim sWriteLog As IO.StreamWriter, szLogFullPath As String, szLogString As String

        'Grab the physical path from where this routine is executing.
        szLogFullPath = AppDomain.CurrentDomain.BaseDirectory
        ' The log file sits in the application's base directory and is created on first use.
        sWriteLog = IO.File.AppendText(szLogFullPath & "\" & "BELMEZAErrors.log")

        szLogString = Now & vbTab & szMessage

        'write each line to disk
        sWriteLog.WriteLine(szLogString)

        'close the StreamWriter, destroy
        sWriteLog.Close()

    End Sub
#End Region

    ''' <summary>
    ''' Both assembly license strings are assigned each time an instance is constructed, before any
    ''' of its methods run.
    ''' </summary>
    Public Sub New()
        DotImageLicense.AssemblyLicense = "<?xml version='1.0' encoding='utf-8'?><License><Assembly>Atalasoft.dotImage</Assembly><Version>3.0</Version><Name>YOUR_LICENSEE_NAME</Name><TiedAssembly>BELMEZA</TiedAssembly><Flags>Document</Flags><Signature>YOUR_LICENSE_SIGNATURE</Signature></License>"
        DotImageLicense.AssemblyLicense = "<?xml version='1.0' encoding='utf-8'?><License><Assembly>Atalasoft.dotImage.BarcodeReader</Assembly><Version>3.0</Version><Name>YOUR_LICENSEE_NAME</Name><TiedAssembly>BELMEZA</TiedAssembly><Flags>Code39</Flags><Signature>YOUR_LICENSE_SIGNATURE</Signature></License>"

    End Sub
End Class
