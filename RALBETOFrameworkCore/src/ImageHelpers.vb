Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Loading images without keeping their files open, fitting them into a size, and turning them
''' into data URIs for HTML reports.
''' </summary>
Public Module ImageHelpers

    ''' <summary>
    ''' The image as a PNG data URI ("data:image/png;base64,...").
    ''' </summary>
    Public Function GetImage(image As Image) As String
        If image Is Nothing Then Return String.Empty
        Using stream As New MemoryStream
            image.Save(stream, ImageFormat.Png)
            Return GetImage(stream)
        End Using
    End Function

    ''' <summary>
    ''' The image file as a data URI, or an empty string when the file is missing.
    ''' </summary>
    Public Function GetImage(path As String) As String
        If Not File.Exists(path) Then Return String.Empty
        Using image = GetImageNonLocking(path)
            Return GetImage(image)
        End Using
    End Function

    ''' <summary>
    ''' The PNG image held in the stream as a data URI.
    ''' </summary>
    Public Function GetImage(stream As Stream) As String
        Dim data = If(TypeOf stream Is MemoryStream, CType(stream, MemoryStream).ToArray(), _ReadAll(stream))
        Return $"data:image/png;base64,{Convert.ToBase64String(data)}"
    End Function

    ''' <summary>
    ''' A copy of the image file in memory, so the file stays free to be replaced or deleted.
    ''' </summary>
    Public Function GetImageNonLocking(path As String) As Image
        Using stream As New MemoryStream(File.ReadAllBytes(path))
            Using loaded = Image.FromStream(stream)
                ' The copy keeps the file's resolution (Mono gives a copy none).
                Dim copy As New Bitmap(loaded)
                copy.SetResolution(loaded.HorizontalResolution, loaded.VerticalResolution)
                Return copy
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The image scaled to fit width × height, centred on a canvas of that size filled with
    ''' backColor.
    ''' </summary>
    Public Function ResizeAndPreserveAspectRatio(image As Image, width As Integer, height As Integer, backColor As Color) As Image
        Dim scale = Math.Min(width / image.Width, height / image.Height)
        Dim newWidth = CInt(image.Width * scale), newHeight = CInt(image.Height * scale)
        Dim result As New Bitmap(width, height)
        Using g = Graphics.FromImage(result)
            g.Clear(backColor)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(image, (width - newWidth) \ 2, (height - newHeight) \ 2, newWidth, newHeight)
        End Using
        Return result
    End Function

    Private Function _ReadAll(stream As Stream) As Byte()
        Using copy As New MemoryStream
            stream.CopyTo(copy)
            Return copy.ToArray()
        End Using
    End Function
End Module
