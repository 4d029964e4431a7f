' A stand-in for WMI, which Mono's System.Management does not implement. It holds only what the
' FileSystemTree control calls, and answers its Win32_LogicalDisk query from this machine's drives.
' It holds no handles, so Dispose has nothing to release.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Inherits ComponentModel.Component

        ' Win32_LogicalDisk is the only class answered, so the query is not read.
        Public Sub New(ByVal queryString As String)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Return New ManagementObjectCollection(Array.ConvertAll(IO.DriveInfo.GetDrives(), Function(drive) New ManagementObject(drive)))
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private ReadOnly disks() As ManagementObject

        Friend Sub New(ByVal disks() As ManagementObject)
            Me.disks = disks
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return disks.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Inherits ComponentModel.Component

        Private ReadOnly drive As IO.DriveInfo

        Friend Sub New(ByVal drive As IO.DriveInfo)
            Me.drive = drive
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Select Case propertyName
                    Case "DriveType"
                        ' System.IO.DriveType has Win32_LogicalDisk's numbers.
                        Return CInt(drive.DriveType)
                    Case "Name"
                        ' WMI names a disk by its root without the separator, "C:" for C:\. The root
                        ' "/" is named "/." so that the paths below it stay ones that Mono accepts.
                        If drive.Name = "/" Then Return "/."
                        Return drive.Name.TrimEnd("/"c)
                    Case Else
                        Throw New ArgumentException("Not found", propertyName)
                End Select
            End Get
        End Property
    End Class

End Namespace
