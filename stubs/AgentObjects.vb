' Stand-in for the Microsoft Agent control's characters: it reads the animation names from a real
' character file (.acs) and shows each character as a small window that lists what it was asked.

Namespace Global.AgentObjects

Public Interface IAgentCtlCharacterEx
    ReadOnly Property AnimationNames As String()
    Property LanguageID As Integer
    Property SoundEffectsOn As Boolean
    ReadOnly Property Left As Short
    ReadOnly Property Top As Short
    Sub Show()
    Sub Play(ByVal animation As String)
    Sub [Stop]()
    Sub Speak(ByVal text As String)
    Sub MoveTo(ByVal x As Short, ByVal y As Short)
End Interface

Public Class AgentCharacters
    Private ReadOnly ctl As AxAgentObjects.AxAgent
    Private ReadOnly loaded As New Dictionary(Of String, AgentCharacter)

    Friend Sub New(ByVal ctl As AxAgentObjects.AxAgent)
        Me.ctl = ctl
    End Sub

    ' Reads the animation list of a character file (.acs, little-endian): a ULONG signature, then four
    ' locators (ULONG offset, ULONG size), the second for the animation list: a ULONG count of entries,
    ' each a name (a ULONG count of UTF-16 characters, then those and a null when not 0) and a locator.
    Public Sub Load(ByVal id As String, ByVal path As String)
        Using r As New BinaryReader(File.OpenRead(path))
            If r.ReadUInt32() <> &HABCDABC3UI Then Throw New InvalidDataException(path & " is not a character file")
            r.BaseStream.Position = 12 ' the animation list's locator
            r.BaseStream.Position = r.ReadUInt32()
            Dim names(CInt(r.ReadUInt32()) - 1) As String
            For i As Integer = 0 To names.Length - 1
                Dim count As Integer = CInt(r.ReadUInt32())
                names(i) = System.Text.Encoding.Unicode.GetString(r.ReadBytes(count * 2))
                If count <> 0 Then r.ReadUInt16() ' the null terminator
                r.ReadUInt64() ' the animation's own locator
            Next
            loaded.Add(id, New AgentCharacter(ctl, names))
        End Using
    End Sub

    ' Raises KeyNotFoundException when nothing is loaded under id.
    Public Sub Unload(ByVal id As String)
        loaded(id).win.Close()
        loaded.Remove(id)
    End Sub

    Public Function Item(ByVal id As String) As IAgentCtlCharacterEx
        Return loaded(id)
    End Function
End Class

' The character on the desktop: a borderless window that can be dragged with the mouse.
Friend Class AgentCharacter
    Implements IAgentCtlCharacterEx

    Friend ReadOnly win As New Form()
    Private ReadOnly lbl As New Label()
    Private ReadOnly ctl As AxAgentObjects.AxAgent
    Private ReadOnly asked As New List(Of String)
    Private grab As Point
    Private dragged As Boolean
    Private sound As Boolean = True

    Friend Sub New(ByVal ctl As AxAgentObjects.AxAgent, ByVal names As String())
        Me.ctl = ctl
        AnimationNames = names
        win.FormBorderStyle = FormBorderStyle.None
        win.StartPosition = FormStartPosition.Manual
        win.ShowInTaskbar = False
        win.Size = New Size(160, 120)
        lbl.Dock = DockStyle.Fill
        win.Controls.Add(lbl)
        AddHandler lbl.MouseDown, AddressOf lbl_MouseDown
        AddHandler lbl.MouseMove, AddressOf lbl_MouseMove
        AddHandler lbl.MouseUp, AddressOf lbl_MouseUp
        Redraw()
    End Sub

    Public ReadOnly Property AnimationNames As String() Implements IAgentCtlCharacterEx.AnimationNames
    Public Property LanguageID As Integer Implements IAgentCtlCharacterEx.LanguageID

    Public Property SoundEffectsOn As Boolean Implements IAgentCtlCharacterEx.SoundEffectsOn
        Get
            Return sound
        End Get
        Set(ByVal value As Boolean)
            sound = value
            Redraw()
        End Set
    End Property

    Public ReadOnly Property Left As Short Implements IAgentCtlCharacterEx.Left
        Get
            Return CShort(win.Left)
        End Get
    End Property

    Public ReadOnly Property Top As Short Implements IAgentCtlCharacterEx.Top
        Get
            Return CShort(win.Top)
        End Get
    End Property

    Public Sub Show() Implements IAgentCtlCharacterEx.Show
        win.Show()
    End Sub

    Public Sub Play(ByVal animation As String) Implements IAgentCtlCharacterEx.Play
        asked.Add("Play: " & animation)
        Redraw()
    End Sub

    Public Sub [Stop]() Implements IAgentCtlCharacterEx.Stop
        asked.Clear()
        Redraw()
    End Sub

    Public Sub Speak(ByVal text As String) Implements IAgentCtlCharacterEx.Speak
        asked.Add("Speak: " & text)
        Redraw()
    End Sub

    Public Sub MoveTo(ByVal x As Short, ByVal y As Short) Implements IAgentCtlCharacterEx.MoveTo
        win.Location = New Point(x, y)
    End Sub

    Private Sub Redraw()
        lbl.Text = String.Join(Environment.NewLine, {"Sound effects: " & If(sound, "on", "off")}.Concat(asked))
    End Sub

#Region "Drag"
    ' There is no window manager to drag the window, so it moves itself.
    Private Sub lbl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        grab = e.Location
        dragged = False
    End Sub

    Private Sub lbl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        win.Location = New Point(win.Left + e.X - grab.X, win.Top + e.Y - grab.Y)
        dragged = True
    End Sub

    Private Sub lbl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not dragged Then Return
        dragged = False
        ctl.RaiseDragComplete()
    End Sub
#End Region
End Class

End Namespace
