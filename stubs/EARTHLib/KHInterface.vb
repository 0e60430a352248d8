' Stand-in for the globe program's COM type library (Google Earth, namespace EARTHLib), which this
' machine lacks. Plain classes take the place of COM: one view for the whole process, as the running
' globe program is one; extents worked out from that view; and a screenshot that is a plain image of
' one fixed size with the view written on it.
Imports System.Drawing
Imports System.Drawing.Imaging

Public Enum CoordinateSystemEnum
    KH_CS_LATLON = 1
End Enum

Public Class KHViewInfo
    Public Longitude As Double
    Public Latitude As Double
    Public Range As Double
    Public Tilt As Double
    Public Azimuth As Double
End Class

Public Class KHViewExtents
    Public North As Double
    Public South As Double
    Public East As Double
    Public West As Double
End Class

Public Class KHInterface

    Private Const ScreenWidth As Integer = 800
    Private Const ScreenHeight As Integer = 600
    Private Const MetresPerDegree As Double = 111320

    Private Shared ReadOnly s_objView As New KHViewInfo With {.Range = 10000000}

    ''' <summary>
    ''' Returns a copy of the current view; changing it moves nothing until it is passed to setView.
    ''' </summary>
    Public Function currentView(ByVal coordinateSystem As CoordinateSystemEnum) As KHViewInfo
        SyncLock s_objView
            Return CopyView(s_objView, New KHViewInfo)
        End SyncLock
    End Function

    ''' <summary>
    ''' Takes the given view at once, whatever the speed.
    ''' </summary>
    Public Sub setView(ByVal view As KHViewInfo, ByVal coordinateSystem As CoordinateSystemEnum, ByVal speed As Double)
        SyncLock s_objView
            CopyView(view, s_objView)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The range spans the screenshot's height on the ground; its width follows from the
    ''' screenshot's width-to-height ratio, and a degree of longitude shrinks with the latitude.
    ''' </summary>
    Public ReadOnly Property currentViewExtents() As KHViewExtents
        Get
            Dim objView As KHViewInfo = currentView(CoordinateSystemEnum.KH_CS_LATLON)
            Dim dblHalfLat As Double = objView.Range / 2 / MetresPerDegree
            Dim dblHalfLon As Double = dblHalfLat * ScreenWidth / ScreenHeight / Math.Cos(objView.Latitude * Math.PI / 180)
            Return New KHViewExtents With {
                .North = objView.Latitude + dblHalfLat, .South = objView.Latitude - dblHalfLat,
                .East = objView.Longitude + dblHalfLon, .West = objView.Longitude - dblHalfLon}
        End Get
    End Property

    ''' <summary>
    ''' Writes the view as a JPEG of the given quality before it returns.
    ''' </summary>
    Public Sub SaveScreenShot(ByVal fileName As String, ByVal quality As Integer)
        Dim objView As KHViewInfo = currentView(CoordinateSystemEnum.KH_CS_LATLON)
        Dim objCodec As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
        Dim objParams As New EncoderParameters(1)
        objParams.Param(0) = New EncoderParameter(Encoder.Quality, CLng(quality))

        Using bmp As New Bitmap(ScreenWidth, ScreenHeight), grp As Graphics = Graphics.FromImage(bmp), fnt As New Font(FontFamily.GenericSansSerif, 12)
            grp.Clear(Color.SteelBlue)
            grp.DrawString(String.Format("Longitude {0:0.0000}, Latitude {1:0.0000}, Range {2:0} m", objView.Longitude, objView.Latitude, objView.Range), fnt, Brushes.White, 10, 10)
            bmp.Save(fileName, objCodec, objParams)
        End Using
    End Sub

    Private Shared Function CopyView(ByVal objFrom As KHViewInfo, ByVal objTo As KHViewInfo) As KHViewInfo
        objTo.Longitude = objFrom.Longitude
        objTo.Latitude = objFrom.Latitude
        objTo.Range = objFrom.Range
        objTo.Tilt = objFrom.Tilt
        objTo.Azimuth = objFrom.Azimuth
        Return objTo
    End Function

End Class

''' <summary>
''' The creatable class of the type library; frmStartGE makes one to start the globe program.
''' </summary>
Public Class KHInterfaceClass
    Inherits KHInterface
End Class
