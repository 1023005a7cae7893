Imports System.Reflection

Public Class FormAbout

#Region "Private Members"
    Private Function getCopyright() As String
        Dim strCopyright As String = "(c) 2013 Priretra GmbH"
        Try
            Dim copyrightAttribute As AssemblyCopyrightAttribute = DirectCast(System.Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
            strCopyright = copyrightAttribute.Copyright
        Catch ex As Exception

        End Try
        Return strCopyright
    End Function

    ''' <summary>
    ''' A click on the form's own surface closes the dialog; clicks on child controls go to those
    ''' controls instead.
    ''' </summary>
    Private Sub FormAbout_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' KeyPreview is set, so any key closes the form whatever has focus.
    ''' </summary>
    Private Sub FormAbout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the caption and labels each time the form loads, so the shown values always come from
    ''' the running assembly and environment.
    ''' </summary>
    Private Sub FormAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The same title appears in both the window caption and the title label.
        Dim strAppTitle As String = myAppTitle
        Me.Text = "About " + strAppTitle

        Me.LabelAppTitle.Text = strAppTitle
        LabelCopyright.Text = getCopyright()
        ' {0} is CR LF, so each value gets its own line, with a blank line before the runtime
        ' version.
        Me.LabelVersion.Text = String.Format("Version : {1}{0}" & _
                                             "CFAirClass: {2}{0}" & _
                                             "{0}" & _
                                             "CF:{3}{0}" & _
                                             "{4}", _
            Chr(13) + Chr(10), _
            System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString, _
            modMyApp.strCFAirClassVersion, _
            System.Environment.Version.ToString, _
            System.Environment.OSVersion.ToString)

    End Sub
#End Region


End Class
