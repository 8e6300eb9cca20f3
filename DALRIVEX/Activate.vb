Imports System.IO
Imports RegistrationClass

''' <summary>
''' Takes the activation key that support sends (the licence file's bytes as Base64 text), writes
''' it to tnj.lic in the program's folder and keeps it only when LicKey accepts it.
''' </summary>
Public Class Activate

    Public Registered As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtKey.Text.Trim = "" Then
            MsgBox("Please enter the activation key.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim szPath As String = Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "tnj.lic")
        Try
            File.WriteAllBytes(szPath, Convert.FromBase64String(txtKey.Text.Trim))
            If New LicKey().ValidateKey(szPath) = 0 Then
                Registered = True
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        File.Delete(szPath)
        MsgBox("The activation key does not fit this computer.  Please contact technical support.", MsgBoxStyle.Exclamation)
    End Sub
End Class
