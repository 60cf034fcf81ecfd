Imports System.Threading
Imports IxlaTro

Public Class AdvancedTexboxTests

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
End Class
