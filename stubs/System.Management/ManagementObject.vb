' Stand-in for WMI (System.Management): Mono has none, its ManagementObject throws
' NotImplementedException. Only what Security.GetSerialNumber calls: a logical disk's
' VolumeSerialNumber, which here is this machine's serial, the first eight hex digits of
' /etc/machine-id in upper case. Where that can't be read, reading the property throws.
Imports System.IO

Public Class ManagementObject

    Private ReadOnly m_strPath As String

    Public Sub New(ByVal path As String)
        m_strPath = path
    End Sub

    Public ReadOnly Property Properties(ByVal propertyName As String) As PropertyData
        Get
            If Not m_strPath.StartsWith("Win32_LogicalDisk.") Or propertyName <> "VolumeSerialNumber" Then
                Throw New NotSupportedException(m_strPath & "." & propertyName)
            End If
            Return New PropertyData(File.ReadAllText("/etc/machine-id").Substring(0, 8).ToUpperInvariant)
        End Get
    End Property

End Class

Public Class PropertyData

    Private ReadOnly m_objValue As Object

    Friend Sub New(ByVal value As Object)
        m_objValue = value
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return m_objValue
        End Get
    End Property

End Class
