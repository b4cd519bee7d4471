Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Media
Imports System.Windows.Automation
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Control to save the Current Screen as an Image
''' </summary>
Public NotInheritable Class OBDAVIASaveImage
    ''' <summary>
    ''' Private Constructor
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Create and save a JPG file
    ''' </summary>
    Public Shared Sub CreateImageFileJPG(ByVal objControl As UIElement, ByVal Scale As Double, ByVal Quality As Integer)
        ' Quality is passed to JpegBitmapEncoder.QualityLevel, which accepts 1 to 100. A value
        ' outside that range throws and ends in the error message box.
        CreateImageFile(objControl, Scale, Quality, OBDAVIAImageType.JPGImage)
    End Sub
    ''' <summary>
    ''' Create and save a BMP file
    ''' </summary>
    Public Shared Sub CreateImageFileBMP(ByVal objControl As UIElement, ByVal Scale As Double)
        ' Zero is passed because the bitmap branch of CreateImage never reads the quality.
        CreateImageFile(objControl, Scale, 0, OBDAVIAImageType.BMPImage)
    End Sub
    ''' <summary>
    ''' Creates Image file
    ''' </summary>
    ''' <param name="imageType"> OBDAVIAImageType.JPGImage  or OBDAVIAImageType.BMPImage </param>
    Private Shared Sub CreateImageFile(ByVal objControl As UIElement, ByVal Scale As Double, ByVal Quality As Integer, ByVal imageType As OBDAVIAImageType)
        ' Every failure is reported to the user in a message box, and nothing is thrown back to
        ' the caller.
        Try

            Dim strFileName As String = GetSaveImageDialog(imageType)
            ' An empty name means the user cancelled the dialog.
            If strFileName = String.Empty Then
                Return
            End If
            Dim data As Byte() = CreateImage(objControl, Scale, Quality, imageType)
            ' FileMode.Create replaces any existing file of the same name.
            ' The stream is closed at End Using, also when the write fails.
            Using fileStream As FileStream = New FileStream(strFileName, FileMode.Create)
                'Write image to disk. 
                fileStream.Write(data, 0, data.Length)
            End Using
            MessageBox.Show("Window Image Saved. " + strFileName, "Save Data", MessageBoxButton.OK, MessageBoxImage.Information)
        Catch ex As Exception
            MessageBox.Show("Error Saving Image to disk.(OBDAVIA)", "Disk Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Helper method to Get dialog to save image file.
    ''' </summary>
    ''' <param name="imageType"> OBDAVIAImageType.JPGImage  or OBDAVIAImageType.BMPImage </param>
    ''' <returns>FileName to be saved</returns>
    Private Shared Function GetSaveImageDialog(ByVal imageType As OBDAVIAImageType) As String
        Dim strFileName As String = String.Empty
        Dim objSaveFileDialog As New SaveFileDialog()
        objSaveFileDialog.FileName = "ScreenImage"
        If imageType = OBDAVIAImageType.BMPImage Then
            objSaveFileDialog.DefaultExt = ".bmp"
            objSaveFileDialog.Filter = "Image files (.bmp)|*.bmp"
        ElseIf imageType = OBDAVIAImageType.JPGImage Then
            objSaveFileDialog.DefaultExt = ".jpg"
            objSaveFileDialog.Filter = "Image files (.jpg)|*.jpg"
        End If

        ' ShowDialog returns a nullable Boolean, so only an explicit True returns a file name.
        If objSaveFileDialog.ShowDialog() = True Then
            strFileName = objSaveFileDialog.FileName
        End If
        Return strFileName
    End Function
    ''' <summary>
    ''' Creates the Image and save it to disk. 
    ''' </summary>
    Private Shared Function CreateImage(ByVal source As UIElement, ByVal Scale As Double, ByVal Quality As Integer, ByVal imageType As OBDAVIAImageType) As Byte()
        ' Target scaled rendering
        Dim actualHeight As Double = source.RenderSize.Height
        Dim actualWidth As Double = source.RenderSize.Width

        ' For example, a render size of 400 by 300 at Scale 2 gives an 800 by 600 bitmap at 96
        ' DPI.
        Dim renderHeight As Double = actualHeight * Scale
        Dim renderWidth As Double = actualWidth * Scale

        ' CInt rounds to the nearest whole pixel. An element with no render size gives a
        ' zero-pixel target, which throws and ends in the error message.
        Dim renderTarget As New RenderTargetBitmap(CInt(renderWidth), CInt(renderHeight), 96, 96, PixelFormats.Pbgra32)
        Dim sourceBrush As New VisualBrush(source)

        Dim visual As New DrawingVisual()

        Using ctx As DrawingContext = visual.RenderOpen()
            ' The transform is pushed before drawing, so the rectangle drawn at the unscaled size
            ' fills the scaled bitmap.
            ctx.PushTransform(New ScaleTransform(Scale, Scale))
            ctx.DrawRectangle(sourceBrush, Nothing, New Rect(New Point(0, 0), New Point(actualWidth, actualHeight)))
        End Using

        renderTarget.Render(visual)
        Dim data As Byte() = Nothing
        ' Save
        If imageType = OBDAVIAImageType.JPGImage Then
            Dim jpg As New JpegBitmapEncoder()
            jpg.QualityLevel = Quality
            jpg.Frames.Add(BitmapFrame.Create(renderTarget))
            Using ms As New MemoryStream()
                jpg.Save(ms)
                ' Each branch covers one of the two enum values, so data is always set when the
                ' encoding succeeds.
                data = ms.ToArray()
            End Using
        ElseIf imageType = OBDAVIAImageType.BMPImage Then
            Dim bmp As New BmpBitmapEncoder()
            bmp.Frames.Add(BitmapFrame.Create(renderTarget))
            Using ms As New MemoryStream()
                bmp.Save(ms)
                data = ms.ToArray()
            End Using
        End If
        Return data
    End Function
    ''' <summary>
    ''' OBDAVIAImageType
    ''' </summary>
    Private Enum OBDAVIAImageType
        ''' <summary>
        ''' Bitmap Image
        ''' </summary>
        BMPImage
        ''' <summary>
        ''' Jpg Image
        ''' </summary>
        JPGImage
    End Enum
End Class
