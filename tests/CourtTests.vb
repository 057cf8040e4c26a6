''' <summary>
''' Paints Form1 through OnPaint onto a bitmap cleared to Lavender, so any pixel still Lavender was
''' not drawn, then checks the shuttle label's six 50 by 50 frames and the frame it starts on.
''' </summary>
Public Class CourtTests
    <Fact>
    Public Sub PaintDrawsFloorAndNet_AndShuttleFramesLoad()
        Using f As New Form1(), court As New Bitmap(790, 564), g = Graphics.FromImage(court)
            g.Clear(Color.Lavender)
            Raise(f, "OnPaint", New PaintEventArgs(g, New Rectangle(0, 0, 790, 564)))
            Assert.Equal(Color.Blue.ToArgb(), court.GetPixel(400, 450).ToArgb())
            ' Blue at x 400 but background at x 397 on the same row puts the net's left edge
            ' between those two columns.
            Assert.Equal(Color.Lavender.ToArgb(), court.GetPixel(397, 450).ToArgb())
            ' The floor may be drawn in either colour; the y 495 and x 760 checks bound it above
            ' and on the right.
            Assert.Contains(court.GetPixel(100, 510).ToArgb(), {Color.Yellow.ToArgb(), Color.MediumSpringGreen.ToArgb()})
            Assert.Equal(Color.Lavender.ToArgb(), court.GetPixel(100, 495).ToArgb())
            Assert.Equal(Color.Lavender.ToArgb(), court.GetPixel(760, 510).ToArgb())

            Dim shuttle = FormAccess.Shuttle(f)
            Assert.Equal(6, shuttle.ImageList.Images.Count)
            Assert.Equal(5, shuttle.ImageIndex)
            Dim frame = CType(shuttle.ImageList.Images(5), Bitmap)
            Assert.Equal(New Size(50, 50), frame.Size)
            Assert.Equal(Color.White.ToArgb(), frame.GetPixel(25, 25).ToArgb())
        End Using
    End Sub
End Class
