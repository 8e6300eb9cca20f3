Imports System.Management
Imports System.IO
''' <summary>
''' Ties a license file to this machine's network adapter address. Encrypt writes the encrypted
''' address to a file, and ValidateKey later decrypts that file and compares the result with the
''' current address. Both use the shared oCrypto instance, so the same key and IV apply in both
''' directions. ValidateDate separately checks the entry executable's creation time against a 31-day
''' window. Each check returns an integer code where 0 means success.
''' </summary>
Public Class LicKey
    Dim szMAC As String
    Dim oCrypto As New TripleDES()

    Sub Encrypt(ByVal LicFilePath As String)
        Dim sMAC As Byte()
        Dim fsEncrypted As FileStream
        Dim ms As MemoryStream


        sMAC = oCrypto.Encrypt(GetMAC())
        ms = New MemoryStream
        ms.Write(sMAC, 0, sMAC.Length)
        ms.Position = 0



        fsEncrypted = File.Create(LicFilePath)
        ms.WriteTo(fsEncrypted)
        fsEncrypted.Flush()
        fsEncrypted.Close()


    End Sub

    Function ValidateKey(ByVal LicFilePath As String)
        Dim fsDecrypted As FileStream
        Try
            fsDecrypted = File.Open(LicFilePath, FileMode.Open)
        Catch ex As Exception
            ' -3 means the file could not be opened, and -1 means the decrypted text did not match
            ' this machine's address.
            Return -3
        End Try


        Dim Buffer() As Byte
        ReDim Buffer(CInt(fsDecrypted.Length) - 1)
        fsDecrypted.Read(Buffer, 0, Buffer.Length)
        fsDecrypted.Close()
        If GetMAC() = oCrypto.Decrypt(Buffer) Then
            Return 0
        Else
            Return -1
        End If
    End Function

    Function ValidateDate()
        Dim dtCreated As Date = IO.File.GetCreationTime(System.Reflection.Assembly.GetEntryAssembly().Location)

        ' For example, a creation time 40 days ago gives -1, and a creation time in the future
        ' gives -2.
        If (dtCreated < (Now.Subtract(TimeSpan.FromDays(31)))) Then
            Return -1
        ElseIf (dtCreated > Now) Then
            Return -2
        Else
            Return 0
        End If
    End Function

    Function GetMAC() As String
        Dim moc As ManagementClass
        Dim mo As ManagementObject
        Dim moReturn As ManagementObjectCollection
        Dim strReturn As String

        moc = New ManagementClass("Win32_NetworkAdapterConfiguration")

        moReturn = moc.GetInstances()

        For Each mo In moReturn
            ' Only the first IP-enabled adapter is used, in the order GetInstances returns them.
            If mo("IPEnabled") = True Then
                strReturn = mo("MacAddress").ToString
                Exit For
            End If
        Next

        Return strReturn
    End Function


End Class
