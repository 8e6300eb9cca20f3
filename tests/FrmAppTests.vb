Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports BitMiracle.LibTiff.Classic
Imports DALRIVEX
Imports SettingsClassLib
Imports Xunit

''' <summary>
''' Runs frmApp's own methods on a form that is created but not shown (an X display is needed).
''' </summary>
Public Class FrmAppTests

    ''' <summary>
    ''' Invokes a non-public instance method of frmApp by name through reflection and returns its
    ''' result as Object, which callers assign straight to typed variables. A misspelt name makes
    ''' GetMethod return Nothing, so the call fails with a NullReferenceException rather than a
    ''' clear message.
    ''' </summary>
    Private Shared Function Run(ByVal oForm As frmApp, ByVal szMethod As String, ByVal ParamArray aArgs As Object()) As Object
        Return GetType(frmApp).GetMethod(szMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oForm, aArgs)
    End Function

    ''' <summary>
    ''' Clicks Start with cross-thread checks on and the window handles made, then waits for
    ''' ProcThread, closing each message box it shows.
    ''' </summary>
    Private Shared Sub Start(ByVal oForm As frmApp)
        ' The cross-thread check is a process-wide shared flag, so its old value is kept here and
        ' put back once the run ends.
        Dim bChecks As Boolean = Control.CheckForIllegalCrossThreadCalls
        ' With the check on, any access to a control from ProcThread throws, so such a call fails
        ' the test instead of passing unnoticed.
        Control.CheckForIllegalCrossThreadCalls = True
        ' Reading Handle forces the window handles to be created on this thread even though the
        ' form is never shown, so the worker thread sees InvokeRequired as True and Invoke has a
        ' target.
        Dim aHandles As IntPtr() = {oForm.Handle, oForm.lblFile.Handle}
        Run(oForm, "cmdOK_Click", oForm.cmdOK, EventArgs.Empty)
        Dim oThread As Thread = GetType(frmApp).GetField("ProcThread", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oForm)
        ' Joining in 50 ms steps while pumping messages lets Invoke calls from the worker run on
        ' this thread; a plain Join would block those calls and never return.
        While Not oThread.Join(50)
            Application.DoEvents()
            ' ToArray takes a snapshot because closing changes OpenForms during the loop, and
            ' BeginInvoke queues each close for the next DoEvents.
            For Each oBox As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot oForm).ToArray()
                oBox.BeginInvoke(Sub() oBox.Close())
            Next
        End While
        ' One more pump handles messages the worker posted just before it ended, such as
        ' re-enabling the buttons checked below.
        Application.DoEvents()
        Control.CheckForIllegalCrossThreadCalls = bChecks
        ' Both buttons being enabled again shows that the run finished and the form went back to
        ' idle.
        Assert.True(oForm.cmdOK.Enabled And oForm.cmdExit.Enabled)
    End Sub

    <Fact>
    Public Sub Start_SplitsSourceFolderIntoTargetAndDeletesSource()
        Dim szSource As String = Path.Combine(NewFolder(), "scan.tif"), szTarget As String = NewFolder()
        WriteTiff(szSource, MakePage(300), MakePage(310, "DOC1"), MakePage(320))
        Using oForm As New frmApp
            oForm.txtSource.Text = Path.GetDirectoryName(szSource)
            oForm.txtTarget.Text = szTarget
            oForm.rbBC39.Checked = True
            oForm.chkDelete.Checked = True
            Start(oForm)
        End Using
        ' The page before the first barcode becomes scan_1, and the barcode page starts scan_2.
        Assert.Equal({300}, PageHeights(Path.Combine(szTarget, "scan_1.tif")))
        Assert.Equal({310, 320}, PageHeights(Path.Combine(szTarget, "scan_2.tif")))
        Assert.False(File.Exists(szSource))
    End Sub

    <Fact>
    Public Sub Start_BlankPageModeWithUnreadablePage_KeepsSourceAndRunning()
        Dim szSource As String = Path.Combine(NewFolder(), "scan.tif")
        WriteTiff(szSource, MakePage(300), MakePage(310))
        ' Marks the second page SEPARATED so that reading it fails partway through the blank-page
        ' run.
        Using oTiff As Tiff = Tiff.Open(szSource, "r+")
            oTiff.SetDirectory(1)
            oTiff.SetField(TiffTag.PHOTOMETRIC, Photometric.SEPARATED)
            oTiff.RewriteDirectory()
        End Using
        Using oForm As New frmApp
            oForm.txtSource.Text = Path.GetDirectoryName(szSource)
            oForm.txtTarget.Text = NewFolder()
            oForm.rbBlank.Checked = True
            oForm.chkDelete.Checked = True
            Start(oForm)
        End Using
        ' Even with chkDelete on, a page that fails keeps the source, and Start has already shown
        ' that the form recovered.
        Assert.True(File.Exists(szSource))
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
            ' Setting NinjaSettings directly stands in for picking a script, and LoadSettings then
            ' copies it into the controls.
            GetType(frmApp).GetField("NinjaSettings", BindingFlags.Instance Or BindingFlags.NonPublic) _
                .SetValue(oForm, New ITEMS().DeserializeSettings(szFolder).Scripts(0))
            Run(oForm, "LoadSettings")
            Dim oOpened As TIFFITEM = Run(oForm, "GetSettings")
            ' Compares each public field, so any field lost by GetSettings, LoadSettings or
            ' serialisation fails here.
            For Each oField As FieldInfo In GetType(TIFFITEM).GetFields()
                Assert.Equal(oField.GetValue(oSaved), oField.GetValue(oOpened))
            Next
        End Using
    End Sub
End Class
