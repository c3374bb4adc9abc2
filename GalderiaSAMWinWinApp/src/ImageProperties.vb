Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' A picture file that is made smaller before it is uploaded.
''' </summary>
Public Class ImageProperties

    Private ReadOnly _fileName As String

    Public Sub New(ByVal fileName As String)
        _fileName = fileName
    End Sub

    ''' <summary>
    ''' The picture as JPEG, scaled down by stepPercent each pass until it takes at most maxKiloBytes.
    ''' </summary>
    Public Function resize4Upload(ByVal stepPercent As Integer, ByVal maxKiloBytes As Integer) As MemoryStream
        Using original As Image = Image.FromFile(_fileName)
            Dim scale As Double = 1
            Do
                Dim ms As New MemoryStream
                Using resized As New Bitmap(original, Math.Max(1, CInt(original.Width * scale)), Math.Max(1, CInt(original.Height * scale)))
                    resized.Save(ms, ImageFormat.Jpeg)
                End Using
                If ms.Length <= maxKiloBytes * 1024 OrElse original.Width * scale < 100 Then Return ms
                scale = scale * (100 - stepPercent) / 100
            Loop
        End Using
    End Function

End Class
