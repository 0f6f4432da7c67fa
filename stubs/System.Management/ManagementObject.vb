' Stand-in for the WMI classes of System.Management, which Mono on Linux leaves unimplemented.
' It answers only what the program asks: Win32_LogicalDisk.DeviceID="<drive>" and its
' VolumeSerialNumber, taken from the device number of the mounted volume that holds <drive>
' (/proc/self/mountinfo), written as eight hex digits like a Windows volume serial.
Namespace System.Management

    Public Class PropertyData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        Friend Sub New(ByVal Name As String, ByVal Value As Object)
            Me.Name = Name
            Me.Value = Value
        End Sub
    End Class

    Public Class ManagementObject
        Public ReadOnly Property Properties As New List(Of PropertyData)

        ''' <summary>Path is a WMI object path such as Win32_LogicalDisk.DeviceID="/".</summary>
        Public Sub New(ByVal Path As String)
            Dim Key As String = "Win32_LogicalDisk.DeviceID="
            If Not Path.StartsWith(Key) Then Return
            Dim Drive As String = Path.Substring(Key.Length).Trim(""""c)
            Properties.Add(New PropertyData("DeviceID", Drive))
            Dim Serial As String = VolumeSerial(Drive)
            If Serial IsNot Nothing Then Properties.Add(New PropertyData("VolumeSerialNumber", Serial))
        End Sub

        ''' <summary>
        ''' The mount whose mount point is the longest prefix of Drive gives the volume; its
        ''' major:minor device number is the serial.
        ''' </summary>
        Private Shared Function VolumeSerial(ByVal Drive As String) As String
            Dim Best As String = Nothing, BestLength As Integer = -1
            For Each Line As String In File.ReadAllLines("/proc/self/mountinfo")
                Dim Fields() As String = Line.Split(" "c)
                Dim MountPoint As String = Fields(4)
                Dim Inside As Boolean = Drive = MountPoint OrElse MountPoint = "/" OrElse Drive.StartsWith(MountPoint & "/")
                If Inside AndAlso MountPoint.Length > BestLength Then
                    Best = Fields(2)
                    BestLength = MountPoint.Length
                End If
            Next
            If Best Is Nothing Then Return Nothing
            Dim Numbers() As String = Best.Split(":"c)
            Return ((CLng(Numbers(0)) << 20) Or CLng(Numbers(1))).ToString("X8")
        End Function
    End Class

End Namespace
