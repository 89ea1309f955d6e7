Option Strict On

''' <summary>
''' Contains methods to alter photos and slides brightness, contrast, gamma etc.
''' </summary>
''' <remarks></remarks>
Public Class clsImageProc
    Dim bytImage() As Byte 'bitmap data buffer
    Dim RowSizeBytes As Integer '# of bytes per scan line
    Const PixelDataSize As Integer = 24

    Dim bTable(,) As Byte
    Dim cTable(,) As Byte
    Dim gTable(,) As Byte

    Dim bmpIn, bmpOut As Bitmap
    Dim bmpdataIn As System.Drawing.Imaging.BitmapData

    Public Sub New(ByVal InputBitmap As Bitmap, _
                   ByVal OutputBitmap As Bitmap)

        ' Works on a private copy, so the caller's bitmap is never locked or written.
        ' EqualizeHisto writes back into this copy, so later calls start from the equalized image.
        bmpIn = CType(InputBitmap.Clone(), Bitmap)
        bmpOut = OutputBitmap
        InitBCTables()
    End Sub
    ''' <summary>
    ''' Copies entire bitmap into buffer for byte-wise manipulation
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LockBitmap(ByVal bmp As Bitmap) As System.Drawing.Imaging.BitmapData
        ' Locking as 24bpp gives three bytes per pixel in B, G, R order whatever the source
        ' format; each row spans Stride bytes.
        Return bmp.LockBits(New Rectangle(0, 0, _
            bmp.Width, bmp.Height), _
            Drawing.Imaging.ImageLockMode.ReadWrite, _
            Drawing.Imaging.PixelFormat.Format24bppRgb)

    End Function
    Private Sub CopyOrigImage2Buffer()
        'Get bitmap data form input bitmap
        bmpdataIn = LockBitmap(bmpIn)

        'Get byte count
        Dim dataLength As Integer = bmpdataIn.Stride * bmpdataIn.Height

        'ReDim storage array
        ReDim bytImage(dataLength)

        'Copy data into globally decl. byte array
        System.Runtime.InteropServices.Marshal.Copy(bmpdataIn.Scan0, _
                                                    bytImage, _
                                                    0, _
                                                    dataLength)

        'Finished; Unlock bitmap
        bmpIn.UnlockBits(bmpdataIn)

    End Sub
    ''' <summary>
    ''' Copies buffer back into bitmap
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CopyBuffer2ResultImage(ByVal bmpResult As Bitmap)

        'Lock result bitmap
        Dim bmpDataResult As System.Drawing.Imaging.BitmapData = _
                        LockBitmap(bmpResult)

        'Get byte count
        Dim dataLength As Integer = bmpDataResult.Stride * _
                                    bmpDataResult.Height


        'Copy data form byte array back into result bmp
        System.Runtime.InteropServices.Marshal.Copy(bytImage, _
                                                    0, _
                                                    bmpDataResult.Scan0, _
                                                    dataLength)

        'Finished; Unlock bitmap
        bmpResult.UnlockBits(bmpDataResult)
    End Sub
    ''' <summary>
    ''' Conducts brightness and contrast transformation on low level and sends results to bitmap
    ''' </summary>
    ''' <param name="iBrightAmount">% change of luminance</param>
    ''' <param name="iContrAmount">% amount of contrast change, expressed as % of difference between 128 and original value</param>
    ''' <param name="clrIdx">R_GB (0), RG_B (1), or R_G_B (2)</param>
    ''' <remarks></remarks>
    Public Sub ChangeBCG(ByVal iBrightAmount As Integer, _
                         ByVal iContrAmount As Integer, _
                         ByVal clrIdx As Integer)

        'Lock and copy original bitmap; still fast in vb.net!
        CopyOrigImage2Buffer()

        '############################################################
        'Loop through bitmap; Take GetRow as base loop
        '############################################################

        Dim row As Integer
        Dim col As Integer
        Dim intStep As Integer

        'For a single color only every third byte is changed
        If clrIdx > 0 Then
            ' Memory order is B, G, R, so clrIdx 1 starts at byte 2 (red) and clrIdx 2 at byte 1
            ' (green); clrIdx 0 leaves col at 0 and touches every byte.
            intStep = 3
            col = 3 - clrIdx
        Else
            intStep = 1
        End If

        ' Both amounts index the tables directly and must lie in 0 to 100; 50 leaves values
        ' unchanged.
        For row = col To UBound(bytImage) Step intStep

            'modify brightness value
            bytImage(row) = bTable(iBrightAmount, bytImage(row))
            ' Contrast works on the already brightened value, so the order of these two lines
            ' matters.
            bytImage(row) = cTable(iContrAmount, bytImage(row))
        Next 'next setting row
        'Finally copy back the scrambled buffer to the bitma
        CopyBuffer2ResultImage(bmpOut)

    End Sub

 
    ''' <summary>
    ''' Row i is the amount 0 to 100 and column j the input byte; each table maps j to its clamped
    ''' result.
    ''' </summary>
    Private Sub InitBCTables()

        ReDim bTable(100, 255)
        ReDim cTable(100, 255)
        ReDim gTable(100, 255)

        Dim dblTempVal As Double
        Dim intTempVal As Integer
        Dim i As Integer
        Dim j As Integer
        Dim sng As Single

        For i = 0 To 100
            For j = 0 To 255
                'for brightness adjustment
                intTempVal = CInt(j + i * 127 / 50 - 127)
                ' Brightness shifts by -127 to +127; for i = 75, j = 100: 100 + 190.5 - 127 rounds
                ' to 164. Clamping comes before CByte, which would throw outside 0 to 255.
                itob(intTempVal)
                bTable(i, j) = CByte(intTempVal)

                'For contrast adjustment
                intTempVal = CInt(j + (j - 127) * (i - 50) / (101 - i))
                ' Contrast scales the distance from 127 by (i - 50) / (101 - i); for i = 75, j =
                ' 150: 150 + 23 * 25 / 26 gives 172.
                itob(intTempVal)
                cTable(i, j) = CByte(intTempVal)

                'this fills up the gamma table
                sng = CSng(10 ^ ((50 - i) / 50))
                ' The exponent runs from 10 at i = 0 through 1 at i = 50 to 0.1 at i = 100, so low
                ' i darkens and high i brightens.
                intTempVal = CInt(255 * (j / 255) ^ sng)
                itob(intTempVal)
                gTable(i, j) = CByte(intTempVal)


            Next
        Next

    End Sub
    Private Sub itob(ByRef iVal As Integer)
        If iVal < 0 Then iVal = 0
        If iVal > 255 Then iVal = 255
    End Sub
    ''' <summary>
    ''' Performs histogram equalization
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EqualizeHisto()

        CopyOrigImage2Buffer()
        Dim intTempVal As Integer
        Dim intOldVal As Integer

        Dim intPixelNum As Integer
        Dim i As Integer
        Dim intHistoStartVal As Integer
        Dim aintHisto(255) As Integer

        Dim aintHistogram(255) As Integer

        ' The histogram counts the average of each byte triple, but the mapping below is applied
        ' to every byte separately.
        intPixelNum = GetHistoStatsTrueColor(bytImage, aintHisto)

        'We start with the first value const 
        aintHistogram(0) = aintHisto(0)
        'Store cumulated number of pixels  
        For i = 1 To 255
            aintHistogram(i) = aintHistogram(i - 1) + aintHisto(i)
        Next

        'Set all pixel to brand new values
        For i = 0 To bmpdataIn.Stride * bmpdataIn.Height
            ' The new value is 255 times the share of triples at or below the old value; with 1000
            ' triples and 400 at or below 100, a byte of 100 becomes 102.
            intTempVal = CInt(255.0 * aintHistogram(CInt(bytImage(i))) / intPixelNum)
            itob(intTempVal)
            bytImage(i) = CByte(intTempVal)
        Next
        'Resulting matrix into bitmap
        CopyBuffer2ResultImage(bmpOut)
        CopyBuffer2ResultImage(bmpIn)

    End Sub

    ''' <summary>
    ''' Creates gray value histogram from color bitmap
    ''' </summary>
    ''' <param name="bytPicture"></param>
    ''' <param name="intHisto">Gray value histogram</param>
    ''' <returns>Number of pixels in image</returns>
    ''' <remarks></remarks>
    Private Function GetHistoStatsTrueColor(ByVal bytPicture() As Byte, _
                                           ByVal intHisto() As Integer) _
                                            As Integer
        Dim i As Integer
        Dim intTemp As Integer
        'Used as index
        Dim intX As Integer
        Dim intCount As Integer
        'Creates Histogramm and returns number of pixels
        For i = 0 To bytPicture.Length - 3 Step 3
            ' CInt rounds the average, which stays in 0 to 255 and so fits the 256-entry
            ' histogram.
            intTemp = CInt((CInt(bytPicture(i)) + bytPicture(i + 1) + _
                                    bytPicture(i + 2)) / 3)
            intHisto(intTemp) += 1
            intCount += 1
        Next
        Return intCount

    End Function
End Class
