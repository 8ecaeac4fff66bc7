Public Class LanraRaHelpersTests

    <Fact>
    Public Sub ErrorDescriptionsComeFromTheResources()
        Assert.Equal("Success.", LanraRa.System.GetErrorDescription(LanraRa.ErrorCode.Success))
        Assert.Equal("Error opening file.", LanraRa.System.GetErrorDescription(LanraRa.ErrorCode.Open))
        Assert.Equal("Error processing PNG file.", LanraRa.System.GetErrorDescription(LanraRa.ErrorCode.PNG))
        Assert.Equal("Error processing FACE file.", LanraRa.System.GetErrorDescription(LanraRa.ErrorCode.File))
    End Sub

    <Fact>
    Public Sub CodesAbove800AndUnknownCodesGetTheirFallbackTexts()
        Assert.Equal("Error processing FACE file.", LanraRa.System.GetErrorDescription(CType(801, LanraRa.ErrorCode)))
        Assert.Equal("An error occurred.", LanraRa.System.GetErrorDescription(CType(7, LanraRa.ErrorCode)))
    End Sub

    <Fact>
    Public Sub RectCopyDataOverloadsGiveTheEdges()
        Dim fromSize = LanraRa.Rect.CopyData(New Size(10, 20))
        Assert.Equal({0, 0, 10, 20}, {fromSize.Left, fromSize.Top, fromSize.Right, fromSize.Bottom})
        Dim fromPoint = LanraRa.Rect.CopyData(New Point(3, 4), New Size(10, 20))
        Assert.Equal({3, 4, 13, 24}, {fromPoint.Left, fromPoint.Top, fromPoint.Right, fromPoint.Bottom})
        Dim fromRectangle = LanraRa.Rect.CopyData(New Rectangle(3, 4, 10, 20))
        Assert.Equal(fromPoint, fromRectangle)
        Assert.Equal(fromPoint, LanraRa.Rect.CopyData(fromPoint))
        Assert.Equal(10, fromPoint.Width)
        Assert.Equal(20, fromPoint.Height)
        Assert.False(fromPoint.IsEmpty)
        Assert.True(New LanraRa.Rect With {.Left = 5, .Right = 5, .Bottom = 9}.IsEmpty)
    End Sub

    <Fact>
    Public Sub ColoursPackAsABGRAndBack()
        Dim colour = Color.FromArgb(255, &H11, &H22, &H33)
        Assert.Equal(&HFF332211UI, LanraRa.System.ToUIntABGR(colour))
        Assert.Equal(colour.ToArgb(), LanraRa.System.ToColor(&HFF332211UI).ToArgb())
    End Sub

    <Fact>
    Public Sub IdMacrosShiftAsTheirCommentsState()
        Assert.Equal(131072, LanraRa.FACE_MAKE_OBJECTID(2))
        Assert.Equal(-65536, LanraRa.FACE_MAKE_OBJECTID(-1))
        Assert.Equal(5, LanraRa.FACE_MAKE_SURFACEID(5))
        Assert.Equal(-1, LanraRa.FACE_MAKE_SURFACEID(-1))
        Assert.Equal(196608UL, LanraRa.FACE_LARGE_UVAL(3))
        Assert.Equal(0UL, LanraRa.FACE_LARGE_UVAL(65536))
    End Sub
End Class
