Imports System.Threading
Imports IxlaTro

''' <summary>
''' Drives advancedTexbox through its own key, command-key and message handling, then checks the
''' text, colours, clipboard and menu; tests that depend on the thread culture set it themselves.
''' </summary>
Public Class AdvancedTexboxTests

    'The box as a user drives it: typed keys, shortcut keys and a right-click go through its own handling
    Private Class Box
        Inherits advancedTexbox

        ''' <summary>
        ''' Feeds each character to the box's OnKeyPress and, unless the box marks it handled,
        ''' inserts it at the caret as a real keystroke would, so the returned Text holds only what
        ''' the filter let through.
        ''' </summary>
        Public Function Type(ByVal keys As String) As String
            For Each key As Char In keys
                Dim e As New KeyPressEventArgs(key)
                OnKeyPress(e)
                If Not e.Handled Then SelectedText = key
            Next
            Return Text
        End Function

        Public Sub Press(ByVal keyData As Keys)
            ' Builds a key-down message (0x100) whose wParam carries only the key code, while
            ' ProcessCmdKey gets the full key data with modifiers, so Ctrl+V or Ctrl+X reach the
            ' box's shortcut handling.
            ProcessCmdKey(Message.Create(Handle, &H100, CType(keyData And Keys.KeyCode, IntPtr), IntPtr.Zero), keyData)
        End Sub

        Public Sub RightClick()
            ' Sends the context-menu message (0x7B) straight to WndProc, naming the box's own
            ' handle as the clicked window.
            WndProc(Message.Create(Handle, &H7B, Handle, IntPtr.Zero))
        End Sub
    End Class

    'Handles pending messages (painting, timers) for about the given time
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        ' Runs at least once, so Pump(0) still handles one round of messages.
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While watch.ElapsedMilliseconds < milliseconds
    End Sub

    ''' <summary>
    ''' Returns one flag per corner, in the order top-left, top-right, bottom-left, bottom-right,
    ''' true where the pixel is exactly red; the box must be shown and uncovered because the pixels
    ''' come from the screen.
    ''' </summary>
    Private Shared Function RedCorners(ByVal box As Control) As Boolean()
        ' Gives the box time to repaint after a property change before the screen is captured.
        Pump(300)
        Using shot As New Bitmap(box.ClientSize.Width, box.ClientSize.Height), g As Graphics = Graphics.FromImage(shot)
            g.CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, box.ClientSize)
            'Inside the triangle, clear of the caret at the left edge
            Dim right = shot.Width - 4, bottom = shot.Height - 2
            ' For a 100 by 20 client area the samples are (3,1), (96,1), (3,18) and (96,18);
            ' colours are compared as ARGB values because a pixel read back never equals the named
            ' Color.Red directly.
            Return (From p In {New Point(3, 1), New Point(right, 1), New Point(3, bottom), New Point(right, bottom)}
                    Select shot.GetPixel(p.X, p.Y).ToArgb() = Color.Red.ToArgb()).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub TriangleIsDrawnInTheChosenCornerAndColour()
        Using form As New Form(), box As New advancedTexbox()
            form.Controls.Add(box)
            box.TriangleColor = advancedTexbox._TriColor.Red
            box.TriPosition = advancedTexbox._TriPos.Top_Right
            form.Show()
            Assert.Equal({False, True, False, False}, RedCorners(box))
            box.TriPosition = advancedTexbox._TriPos.Bottom_Left
            Assert.Equal({False, False, True, False}, RedCorners(box))
            box.TriangleColor = advancedTexbox._TriColor.Transparent
            Assert.Equal({False, False, False, False}, RedCorners(box))
        End Using
    End Sub

    <Fact>
    Public Sub RightClickOpensTheBoxOwnMenuWithItsLocalizedTexts()
        Using form As New Form(), box As New Box()
            form.Controls.Add(box)
            box.Localize = New String() {"a", "", "c", "d"}
            form.Show()
            'Mono's own TextBox menu would run a modal loop here and never return
            Using watchdog As New Threading.Timer(Sub(state) Environment.FailFast("Mono's own TextBox menu opened, not cMenue"), Nothing, 5000, Timeout.Infinite)
                box.RightClick()
            End Using
            Assert.True(box.ContextMenuStrip.Visible)
            ' The four localized strings fill the cut, copy, paste and delete items around the
            ' separator; the empty second string leaves the default "Copy" text.
            Assert.Equal({"a", "Copy", "c", "", "d"}, From item As ToolStripItem In box.ContextMenuStrip.Items Select item.Text)
            box.ContextMenuStrip.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NoValidationAcceptsEveryKey()
        Using box As New Box()
            Assert.Equal("a-1.,x!", box.Type("a-1.,x!"))
        End Using
    End Sub

    <Fact>
    Public Sub IntegerBoxTakesDigitsAndRejectsOtherKeys()
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Integer]}
            Assert.Equal("12", box.Type("1a.2b"))
        End Using
    End Sub

    <Fact>
    Public Sub MinusIsTakenOnlyFirstAndOnlyWhenNegativeAllowed()
        Using refused As New Box() With {.InputType = advancedTexbox._IType.[Integer]},
              allowed As New Box() With {.InputType = advancedTexbox._IType.[Integer], .NegativeAllowed = True}
            Assert.Equal("1", refused.Type("-1"))
            ' The trailing minus is refused because it is not the first character.
            Assert.Equal("-1", allowed.Type("-1-"))
        End Using
    End Sub

    <Fact>
    Public Sub DecimalBoxTakesTheCultureSeparatorOnceAndAtMostItsPlaces()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Decimal], .DecimalPlaces = 2, .NegativeAllowed = True}
            ' '-' and '3' pass, the comma is taken, '.' is refused as not the culture separator,
            ' '1' passes, the second comma is refused, '4' fills the second place, 'x' is refused
            ' and '9' would be a third place.
            Assert.Equal("-3,14", box.Type("-3,.1,4x9"))
        End Using
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Decimal], .DecimalPlaces = 2}
            Assert.Equal("3.14", box.Type("3.1.4"))
        End Using
    End Sub

    <Fact>
    Public Sub DecimalBoxWithoutPlacesTurnsToInteger()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Decimal]}
            ' With no DecimalPlaces set, the comma is refused and the box reports Integer as its
            ' type.
            Assert.Equal("15", box.Type("1,5"))
            Assert.Equal(advancedTexbox._IType.[Integer], box.InputType)
        End Using
    End Sub

    <Fact>
    Public Sub RangeTakesDigitsOnlyWhileTheValueStaysWithinItsInclusiveBounds()
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Integer], .Range = True, .RangeMin = 5, .RangeMax = 50}
            ' '4' is refused as below 5, '5' passes, 'a' and '-' are refused, '0' makes 50, equal
            ' to the maximum, and '1' would make 501.
            Assert.Equal("50", box.Type("45a-01"))
        End Using
    End Sub

    <Fact>
    Public Sub RejectedKeyFlashesTheBackgroundFourTimesThenStops()
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Integer], .Flash = True, .BP = True}
            Dim original = box.BackColor
            box.Type("x")
            Dim colours As New List(Of Color)
            Dim watch = Diagnostics.Stopwatch.StartNew()
            While watch.ElapsedMilliseconds < 2000
                If colours.Count = 0 OrElse colours.Last() <> box.BackColor Then colours.Add(box.BackColor)
                Pump(10)
            End While
            ' Skip(1) drops the colour seen when sampling starts; after it the background must
            ' turn pink and back twice, then keep the original colour for the rest of the two
            ' seconds.
            Assert.Equal({Color.LightPink, original, Color.LightPink, original}, colours.Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub CtrlVPastesOnlyNumbersIntoAnIntegerBoxRounded()
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Integer], .Text = "7"}
            Clipboard.SetText("abc")
            box.Press(Keys.Control Or Keys.V)
            Assert.Equal("7", box.Text)
            Clipboard.SetText("2.6")
            box.Press(Keys.Control Or Keys.V)
            ' 2.6 rounds to 3 and replaces the whole text rather than being inserted beside 7.
            Assert.Equal("3", box.Text)
            Clipboard.SetText("99999999999")
            box.Press(Keys.Control Or Keys.V)
            ' 99999999999 lies beyond the Int32 range and the paste is refused, leaving 3.
            Assert.Equal("3", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PasteIntoADecimalBoxRoundsToItsPlaces()
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Using box As New Box() With {.InputType = advancedTexbox._IType.[Decimal], .DecimalPlaces = 2}
            Clipboard.SetText("3.14159")
            box.ContextMenuStrip.Items(2).PerformClick()
            Assert.Equal("3.14", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CutAndDeleteRemoveTheSelection()
        Using box As New Box() With {.Text = "12345"}
            box.Select(1, 3)
            box.Press(Keys.Control Or Keys.X)
            ' Select(1, 3) covers "234", which Ctrl+X moves to the clipboard, leaving "15".
            Assert.Equal("15", box.Text)
            Assert.Equal("234", Clipboard.GetText())
            box.Select(0, 1)
            box.Press(Keys.Delete)
            Assert.Equal("5", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CopyWithoutSelectionTakesTheWholeText()
        Using box As New Box() With {.Text = "987"}
            box.Press(Keys.Control Or Keys.C)
            Assert.Equal("987", Clipboard.GetText())
        End Using
    End Sub
End Class
