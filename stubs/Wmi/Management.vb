' Stand-in for WMI (System.Management), which Mono does not implement. Cynobex.vbproj compiles it in off
' Windows; VB then takes these types before those of the System.Management assembly. It answers the one query
' the till makes, the VolumeSerialNumber of a Win32_LogicalDisk, from this machine's file system: Linux has no
' drive letters, so every disk name stands for the file system mounted at "/", and its serial number is the low
' 32 bits of that file system's ID (statvfs f_fsid; ext4 derives it from the file-system UUID) as 8 hex digits.
Imports System.Runtime.InteropServices

Namespace Global.System.Management

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Public Sub New(queryString As String)
        End Sub

        ''' <summary>
        ''' The logical disk of the root file system; none when its file-system ID cannot be read.
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            ' struct statvfs of 64-bit Linux: 112 bytes, f_fsid (unsigned long) at offset 64.
            Dim Puffer(111) As Byte
            Dim Ergebnis As New ManagementObjectCollection
            If statvfs("/", Puffer) = 0 Then
                Dim Disk As New ManagementObject
                Disk("VolumeSerialNumber") = BitConverter.ToUInt32(Puffer, 64).ToString("X8")
                Ergebnis.Add(Disk)
            End If
            Return Ergebnis
        End Function

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function statvfs(path As String, <Out> buf As Byte()) As Integer
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Inherits Collections.Generic.List(Of ManagementObject)
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' A WMI object: its properties by name.
    ''' </summary>
    Public Class ManagementObject
        Inherits Collections.Generic.Dictionary(Of String, Object)
    End Class

End Namespace
