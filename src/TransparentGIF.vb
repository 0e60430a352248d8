Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class TransparentGIF
	
	' attempt to create a transparent GIF so we can use transparent text
	' sort of works, but the colors get munged (256 colour limit and all that)
	
	Private Function GetColorPalette() As ColorPalette
		' Use a GIF image to get a Palette (256 colors)
		Try
			' ColorPalette has no public constructor, so a throwaway 1x1 8bpp bitmap supplies a
			' 256-entry palette to edit.
			Dim bmp As New Bitmap(1, 1, PixelFormat.Format8bppIndexed)
			GetColorPalette = bmp.Palette
			bmp.Dispose()
		Catch ex As Exception
			MessageBox.Show("Error retrieving palette." & vbCrLf & vbCrLf & ex.Message, "EarthPaint", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try
	End Function
	
	''' <summary>
	''' Maps each pixel only to an exact palette colour, and otherwise to entry 255 (transparent).
	''' Shows a message and returns Nothing on any error.
	''' </summary>
	Friend Function RecolorGif(ByVal image As Image) As Bitmap
		' Create vars
		
		Try
			Dim intMaxPaletteIndex As Integer = 256
			Dim intWidth As Integer = image.Width
			Dim intHeight As Integer = image.Height
			Dim bmpData As BitmapData
			Dim bmpTarget As Bitmap = New Bitmap(intWidth, intHeight, PixelFormat.Format8bppIndexed)
			Dim palette As ColorPalette = GetColorPalette()
			Dim intI As Integer
			For intI = 0 To intMaxPaletteIndex - 1
				'assume all strong gray
				palette.Entries(intI) = Color.FromArgb(100, 100, 100)
			Next
			'replace with the basic colors
			
			palette.Entries(0) = Color.FromArgb(255, Color.White) 'White
			palette.Entries(1) = Color.FromArgb(255, Color.Black)         'Black
			palette.Entries(2) = Color.FromArgb(255, Color.Silver)      'Silver
			palette.Entries(3) = Color.FromArgb(255, Color.Gray)          'Gray
			palette.Entries(4) = Color.FromArgb(255, Color.Red)           'Red
			palette.Entries(5) = Color.FromArgb(255, Color.DarkRed)      'Maroon
			palette.Entries(6) = Color.FromArgb(255, Color.Yellow)         'Yellow
			palette.Entries(7) = Color.FromArgb(255, Color.Olive)       'Olive
			palette.Entries(8) = Color.FromArgb(255, Color.Lime)          'Lime
			palette.Entries(9) = Color.FromArgb(255, Color.Green)       'Green
			palette.Entries(10) = Color.FromArgb(255, Color.Cyan)           'Aqua
			palette.Entries(11) = Color.FromArgb(255, Color.DarkCyan)           'Teal
			palette.Entries(12) = Color.FromArgb(255, Color.Blue)          'Blue
			palette.Entries(13) = Color.FromArgb(255, Color.DarkBlue)         'Navy
			palette.Entries(14) = Color.FromArgb(255, Color.Magenta)        'Fuchsia
			palette.Entries(15) = Color.FromArgb(255, Color.DarkMagenta)       'Purple
			
			
			palette.Entries(intMaxPaletteIndex - 1) = Color.FromArgb(0, 255, 255, 255)  'transparent
			' Palette hands back a copy, so the edited entries only take effect once assigned back
			' here.
			bmpTarget.Palette = palette
			
			' Drawing into 32bpp ARGB first lets GetPixel read any source format, including
			' indexed ones.
			Dim bmpSource As New Bitmap(intWidth, intHeight, PixelFormat.Format32bppArgb)
			Dim graphicRenderer As Graphics = Graphics.FromImage(bmpSource)
			graphicRenderer.PageUnit = GraphicsUnit.Pixel 'Renders based on Pixel coordinates, not the default Unit which is dpi.
			graphicRenderer.DrawImage(image, 0, 0, intWidth, intHeight)
			graphicRenderer.Dispose()
			' Get rectangle source
			Dim rect As Rectangle = New Rectangle(0, 0, intWidth, intHeight)
			
			' Lock Bits
			bmpData = bmpTarget.LockBits(rect, ImageLockMode.WriteOnly, PixelFormat.Format8bppIndexed)
			
			Dim pscan As IntPtr = bmpData.Scan0
			Dim iOffset As Integer
			Dim iSource As IntPtr
			
			' A negative stride means a bottom-up bitmap, so the lowest address is the last row
			' and the single copy must start there.
			If bmpData.Stride > 0 Then
				iSource = pscan
			Else
				iSource = pscan + bmpData.Stride * (intHeight - 1)
			End If
			
			Dim stride As Integer = Math.Abs(bmpData.Stride)
			Dim idxs((intHeight * stride)) As Byte
			Dim col As Color
			Dim y, x As Integer
			Dim closestMatch As Double
			
			For y = 0 To intHeight - 1
				For x = 0 To intWidth - 1
					' Rows are padded to the stride. For example, a width of 10 gives a stride of
					' 12, so (3,2) lands at 2*12+3 = 27.
					iOffset = y * stride + x
					' Obtain actual RGB value from the GIF
					col = bmpSource.GetPixel(x, y)
					
					If col.A = 0 Then
						closestMatch = intMaxPaletteIndex - 1
					Else
						' There is no nearest-colour search, so any colour missing from the
						' palette becomes transparent.
						closestMatch = intMaxPaletteIndex - 1 'assume transparent
						
						For intI = 0 To intMaxPaletteIndex - 1 'color is total match do that rather than try to find the nearest...
							' The first match wins. Opaque white picks 0, not the transparent 255,
							' and 100,100,100 grey picks 16.
							If (col.R = palette.Entries(intI).R And col.G = palette.Entries(intI).G And col.B = palette.Entries(intI).B) Then closestMatch = intI : Exit For
						Next
					End If
					
					' copy to our local array
					idxs(iOffset) = CByte(closestMatch) 'most are transparent anyway
				Next
			Next
			
			' Copies the whole buffer in one call, so it must be in memory order.
			win32api.CopyArrayTo(iSource, idxs, intHeight * stride)
			bmpSource.Dispose()
			
			bmpTarget.UnlockBits(bmpData)
			RecolorGif = bmpTarget
		Catch ex As Exception
			MessageBox.Show("Error creating transparent GIF." & vbCrLf & vbCrLf & ex.Message, "EarthPaint", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try
	End Function
End Class
