Imports Microsoft.Win32

''' <summary>
''' A cursor over the registry. Paths that start with a backslash are taken from the key given to
''' New; any other path from the current key.
''' </summary>
Public Class RegKey
    Private m_rRoot As RegistryKey
    Private m_rCurrent As RegistryKey

    Public Sub New(ByVal hive As RegistryHive, ByVal path As String)
        m_rRoot = RegistryKey.OpenBaseKey(hive, RegistryView.Default).OpenSubKey(path)
        m_rCurrent = m_rRoot
    End Sub

    ''' <summary>
    ''' Makes the key at path the current key and returns True, or returns False and keeps the
    ''' current key when it does not exist.
    ''' </summary>
    Public Function Navigate(ByVal path As String) As Boolean
        Dim rStart As RegistryKey = If(path.StartsWith("\"), m_rRoot, m_rCurrent)
        If rStart Is Nothing Then Return False
        Dim rKey As RegistryKey = rStart.OpenSubKey(path.TrimStart("\"c))
        If rKey Is Nothing Then Return False
        m_rCurrent = rKey
        Return True
    End Function

    ''' <summary>
    ''' Reads a value of the current key; "" is the key's default value.
    ''' </summary>
    Public Function TryGetValue(ByVal name As String, ByRef value As String) As Boolean
        Dim oValue As Object = m_rCurrent.GetValue(name)
        If oValue Is Nothing Then Return False
        value = oValue.ToString()
        Return True
    End Function
End Class
