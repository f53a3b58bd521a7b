' Loads a Microsoft Agent character file chosen by the user under one fixed ID, lists its
' animations, and lets the user play, stop, speak text and move the character. Every handler works
' on the single character held in chr. The open handler enables the other controls only after chr
' is set. A checkbox decides whether current actions are stopped before each new request, and
' dragging the character writes its position back into the coordinate boxes.
Option Strict On
Option Explicit On

Public Class frmMain

Public Sub New()
    MyBase.New()
    InitializeComponent()
End Sub

#Region "Entry Point"
Public Shared Sub Main()
    Application.Run(New frmMain)
End Sub
#End Region

#Region "Privates"

''' <summary>
''' Stays Nothing until a file has been opened and is replaced on every later open.
''' </summary>
Private chr As AgentObjects.IAgentCtlCharacterEx

#End Region

#Region "File"
Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
    ' First, set up the dialog:
    OpenFileDialog.InitialDirectory = "C:\Windows\msagent\chars"
    OpenFileDialog.Filter = "Персонажи Microsoft Agent (*.acs)|*.acs"
    OpenFileDialog.FilterIndex = 1

    ' Second, show it:
    If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
        Dim LoadedAnim As String

        ' Unloading frees the fixed ID so Load can reuse it; any error from this call is ignored
        ' so that loading goes ahead.
        Try
            Agent.Characters.Unload("CharacterID")
        Catch
        End Try

        ' Load and Item must use the same ID string, or chr would fetch a different character.
        Agent.Characters.Load("CharacterID", OpenFileDialog.FileName)
        chr = Agent.Characters.Item("CharacterID")
        chr.LanguageID = &H419 ' Russian language
        chr.SoundEffectsOn = chkPlaySnd.Checked ' the check box may have been cleared for an earlier character

        ' Fill animations list
        lstAnimations.Items.Clear()
        ' The list is cleared first, so it holds only this character's animation names.
        For Each LoadedAnim In chr.AnimationNames
            lstAnimations.Items.Add(LoadedAnim)
        Next

        ' Show the character
        chr.Show()
        lstAnimations.Enabled = True
        btnPlay.Enabled = True
        btnStop.Enabled = True
        chkPlaySnd.Enabled = True
        chkStopBeforeAnimation.Enabled = True
        txtSpeech.Enabled = True
        btnSpeak.Enabled = True
        btnMove.Enabled = True
        txtPositionX.Enabled = True
        txtPositionY.Enabled = True
    End If
End Sub
#End Region

#Region "Animations"
Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
    If (chkStopBeforeAnimation.Checked = True) Then chr.Stop()
    ' With no item selected, SelectedItem is Nothing and ToString throws; the empty Catch turns
    ' that into no action.
    Try
        chr.Play(lstAnimations.SelectedItem.ToString)
    Catch
    End Try
End Sub

Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
    chr.Stop()
End Sub

Private Sub chkPlaySnd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlaySnd.CheckedChanged
    ' The Catch covers chr still being Nothing before any file is opened; the open handler copies
    ' the box state onto each new character anyway.
    Try
        chr.SoundEffectsOn = chkPlaySnd.Checked
    Catch
    End Try
End Sub

#End Region

#Region "Speech"
Private Sub btnSpeak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeak.Click
    If (chkStopBeforeAnimation.Checked = True) Then chr.Stop()
    ' Empty text is skipped, so Speak is only called with something to say.
    If (txtSpeech.Text <> "") Then chr.Speak(txtSpeech.Text)
End Sub
#End Region

#Region "Position"
Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove.Click
    If (chkStopBeforeAnimation.Checked = True) Then chr.Stop()
    ' Fix drops the fraction toward zero: 12.9 gives 12 and -3.7 gives -3. Empty or non-numeric text,
    ' or a value outside -32768..32767, raises an exception that is swallowed, so nothing moves.
    Try
        chr.MoveTo(CType(Fix(txtPositionX.Text), Short), CType(Fix(txtPositionY.Text), Short))
    Catch
    End Try
End Sub

''' <summary>
''' Refreshing the boxes from Left and Top means a later Move click keeps the character where it was
''' dropped.
''' </summary>
Private Sub Agent_DragComplete(ByVal sender As Object, ByVal e As AxAgentObjects._AgentEvents_DragCompleteEvent) Handles Agent.DragComplete
    txtPositionX.Text = chr.Left.ToString()
    txtPositionY.Text = chr.Top.ToString()
End Sub

#End Region

#Region "Help"
Private Sub mnuAuthor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAuthor.Click
    ' The form's title carries the author line.
    MessageBox.Show(Me.Text, mnuAuthor.Text)
End Sub
#End Region

#Region "Other"
''' <summary>
''' Double-click reuses the Play handler, including its stop option and its handling of an empty
''' selection.
''' </summary>
Private Sub lstAnimations_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAnimations.DoubleClick
    btnPlay_Click(Me, e)
End Sub
Private Sub lstAnimations_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstAnimations.KeyPress
    ' Enter plays the selected animation.
    If e.KeyChar = ControlChars.Cr Then btnPlay_Click(Me, e)
End Sub
#End Region

End Class
