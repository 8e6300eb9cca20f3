Imports System.IO
Imports SettingsClassLib
Imports Xunit

Public Class SettingsTests
    <Fact>
    Public Sub SerializeSettings_ThenDeserialize_GivesScriptsAndInterval()
        Dim szFolder As String = NewFolder()
        Dim oItems As New ITEMS
        oItems.INTERVAL = 15
        ' The two scripts set different flags, so values swapped between items or fields show up
        ' below.
        oItems.Add(New TIFFITEM With {.Script = "Invoices", .Source = "/in", .Target = "/out", .Prefix = "INV",
                   .Overwrite = True, .BreakOnPrefix = True, .DeleteBC = True, .BlankPercentage = 4, .BreakType = 1})
        ' Booleans left out of the initialiser must read back False, as the next assertions
        ' expect.
        oItems.Add(New TIFFITEM With {.Script = "Letters", .DeleteSource = True, .CopyNoBreak = True,
                   .DeleteBlank = True, .BlankPercentage = 20, .BreakType = 2})
        oItems.SerializeSettings(szFolder)

        Dim oRead As ITEMS = New ITEMS().DeserializeSettings(szFolder)

        Assert.Equal(15, oRead.INTERVAL)
        Assert.Equal(2, oRead.COUNT)
        Dim oFirst As TIFFITEM = oRead.Scripts(0), oSecond As TIFFITEM = oRead.Scripts(1)
        Assert.Equal({"Invoices", "/in", "/out", "INV"}, {oFirst.Script, oFirst.Source, oFirst.Target, oFirst.Prefix})
        ' Order of flags: Overwrite, DeleteSource, CopyNoBreak, BreakOnPrefix, DeleteBC and
        ' DeleteBlank.
        Assert.Equal({True, False, False, True, True, False}, {oFirst.Overwrite, oFirst.DeleteSource, oFirst.CopyNoBreak, oFirst.BreakOnPrefix, oFirst.DeleteBC, oFirst.DeleteBlank})
        Assert.Equal({4, 1}, {oFirst.BlankPercentage, oFirst.BreakType})
        Assert.Equal("Letters", oSecond.Script)
        Assert.Equal({False, True, True, False, False, True}, {oSecond.Overwrite, oSecond.DeleteSource, oSecond.CopyNoBreak, oSecond.BreakOnPrefix, oSecond.DeleteBC, oSecond.DeleteBlank})
        Assert.Equal({20, 2}, {oSecond.BlankPercentage, oSecond.BreakType})
    End Sub

    <Fact>
    Public Sub DeserializeSettings_NoFile_GivesNothing()
        ' The random name is never created, so there is no settings file, and the result is
        ' expected to be Nothing rather than an exception.
        Assert.Null(New ITEMS().DeserializeSettings(Path.GetTempPath() & Path.GetRandomFileName()))
    End Sub
End Class
