''' <summary>
''' Shared helpers: date and number format strings, a random ID maker, RGB colour arithmetic, and
''' GDI+ image routines for capturing, fading, inverting and scaling. The colour functions compute
''' each channel as an integer and clamp it to 0–255 before building an opaque colour. GetFormImage
''' copies a control's client area with BitBlt between two device contexts. The other image routines
''' draw through a Graphics object, using a ColorMatrix or an interpolation setting, and return a
''' new bitmap. The one exception is ResizeImage, which returns its input if scaling fails.
''' </summary>
Module mGlobal

    Public Const vbNL As String = vbCrLf

#Region " System.Drawing Formatting Constants "

    Public Const DTShort As String = "dd/MM/yy"
    Public Const DTMedium As String = "dd/MM/yyyy"
    Public Const DTNormal As String = "dd MMM yyyy"
    Public Const DTLong As String = "dddd, dd MMM yyyy"
    Public Const DTFull As String = "dd MMM yyyy, h:mm:ss tt"
    Public Const DTTime As String = "h:mm tt"
    Public Const DTTimeMilitary As String = "HH:mm"
    Public Const DTTimeFull As String = "h:mm:ss tt"
    Public Const DTDB As String = "yyyy-MM-dd"
    Public Const DTDBFull As String = "yyyy-MM-dd h:mm:ss tt"

    ''' <summary>
    ''' Sections are positive, negative and zero: 0.1234 formats as 12.34%, and zero shows as 0%.
    ''' </summary>
    Public Const FMTPercentage As String = "#.##%;-#.##%;0%"
    ''' <summary>
    ''' The zero section is '#', which renders zero as an empty string; 2.456 shows as 2.46 and 2.5
    ''' as 2.5.
    ''' </summary>
    Public Const FMTDecimal As String = "0.##;-0.##;#"

    ''' <summary>
    ''' Read when the module is first initialised, so FMTCurrency keeps the currency symbol of the
    ''' culture current at that moment.
    ''' </summary>
    Public Currency As String = System.Globalization.NumberFormatInfo.CurrentInfo.CurrencySymbol
    ''' <summary>
    ''' With a symbol of $, 1234.5 formats as $1,234.50 and -3 as -$3.00, while zero formats as an
    ''' empty string.
    ''' </summary>
    Public FMTCurrency As String = Currency & "#,#.00;-" & Currency & "#,#.00;#"

#End Region

    ''' <summary>
    ''' GDI raster operation that makes BitBlt copy source pixels straight to the destination.
    ''' </summary>
    Public Const SRCCOPY As Integer = &HCC0020

    Public Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

    Public Function CreateRandomID(Optional ByVal sPrefix As String = "") As String
        Dim lRandomNumber As Long = 0
        ' Random.Next excludes its upper bound, so the number is always seven digits, from 1000000
        ' to 9999998.
        lRandomNumber = New Random().Next(1000000, 9999999)
        Return sPrefix & lRandomNumber
    End Function

    Public Function ColorShift(ByVal cColor As Color, ByVal iRGBMovement As Integer) As Color
        ' Adds the same offset to every channel before clamping: RGB(250,100,0) shifted by 10
        ' gives (255,110,10), and shifted by -20 gives (230,80,0). The three-argument FromArgb
        ' makes the result fully opaque.
        Dim iRVal As Integer = cColor.R + iRGBMovement
        Dim iGVal As Integer = cColor.G + iRGBMovement
        Dim iBVal As Integer = cColor.B + iRGBMovement

        iRVal = IIf(iRVal > 255, 255, iRVal)
        iRVal = IIf(iRVal < 0, 0, iRVal)
        iGVal = IIf(iGVal > 255, 255, iGVal)
        iGVal = IIf(iGVal < 0, 0, iGVal)
        iBVal = IIf(iBVal > 255, 255, iBVal)
        iBVal = IIf(iBVal < 0, 0, iBVal)

        Return Color.FromArgb(iRVal, iGVal, iBVal)

    End Function

    Public Function ColorMix(ByVal cOriginalColor As Color, ByVal cMixColor As Color, ByVal iMixAlpha As Decimal) As Color
        ' Linear blend weighted by iMixAlpha, with each Decimal result rounded on assignment to
        ' Integer: mixing (200,0,0) with (0,0,100) at 0.25 gives (150,0,25).
        Dim iRVal As Integer = (cOriginalColor.R * (1 - iMixAlpha)) + (cMixColor.R * iMixAlpha)
        Dim iGVal As Integer = (cOriginalColor.G * (1 - iMixAlpha)) + (cMixColor.G * iMixAlpha)
        Dim iBVal As Integer = (cOriginalColor.B * (1 - iMixAlpha)) + (cMixColor.B * iMixAlpha)

        ' Clamping only matters when iMixAlpha lies outside 0 to 1; for example, an original
        ' channel of 100, a mix channel of 200 and an alpha of 2 give 300, clamped to 255.
        iRVal = IIf(iRVal > 255, 255, iRVal)
        iRVal = IIf(iRVal < 0, 0, iRVal)
        iGVal = IIf(iGVal > 255, 255, iGVal)
        iGVal = IIf(iGVal < 0, 0, iGVal)
        iBVal = IIf(iBVal > 255, 255, iBVal)
        iBVal = IIf(iBVal < 0, 0, iBVal)

        Return Color.FromArgb(255, iRVal, iGVal, iBVal)
    End Function

