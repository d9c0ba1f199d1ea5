' Stand-in for the licence library's LicenseInfo: the licence flags the program reads, and this
' machine's code. The stand-in never sets a flag itself (see Clapton).
Imports System.Security.Cryptography
Imports System.Text

Namespace Aldenor.Licensing

    Public Class LicenseInfo

        Public Property IsLicensed As Boolean
        Public Property LicensedForDsProjectExplorer As Boolean
        Public Property LicensedForOaeOnly As Boolean
        Public Property MachineCode As String = ReadMachineCode()

        ' A code for this machine: its machine id (or, lacking one, its name) hashed and shown in
        ' groups of four, as a user would read it out for registration.
        Public Shared Function ReadMachineCode() As String
            Dim strMachineId As String = Environment.MachineName
            If File.Exists("/etc/machine-id") Then
                strMachineId = File.ReadAllText("/etc/machine-id").Trim()
            End If
            Dim bytHash() As Byte
            Using objMd5 As MD5 = MD5.Create()
                bytHash = objMd5.ComputeHash(Encoding.UTF8.GetBytes(strMachineId))
            End Using
            Dim strHex As String = BitConverter.ToString(bytHash, 0, 8).Replace("-", "")
            Return strHex.Substring(0, 4) & "-" & strHex.Substring(4, 4) & "-" & strHex.Substring(8, 4) & "-" & strHex.Substring(12, 4)
        End Function

    End Class

End Namespace
