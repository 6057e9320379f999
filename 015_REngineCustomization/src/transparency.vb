Imports System.Collections.ObjectModel

Public Class Transparency

    '''<summary>
    '''Attempts to make the selected color in an image transparent.
    '''</summary>
    '''<param name="oldbmp">Original bitmap.</param>
    '''<param name="transparentcolor">Color to make transparent.</param>
    '''<returns>New bitmap in palettized format with a transparency color.</returns>
    Public Shared Function MakeTransparent(ByVal oldbmp As Bitmap, ByVal transparentcolor As Color) As Bitmap

        Dim nbmp As Bitmap = New Bitmap(oldbmp.Width, oldbmp.Height, Imaging.PixelFormat.Format8bppIndexed)
        Dim data As Imaging.BitmapData

        'Palette with 256 entries
        Dim pal As Imaging.ColorPalette = nbmp.Palette
        Dim palindex As Integer = 0
        Dim index As Integer

        Dim i As Integer
        Dim j As Integer

        'Lock the bitmap
        data = nbmp.LockBits(New Rectangle(0, 0, oldbmp.Width, oldbmp.Height), _
            Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format8bppIndexed)

        ' pal is a copy of the bitmap's palette, so these edits only take effect once it is
        ' assigned back to nbmp.Palette at the end.
        For i = 0 To 255
            'Initialize to ARGB black
            pal.Entries(i) = Color.Empty
        Next

        'Run through all the pixels in the bitmap
        For j = 0 To oldbmp.Height - 1
            ' Rows are padded to data.Stride bytes, so the byte offset uses Stride rather than
            ' Width.
            For i = 0 To oldbmp.Width - 1
                'Check for a pixel in the palette already and add if necessary
                index = InPalette(pal, palindex - 1, oldbmp.GetPixel(i, j))
                ' For the first pixel palindex - 1 is -1 in Integer arithmetic, so InPalette
                ' searches nothing and a new entry is added.
                If index = -1 Then
                    If palindex < pal.Entries.Length Then
                        pal.Entries(palindex) = oldbmp.GetPixel(i, j)
                        'Move to next palette entry
                        index = palindex
                        palindex += 1
                    Else
                        'Palette is full, so use the closest existing entry
                        index = NearestInPalette(pal, palindex - 1, oldbmp.GetPixel(i, j))
                    End If
                End If
                'Set the pixel in the bitmap
                System.Runtime.InteropServices.Marshal.WriteByte(data.Scan0, _
                    j * data.Stride + (i), CByte(index))
            Next
        Next
        'Unlock the bits of the bitmap
        nbmp.UnlockBits(data)

        'Make exact color transparent, if found
        If transparentcolor <> Nothing Then
            Dim tindex As Integer
            tindex = InPalette(pal, CByte(palindex - 1), transparentcolor)
            If tindex <> -1 Then
                ' Entries up to palindex - 1 are unique, so at most one is cleared, and alpha 0
                ' makes it transparent.
                pal.Entries(tindex) = Color.FromArgb(0, 0, 0, 0)
            End If
        End If

        'Reset the palette of the new bitmap
        nbmp.Palette = pal
        Return nbmp
    End Function 'MakeTransparent

    '''<summary>
    '''Returns the number of unique colors in an image.
    '''</summary>
    '''<param name="bmp">Bitmap to check.</param>
    Public Shared Function ColorCount(ByVal bmp As Bitmap) As Integer
        Dim argb As Integer
        Dim coll As Collection(Of Integer) = New Collection(Of Integer)

        Dim i As Integer, j As Integer
        For i = 0 To bmp.Height - 1
            For j = 0 To bmp.Width - 1
                ' Here j is x and i is y. ToArgb includes alpha, so colours differing only in
                ' alpha count separately.
                argb = bmp.GetPixel(j, i).ToArgb
                If coll.Contains(argb) = False Then
                    ' Contains scans the whole list, so cost grows with pixels times distinct
                    ' colours.
                    coll.Add(argb)
                End If
            Next
        Next

        Return coll.Count
    End Function 'ColorCount

    '''<summary>
    '''Searches for a specified color in a palette and returns a palette index.
    '''</summary>
    '''<param name="palette">Palette to search.</param>
    '''<param name="maxindex">Maximum palette index to search.</param>
    '''<param name="colortofind">Color to find.</param>
    '''<returns>The index of the found color, or -1 if not found</returns>
    Private Shared Function InPalette(ByVal palette As Imaging.ColorPalette, _
            ByVal maxindex As Integer, ByVal colortofind As Color) As Integer

        Dim i As Integer
        For i = 0 To maxindex
            ' Compare ARGB values, since Color equality also compares names and would miss a named
            ' colour matching an unnamed pixel.
            If palette.Entries(i).ToArgb = colortofind.ToArgb Then Return i
        Next

        Return -1
    End Function 'InPalette

    '''<summary>
    '''Returns the palette index of the color closest to the specified color.
    '''</summary>
    Private Shared Function NearestInPalette(ByVal palette As Imaging.ColorPalette, _
            ByVal maxindex As Integer, ByVal colortofind As Color) As Integer

        Dim best As Integer = 0
        Dim bestdist As Long = Long.MaxValue
        Dim i As Integer
        For i = 0 To maxindex
            Dim c As Color = palette.Entries(i)
            Dim da As Long = CLng(c.A) - colortofind.A
            Dim dr As Long = CLng(c.R) - colortofind.R
            Dim dg As Long = CLng(c.G) - colortofind.G
            Dim db As Long = CLng(c.B) - colortofind.B
            Dim dist As Long = da * da + dr * dr + dg * dg + db * db
            If dist < bestdist Then
                bestdist = dist
                best = i
            End If
        Next

        Return best
    End Function 'NearestInPalette

End Class 'Transparency
