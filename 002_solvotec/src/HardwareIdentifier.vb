Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' A fingerprint of this machine over the chosen components: processor, hard disk, network
''' adapter, mainboard, BIOS and operating system, as far as the platform tells them.
''' </summary>
Public NotInheritable Class HardwareIdentifier
    ''' <summary>
    ''' Each chosen component appends its text followed by "|". Mainboard and Bios share one entry,
    ''' the machine name, so choosing both adds it only once. Choosing none hashes an empty string.
    ''' </summary>
    Public Shared Function GetHardwareID(ByVal Cpu As Boolean, ByVal Hdd As Boolean, ByVal Mac As Boolean, ByVal Mainboard As Boolean, ByVal Bios As Boolean, ByVal Os As Boolean) As String
        Dim parts As New StringBuilder
        If Cpu Then parts.Append(Environment.ProcessorCount).Append(Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER")).Append("|"c)
        ' Only ready drives count, so inserting or removing a drive changes the ID.
        If Hdd Then parts.Append(String.Join(",", IO.DriveInfo.GetDrives().Where(Function(d) d.IsReady).Select(Function(d) d.Name & d.TotalSize))).Append("|"c)
        ' Adapters whose address is empty or all zeros are left out.
        If Mac Then parts.Append(String.Join(",", NetworkInterface.GetAllNetworkInterfaces().Select(Function(n) n.GetPhysicalAddress().ToString()).Where(Function(a) a <> "" AndAlso a <> "000000000000"))).Append("|"c)
        If Mainboard OrElse Bios Then parts.Append(Environment.MachineName).Append("|"c)
        If Os Then parts.Append(Environment.OSVersion.VersionString).Append("|"c)
        Using sha As SHA256 = SHA256.Create()
            Dim hash = sha.ComputeHash(Encoding.UTF8.GetBytes(parts.ToString()))
            ' The first 10 hash bytes become 20 uppercase hex digits, which are cut into five
            ' groups of four and joined by hyphens.
            Dim hex = BitConverter.ToString(hash, 0, 10).Replace("-", "")
            Return String.Join("-", Enumerable.Range(0, 5).Select(Function(i) hex.Substring(i * 4, 4)))
        End Using
    End Function
End Class
