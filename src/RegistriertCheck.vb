Imports System.Security.Cryptography
Imports System.Text

Public Class RegistriertCheck

    ''' <summary>
    ''' Returns True only when the stored RegKey0 value equals an MD5 hex digest recomputed from the
    ''' stored names and a 16-character machine fingerprint, so any change to either name, the
    ''' processor name string or the BIOS date makes it return False.
    ''' </summary>
    Public Function CalcCode() As Boolean
        Dim Reg As Microsoft.Win32.RegistryKey
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim regKey2 As Microsoft.Win32.RegistryKey
        Dim SystemName As String
        Dim RegBase As String
        Dim SerialKey As String
        Dim RegKey0 As String
        Dim RegNachname As String
        Dim RegIK1 As String
        Dim RegVorname As String


        ' On first run the cwreg2 key is created under LocalMachine and stamped with the current
        ' UTC ticks as IK1.
        Reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\cwreg2", True)
        If Reg Is Nothing Then
            Reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
            Reg.CreateSubKey("cwreg2")
            Reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\cwreg2", True)
            Reg.SetValue("IK1", System.DateTime.UtcNow.Ticks)
        End If

        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\System\\CentralProcessor\\0", True)
        regKey2 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\System", True)
        SystemName = CType(regKey.GetValue("ProcessorNameString"), String)

        Dim SystemBiosDate As String
        SystemBiosDate = CType(regKey2.GetValue("SystemBiosDate"), String)
        ' The fingerprint hashes the BIOS date followed by the processor name and keeps the first
        ' 16 of the 32 hex characters.
        SerialKey = GetMD5Code(SystemBiosDate + SystemName)
        SerialKey = SerialKey.Substring(0, 16)

        RegVorname = CType(Reg.GetValue("RegVorname"), String)
        RegIK1 = CType(Reg.GetValue("IK1"), String)
        RegNachname = CType(Reg.GetValue("RegNachname"), String)

        ' The parts are joined in this fixed order, and reordering them changes the digest; a
        ' missing registry value is Nothing, which concatenation treats as empty.
        RegBase = "wcs200" + RegVorname + SerialKey + RegNachname
        RegKey0 = GetMD5Code(RegBase)

        ' A missing RegKey0 reads as Nothing, which compares equal to an empty string and so never
        ' matches a 32-character digest.
        If CType(Reg.GetValue("RegKey0"), String) <> RegKey0 Then
            Return False
        End If
        Return True
    End Function


    Public Function GetMD5Code(ByVal str As String) As String
        Dim byteIn() As Byte
        Dim byteOut() As Byte
        ' ASCII encoding turns characters above 127 into '?', so different non-ASCII names can
        ' hash alike.
        byteIn = System.Text.Encoding.ASCII.GetBytes(str)

        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        byteOut = md5.ComputeHash(byteIn)

        Return ByteArrayToString(byteOut)
    End Function
    Private Function ByteArrayToString(ByVal arrInput() As Byte) As String
        With arrInput
            Dim sb As New System.Text.StringBuilder(.Length)
            For i As Integer = 0 To .Length - 1
                ' "X2" writes each byte as two uppercase hex digits, so byte 10 becomes "0A" and a
                ' 16-byte hash gives 32 characters.
                sb.Append(arrInput(i).ToString("X2"))
            Next
            Return sb.ToString()
        End With
    End Function

End Class
