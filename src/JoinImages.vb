' Combines the export list's image files into one JPEG, laid out as HorizontalCount columns by
' VerticalCount rows on a canvas filled with the background color. With a header or footer, the
' first or last file is drawn at its own size above or below the grid, and the cells are scaled to
' fit FullWidth. Without them, every cell keeps the first image's size. The first image's
' dimensions drive the whole layout, and the loaded bitmaps are disposed after drawing, whether or
' not it succeeds.
Imports System.IO
Imports System.Drawing
Public Class JoinImages

    ''' <summary>
    ''' Errors while drawing or saving, and the size check, are printed to the debug output and
    ''' thrown to the caller.
    ''' </summary>
    Public Shared Sub MergeImage(settings As JoinImagesSetting, exportFileName As String)
        With settings
            Dim fileNameList = .FileNameExportList
            Dim count = fileNameList.Count
            ' An empty list returns without writing any file.
            If count <= 0 Then Return
            ' Only the red, green and blue channels are copied, so the canvas is opaque whatever
            ' the brush's alpha.
            Dim bgColor As Color = Color.FromArgb(.Background.Color.R, .Background.Color.G, .Background.Color.B)
            Dim outerMargin As Integer = CInt(.OuterMarginValue)
            Dim innerMargin As Integer = CInt(.InnerMarginValue)

            Dim countX As Integer = .HorizontalCount
            Dim countY As Integer = .VerticalCount

            Dim includeHeader As Boolean = .IncludeHeader
            Dim includeFooter As Boolean = .IncludeFooter
            Dim fillWithBlank As Boolean = .FillWithBlank
            Dim fullWidth As Long = .FullWidth

            Dim imgList As New List(Of Bitmap)
            For Each m As String In fileNameList
                ' GDI+ reads the stream as long as the image lives, so each image is copied into a
                ' bitmap of its own before the stream closes.
                Using stream = File.OpenRead(m), streamImage = Image.FromStream(stream)
                    imgList.Add(New Bitmap(streamImage))
                    stream.Close()
                End Using
            Next
            Dim imgOriginHeight As Integer = imgList(0).Height
            Dim imgOriginWidth As Integer = imgList(0).Width
            Dim imgTotalX As Integer
            Dim imgTotalY As Integer
            Dim scale As Single
            Dim imgWidth, imgHeight As Integer
            If includeHeader Or includeFooter Then
                imgTotalX = CInt(fullWidth + 2 * (outerMargin + innerMargin))
                ' Example: FullWidth 1280, both margins 2 and two columns give imgWidth
                ' (1280+2)/2-2 = 639 and a canvas 1280+2*4 = 1288 wide; a 1280x720 origin scales
                ' to cells 359 high. A countX of 0 makes the division infinite, and CInt throws.
                imgWidth = CInt((fullWidth + innerMargin) / countX - innerMargin)
                scale = imgWidth / imgOriginWidth
                imgHeight = imgOriginHeight * scale
                ' CInt(True) is -1, so the negated sum counts header and footer from 0 to 2,
                ' capped at count so a single image reserves one band; each band is the origin
                ' height plus a margin. With both, three rows and the numbers above: 722*2 + 3*361
                ' + 4 + 2 = 2533.
                imgTotalY = (imgOriginHeight + innerMargin) * {Math.Abs(-CInt(includeFooter) + -CInt(includeHeader)), count}.Min() + countY * (imgHeight + innerMargin) + 2 * outerMargin + innerMargin
            Else
                ' No scaling here: two 800-wide columns with margins of 2 give 4 + 2*802 + 2 =
                ' 1610.
                imgTotalX = 2 * outerMargin + countX * (imgOriginWidth + innerMargin) + innerMargin
                imgTotalY = 2 * outerMargin + countY * (imgOriginHeight + innerMargin) + innerMargin
                imgHeight = imgOriginHeight
                imgWidth = imgOriginWidth
            End If
            Try
                ' Each side is capped at 65535 pixels before the canvas is allocated.
                If imgTotalY > UShort.MaxValue Or imgTotalX > UShort.MaxValue Then
                    Throw New Exception(My.Resources.MetroWindowJoinImagesErrorMaxSize)
                End If
                '创建拼合图
                Using imageTotal As New Bitmap(imgTotalX, imgTotalY)
                    Using graph As Graphics = Graphics.FromImage(imageTotal)
                        graph.PageUnit = GraphicsUnit.Pixel
                        graph.DrawImage(imageTotal, imgTotalX, imgTotalY)
                        graph.Clear(bgColor)
                        '图表头footer
                        Dim includeHeaderOrFooterMarginX As Integer = 0
                        Dim marginLeftInner As Integer = outerMargin + innerMargin
                        Dim marginLeftLoop = marginLeftInner
                        Dim marginTopLoop = marginLeftInner
                        If includeHeader Then
                            ' Header and footer keep the first image's original size, so they span
                            ' the grid only when that width equals FullWidth.
                            graph.DrawImage(imgList(0), marginLeftLoop, marginTopLoop, imgOriginWidth, imgOriginHeight)
                            includeHeaderOrFooterMarginX = 1
                            marginTopLoop = marginLeftInner + innerMargin + imgOriginHeight
                        End If
                        If includeFooter Then
                            graph.DrawImage(imgList(count - 1), marginLeftLoop, imgTotalY - marginLeftInner - imgOriginHeight, imgOriginWidth, imgOriginHeight)
                        End If
                        '图填充区
                        Dim imgItem As Bitmap
                        Dim brushWhite As System.Drawing.Brush = System.Drawing.Brushes.White
                        Dim calIndex As Integer
                        ' The last image is kept out of the grid when it is the footer. Example: 5
                        ' images, header and footer, 2x2 grid: the cells get images 1, 2 and 3,
                        ' and the fourth cell is blank.
                        Dim maxIndex As Integer = count - Math.Abs(-CInt(includeFooter))
                        For i As Integer = 0 To countY - 1
                            marginLeftLoop = marginLeftInner
                            For index = 0 To countX - 1
                                ' Cells fill in row-major order; images beyond countX*countY cells
                                ' are not drawn.
                                calIndex = i * countX + index + includeHeaderOrFooterMarginX
                                If calIndex < maxIndex Then
                                    imgItem = imgList(calIndex)
                                    ' The source rectangle has the first image's pixel size, so a
                                    ' larger later image is cropped to its top-left part.
                                    graph.DrawImage(imgItem, New Rectangle(marginLeftLoop, marginTopLoop, imgWidth, imgHeight), 0, 0, imgOriginWidth, imgOriginHeight, GraphicsUnit.Pixel)
                                Else
                                    If fillWithBlank Then
                                        ' Blank cells are white rather than the background color;
                                        ' without FillWithBlank the background shows through.
                                        graph.FillRectangle(brushWhite, New Rectangle(marginLeftLoop, marginTopLoop, imgWidth, imgHeight))
                                    End If
                                End If
                                marginLeftLoop += (innerMargin + imgWidth)

                            Next
                            marginTopLoop += (innerMargin + imgHeight)
                        Next

                        ImageHandler.EncoderJpegImage(imageTotal, exportFileName, 100)

                    End Using
                End Using


            Catch e As Exception
                Debug.Print(e.Message)
                Throw
            Finally
                ' Releases the loaded bitmaps on both success and failure.
                For Each g In imgList
                    g.Dispose()
                Next
            End Try
        End With

    End Sub
End Class
