Imports System.IO
Imports System.Reflection

''' <summary>
''' App-wide settings by key. They start from the default rows and from what was saved before in
''' the settings file beside the program, plain key=value lines; SetValue keeps a value and writes
''' the file, so the values outlive a restart.
''' </summary>
Public Class Settings
    Private ReadOnly m_values As New Dictionary(Of String, String)
    Private ReadOnly m_fileName As String = Path.ChangeExtension(Assembly.GetExecutingAssembly.Location, ".ini")

    ''' <summary>
    ''' Each row of defaults is a key and its value as a string.
    ''' </summary>
    Public Sub New(ByVal defaults(,) As String)
        For i As Integer = 0 To defaults.GetUpperBound(0)
            m_values(defaults(i, 0)) = defaults(i, 1)
        Next
        If Not File.Exists(m_fileName) Then Exit Sub
        For Each line As String In File.ReadAllLines(m_fileName)
            Dim idx As Integer = line.IndexOf("="c)
            If idx > 0 Then m_values(line.Substring(0, idx)) = line.Substring(idx + 1)
        Next
    End Sub

    Public Function GetString(ByVal key As String) As String
        Return m_values(key)
    End Function

    Public Function GetInt(ByVal key As String) As Integer
        Return Integer.Parse(m_values(key))
    End Function

    Public Sub SetValue(ByVal key As String, ByVal value As Object)
        m_values(key) = Convert.ToString(value)
        File.WriteAllLines(m_fileName, m_values.Select(Function(kv) kv.Key & "=" & kv.Value))
    End Sub
End Class
