' Stand-in for the palette maker rctpalmaker.exe, a Windows tool that can't be had here.
' It is called as the batch file that Form1 writes calls it:
'   RCTPALMAKER "<object name>" "<file>.DAT" "<in-game name>" "<image>.BMP"
' When the image is a 24-bit bitmap it writes <file>.DAT in the current folder, holding the
' object name, the in-game name and the image's colours, a row of hex RRGGBB values to a line.
' This is not the game's data format. Otherwise it prints why and exits non-zero, writing nothing.
Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 4 Then
            Console.Error.WriteLine("Usage: RCTPALMAKER ""<object name>"" ""<file>.DAT"" ""<in-game name>"" ""<image>.BMP""")
            Return 2
        End If
        Dim picture As Bitmap
        Try
            picture = New Bitmap(args(3))
        Catch ex As Exception
            Console.Error.WriteLine(args(3) + " can't be read as an image: " + ex.Message)
            Return 1
        End Try
        Using picture
            If picture.RawFormat.Guid <> Imaging.ImageFormat.Bmp.Guid OrElse picture.PixelFormat <> Imaging.PixelFormat.Format24bppRgb Then
                Console.Error.WriteLine(args(3) + " is not a 24-bit bitmap.")
                Return 1
            End If
            Dim data As New Text.StringBuilder()
            data.AppendLine("Object: " + args(0))
            data.AppendLine("Name: " + args(2))
            For y As Integer = 0 To picture.Height - 1
                Dim row(picture.Width - 1) As String
                For x As Integer = 0 To picture.Width - 1
                    row(x) = (picture.GetPixel(x, y).ToArgb() And &HFFFFFF).ToString("X6")
                Next
                data.AppendLine(String.Join(" ", row))
            Next
            IO.File.WriteAllText(args(1), data.ToString())
        End Using
        Return 0
    End Function
End Module
