' Splits TIFF files in a chosen source folder into separate documents in a target folder, either
' on barcode pages or on blank pages, from the options set on this form. Clicking OK checks both
' folders and then starts a worker thread that reads the form's controls, builds a settings object
' for the bursting class and runs each file through it, updating the form through Invoke. Named
' scripts are kept in an ITEMS collection loaded at startup: GetSettings copies the controls into
' a TIFFITEM, and LoadSettings copies one back onto the controls. The load handler also checks a
' licence file and decides whether OK is enabled.
Imports System.IO
Imports System.Threading
Imports SettingsClassLib
Imports RegistrationClass

Public Class frmApp

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Worker thread started by cmdOK_Click; cmdCancel_Click aborts it if one has been created.
    ''' </summary>
    Private ProcThread As Thread
    ''' <summary>
    ''' Currently selected script, filled from the Scripts dialog on open or from GetSettings on
    ''' save, and pushed to the controls by LoadSettings.
    ''' </summary>
    Private NinjaSettings As New TIFFITEM
    ''' <summary>
    ''' All saved scripts; frmApp_Load replaces this with the deserialized collection, or a new
    ''' empty one, so the COUNT checks later never see Nothing.
    ''' </summary>
    Private SettingsCollection As New ITEMS
    ''' <summary>
    ''' Licence file path built in frmApp_Load.
    ''' </summary>
    Private szPath As String

    ''' <summary>
    ''' The browse dialog starts at the folder already typed, and whatever SelectedPath holds after
    ''' it closes is written back to the text box.
    ''' </summary>
    Private Sub cmdBrowseS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseS.Click
        'show the folder browse dialog
        fbdPaths.SelectedPath = txtSource.Text
        fbdPaths.ShowDialog()
        'set the returned value to the form
        txtSource.Text = fbdPaths.SelectedPath
        fbdPaths.Dispose()
    End Sub

    Private Sub cmdBrowseT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseT.Click
        'show the folder browse dialog
        fbdPaths.SelectedPath = txtTarget.Text
        fbdPaths.ShowDialog()
        'set the returned value to the form
        txtTarget.Text = fbdPaths.SelectedPath
        fbdPaths.Dispose()
    End Sub
    ''' <summary>
    ''' Returns -1 after showing a message for the first folder that does not exist (source is
    ''' checked before target), or 0 when both exist.
    ''' </summary>
    Private Function ValidateDir()
        'Check Source Directory
        If Not Directory.Exists(txtSource.Text) Then
            MsgBox("Unable to verify the Source Directory exists.", MsgBoxStyle.Exclamation)
            Return -1
        End If
        If Not Directory.Exists(txtTarget.Text) Then
            MsgBox("Unable to verify the Target Directory exists.", MsgBoxStyle.Exclamation)
            Return -1
        End If
        Return 0
    End Function
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'Check Source Directory
        If ValidateDir() = -1 Then
            Exit Sub
        End If
        ' OK and Exit stay disabled until the worker's final Invoke or Cancel turns them back on,
        ' so a second run cannot start over the first.
        cmdOK.Enabled = False
        cmdExit.Enabled = False
        'show process panel
        pProcess.Visible = True
        pProcess.Width = 472
        'start a thread and process the images
        ProcThread = New Thread(AddressOf ImageProcess)
        ' A foreground thread keeps the process alive until the file loop ends, even if the form
        ' closes first.
        ProcThread.IsBackground = False
        ' The thread is set to STA before Start, because the apartment state can only be chosen
        ' before the thread runs.
        ProcThread.ApartmentState = ApartmentState.STA
        ProcThread.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads the options once, before the loop, so each file in a run
    ''' gets the same settings.
    ''' </summary>
    Private Sub ImageProcess()
        'variables
        Dim oBursting As BELMEZA.ImageBursting
        Dim proSettings As BELMEZA.ImageBursting.TNJSettings
        Dim szFile As String
        Dim iReturn As Integer
        Dim aFiles As String()
        'set the settings
        proSettings = New BELMEZA.ImageBursting.TNJSettings
        ' The slider value is scaled by 0.005, so a value of 10 gives a BlankPercent of 0.05,
        ' shown on lblBlank as 5 %.
        proSettings.BlankPercent = (tbBlank.Value * 0.005)
        proSettings.TargetPath = txtTarget.Text
        proSettings.RotatePages = chkRotate.Checked
        proSettings.Rotation = udRotate.Value
        ' chkBCDelete is disabled only while blank-page mode is selected, and in that case
        ' DeleteBC is forced to True rather than taken from the check box.
        If chkBCDelete.Enabled Then
            proSettings.DeleteBC = chkBCDelete.Checked
        Else
            proSettings.DeleteBC = True
        End If
        proSettings.DeleteBlank = chkBlankDelete.Checked
        proSettings.PrefixBreak = chkPrefix.Checked
        proSettings.PrefixValue = txtSPrefix.Text
        proSettings.CopyWithoutBreak = chkCopy.Checked
        proSettings.OverwriteTarget = chkOverwrite.Checked
        oBursting = New BELMEZA.ImageBursting
        'get the tiff files in the source directory
        aFiles = Directory.GetFiles(txtSource.Text, "*.tif")
        For Each szFile In aFiles
            ' Controls are changed on the form's own thread.
            Me.Invoke(Sub()
                          lblFile.Text = szFile
                          Me.Refresh()
                      End Sub)
            'separate the document
            If rbBC39.Checked Then
                Try
                    iReturn = oBursting.BCSeparateTiff(szFile, proSettings)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    iReturn = -1
                End Try
            Else
                If rbBlank.Checked Then
                    Try
                        iReturn = oBursting.BPSeparateTiff(szFile, proSettings)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        iReturn = -1
                    End Try
                End If
            End If

            'delete original file
            '--------------------
            'should the source file be deleted?
            If chkDelete.Checked And iReturn = 0 Then
                Try
                    File.Delete(szFile)
                Catch ex As Exception
                    MsgBox("Unable to delete source file." & vbLf & ex.Message, MsgBoxStyle.Information)
                End Try
            End If
        Next
        ' Restores the form on the UI thread once every file has been handled.
        Me.Invoke(Sub()
                      pProcess.Visible = False
                      cmdOK.Enabled = True
                      cmdExit.Enabled = True
                  End Sub)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        End
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frmAbout As New About
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' A zero INTERVAL counts as unset and leaves the dialog's default value, and a returned -1
    ''' leaves the stored interval unchanged.
    ''' </summary>
    Private Sub mnuTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTimer.Click
        Dim frmTimer As New Timer
        If SettingsCollection.INTERVAL Then frmTimer.iInterval = SettingsCollection.INTERVAL
        frmTimer.ShowDialog()
        If frmTimer.iInterval <> -1 Then
            SettingsCollection.INTERVAL = frmTimer.iInterval
        End If
    End Sub

    ''' <summary>
    ''' Buttons and the panel are reset here whatever state the worker thread is in.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If ProcThread IsNot Nothing Then
            ProcThread.Abort()
        End If
        cmdOK.Enabled = True
        cmdExit.Enabled = True
        pProcess.Visible = False
    End Sub

    ''' <summary>
    ''' Open needs at least one saved script, and FormType 1 asks the Scripts dialog for a selection
    ''' that is then copied onto the controls.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        'check to make sure there are settings in the collection
        If SettingsCollection.COUNT < 1 Then
            MsgBox("No scripts defined.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim frmScripts As New Scripts
        frmScripts.FormType = 1
        frmScripts.Settings = SettingsCollection
        frmScripts.ShowDialog()
        If frmScripts.FormCanceled = False Then
            NinjaSettings = frmScripts.SelectedItem
            LoadSettings()
        End If
        ' The caption is set even when the dialog was cancelled, using the script that was already
        ' current.
        Me.Text = "Tiff Ninja - " & NinjaSettings.Script
        frmScripts.Dispose()
    End Sub

    ''' <summary>
    ''' Both folders must exist before the current control values can be handed to the Scripts
    ''' dialog with FormType 2.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        'Check Source directory
        If ValidateDir() = -1 Then
            Exit Sub
        End If
        'get the settings
        NinjaSettings = GetSettings()
        Dim frmScripts As New Scripts
        frmScripts.SettingsItem = NinjaSettings
        frmScripts.Settings = SettingsCollection
        frmScripts.FormType = 2
        frmScripts.ShowDialog()
        frmScripts.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a TIFFITEM from the controls, the reverse of LoadSettings; the Script name is left
    ''' empty here.
    ''' </summary>
    Private Function GetSettings()
        Dim oItem As New SettingsClassLib.TIFFITEM
        'get each value
        oItem.Source = txtSource.Text
        oItem.Target = txtTarget.Text
        oItem.Overwrite = chkOverwrite.Checked
        oItem.DeleteSource = chkDelete.Checked
        oItem.CopyNoBreak = chkCopy.Checked
        oItem.BreakOnPrefix = chkPrefix.Checked
        oItem.Script = ""
        ' The raw slider value is stored, not the 0.005-scaled fraction, so LoadSettings can put
        ' it straight back on the slider.
        oItem.BlankPercentage = tbBlank.Value
        ' BreakType 1 stands for barcode mode and 2 for blank-page mode, matching the test in
        ' LoadSettings.
        If rbBC39.Checked Then
            oItem.BreakType = 1
        Else
            oItem.BreakType = 2
        End If
        oItem.DeleteBC = chkBCDelete.Checked
        oItem.DeleteBlank = chkBlankDelete.Checked
        oItem.Prefix = txtSPrefix.Text
        Return oItem
    End Function

    ''' <summary>
    ''' FormType 3 opens the dialog for deletion, and the collection it hands back replaces the
    ''' form's copy only when it was not cancelled.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        'check to make sure there are settings in the collection
        If SettingsCollection.COUNT < 1 Then
            MsgBox("No scripts defined.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim frmScripts As New Scripts
        frmScripts.FormType = 3
        frmScripts.Settings = SettingsCollection
        frmScripts.ShowDialog()
        If frmScripts.FormCanceled = False Then
            SettingsCollection = frmScripts.Settings
        End If
        frmScripts.Dispose()
    End Sub

    Private Sub frmApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Check to see if the registration is valid

        Dim oLic As New LicKey
        ' The licence file is looked up in the program's folder.
        szPath = Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "tnj.lic")
        ' A nonzero ValidateKey result puts the program in evaluation mode, where ValidateDate
        ' then decides whether OK is disabled; a zero result hides the evaluation label and
        ' disables activation.
        If oLic.ValidateKey(szPath) <> 0 Then
            'check the date...
            If oLic.ValidateDate <> 0 Then
                MsgBox("Your license period has expired.  Please contact technical support to purchase an activation key.", MsgBoxStyle.Information)
                cmdOK.Enabled = False
                lblEval.Text = "Evaluation Expired"
            Else
                lblEval.Text = "30 Day Evaluation"
            End If
        Else
            'disable requesting activation key
            mnuActivate.Enabled = False
            lblEval.Visible = False
            cmdOK.Enabled = True
        End If
        ' Shows the slider's starting position in the same percent form as tbBlank_Scroll.
        lblBlank.Text = tbBlank.Value * 0.005 * 100 & " %"
        'load any defined settings.
        SettingsCollection = SettingsCollection.DeserializeSettings(System.AppDomain.CurrentDomain.BaseDirectory)
        If SettingsCollection Is Nothing Then
            SettingsCollection = New ITEMS
        End If
    End Sub

    ''' <summary>
    ''' Copies NinjaSettings onto the controls; setting the radio buttons fires their CheckedChanged
    ''' handlers, which enable or disable the barcode-only options.
    ''' </summary>
    Private Sub LoadSettings()
        txtSource.Text = NinjaSettings.Source
        txtTarget.Text = NinjaSettings.Target
        chkOverwrite.Checked = NinjaSettings.Overwrite
        chkDelete.Checked = NinjaSettings.DeleteSource
        chkCopy.Checked = NinjaSettings.CopyNoBreak
        chkPrefix.Checked = NinjaSettings.BreakOnPrefix
        txtSPrefix.Text = NinjaSettings.Prefix
        chkBCDelete.Checked = NinjaSettings.DeleteBC
        chkBlankDelete.Checked = NinjaSettings.DeleteBlank
        ' A stored value outside the slider's Minimum to Maximum range would make this assignment
        ' throw.
        tbBlank.Value = NinjaSettings.BlankPercentage
        If NinjaSettings.BreakType = 1 Then
            rbBC39.Checked = True
        Else
            rbBlank.Checked = True
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        End
    End Sub

    Private Sub mnuActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActivate.Click
        Dim frmActivate As New Activate
        frmActivate.ShowDialog()
        If frmActivate.Registered Then
            lblEval.Visible = False
        End If
        frmActivate.Dispose()
    End Sub

    ''' <summary>
    ''' Unchecking clears the prefix text, so a run or a saved script then carries an empty prefix.
    ''' </summary>
    Private Sub chkPrefix_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrefix.CheckedChanged
        'disable prefix text box when not used
        If chkPrefix.Checked Then
            txtSPrefix.Enabled = True
        Else
            txtSPrefix.Enabled = False
            txtSPrefix.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Blank-page mode disables the barcode-only options, and ImageProcess checks
    ''' chkBCDelete.Enabled to tell which mode is active.
    ''' </summary>
    Private Sub rbBlank_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBlank.CheckedChanged
        If rbBlank.Checked Then
            chkPrefix.Enabled = False
            txtSPrefix.Enabled = False
            chkBlankDelete.Enabled = False
            chkBCDelete.Enabled = False
            lblPrefix.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Barcode mode re-enables the options that blank-page mode turned off.
    ''' </summary>
    Private Sub rbBC39_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBC39.CheckedChanged
        If rbBC39.Checked Then
            txtSPrefix.Enabled = True
            chkPrefix.Enabled = True
            lblPrefix.Enabled = True
            chkBlankDelete.Enabled = True
            chkBCDelete.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Keeps the label in step with the slider, for example 40 becomes 40 * 0.005 * 100 = 20 %.
    ''' </summary>
    Private Sub tbBlank_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBlank.Scroll
        lblBlank.Text = tbBlank.Value * 0.005 * 100 & " %"
    End Sub
End Class
