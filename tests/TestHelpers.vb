Module TestHelpers

    ''' <summary>
    ''' A new, empty port file for the reader stand-in, set as the ComPortName setting.
    ''' </summary>
    Public Function UsePortFile() As String
        Dim port As String = Path.GetTempFileName()
        [Global].Settings.SetValue(SettingKeys.ComPortName, port)
        Return port
    End Function

    ''' <summary>
    ''' Transponders coming into the reader's field.
    ''' </summary>
    Public Sub AppendTags(ByVal port As String, ByVal ParamArray lines() As String)
        File.AppendAllLines(port, lines)
    End Sub

    ''' <summary>
    ''' Handles the form's messages until condition holds; False after the timeout.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 5000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs action while each message box it opens is answered Yes; gives how many were answered.
    ''' </summary>
    Public Function AnsweringMessageBoxes(ByVal action As Action) As Integer
        Dim answered As Integer = 0
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None Then
                                               f.DialogResult = DialogResult.Yes
                                               answered += 1
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return answered
    End Function

End Module
