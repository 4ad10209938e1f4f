''' <summary>
''' Applies a 3x3 box blur to a Bitmap through GetPixel and SetPixel, reading only the untouched
''' source and writing into a copy. The one-pixel border keeps its original colours, and the
''' caller's reference is swapped for the copy.
''' </summary>
Module modStress
    ''' <summary>
    ''' Averages each inner pixel with its eight neighbours, writes the result into a copy and
    ''' hands the copy back through Image.
    ''' </summary>
    Public Sub SmoothImage(ByRef Image As Bitmap)
        Dim marginY As Integer = 1
        Dim marginX As Integer = 1
        Dim y, x As Integer
        Dim red, green, blue As Integer
        ' Writing into a copy keeps already blurred pixels from feeding into their neighbours'
        ' averages.
        Dim Smoothed As New Bitmap(Image)
        With Image

            ' For a height of 5, y runs from 1 to 3; images narrower or lower than 3 pixels skip
            ' the loop and come back as an unchanged copy.
            For y = marginY To .Height - marginY - 1
                For x = marginX To .Width - marginX - 1
                    ' The leading CInt makes the sum Integer, since nine bytes can reach 2295; a
                    ' sum of 1000 gives 1000 / 9 = 111.1, rounded to 111.
                    red = CInt((CInt(.GetPixel(x - 1, y - 1).R) + .GetPixel(x - 1, y).R + .GetPixel(x - 1, y + 1).R + .GetPixel(x, y - 1).R + .GetPixel(x, y).R + .GetPixel(x, y + 1).R + .GetPixel(x + 1, y - 1).R + .GetPixel(x + 1, y).R + .GetPixel(x + 1, y + 1).R) / 9)
                    green = CInt((CInt(.GetPixel(x - 1, y - 1).G) + .GetPixel(x - 1, y).G + .GetPixel(x - 1, y + 1).G + .GetPixel(x, y - 1).G + .GetPixel(x, y).G + .GetPixel(x, y + 1).G + .GetPixel(x + 1, y - 1).G + .GetPixel(x + 1, y).G + .GetPixel(x + 1, y + 1).G) / 9)
                    blue = CInt((CInt(.GetPixel(x - 1, y - 1).B) + .GetPixel(x - 1, y).B + .GetPixel(x - 1, y + 1).B + .GetPixel(x, y - 1).B + .GetPixel(x, y).B + .GetPixel(x, y + 1).B + .GetPixel(x + 1, y - 1).B + .GetPixel(x + 1, y).B + .GetPixel(x + 1, y + 1).B) / 9)
                    red = Math.Min(Math.Max(red, 0), 255)
                    green = Math.Min(Math.Max(green, 0), 255)
                    blue = Math.Min(Math.Max(blue, 0), 255)
                    ' This FromArgb overload sets alpha to 255, so the smoothed pixels are fully
                    ' opaque.
                    Smoothed.SetPixel(x, y, Color.FromArgb(red, green, blue))
                Next x
            Next y

        End With
        Image = Smoothed
    End Sub

End Module
