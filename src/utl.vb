' Identifies the Pocket PC platform and reports the running assembly's version, name and folder.
' GetPlatform combines the platform-type text from SystemParametersInfo with the OS major version,
' and the other members read the executing assembly's metadata.
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices


Public Class utl

#Region "methods"

#Region "get Platform"


    Public Enum Platform
        Unknown = -1
        PocketPC2000 = 0
        PocketPC2002 = 1
        PocketPC2003 = 2
        PocketPC = 3
    End Enum
    Private Declare Function SystemParametersInfo Lib "CoreDll" Alias "SystemParametersInfo" (ByVal uiAction As Integer, ByVal uiParam As Integer, ByVal pvParam As String, ByVal fWinIni As Integer) As Integer
    Private Const SPI_GETPLATFORMTYPE As Integer = 257

    Shared Function GetPlatform() As Platform
        Dim lRetCode As Integer
        ' A 35-space buffer, sized by its own length, receives the platform name; the text ends at
        ' the first NUL when one is present.
        Dim sWPCEType As String = "                                   "
        Dim PlType As String = String.Empty
        'yes, I know about My.Application.OSVersion, but this doesn't work reliably on PPC2003/CE5.0 in debug mode (on a windows XP/.net 1.1 desktop, it returns "unknown")
        Dim os As System.OperatingSystem = Environment.OSVersion

        lRetCode = SystemParametersInfo(SPI_GETPLATFORMTYPE, sWPCEType.Length, sWPCEType, 0)
        ' A zero return means the query failed, which maps to Unknown.
        If lRetCode <> 0 Then
            If sWPCEType.IndexOf(Chr(0)) > -1 Then
                PlType = sWPCEType.Substring(0, sWPCEType.IndexOf(Chr(0)))
            Else
                PlType = sWPCEType.Substring(0)
            End If

            ' Major 3 gives 2002 for "PocketPC" and 2000 otherwise; major 4 gives 2003 only for
            ' "PocketPC"; any other major gives the generic PocketPC value or Unknown.
            If os.Version.Major = 3 Then
                If PlType = "PocketPC" Then
                    Return Platform.PocketPC2002
                Else
                    Return Platform.PocketPC2000
                End If
            ElseIf os.Version.Major = 4 Then
                If PlType = "PocketPC" Then
                    Return Platform.PocketPC2003
                Else
                    Return Platform.Unknown
                End If
            Else
                If PlType = "PocketPC" Then
                    Return Platform.PocketPC
                Else
                    Return Platform.Unknown
                End If
            End If
        Else
            Return Platform.Unknown
        End If
    End Function


#End Region


#Region "Methoden"
    Public Shared Function GetVersionString() As String
        Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version()
        Return ver.Major.ToString + "." + ver.Minor.ToString
    End Function

    Public Shared Function GetProgName() As String
        Return System.Reflection.Assembly.GetExecutingAssembly.GetName().Name
    End Function

    ''' <summary>
    ''' Unlike the shared members this needs an instance; it returns the folder part of the
    ''' assembly's CodeBase.
    ''' </summary>
    Public Function App_Path() As String

        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)
    End Function

#End Region

#End Region

End Class
