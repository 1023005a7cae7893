' Shows and edits the reader's display and sound options as a dialog. The five properties are read
' once in Load to fill the controls, and each control event writes its new value straight back
' into the matching property. Callers can tell OK from Cancel (button or Escape) only by
' DialogResult, because the properties change while the user edits. The registry button and the
' beep button pass work to myRfidReader.
Option Explicit On 
Option Strict On

Imports System.IO


Public Class FormSettings

#Region "Fields"

    ''' <summary>
    ''' Holds the ItemData code of the chosen tag format, one of 1 to 5 as listed in
    ''' tagFormatsToCombo.
    ''' </summary>
    Private m_tagDisplayFormat As Integer
    ''' <summary>
    ''' A bare wav name without folder or extension, exactly as it appears in ComboBoxWavFiles.
    ''' </summary>
    Private m_wavFilename As String
    Private m_beepOnRead As Boolean
    Private m_logReads As Boolean
    Private m_showWarnings As Boolean

#End Region ' Fields

#Region "Properties"

    Public Property BeepOnRead() As Boolean
        Get
            Return m_beepOnRead
        End Get
        Set(ByVal value As Boolean)
            m_beepOnRead = value
        End Set
    End Property

    Public Property LogReads() As Boolean
        Get
            Return m_logReads
        End Get
        Set(ByVal value As Boolean)
            m_logReads = value
        End Set
    End Property

    Public Property ShowWarnings() As Boolean
        Get
            Return m_showWarnings
        End Get
        Set(ByVal value As Boolean)
            m_showWarnings = value
        End Set
    End Property

    Public Property TagDisplayFormat() As Integer
        Get
            Return m_tagDisplayFormat
        End Get
        Set(ByVal value As Integer)
            m_tagDisplayFormat = value
        End Set
    End Property

    Public Property WavFilename() As String
        Get
            Return m_wavFilename
        End Get
        Set(ByVal value As String)
            m_wavFilename = value
        End Set
    End Property

#End Region ' Properties

#Region "Methods"


    ''' <summary>
    ''' The ABR200 entries are attempted only if the AIR300 entries were created, and one message
    ''' reports the combined result.
    ''' </summary>
    Private Sub createRegistryEntries()
        Dim ret As Boolean

        ret = myRfidReader.REG_create_registry_entries_AIR300()
        If ret = True Then ret = myRfidReader.REG_create_registry_entries_module_ABR200()

        If ret = True Then
            MsgBox("registry settings created", MsgBoxStyle.Information)
        Else
            MsgBox("failed to create registry settings", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ButtonRegistrySettingsAir300_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRegistrySettingsAir300.Click
        createRegistryEntries()
    End Sub

    ''' <summary>
    ''' The list is not in code order (NLIS 3 comes before ISO24631 2), so the default is found by
    ''' matching ItemData. For example, a default of 2 selects index 2. A code with no match sets no
    ''' index.
    ''' </summary>
    Private Sub tagFormatsToCombo(ByVal cb As ComboBox, ByVal defaultItemdata As Integer)
        With cb.Items
            .Clear()
            .Add(New Mylist("HEX", 1))
            .Add(New Mylist("NLIS", 3))
            .Add(New Mylist("ISO24631", 2))
            .Add(New Mylist("Short ASCII 15", 4))
            .Add(New Mylist("Short ASCII 16", 5))
        End With
        Dim ml As Mylist
        For j As Integer = 0 To ComboBoxTagFormat.Items.Count - 1
            ml = CType(ComboBoxTagFormat.Items(j), Mylist)
            If ml.ItemData = defaultItemdata Then
                ComboBoxTagFormat.SelectedIndex = j
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo with the sorted names of the .wav files in \windows and selects the entry
    ''' equal to defaultEintrag, using case-sensitive string equality.
    ''' </summary>
    Private Sub wavFilesToCombo(ByVal cb As ComboBox, ByVal defaultEintrag As String)
        Dim d As DirectoryInfo = New DirectoryInfo("\windows")

        Dim f() As FileInfo
        f = d.GetFiles("*.wav")

        ' With no wav files UBound(f) is -1, so the array is empty and the combo is only cleared.
        Dim a(UBound(f)) As String
        For j As Integer = 0 To UBound(f)
            a(j) = Path.GetFileNameWithoutExtension(f(j).Name) ' convert filename to short filename
        Next
        ' Sorting happens before the items are added, so the index returned by Add already points
        ' at the sorted position used for the selection.
        Array.Sort(a)

        With cb
            .Items.Clear()
            For Each p As String In a
                Dim ix As Integer = .Items.Add(p)
                If p = defaultEintrag Then
                    cb.SelectedIndex = ix
                End If
            Next
        End With

    End Sub

    Private Sub setText()
        LabelFormatInfo.Text = "If the AIR is configured for output format 'Byte', Air300 Demo can display the tagnumber in different formats"
    End Sub

#End Region ' Methods

#Region "Event Handlers"

    ''' <summary>
    ''' Escape behaves the same as the Cancel button.
    ''' </summary>
    Private Sub FormSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            OnCancel()
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex and Checked here raises the change handlers below, which write the
    ''' same values back into the properties. If the saved wav name is not found, WavFilename stays
    ''' unchanged.
    ''' </summary>
    Private Sub FormSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tagFormatsToCombo(ComboBoxTagFormat, TagDisplayFormat)
        wavFilesToCombo(ComboBoxWavFiles, WavFilename)
        CheckBoxBeepOnRead.Checked = BeepOnRead
        CheckBoxLogReads.Checked = LogReads
        CheckBoxIcarWarnings.Checked = ShowWarnings
        setText()
    End Sub

    Private Sub ComboBoxTagFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTagFormat.SelectedIndexChanged
        ' Guards against the SelectedIndexChanged raised while the list is cleared or has no
        ' selection.
        If ComboBoxTagFormat.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim ml As Mylist
        ml = CType(ComboBoxTagFormat.SelectedItem, Mylist)

        TagDisplayFormat = ml.ItemData
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        OnCancel()
    End Sub

    Private Sub ComboBoxWavFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxWavFiles.SelectedIndexChanged
        ' A negative index means nothing is selected, so the last chosen name is kept.
        Dim selIndex As Integer = ComboBoxWavFiles.SelectedIndex
        If selIndex < 0 Then Exit Sub
        ' Text holds the short name, which is stored in the field directly and skips the property
        ' setter.
        m_wavFilename = ComboBoxWavFiles.Text
    End Sub

    Private Sub ButtonBeep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBeep.Click
        ' Plays the current choice straight away, before the dialog is confirmed.
        myRfidReader.PlaySound(WavFilename)
    End Sub

    ''' <summary>
    ''' Shared by the Cancel button and the Escape key so that both close the dialog in the same
    ''' way.
    ''' </summary>
    Private Sub OnCancel()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CheckBoxBeepOnRead_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxBeepOnRead.CheckStateChanged
        BeepOnRead = CheckBoxBeepOnRead.Checked
    End Sub

    Private Sub CheckBoxLogReads_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxLogReads.CheckStateChanged
        LogReads = CheckBoxLogReads.Checked
    End Sub

    Private Sub CheckBoxIcarWarnings_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxIcarWarnings.CheckStateChanged
        ShowWarnings = CheckBoxIcarWarnings.Checked
    End Sub
#End Region ' Event Handlers


End Class
