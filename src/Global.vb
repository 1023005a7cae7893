Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Shared holder of app-wide settings, built once from SettingDefaults. The private constructor
''' prevents instances.
''' </summary>
Public Class [Global]
    Private Shared _settings As Settings = New Settings(SettingDefaults.Values)

    Public Shared ReadOnly Property Settings() As Settings
        Get
            Return _settings
        End Get
    End Property
#Region "Constructor"
    Private Sub New()
        MyBase.New()
    End Sub

#End Region

    Public Shared Function LoadImage(ByVal imageName As String) As Bitmap
        ' Embedded resources are named after the root namespace, which also heads this class's
        ' namespace. If no resource has this name, the stream is Nothing and the Bitmap constructor
        ' throws.
        Return New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType([Global]).Namespace + "." + imageName))
    End Function

End Class
