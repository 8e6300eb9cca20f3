Imports SettingsClassLib

''' <summary>
''' Lists the saved scripts by name. FormType 1 opens the chosen script, 2 saves SettingsItem
''' under a name and 3 deletes the chosen script; saving and deleting write the scripts file in
''' the program's folder.
''' </summary>
Public Class Scripts

    Public FormType As Integer
    Public Settings As ITEMS
    Public SettingsItem As TIFFITEM
    Public SelectedItem As TIFFITEM
    ' Closing the dialog any way but OK counts as cancelled.
    Public FormCanceled As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Scripts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = New String() {"", "Open Script", "Save Script", "Delete Script"}(FormType)
        lblName.Visible = (FormType = 2)
        txtName.Visible = (FormType = 2)
        For Each oItem As TIFFITEM In Settings.Scripts
            lstScripts.Items.Add(oItem.Script)
        Next
        If FormType <> 2 And lstScripts.Items.Count > 0 Then
            lstScripts.SelectedIndex = 0
        End If
    End Sub

    Private Sub lstScripts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstScripts.SelectedIndexChanged
        'a name chosen from the list is saved over
        txtName.Text = lstScripts.Text
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Select Case FormType
            Case 1
                SelectedItem = Settings.Scripts(lstScripts.SelectedIndex)
            Case 2
                If txtName.Text.Trim = "" Then
                    MsgBox("Please enter a name for the script.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                SettingsItem.Script = txtName.Text.Trim
                Settings.Add(SettingsItem)
            Case 3
                Settings.Remove(lstScripts.Text)
        End Select
        If FormType <> 1 Then
            Settings.SerializeSettings(System.AppDomain.CurrentDomain.BaseDirectory)
        End If
        FormCanceled = False
        Me.Close()
    End Sub
End Class
