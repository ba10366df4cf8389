''' <summary>
''' Checks shared helpers directly with small fixed inputs: formula strings, colour integers, random
''' bounds, image encoding and a parsed sign-in reply. The image tests draw tiny bitmaps in memory
''' and write them to paths from Path.GetTempFileName before the helper under test reads or writes
''' them. The parsing tests build their JSON inline, so none of them needs the network.
''' </summary>
Public Class SharedClassesTests

    <Theory>
    <InlineData("2>=2", True)>
    <InlineData("1=1", True)>
    <InlineData("0>0", False)>
    <InlineData("1>=2", False)>
    Public Sub StringFormulaEvaluatesRibbonFormulas(formula As String, expected As Boolean)
        ' Each row compares two integers; "0>0" is False because > is strict while >= admits
        ' equality.
        Assert.Equal(expected, StringFormula.Eval(formula))
    End Sub

    <Fact>
    Public Sub RgbRoundTripsOfficeIntegerAndTweensToTheEnd()
        ' Office keeps red in the low byte: &H1E90FF is red FF, green 90, blue 1E.
        Dim start As RGB = RGB.FromLong(&H1E90FF)
        Assert.Equal({255.0F, 144.0F, 30.0F}, {start.R, start.G, start.B})
        Assert.Equal(&H1E90FFL, start.ToLong())
        ' The tween window steps by (end - start) / N, fractional and negative here.
        Dim finish As RGB = RGB.FromLong(&H204080)
        ' Steps here: red (128-255)/3 = -42.33, green (64-144)/3 = -26.67, blue (32-30)/3 = 0.67,
        ' all Single.
        Dim stepRgb As New RGB((finish.R - start.R) / 3, (finish.G - start.G) / 3, (finish.B - start.B) / 3)
        ' Three steps can sum to something like 127.99999 instead of 128, so this holds only if
        ' ToLong turns such a value back into 128.
        Assert.Equal(&H204080L, New RGB(start.R + stepRgb.R * 3, start.G + stepRgb.G * 3, start.B + stepRgb.B * 3).ToLong())
    End Sub

    <Fact>
    Public Sub RandomIntegerNeverReachesMax()
        ' The upper bound 2 is exclusive; the Contains check rules out an implementation that only
        ' ever returns 0.
        Dim draws = Enumerable.Range(0, 200).Select(Function(i) GetRandomThings.GetRandomIntegerBetween(0, 2)).ToList()
        Assert.All(draws, Sub(n) Assert.InRange(n, 0, 1))
        Assert.Contains(1, draws)
    End Sub

    <Fact>
    Public Sub TutorialCarriesItsImageAsBase64Png()
        Dim file As String = Path.GetTempFileName()
        Using bmp As New Drawing.Bitmap(3, 2)
            bmp.SetPixel(1, 1, Drawing.Color.Red)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        ' From reads the BMP file and must store it as base64 PNG text in image.
        Dim tutorial = Fenvolix.Tools.Tutorial.From(file, 1, "t", TutorialType.tutorial, "d", "u", CostType.free, "", "")
        Using decoded As New Drawing.Bitmap(New MemoryStream(Convert.FromBase64String(tutorial.image)))
            Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, decoded.RawFormat.Guid)
            Assert.Equal(New Drawing.Size(3, 2), decoded.Size)
            ' PNG is lossless, so the single red pixel must come back exactly.
            Assert.Equal(Drawing.Color.Red.ToArgb(), decoded.GetPixel(1, 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub JpegSizeFollowsQuality()
        ' A fixed seed makes the noise repeatable; random noise compresses poorly, so quality
        ' clearly changes the file size.
        Dim noise As New Random(1)
        Dim low As String = Path.GetTempFileName(), high As String = Path.GetTempFileName()
        Using bmp As New Drawing.Bitmap(64, 64)
            For x = 0 To 63
                For y = 0 To 63
                    bmp.SetPixel(x, y, Drawing.Color.FromArgb(noise.Next(256), noise.Next(256), noise.Next(256)))
                Next
            Next
            ImageHandler.EncoderJpegImage(bmp, low, 10)
            ImageHandler.EncoderJpegImage(bmp, high, 90)
        End Using
        ' FF D8 is the JPEG start-of-image marker, proving the output really is JPEG.
        Assert.Equal({&HFF, &HD8}, File.ReadAllBytes(low).Take(2).Select(Function(b) CInt(b)))
        Assert.True(New FileInfo(low).Length < New FileInfo(high).Length)
    End Sub

    <Fact>
    Public Sub SignInReplyGivesServerTimeDifference()
        ' Unix seconds now plus 100; the 99 to 101 range allows for the clock crossing a second
        ' boundary before the reply is parsed.
        Dim serverTime As Long = CLng((DateTime.Now - New DateTime(1970, 1, 1)).TotalSeconds) + 100
        Dim reply = SessionLoginResult.FromJsonString("{""errno"":0,""result"":{""login"":{""server_time"":" & serverTime & "}}}")
        Assert.InRange(reply.time_diff, 99, 101)
        ' An error reply has no login; its errno reaches the caller.
        Assert.Equal(7, SessionLoginResult.FromJsonString("{""errno"":7}").errno)
    End Sub

End Class
