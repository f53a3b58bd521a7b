' One test for each thing the program does, then the branches they rest on. Each drives frmMain as
' Sub Main starts it, through its menus, buttons and boxes.
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Each test builds and shows a fresh frmMain in the constructor and disposes it in Dispose, so
    ''' no character or box text carries over between tests.
    ''' </summary>
    Private ReadOnly frm As New AgentSample.frmMain()
    ''' <summary>
    ''' Polls every 50 ms for a modal dialog. A modal dialog blocks the test until it closes, but
    ''' its message loop still delivers these ticks.
    ''' </summary>
    Private WithEvents tmr As New Timer With {.Interval = 50}
    Private answer As Action(Of Form)

    Public Sub New()
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
        frm.Dispose()
    End Sub

#Region "Helpers"
    ' Writes a character file: the signature, four locators and an animation list of the names.
    Private Shared Function WriteAcs(ByVal ParamArray names As String()) As String
        ' The file name is the animation names joined by "_" in the temp folder, so ("Wave",
        ' "Greet") writes Wave_Greet.acs, and the same names reuse one file.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), String.Join("_", names) & ".acs")
        Using w As New IO.BinaryWriter(IO.File.Create(path))
            w.Write(&HABCDABC3UI)
            ' These are four (offset, size) locators. Load reads the second locator's offset at
            ' byte 12, which is 4 signature bytes plus the first 8-byte locator. The value 36,
            ' which is 4 + 4 × 8, points just past this header, where the list begins.
            For Each locator As UInteger In {0UI, 0UI, 36UI, 0UI, 0UI, 0UI, 0UI, 0UI}
                w.Write(locator)
            Next
            w.Write(CUInt(names.Length))
            For Each name As String In names
                ' This is the length in characters, without the null. Load reads count × 2 bytes,
                ' then the UInt16 terminator written on the next line.
                w.Write(CUInt(name.Length))
                w.Write(System.Text.Encoding.Unicode.GetBytes(name & ChrW(0)))
                ' An 8-byte zero locator that Load skips with ReadUInt64.
                w.Write(0UL)
            Next
        End Using
        Return path
    End Function

    Private Shared Function Field(ByVal obj As Object, ByVal name As String, ByVal type As Type) As Object
        ' The declaring type is passed because GetField with NonPublic does not find private
        ' fields declared on a base class. If the name is not found, GetValue is called on Nothing
        ' and throws.
        Return type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    ' Raises a control's event as Windows Forms does for the user (OnDoubleClick and the like are protected).
    Private Shared Sub Raise(ByVal ctl As Control, ByVal onEvent As String, ByVal e As EventArgs)
        ' Looked up on Control, where the protected OnX methods are declared. Invoking one fires
        ' the matching event, so the form's handlers run.
        GetType(Control).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ' Answers the next modal dialog once it is up.
    Private Sub WhenShown(ByVal answer As Action(Of Form))
        Me.answer = answer
        ' The answer is stored before the timer starts. The caller then triggers the dialog, whose
        ' blocking call returns only after the answer has closed it.
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal Then
                ' The timer stops before the answer runs, so later ticks cannot answer the same
                ' dialog twice.
                tmr.Stop()
                answer(f)
                Return
            End If
        Next
    End Sub

    ' Файл → Открыть, with the file's path typed into the dialog and the dialog accepted.
    Private Sub Open(ByVal path As String)
        WhenShown(Sub(dlg)
                      ' The private fields are read through frm.OpenFileDialog rather than the dlg
                      ' argument. Typing the path and clicking open accepts the dialog.
                      CType(Field(frm.OpenFileDialog, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = path
                      CType(Field(frm.OpenFileDialog, "openSaveButton", GetType(FileDialog)), Button).PerformClick()
                  End Sub)
        frm.mnuOpen.PerformClick()
    End Sub

    Private Function Character() As AgentObjects.IAgentCtlCharacterEx
        ' Item throws KeyNotFoundException until a file has been opened.
        Return frm.Agent.Characters.Item("CharacterID")
    End Function

    ' The stand-in's window for the character on the desktop.
    Private Function Window() As Form
        ' The cast holds because Load stores an AgentCharacter, and that is what Item returns.
        Return CType(Character(), AgentObjects.AgentCharacter).win
    End Function

    ' The lines of the character's window: its sound effects, then what it was asked since its last Stop.
    Private Function Shown() As String()
        ' Controls(0) is the label that Redraw fills. Splitting on the same NewLine that Redraw
        ' joins with gives the sound line first, then each Play or Speak.
        Return Window().Controls(0).Text.Split({Environment.NewLine}, StringSplitOptions.None)
    End Function

    Private Function Controls() As Control()
        Return {frm.lstAnimations, frm.btnPlay, frm.btnStop, frm.chkPlaySnd, frm.chkStopBeforeAnimation,
                frm.txtSpeech, frm.btnSpeak, frm.btnMove, frm.txtPositionX, frm.txtPositionY}
    End Function
#End Region

#Region "Jobs"
    <Fact>
    Public Sub Start_shows_menus_with_every_control_disabled()
        Assert.True(frm.Visible)
        Assert.Equal({"Файл", "Справка"}, frm.Menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
        Assert.All(Controls(), Sub(c) Assert.False(c.Enabled, c.Name))
    End Sub

    <Fact>
    Public Sub Open_lists_animations_sorted_and_shows_the_character()
        Open(WriteAcs("Wave", "Greet", "Acknowledge"))
        ' The names are written unsorted, and the list shows them sorted.
        Assert.Equal({"Acknowledge", "Greet", "Wave"}, frm.lstAnimations.Items.Cast(Of String))
        Assert.True(Window().Visible)
        Assert.Equal(&H419, Character().LanguageID)
        Assert.All(Controls(), Sub(c) Assert.True(c.Enabled, c.Name))
    End Sub

    <Fact>
    Public Sub Play_by_button_double_click_and_enter()
        Open(WriteAcs("Wave", "Greet"))
        ' Unchecking keeps each Play from stopping the one before, so the button, double-click and
        ' Enter (Cr) each add a "Play: Wave" line.
        frm.chkStopBeforeAnimation.Checked = False
        frm.lstAnimations.SelectedItem = "Wave"
        frm.btnPlay.PerformClick()
        Raise(frm.lstAnimations, "OnDoubleClick", EventArgs.Empty)
        Raise(frm.lstAnimations, "OnKeyPress", New KeyPressEventArgs(ControlChars.Cr))
        Assert.Equal({"Sound effects: on", "Play: Wave", "Play: Wave", "Play: Wave"}, Shown())
    End Sub

    <Fact>
    Public Sub Stop_empties_what_the_character_was_asked()
        Open(WriteAcs("Wave"))
        frm.lstAnimations.SelectedIndex = 0
        frm.btnPlay.PerformClick()
        frm.btnStop.PerformClick()
        ' Stop clears the asked list, but Redraw always prepends the sound line.
        Assert.Equal({"Sound effects: on"}, Shown())
    End Sub

    <Fact>
    Public Sub Sound_effects_follow_the_check_box()
        Open(WriteAcs("Wave"))
        frm.chkPlaySnd.Checked = False
        Assert.False(Character().SoundEffectsOn)
        Assert.Equal({"Sound effects: off"}, Shown())
        frm.chkPlaySnd.Checked = True
        Assert.True(Character().SoundEffectsOn)
    End Sub

    <Fact>
    Public Sub Stop_before_next_animation_checked_stops_first_unchecked_piles_up()
        Open(WriteAcs("Wave"))
        frm.lstAnimations.SelectedIndex = 0
        frm.txtSpeech.Text = "Hi"
        frm.txtPositionX.Text = "10"
        frm.txtPositionY.Text = "20"
        frm.btnPlay.PerformClick()
        frm.btnSpeak.PerformClick()
        ' With the box checked by default, Speak runs Stop first, which wipes the earlier Play.
        Assert.Equal({"Sound effects: on", "Speak: Hi"}, Shown())
        frm.btnMove.PerformClick()
        ' MoveTo never touches the asked list, so this empty result shows the form also stops
        ' before a move.
        Assert.Equal({"Sound effects: on"}, Shown())

        frm.chkStopBeforeAnimation.Checked = False
        frm.btnPlay.PerformClick()
        frm.btnSpeak.PerformClick()
        frm.btnMove.PerformClick()
        ' Once unchecked, Play and Speak pile up, and Move adds no line.
        Assert.Equal({"Sound effects: on", "Play: Wave", "Speak: Hi"}, Shown())
    End Sub

    <Fact>
    Public Sub Speak_says_the_typed_text()
        Open(WriteAcs("Wave"))
        frm.txtSpeech.Text = "Привет"
        frm.btnSpeak.PerformClick()
        Assert.Equal({"Sound effects: on", "Speak: Привет"}, Shown())
    End Sub

    <Fact>
    Public Sub Move_goes_to_x_y_with_the_fraction_dropped_toward_zero()
        Open(WriteAcs("Wave"))
        frm.txtPositionX.Text = "12.9"
        frm.txtPositionY.Text = "-3.7"
        frm.btnMove.PerformClick()
        ' 12.9 becomes 12 and -3.7 becomes -3 (truncation, not rounding). A conversion that
        ' rounded would give 13 and -4.
        Assert.Equal(12S, Character().Left)
        Assert.Equal(-3S, Character().Top)
        ' An empty box moves nothing, and the program goes on.
        frm.txtPositionX.Text = ""
        frm.btnMove.PerformClick()
        Assert.Equal(12S, Character().Left)
    End Sub

    <Fact>
    Public Sub Drag_puts_the_new_position_in_the_boxes()
        Open(WriteAcs("Wave"))
        Dim win As Form = Window()
        win.Location = New Drawing.Point(100, 50)
        ' Grabbed at (10, 10) in the label. The move to (50, 30) shifts the window by (40, 20),
        ' from (100, 50) to (140, 70). MouseUp after that move raises DragComplete, and the form
        ' writes the new position into the boxes.
        Raise(win.Controls(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Raise(win.Controls(0), "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 50, 30, 0))
        Raise(win.Controls(0), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 50, 30, 0))
        Assert.Equal("140", frm.txtPositionX.Text)
        Assert.Equal("70", frm.txtPositionY.Text)
    End Sub

    <Fact>
    Public Sub About_shows_the_author_line()
        Dim caption As String = Nothing, message As String = Nothing
        WhenShown(Sub(box)
                      caption = box.Text
                      ' The message box keeps its text in a private field on its own type, hence
                      ' box.GetType().
                      message = CStr(Field(box, "msgbox_text", box.GetType()))
                      ' Clicking the accept button closes the box, so the menu's PerformClick
                      ' returns.
                      CType(box.AcceptButton, Button).PerformClick()
                  End Sub)
        frm.mnuAuthor.PerformClick()
        Assert.Equal("Об авторе", caption)
        Assert.Equal(frm.Text, message)
    End Sub
#End Region

#Region "Branches"
    <Fact>
    Public Sub Second_open_replaces_the_first_character()
        Open(WriteAcs("Wave"))
        Dim first As Form = Window()
        Open(WriteAcs("Read", "Blink"))
        Assert.Equal({"Blink", "Read"}, frm.lstAnimations.Items.Cast(Of String))
        ' The first character's window was closed when the second file replaced it.
        Assert.False(first.Visible)
        ' The character keeps file order, so sorting is done only by the form's list.
        Assert.Equal({"Read", "Blink"}, Character().AnimationNames)
    End Sub

    <Fact>
    Public Sub Play_with_nothing_selected_or_another_key_plays_nothing()
        Open(WriteAcs("Wave"))
        ' No animation is selected yet, so Play adds nothing. Of the keys, only Enter plays.
        frm.btnPlay.PerformClick()
        frm.lstAnimations.SelectedIndex = 0
        Raise(frm.lstAnimations, "OnKeyPress", New KeyPressEventArgs("a"c))
        Assert.Equal({"Sound effects: on"}, Shown())
    End Sub

    <Fact>
    Public Sub Speak_with_empty_text_says_nothing()
        Open(WriteAcs("Wave"))
        ' The speech box is still empty here.
        frm.btnSpeak.PerformClick()
        Assert.Equal({"Sound effects: on"}, Shown())
    End Sub
#End Region
End Class