#Region "Fade Image"
    ''' <summary>
    ''' oObject is late bound, so it must expose CreateGraphics and ClientRectangle; the copy covers
    ''' its client area at its current size.
    ''' </summary>
    Public Function GetFormImage(ByRef oObject As Object) As Bitmap
        ' The graphics for the form
        Dim formGr As Graphics = oObject.CreateGraphics()

        ' A bitmap to hold the form image
        Dim bm As New Bitmap(oObject.ClientRectangle.Width, oObject.ClientRectangle.Height, formGr)

        ' A graphics object to draw on the bitmap
        Dim bmGr As Graphics = Graphics.FromImage(bm)

        ' Get the form's HDC
        Dim hdc_form As IntPtr = formGr.GetHdc()

        ' Get the bitmap's HDC
        Dim hdc_bitmap As IntPtr = bmGr.GetHdc()

        ' Copy the form's image into the bitmap.
        BitBlt(hdc_bitmap, 0, 0,
               oObject.ClientRectangle.Width, oObject.ClientRectangle.Height,
               hdc_form, 0, 0, SRCCOPY)

        ' Release the device contexts.
        formGr.ReleaseHdc(hdc_form)
        ' Both HDCs are released before their Graphics objects are disposed; the returned bitmap
        ' is left for the caller to dispose.
        bmGr.ReleaseHdc(hdc_bitmap)
        bmGr.Dispose()
        formGr.Dispose()

        Return bm
    End Function

    Public Function FadeImage(ByRef bmp As Bitmap, _
        ByVal OpacityPercent As Single) As Bitmap

        ' make a new bitmap with the size of the original
        Dim result As New Bitmap(bmp.Width, bmp.Height, Imaging.PixelFormat.Format32bppArgb)

        ' don't let OpacityPercent this be more than 100%
        OpacityPercent = Math.Min(OpacityPercent, 100)

        ' make a new image attributes object that adjusts the
        ' transparency
        Using attributes As New Imaging.ImageAttributes
            ' A new ColorMatrix is the identity, so setting Matrix33 scales only alpha: at 40
            ' percent, colours stay the same and each pixel's alpha is multiplied by 0.4. The
            ' three points that follow are the destination's upper-left, upper-right and
            ' lower-left corners.
            Dim matrix As New Imaging.ColorMatrix()
            matrix.Matrix33 = OpacityPercent / 100
            attributes.SetColorMatrix(matrix)

            ' make a Point array for the parallelogram that
            ' will hold the image
            Dim points() As PointF = {New Point(0, 0), New Point(bmp.Width, 0), New Point(0, bmp.Height)}

            ' draw the image
            Using gr As Graphics = Graphics.FromImage(result)
                ' make the result bitmap transparnt
                gr.Clear(Color.Transparent)

                ' draw the image onto the result bitmap
                gr.DrawImage(bmp, points, New RectangleF(Point.Empty, bmp.Size), GraphicsUnit.Pixel, attributes)
            End Using
        End Using

        ' return the result
        Return result
    End Function
#End Region

#Region "Image Modify"
    Public Function InvertImageColors(ByVal oImage As Image) As Image
        Dim oImageAttributes As New Imaging.ImageAttributes
        ' Each colour channel becomes 1 minus its value, from the negative diagonal plus the 1s in
        ' the translation row, while alpha is kept: (255,0,128) becomes about (0,255,127).
        Dim oColorMatrix As New System.Drawing.Imaging.ColorMatrix(New Single()() _
                {New Single() {-1, 0, 0, 0, 0}, _
                New Single() {0, -1, 0, 0, 0}, _
                New Single() {0, 0, -1, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {1, 1, 1, 0, 1}})

        oImageAttributes.SetColorMatrix(oColorMatrix)

        Dim bmpInvert As New Bitmap(oImage.Width, oImage.Height, Imaging.PixelFormat.Format32bppArgb)
        ' Copying the source resolution gives the inverted bitmap the same DPI as the input.
        bmpInvert.SetResolution(oImage.HorizontalResolution, oImage.VerticalResolution)
        Dim grPhoto As Graphics = Graphics.FromImage(bmpInvert)
        grPhoto.DrawImage(oImage, _
           New Rectangle(0, 0, bmpInvert.Width, bmpInvert.Height), _
           0, 0, oImage.Width, oImage.Height, GraphicsUnit.Pixel, _
           oImageAttributes)
        grPhoto.Dispose()
        oImageAttributes.Dispose()

        Return bmpInvert
    End Function
    Public Function ResizeImage(ByVal image As System.Drawing.Image, ByVal scalepercent As Integer) As Image
        Try
            ' Scale is a percentage: a 200 by 150 image at 50 gives 100 by 75, with CInt rounding
            ' each size.
            Dim newwidth As Integer = CInt(image.Width * (scalepercent / 100))
            Dim newheight As Integer = CInt(image.Height * (scalepercent / 100))
            Dim imgthumb As Image = New Bitmap(newwidth, newheight)
            Using g As Graphics = Graphics.FromImage(imgthumb)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(image, 0, 0, newwidth, newheight)
            End Using
            Return imgthumb
        Catch ex As Exception
            ' Any failure, such as a percentage of 0 that makes the Bitmap constructor throw,
            ' returns the original image, so callers may get the same object back.
            Return image
        End Try
    End Function
#End Region
End Module
