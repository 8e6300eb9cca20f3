Imports System.IO
Imports System.Reflection
Imports DALRIVEX
Imports SettingsClassLib
Imports Xunit

''' <summary>
''' Runs frmApp's own methods on a form that is created but not shown (an X display is needed).
''' </summary>
Public Class FrmAppTests

    Private Shared Function Run(ByVal oForm As frmApp, ByVal szMethod As String) As Object
        Return GetType(frmApp).GetMethod(szMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oForm, Nothing)
    End Function

    <Fact>
    Public Sub ImageProcess_SplitsSourceFolderIntoTargetAndDeletesSource()
        Dim szSource As String = Path.Combine(NewFolder(), "scan.tif"), szTarget As String = NewFolder()
        WriteTiff(szSource, MakePage(300), MakePage(310, "DOC1"), MakePage(320))
        Using oForm As New frmApp
            oForm.txtSource.Text = Path.GetDirectoryName(szSource)
            oForm.txtTarget.Text = szTarget
            oForm.rbBC39.Checked = True
            oForm.chkDelete.Checked = True
            Run(oForm, "ImageProcess")
        End Using
        Assert.Equal({300}, PageHeights(Path.Combine(szTarget, "scan_1.tif")))
        Assert.Equal({310, 320}, PageHeights(Path.Combine(szTarget, "scan_2.tif")))
        Assert.False(File.Exists(szSource))
    End Sub

    <Fact>
    Public Sub Script_SavedThenOpened_RestoresEveryField()
        Dim szFolder As String = NewFolder()
        Dim oSaved As TIFFITEM
        Using oForm As New frmApp
            oForm.txtSource.Text = "/scans/in"
            oForm.txtTarget.Text = "/scans/out"
            oForm.chkOverwrite.Checked = True
            oForm.chkDelete.Checked = True
            oForm.chkCopy.Checked = True
            oForm.chkPrefix.Checked = True
            oForm.txtSPrefix.Text = "INV"
            oForm.chkBCDelete.Checked = True
            oForm.chkBlankDelete.Checked = True
            oForm.tbBlank.Value = 7
            oForm.rbBlank.Checked = True
            oSaved = Run(oForm, "GetSettings")
        End Using
        Dim oItems As New ITEMS
        oItems.Add(oSaved)
        oItems.SerializeSettings(szFolder)

        Using oForm As New frmApp
            GetType(frmApp).GetField("NinjaSettings", BindingFlags.Instance Or BindingFlags.NonPublic) _
                .SetValue(oForm, New ITEMS().DeserializeSettings(szFolder).Scripts(0))
            Run(oForm, "LoadSettings")
            Dim oOpened As TIFFITEM = Run(oForm, "GetSettings")
            For Each oField As FieldInfo In GetType(TIFFITEM).GetFields()
                Assert.Equal(oField.GetValue(oSaved), oField.GetValue(oOpened))
            Next
        End Using
    End Sub
End Class
