''' <summary>
''' List item that pairs a display name with an integer id held in ItemData. ToString returns the
''' name, so list and combo controls show the name while the caller reads the id back from the
''' selected item.
''' </summary>
Public Class Mylist
    Private sName As String
    Private iID As Integer


    Public Sub New()
        sName = ""
        iID = 0
    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        sName = Name
        iID = ID
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    ' Item-Data
    Public Property ItemData() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
