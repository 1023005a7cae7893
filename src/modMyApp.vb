Option Explicit On 


Module modMyApp

#Region " Fields "

    Public Const myAppTitle As String = "Air300Demo"
    Public Const READERNAME As String = "AIR"
    Public strCFAirClassVersion As String

#End Region ' Fields

#Region " Methods "

    Public Function GetVersionString() As String
        Dim ver As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version

        GetVersionString = ver.Major.ToString & "." & ver.Minor.ToString
    End Function

    Public Function GetVersionString2() As String
        Dim ver As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version

        GetVersionString2 = ver.Major.ToString & "." & ver.Minor.ToString
        If ver.Build > 0 Then
            GetVersionString2 &= "." & ver.Build.ToString
        End If
    End Function

    Public Function GetProgName() As String

        ' Comes from the assembly name, which can differ from myAppTitle.
        GetProgName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

    End Function
    Public Function GetAppTitle() As String

        GetAppTitle = myAppTitle

    End Function

    Public Function appTitleAndVersion() As String

        ' Joins the fixed title and the build-aware version with one space, for example
        ' "Air300Demo 2.5.3".
        appTitleAndVersion = GetAppTitle() & " " & GetVersionString2()

    End Function

#End Region ' Methods

End Module
