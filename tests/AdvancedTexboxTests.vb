Imports System.Threading
Imports IxlaTro

Public Class AdvancedTexboxTests

    'The box as a user drives it: typed keys, shortcut keys and a right-click go through its own handling
    Private Class Box
        Inherits advancedTexbox

        Public Function Type(ByVal keys As String) As String
            For Each key As Char In keys
                Dim e As New KeyPressEventArgs(key)
                OnKeyPress(e)
                If Not e.Handled Then SelectedText = key
            Next
            Return Text
        End Function

        Public Sub Press(ByVal keyData As Keys)
            ProcessCmdKey(Message.Create(Handle, &H100, CType(keyData And Keys.KeyCode, IntPtr), IntPtr.Zero), keyData)
        End Sub

        Public Sub RightClick()
            WndProc(Message.Create(Handle, &H7B, Handle, IntPtr.Zero))
        End Sub
    End Class

    'Handles pending messages (painting, timers) for about the given time
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While watch.ElapsedMilliseconds < milliseconds
    End Sub

    Private Shared Function RedCorners(ByVal box As Control) As Boolean()
        Pump(300)
        Using shot As New Bitmap(box.ClientSize.Width, box.ClientSize.Height), g As Graphics = Graphics.FromImage(shot)
            g.CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, box.ClientSize)
            'Inside the triangle, clear of the caret at the left edge
            Dim right = shot.Width - 4, bottom = shot.Height - 2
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
            Assert.Equal({"a", "Copy", "c", "", "d"}, From item As ToolStripItem In box.ContextMenuStrip.Items Select item.Text)
            box.ContextMenuStrip.Close()
        End Using
    End Sub
End Class
