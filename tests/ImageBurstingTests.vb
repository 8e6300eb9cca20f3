Imports System.IO
Imports BELMEZA
Imports BitMiracle.LibTiff.Classic
Imports Xunit

Public Class ImageBurstingTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own source and target
    ''' folders.
    ''' </summary>
    Private ReadOnly szSource As String = Path.Combine(NewFolder(), "scan.tif")
    Private ReadOnly oBursting As New ImageBursting
    ''' <summary>
    ''' For scale, a blank page's 8×8 speck is 64 of 124000 pixels (310 high), while an ordinary
    ''' 300-high page inks 2500 + 32000 = 34500 of 120000.
    ''' </summary>
    Private oSettings As New ImageBursting.TNJSettings With {.TargetPath = NewFolder(), .BlankPercent = 0.02, .OverwriteTarget = True}

    ''' <summary>
    ''' The page heights of each document written, _1 first.
    ''' </summary>
    Private Function Documents() As Integer()()
        ' Assumes the target holds only files named scan_1 to scan_n with no gaps; any other file
        ' leads to a missing-file failure.
        Return Enumerable.Range(1, Directory.GetFiles(oSettings.TargetPath).Length) _
            .Select(Function(i) PageHeights(Path.Combine(oSettings.TargetPath, "scan_" & i & ".tif"))).ToArray()
    End Function

    <Fact>
    Public Sub BCSeparateTiff_SplitsAtBarcodePages()
        WriteTiff(szSource, MakePage(300), MakePage(310, "DOC1"), MakePage(320), MakePage(330), MakePage(340, "DOC2"), MakePage(350))
        Assert.Equal(0, CInt(oBursting.BCSeparateTiff(szSource, oSettings)))
        ' Each barcode page starts a new document and stays in it, so the six pages split as 1, 3
        ' and 2.
        Assert.Equal({({300}), ({310, 320, 330}), ({340, 350})}, Documents())
    End Sub

    <Fact>
    Public Sub BCSeparateTiff_PrefixBreak_BreaksOnlyAtThatPrefix()
        WriteTiff(szSource, MakePage(300), MakePage(310, "INV1"), MakePage(320), MakePage(330, "XYZ2"), MakePage(340))
        oSettings.PrefixBreak = True
        oSettings.PrefixValue = "INV"
        oBursting.BCSeparateTiff(szSource, oSettings)
        ' Only the INV barcode breaks, so the XYZ2 page stays inside the second document.
        Assert.Equal({({300}), ({310, 320, 330, 340})}, Documents())
    End Sub

    <Fact>
    Public Sub BCSeparateTiff_DeleteBC_DropsBarcodePages()
        WriteTiff(szSource, MakePage(300, "DOC1"), MakePage(310), MakePage(320, "DOC2"), MakePage(330))
        oSettings.DeleteBC = True
        oBursting.BCSeparateTiff(szSource, oSettings)
        ' The barcode pages are dropped, and no empty document is written for the nothing before
        ' DOC1.
        Assert.Equal({({310}), ({330})}, Documents())
    End Sub

    <Fact>
    Public Sub BCSeparateTiff_DeleteBlank_DropsBlankPages()
        WriteTiff(szSource, MakePage(300), MakePage(310, bBlank:=True), MakePage(320, "DOC2"), MakePage(330), MakePage(340, bBlank:=True))
        oSettings.DeleteBlank = True
        oBursting.BCSeparateTiff(szSource, oSettings)
        ' The blank pages at 310 and 340 vanish, and only DOC2 splits.
        Assert.Equal({({300}), ({320, 330})}, Documents())
    End Sub

    <Fact>
    Public Sub BCSeparateTiff_MissingSourceOrExistingTarget_GivesItsError()
        ' The source is not written yet, so the call is expected to return 13.
        Assert.Equal(13, CInt(oBursting.BCSeparateTiff(szSource, oSettings)))

        WriteTiff(szSource, MakePage(300))
        Dim szTarget As String = Path.Combine(oSettings.TargetPath, "scan_1.tif")
        File.WriteAllText(szTarget, "earlier")
        oSettings.OverwriteTarget = False
        ' With overwriting off, an existing scan_1 gives -18 and is left unchanged.
        Assert.Equal(-18, CInt(oBursting.BCSeparateTiff(szSource, oSettings)))
        Assert.Equal("earlier", File.ReadAllText(szTarget))
    End Sub

    <Fact>
    Public Sub BPSeparateTiff_SplitsAtBlankPagesAndDropsThem()
        WriteTiff(szSource, MakePage(300), MakePage(310, bBlank:=True), MakePage(320), MakePage(330),
                  MakePage(340, bBlank:=True), MakePage(350, bBlank:=True), MakePage(360))
        oBursting.BPSeparateTiff(szSource, oSettings)
        ' The adjacent blanks at 340 and 350 make one break, not an empty document between them.
        Assert.Equal({({300}), ({320, 330}), ({360})}, Documents())
    End Sub

    <Fact>
    Public Sub BPSeparateTiff_NoBlankPage_CopiesOnlyWithCopyWithoutBreak()
        WriteTiff(szSource, MakePage(300), MakePage(310))
        oBursting.BPSeparateTiff(szSource, oSettings)
        ' Without a blank page nothing is written unless CopyWithoutBreak is set.
        Assert.Empty(Documents())

        oSettings.CopyWithoutBreak = True
        oBursting.BPSeparateTiff(szSource, oSettings)
        Assert.Equal({({300, 310})}, Documents())
    End Sub

    <Fact>
    Public Sub RotatePages_TurnsLandscapeClockwise()
        WriteTiff(szSource, MakePage(300))
        oBursting.RotatePages(szSource, 90, oSettings.TargetPath)

        Using oTiff As Tiff = Tiff.Open(Path.Combine(oSettings.TargetPath, "scan.tif"), "r")
            Dim iWidth As Integer = oTiff.GetField(TiffTag.IMAGEWIDTH)(0).ToInt()
            Dim iHeight As Integer = oTiff.GetField(TiffTag.IMAGELENGTH)(0).ToInt()
            ' A 90 degree turn swaps the sides, giving 300 wide by 400 high.
            Assert.Equal({300, PageWidth}, {iWidth, iHeight})
            Dim aRaster(iWidth * iHeight - 1) As Integer
            oTiff.ReadRGBAImageOriented(iWidth, iHeight, aRaster, Orientation.TOPLEFT)
            ' The ink block in the top left corner is now in the top right corner.
            Assert.Equal(0, Tiff.GetR(aRaster(25 * iWidth + iWidth - 25)))
            ' Row 25, 25 pixels from the left, is now white where the ink block used to be.
            Assert.Equal(255, Tiff.GetR(aRaster(25 * iWidth + 25)))
        End Using
    End Sub
End Class
