' Stand-in for WMI's System.Management, which Windows serves and Mono leaves unimplemented.
' It holds only what frmImgMain.EnumerateDrives calls: Win32_LogicalDisk lists this machine's
' drives as System.IO.DriveInfo reports them.
Namespace System.Management

    Public Class ManagementObject
        Private ReadOnly _Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal DeviceID As String)
            _Properties("DeviceID") = DeviceID
        End Sub

        ''' <summary>
        ''' Property names are not case sensitive, as in WMI.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal PropertyName As String) As Object
            Get
                Return _Properties(PropertyName)
            End Get
        End Property
    End Class

    Public Class ManagementObjectCollection
        Private ReadOnly _Objects As List(Of ManagementObject)

        Friend Sub New(ByVal Objects As List(Of ManagementObject))
            _Objects = Objects
        End Sub

        Public Function GetEnumerator() As ManagementObjectEnumerator
            Return New ManagementObjectEnumerator(_Objects.GetEnumerator())
        End Function

        Public Class ManagementObjectEnumerator
            Private _Inner As List(Of ManagementObject).Enumerator

            Friend Sub New(ByVal Inner As List(Of ManagementObject).Enumerator)
                _Inner = Inner
            End Sub

            Public Function MoveNext() As Boolean
                Return _Inner.MoveNext()
            End Function

            Public ReadOnly Property Current() As ManagementObject
                Get
                    Return _Inner.Current
                End Get
            End Property
        End Class
    End Class

    Public Class ManagementClass
        ''' <summary>
        ''' Only Win32_LogicalDisk is served, the one class EnumerateDrives asks for.
        ''' </summary>
        Public Sub New(ByVal Path As String)
        End Sub

        ''' <summary>
        ''' A drive's DeviceID is its name less the trailing separator, as "C:" is for "C:\", so
        ''' the root file system "/" gives "".
        ''' </summary>
        Public Function GetInstances() As ManagementObjectCollection
            Dim Disks As New List(Of ManagementObject)
            For Each Drive As IO.DriveInfo In IO.DriveInfo.GetDrives()
                Disks.Add(New ManagementObject(Drive.Name.TrimEnd(IO.Path.DirectorySeparatorChar)))
            Next
            Return New ManagementObjectCollection(Disks)
        End Function
    End Class

End Namespace
