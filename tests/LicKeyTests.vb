Imports System.IO
Imports RegistrationClass
Imports Xunit

Public Class LicKeyTests
    ''' <summary>
    ''' GetTempFileName creates an empty file, so each test starts with a file that exists.
    ''' </summary>
    Private ReadOnly szFile As String = Path.GetTempFileName()

    <Fact>
    Public Sub ValidateKey_MissingFile_GivesMinus3()
        File.Delete(szFile)
        Assert.Equal(-3, CInt(New LicKey().ValidateKey(szFile)))
    End Sub

    <Fact>
    Public Sub ValidateKey_LicenceOfAnotherMac_GivesMinus1()
        ' Writes a key encrypted from a MAC string that the test expects not to match this
        ' machine.
        File.WriteAllBytes(szFile, New RegistrationClass.TripleDES().Encrypt("00:00:5E:00:53:01"))
        Assert.Equal(-1, CInt(New LicKey().ValidateKey(szFile)))
    End Sub

    <Fact>
    Public Sub Encrypt_ThenValidateKey_GivesZero()
        Dim oLic As New LicKey
        ' Writes a key for this machine, which ValidateKey should accept with 0.
        oLic.Encrypt(szFile)
        Assert.Equal(0, CInt(oLic.ValidateKey(szFile)))
    End Sub
End Class
