' Stand-in for System.Management's WMI queries, which Mono does not have: the network adapters
' are read through System.Net.NetworkInformation.
Imports System.Net.NetworkInformation

Namespace System.Management
    ''' <summary>
    ''' Answers "SELECT * FROM Win32_NetworkAdapter" with this machine's network adapters.
    ''' </summary>
    Public Class ManagementObjectSearcher
        Private m_strQuery As String

        Public Sub New(ByVal a_strQuery As String)
            m_strQuery = a_strQuery
        End Sub

        Public Function [Get]() As ManagementObject()
            If Not m_strQuery.EndsWith("FROM Win32_NetworkAdapter") Then Throw New NotSupportedException(m_strQuery)
            Dim objAdapters() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
            Dim objResult(objAdapters.Length - 1) As ManagementObject
            For i As Integer = 0 To objAdapters.Length - 1
                objResult(i) = New ManagementObject(objAdapters(i).GetPhysicalAddress().GetAddressBytes())
            Next
            Return objResult
        End Function
    End Class

    ''' <summary>
    ''' One adapter, whose "MacAddress" is written like "02:FC:00:00:00:01", or Nothing where it
    ''' has none.
    ''' </summary>
    Public Class ManagementObject
        Private m_strMacAddress As String

        Friend Sub New(ByVal a_bytAddress() As Byte)
            If a_bytAddress.Length > 0 Then m_strMacAddress = BitConverter.ToString(a_bytAddress).Replace("-", ":")
        End Sub

        Default Public ReadOnly Property Item(ByVal a_strName As String) As Object
            Get
                If a_strName <> "MacAddress" Then Throw New NotSupportedException(a_strName)
                Return m_strMacAddress
            End Get
        End Property
    End Class
End Namespace
