' Lets the user paint over a screenshot of the current Google Earth view and send the drawing back
' to Google Earth as a KML ground overlay. On load the form checks registration, connects to the
' Google Earth COM interface, sizes a transparent draw layer to the viewer's screenshot, and then,
' from a one-shot timer, asks the user to synchronise the view. Mouse handlers keep start and end
' points in unzoomed draw-layer pixels. They preview shapes in the Paint handler and commit them
' to the draw layer on release, taking a one-level undo snapshot first. The zoom and pan tools
' change the stored camera values and call SynchronizeView, which pushes the camera to the viewer
' and reads the resulting extents back. Those extents map pixels to longitude and latitude. Each
' long operation is bracketed by StartProcess and StopProcess, which disable and re-enable the
' menus and toolbar.
Imports System.IO
Imports System.Text
Imports EARTHLib
Imports System.Management
Imports System.Reflection
Imports System.Xml
Imports System.Math
Imports System.Threading
Imports System.Diagnostics
Imports System.Runtime.InteropServices

''' <summary>
''' Main window. Holds the drawing bitmaps, the current tool, pen settings and the last synchronised
''' camera and extents, all shared by the menu, mouse and paint handlers below.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Window caption; also used as the title of every message box and passed to the registration
    ''' dialog.
    ''' </summary>
    Friend m_strTitle As String
    ''' <summary>
    ''' Working directory at startup, always ending in a directory separator; the cache folder,
    ''' generated .kml files and the user guide are all resolved against it.
    ''' </summary>
    Private m_strStartDir As String
    Friend m_strCache As String
    ''' <summary>
    ''' True when the registration dialog reports the copy as unregistered; DrawGoogle refuses to
    ''' run while it is set.
    ''' </summary>
    Private m_blnFree As Boolean
    Private m_strVersion As String
    Private m_strUserName As String
    ''' <summary>
    ''' Pen width in draw-layer pixels, parsed from the text of the chosen size menu item.
    ''' </summary>
    Private m_intPenWidth As Integer
    ''' <summary>
    ''' Opacity used when a shape is committed to the draw layer; set to 255 on load, while previews
    ''' in the Paint handler use a fixed 127.
    ''' </summary>
    Private m_intAlpha As Integer
    ''' <summary>
    ''' Start point of the current gesture, in unzoomed draw-layer pixels (screen position divided
    ''' by m_sngZoom).
    ''' </summary>
    Private m_intX1 As Integer
    Private m_intY1 As Integer
    ''' <summary>
    ''' Latest mouse point, in the same unzoomed coordinates as m_intX1 and m_intY1.
    ''' </summary>
    Private m_intX2 As Integer
    Private m_intY2 As Integer
    Private m_clrPenColor As Color
    ''' <summary>
    ''' Active tool, holding a DrawingToolEnum value; drawing and view tools share this one field,
    ''' so only one of them is active at a time.
    ''' </summary>
    Private m_intDrawTool As Integer = DrawingToolEnum.conDrawPencil
    ''' <summary>
    ''' Gates the Paint handler. While it is True, the in-progress shape is previewed on top of the
    ''' picture box.
    ''' </summary>
    Private m_blnPaint As Boolean
    ''' <summary>
    ''' Fill colour of a fresh draw layer. It is set with alpha 0 on load, so new layers start fully
    ''' transparent over the background screenshot.
    ''' </summary>
    Private m_clrBackground As Color
    ''' <summary>
    ''' Bitmap that committed strokes are drawn on. It is shown as picPaint.Image and exported as
    ''' the overlay; m_grpDrawLayer must always be a Graphics created from this exact bitmap.
    ''' </summary>
    Private m_bmpDrawLayer As Bitmap
    Private m_grpDrawLayer As Graphics
    ''' <summary>
    ''' Single-level undo snapshot of the draw layer, taken on mouse down before a drawing tool
    ''' changes anything.
    ''' </summary>
    Private m_bmpUndo As Bitmap
    Private m_grpUndo As Graphics
    ''' <summary>
    ''' Path of the most recent screenshot saved by SynchronizeView; ZoomMenu rescales from this
    ''' file.
    ''' </summary>
    Private m_strBackgroundImage As String
    ''' <summary>
    ''' Display scale of the picture box (0.5, 1 or 2). Mouse positions are divided by it and
    ''' preview geometry is multiplied by it.
    ''' </summary>
    Private m_sngZoom As Single = 1.0
    ''' <summary>
    ''' Camera values sent to Google Earth on the next SynchronizeView and read back after it; the
    ''' zoom and pan tools edit them first.
    ''' </summary>
    Private m_dblLongitude As Double
    Private m_dblLatitude As Double
    Private m_sngRange As Single
    Private m_sngTilt As Single
    Private m_sngAzimuth As Single
    ''' <summary>
    ''' Geographic extents of the last synchronised view. Pixel positions are interpolated linearly
    ''' between them.
    ''' </summary>
    Private m_dblWest As Double
    Private m_dblEast As Double
    Private m_dblNorth As Double
    Private m_dblSouth As Double
    ''' <summary>
    ''' Longitude and latitude under the cursor, recomputed on every mouse move; the zoom tools
    ''' centre the new view on them.
    ''' </summary>
    Private m_dblLocalLon As Double
    Private m_dblLocalLat As Double
    ''' <summary>
    ''' Polygon vertices in unzoomed draw-layer pixels; this array is what FinishPolygon commits.
    ''' </summary>
    Private m_ptPolygon(0) As Point
    ''' <summary>
    ''' The same vertices multiplied by the zoom at the time of the click, used only for the
    ''' on-screen preview.
    ''' </summary>
    Private m_ptPolygonTemp(0) As Point
    ''' <summary>
    ''' Number of vertices placed so far. Zero means no polygon is in progress, which is also what
    ''' allows a new undo snapshot.
    ''' </summary>
    Private m_intPoints As Integer
    ''' <summary>
    ''' Pencil stroke in unzoomed coordinates, drawn onto the layer on release; m_gpMouseTemp holds
    ''' the same points scaled for the preview.
    ''' </summary>
    Private m_gpMouse As New Drawing2D.GraphicsPath
    Private m_gpMouseTemp As New Drawing2D.GraphicsPath
    ''' <summary>
    ''' COM connection to the running Google Earth, created once on load and used for views, extents
    ''' and screenshots.
    ''' </summary>
    Friend m_objGE As KHInterface
    Private m_objViewInfo As KHViewInfo
    Private m_objViewExtents As KHViewExtents

    ''' <summary>
    ''' Tool codes stored in m_intDrawTool. Values 1–10 draw on the layer and 11–13 move the Google
    ''' Earth camera.
    ''' </summary>
    Friend Enum DrawingToolEnum
        conDrawPencil = 1
        conDrawText = 2
        conDrawLine = 3
        conDrawEllipse = 4
        conDrawFilledEllipse = 5
        conDrawRectangle = 6
        conDrawFilledRectangle = 7
        conDrawPolygon = 8
        conDrawFilledPolygon = 9
        conDrawEraser = 10    'Synonym for conDrawPencil
        conDrawZoomIn = 11
        conDrawZoomOut = 12
        conDrawPan = 13
    End Enum

    ''' <summary>
    ''' Builds the initial state in an order the later steps depend on. The COM object and
    ''' background colour must exist before InitializeImage, and the menu clones must exist before
    ''' the PerformClick calls that update both menus.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim objVersion As Version = [Assembly].GetExecutingAssembly.GetName.Version
        Dim intCounter As Integer

        'Set the initial width and height
        Me.Width = 1024
        Me.Height = 768
        m_strTitle = "EarthPaint"
        Me.Text = m_strTitle
        ' Version string as major.minor.build, for example 1.2.345; the revision number is
        ' dropped.
        m_strVersion = objVersion.Major & "." & objVersion.Minor & "." & objVersion.Build
        objVersion = Nothing

        'Determine the current directory
        If Len(CurDir()) > 3 Then
            m_strStartDir = CurDir() & Path.DirectorySeparatorChar
        Else
            m_strStartDir = CurDir()
        End If
        m_strCache = m_strStartDir & "Cache" & Path.DirectorySeparatorChar
        ' Screenshots are written into this cache folder, so it has to exist before
        ' InitializeImage runs.
        If Not Directory.Exists(m_strCache) Then Directory.CreateDirectory(m_strCache)
        Me.Refresh()

        ' Any result other than Registered, including closing the dialog, leaves the program in
        ' the restricted mode checked by DrawGoogle.
        m_blnFree = False
        Dim dlgRegister As New frmRegister
        dlgRegister.Title = m_strTitle
        dlgRegister.Prefix = "EPS"
        dlgRegister.ShowDialog(Me)
        If Not dlgRegister.Registered Then m_blnFree = True
        m_strUserName = dlgRegister.UserName

        Dim aryProcesses() As Process = Process.GetProcessesByName("GoogleEarth")
        aryProcesses = Process.GetProcesses
        ' When no processes are listed, a dialog asking the user to start Google Earth is shown
        ' before the COM object is created.
        If aryProcesses.Length = 0 Then
            Dim dlgStart As New frmStartGE
            dlgStart.ShowDialog(Me)
        End If

        'Set up an instance of Google Earth here to use throughout the project
        m_objGE = New KHInterface
        ' Initial camera and extents. Synch and SynchronizeView overwrite both later.
        m_objViewInfo = m_objGE.currentView(CoordinateSystemEnum.KH_CS_LATLON)
        m_objViewExtents = m_objGE.currentViewExtents

        'Clone the color and size menus into the draw menu
        For intCounter = 1 To cmColor.MenuItems.Count
            miDrawColor.MenuItems.Add(cmColor.MenuItems(intCounter - 1).CloneMenu)
        Next intCounter
        For intCounter = 1 To cmSize.MenuItems.Count
            miDrawSize.MenuItems.Add(cmSize.MenuItems(intCounter - 1).CloneMenu)
        Next intCounter

        'Clone the zoom menu into the view menu
        For intCounter = 1 To cmZoom.MenuItems.Count
            miViewZoom.MenuItems.Add(cmZoom.MenuItems(intCounter - 1).CloneMenu)
        Next intCounter

        'Set up the initial background
        m_clrBackground = Color.FromArgb(0, Color.HotPink)
        InitializeImage()

        'Set up the initial tools
        miDrawPencil.PerformClick()
        miColorBlack.PerformClick()
        m_intAlpha = 255
        miSize3.PerformClick()
        miZoom100.PerformClick()

        'Start the timer control
        tmrStart.Enabled = True

    End Sub

    ''' <summary>
    ''' Removes the screenshots in the cache and the .kml files written by LaunchGE. Each failure is
    ''' swallowed, so a file still held open cannot stop the window from closing.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim strFileName As String
        Dim ex As Exception

        'Delete kml and image files
        For Each strFileName In Directory.GetFiles(m_strCache, "*.jpg")
            Try
                File.Delete(strFileName)
            Catch ex
            End Try
        Next
        Try
            Kill(m_strStartDir & "*.kml")
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the drawing panel below the toolbar (top at 28 pixels) and fills the rest of the
    ''' client area minus the toolbar and status bar heights; skipped while minimized.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            pnlContainer.Left = 0
            pnlContainer.Top = 28
            pnlContainer.Height = Me.ClientSize.Height - tbMain.Height - sbMain.Height
            pnlContainer.Width = Me.ClientSize.Width
        End If
    End Sub

    ''' <summary>
    ''' Recreates the draw and undo layers at the size of the viewer's current screenshot. Both are
    ''' filled with the transparent background, so any existing drawing is discarded and undo is
    ''' disabled.
    ''' </summary>
    Private Sub InitializeImage()
        Dim objBrush As SolidBrush
        Dim strFileName As String
        Dim ex As Exception

        Try
            'Display the wait cursor
            StartProcess("Initializing image...")

            strFileName = m_strCache & "initialize.jpg"
            ' The screenshot is taken only to learn the viewer's pixel size. The loop spins until
            ' the file exists before it is read.
            m_objGE.SaveScreenShot(strFileName, 80)
            Do
            Loop Until File.Exists(strFileName)

            'Set the size of the image
            picPaint.Image = Image.FromFile(strFileName)
            ' AutoSize resizes the picture box to the screenshot. The image is then disposed, and
            ' the box's width and height size both layers.
            picPaint.SizeMode = PictureBoxSizeMode.AutoSize
            picPaint.Image.Dispose()
            picPaint.Image = Nothing

            'Set up the draw layer
            objBrush = New SolidBrush(m_clrBackground)
            m_bmpDrawLayer = New Bitmap(picPaint.Width, picPaint.Height)
            m_grpDrawLayer = Graphics.FromImage(m_bmpDrawLayer)
            m_grpDrawLayer.FillRectangle(objBrush, New Rectangle(0, 0, m_bmpDrawLayer.Width, m_bmpDrawLayer.Height))
            picPaint.Image = m_bmpDrawLayer
            ' A fresh layer has nothing to undo.
            miEditUndo.Enabled = False

            'Set up the undo layer
            m_bmpUndo = New Bitmap(picPaint.Width, picPaint.Height)
            m_grpUndo = Graphics.FromImage(m_bmpUndo)
            m_grpUndo.FillRectangle(objBrush, New Rectangle(0, 0, m_bmpUndo.Width, m_bmpUndo.Height))

        Catch ex
            MessageBox.Show("Error initializing image." & vbCrLf & vbCrLf & ex.Message, m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            StopProcess()
        End Try

    End Sub

    ''' <summary>
    ''' Pushes the stored camera to Google Earth, reads back the camera and extents it actually
    ''' used, then saves a new screenshot and shows it as the picture box background.
    ''' </summary>
    Private Sub SynchronizeView()
        Dim ex As Exception

        Try
            'Display the wait cursor
            StartProcess("Synchronizing view...")
            ' The static counter gives each call a new file name (view1.jpg, view2.jpg, …). The
            ' new screenshot is therefore never written over the file behind the background image
            ' still on display.
            Static intCounter As Integer
            intCounter = intCounter + 1

            'Set the  background image
            m_strBackgroundImage = m_strCache & "view" & intCounter.ToString & ".jpg"

            'Apply the view info to the current view in Google Earth
            m_objViewInfo.Longitude = m_dblLongitude
            m_objViewInfo.Latitude = m_dblLatitude
            m_objViewInfo.Range = m_sngRange
            m_objViewInfo.Tilt = m_sngTilt
            m_objViewInfo.Azimuth = m_sngAzimuth
            m_objGE.setView(m_objViewInfo, CoordinateSystemEnum.KH_CS_LATLON, 1000)

            'Reset the synch variables
            m_dblLongitude = m_objViewInfo.Longitude
            m_dblLatitude = m_objViewInfo.Latitude
            m_sngRange = m_objViewInfo.Range
            m_sngTilt = m_objViewInfo.Tilt
            m_sngAzimuth = m_objViewInfo.Azimuth
            ' These extents drive the pixel-to-degree mapping in MouseMove and the pan arithmetic
            ' in MouseUp.
            m_objViewExtents = m_objGE.currentViewExtents
            m_dblWest = m_objViewExtents.West
            m_dblEast = m_objViewExtents.East
            m_dblNorth = m_objViewExtents.North
            m_dblSouth = m_objViewExtents.South

            'Save the current Google Earth screen as a jpeg
            If File.Exists(m_strBackgroundImage) Then File.Delete(m_strBackgroundImage)
            m_objGE.SaveScreenShot(m_strBackgroundImage, 80)
            Do
            Loop Until File.Exists(m_strBackgroundImage)
            ' The previous background is disposed only after the new file exists, just before it
            ' is replaced.
            If Not picPaint.BackgroundImage Is Nothing Then picPaint.BackgroundImage.Dispose()
            picPaint.BackgroundImage = Image.FromFile(m_strBackgroundImage)

        Catch ex
            MessageBox.Show("Error synchronizing view." & vbCrLf & vbCrLf & ex.Message, m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            StopProcess()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the message in the status bar and blocks all menus and the toolbar. Every caller that
    ''' can fail calls StopProcess in a Finally block so the UI is restored.
    ''' </summary>
    Private Sub StartProcess(ByVal strMessage As String)
        'Display the wait cursor and disable the menus and toolbar
        Cursor.Current = Cursors.WaitCursor
        sbpStatus.Text = strMessage
        ' Refreshing the status bar makes the message appear before the blocking work that
        ' follows.
        sbMain.Refresh()
        miFile.Enabled = False
        miEdit.Enabled = False
        miDraw.Enabled = False
        miView.Enabled = False
        miCreate.Enabled = False
        miHelp.Enabled = False
        tbMain.Enabled = False
    End Sub

    ''' <summary>
    ''' Undoes StartProcess: re-enables the menus and toolbar, clears the status text and restores
    ''' the default cursor.
    ''' </summary>
    Private Sub StopProcess()
        miFile.Enabled = True
        miEdit.Enabled = True
        miDraw.Enabled = True
        miView.Enabled = True
        miCreate.Enabled = True
        miHelp.Enabled = True
        tbMain.Enabled = True
        sbpStatus.Text = ""
        sbMain.Refresh()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Exports the draw layer as a GIF and wraps it in a KML GroundOverlay placed over the current
    ''' view's extents. Google Earth opens it through LaunchGE, and any temporary camera rotation is
    ''' restored afterwards.
    ''' </summary>
    Private Sub DrawGoogle()
        If m_blnFree Then
            MessageBox.Show("This feature is not enabled in the demo version.", m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim objKmlDoc As XmlDocument
        Dim strXml As String
        Dim bmpGif As Bitmap
        Dim objGif As New TransparentGIF
        Dim strFileName As String
        Dim dblNorth As Double
        Dim dblWest As Double
        Dim dblEast As Double
        Dim dblSouth As Double
        Dim objViewExtents As KHViewExtents
        Dim objViewInfo As KHViewInfo
        Dim sngRotation As Single
        Dim ex As Exception

        Try
            ' The name dialog supplies the full output path. Cancelling leaves before
            ' StartProcess, so the UI is never disabled on this path.
            Dim dlgFileName As New frmName
            dlgFileName.MainForm = Me
            dlgFileName.ShowDialog(Me)
            If dlgFileName.DialogResult = Windows.Forms.DialogResult.OK Then
                strFileName = dlgFileName.FileName
            Else
                Exit Sub
            End If

            'Display the wait cursor
            StartProcess("Updating Google Earth...")

            'Save the current drawing to the file system
            If File.Exists(strFileName) Then File.Delete(strFileName)
            ' The draw layer goes through TransparentGIF.RecolorGif before being saved in GIF
            ' format; the loop waits until the file is on disk.
            bmpGif = objGif.RecolorGif(m_bmpDrawLayer)
            bmpGif.Save(strFileName, Drawing.Imaging.ImageFormat.Gif)
            Do
            Loop Until File.Exists(strFileName)

            'Get the current view in Google Earth
            'THIS CODE ROTATES GOOGLE TO A HEADING OF ZERO
            'INSTEAD OF LEAVING IT WHERE IT IS AT
            objViewInfo = m_objGE.currentView(CoordinateSystemEnum.KH_CS_LATLON)
            objViewExtents = m_objGE.currentViewExtents
            sngRotation = objViewInfo.Azimuth
            dblNorth = objViewExtents.North
            dblSouth = objViewExtents.South
            dblEast = objViewExtents.East
            dblWest = objViewExtents.West
            ' When the view is rotated, the camera is turned to heading 0, given a one-second
            ' pause, and its extents are read again. The north, south, east and west values
            ' therefore describe an unrotated frame.
            If sngRotation <> 0 Then
                'Need to create a new view with no heading and re-retrieve
                objViewInfo.Azimuth = 0
                m_objGE.setView(objViewInfo, CoordinateSystemEnum.KH_CS_LATLON, 1000)
                System.Threading.Thread.Sleep(1000)
                objViewExtents = m_objGE.currentViewExtents
                dblNorth = objViewExtents.North
                dblSouth = objViewExtents.South
                dblEast = objViewExtents.East
                dblWest = objViewExtents.West
            End If

            'Build the xml text for the .kml file
            strXml = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf
            ' Numbers are written with the invariant culture, so a longitude prints as 12.5 and
            ' not 12,5 under locales with a decimal comma. The name and path are escaped for XML.
            strXml = strXml & "<kml xmlns=" & Chr(34) & "http://earth.google.com/kml/2.0" & Chr(34) & ">" & vbCrLf
            strXml = strXml & "<GroundOverlay>" & vbCrLf
            strXml = strXml & "  <name>" & System.Security.SecurityElement.Escape(Path.GetFileNameWithoutExtension(strFileName)) & "</name>" & vbCrLf
            strXml = strXml & "  <Icon>" & vbCrLf
            strXml = strXml & "    <href>" & System.Security.SecurityElement.Escape(strFileName) & "</href>" & vbCrLf
            strXml = strXml & "  </Icon>" & vbCrLf
            strXml = strXml & "  <LatLonBox>" & vbCrLf
            ' The overlay is rotated by the negative of the original heading; a heading of 30
            ' gives <rotation>-30</rotation>.
            strXml = strXml & "    <rotation>" & (-sngRotation).ToString(Globalization.CultureInfo.InvariantCulture) & "</rotation>" & vbCrLf
            strXml = strXml & "    <north>" & dblNorth.ToString(Globalization.CultureInfo.InvariantCulture) & "</north>" & vbCrLf
            strXml = strXml & "    <south>" & dblSouth.ToString(Globalization.CultureInfo.InvariantCulture) & "</south>" & vbCrLf
            strXml = strXml & "    <east>" & dblEast.ToString(Globalization.CultureInfo.InvariantCulture) & "</east>" & vbCrLf
            strXml = strXml & "    <west>" & dblWest.ToString(Globalization.CultureInfo.InvariantCulture) & "</west>" & vbCrLf
            strXml = strXml & "  </LatLonBox>" & vbCrLf
            strXml = strXml & "</GroundOverlay>" & vbCrLf
            strXml = strXml & "</kml>"

            'Load the xml text into an xml document and launch it in Google Earth
            objKmlDoc = New XmlDocument
            ' Loading the text into an XmlDocument checks that it is well-formed before anything
            ' is written for Google Earth.
            objKmlDoc.LoadXml(strXml)
            LaunchGE(objKmlDoc)

            'If we needed to rotate Google Earth then restore
            If sngRotation <> 0 Then
                ' Puts the camera back to the heading the user had before the export.
                objViewInfo.Azimuth = sngRotation
                m_objGE.setView(objViewInfo, CoordinateSystemEnum.KH_CS_LATLON, 1000)
            End If

        Catch ex
            MessageBox.Show("Error sending image to Google Earth." & vbCrLf & vbCrLf & ex.Message, m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            StopProcess()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the document as a .kml file in the start directory and opens it through the shell,
    ''' handing it to whatever application is associated with .kml.
    ''' </summary>
    Friend Sub LaunchGE(ByRef doc As XmlDocument)
        Dim strFileName As String

        'Define a file name
        strFileName = m_strStartDir & Now.ToString("ddHHmmss") & ".kml"
        doc.Save(strFileName)

        'Launch Google Earth
        Dim objProcStartInfo As New ProcessStartInfo(strFileName)
        objProcStartInfo.UseShellExecute = True
        Process.Start(objProcStartInfo)
    End Sub

    ''' <summary>
    ''' Maps one of the sixteen named colour items to its colour and sets the toolbar colour button
    ''' image to 24 plus the item's position. Any other item returns an empty Color and leaves the
    ''' button image unchanged.
    ''' </summary>
    Private Function GetColor(ByRef mi As MenuItem) As Color
        Dim clr As Color
        ' Offset of the first colour swatch in the toolbar's image list; the swatches follow in
        ' the same order as the tests below.
        Const intBaseIndex As Integer = 24

        If mi.Equals(miColorWhite) Then
            clr = Color.White
            tbbColor.ImageIndex = intBaseIndex + 0
        ElseIf mi.Equals(miColorBlack) Then
            clr = Color.Black
            tbbColor.ImageIndex = intBaseIndex + 1
        ElseIf mi.Equals(miColorGray) Then
            clr = Color.Silver
            tbbColor.ImageIndex = intBaseIndex + 2
        ElseIf mi.Equals(miColorDarkGray) Then
            clr = Color.Gray
            tbbColor.ImageIndex = intBaseIndex + 3
        ElseIf mi.Equals(miColorRed) Then
            clr = Color.Red
            tbbColor.ImageIndex = intBaseIndex + 4
        ElseIf mi.Equals(miColorDarkRed) Then
            clr = Color.DarkRed
            tbbColor.ImageIndex = intBaseIndex + 5
        ElseIf mi.Equals(miColorYellow) Then
            clr = Color.Yellow
            tbbColor.ImageIndex = intBaseIndex + 6
        ElseIf mi.Equals(miColorDarkYellow) Then
            clr = Color.Olive
            tbbColor.ImageIndex = intBaseIndex + 7
        ElseIf mi.Equals(miColorGreen) Then
            clr = Color.Lime
            tbbColor.ImageIndex = intBaseIndex + 8
        ElseIf mi.Equals(miColorDarkGreen) Then
            clr = Color.Green
            tbbColor.ImageIndex = intBaseIndex + 9
        ElseIf mi.Equals(miColorCyan) Then
            clr = Color.Cyan
            tbbColor.ImageIndex = intBaseIndex + 10
        ElseIf mi.Equals(miColorDarkCyan) Then
            clr = Color.DarkCyan
            tbbColor.ImageIndex = intBaseIndex + 11
        ElseIf mi.Equals(miColorBlue) Then
            clr = Color.Blue
            tbbColor.ImageIndex = intBaseIndex + 12
        ElseIf mi.Equals(miColorDarkBlue) Then
            clr = Color.DarkBlue
            tbbColor.ImageIndex = intBaseIndex + 13
        ElseIf mi.Equals(miColorMagenta) Then
            clr = Color.Magenta
            tbbColor.ImageIndex = intBaseIndex + 14
        ElseIf mi.Equals(miColorDarkMagenta) Then
            clr = Color.DarkMagenta
            tbbColor.ImageIndex = intBaseIndex + 15
        End If

        GetColor = clr
    End Function

    ''' <summary>
    ''' Runs the synchronise dialog. On OK it adopts Google Earth's current camera as the stored
    ''' view, then rebuilds the layers, takes a new background and resets the zoom to 100%.
    ''' </summary>
    Private Sub Synch()
        Dim dlgView As New frmSynch
        dlgView.MainForm = Me
        dlgView.ShowDialog(Me)
        ' Repainting after the dialog closes keeps the area it covered from showing stale pixels
        ' while the slower steps below run.
        Me.Refresh()
        If dlgView.DialogResult = Windows.Forms.DialogResult.OK Then
            m_objViewInfo = m_objGE.currentView(CoordinateSystemEnum.KH_CS_LATLON)
            m_objViewExtents = m_objGE.currentViewExtents
            m_dblLongitude = m_objViewInfo.Longitude
            m_dblLatitude = m_objViewInfo.Latitude
            m_sngRange = m_objViewInfo.Range
            m_sngTilt = m_objViewInfo.Tilt
            m_sngAzimuth = m_objViewInfo.Azimuth
            ' InitializeImage must come before SynchronizeView: the layers are sized from a fresh
            ' screenshot before the background is replaced.
            InitializeImage()
            SynchronizeView()
            miZoom100.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Sets the picture box cursor for the chosen tool, loading custom cursors from embedded
    ''' resources. If loading fails the exception is swallowed and the previous cursor stays.
    ''' </summary>
    Private Sub SetCursor(ByRef mi As MenuItem)
        Dim myCursor As Cursor

        Try
            If mi Is miDrawPencil Then
                myCursor = New Cursor([Assembly].GetExecutingAssembly.GetManifestResourceStream("ZalbeTra.Pencil.cur"))

            ElseIf mi Is miDrawText Then
                myCursor = Cursors.IBeam

            ElseIf mi Is miDrawLine Or mi Is miDrawEllipse Or mi Is miDrawFilledEllipse Or _
                   mi Is miDrawRectangle Or mi Is miDrawFilledRectangle Or mi Is miDrawPolygon Or _
                   mi Is miDrawFilledPolygon Then
                myCursor = New Cursor([Assembly].GetExecutingAssembly.GetManifestResourceStream("ZalbeTra.Cross.cur"))

            ElseIf mi Is miViewZoomIn Then
                myCursor = New Cursor([Assembly].GetExecutingAssembly.GetManifestResourceStream("ZalbeTra.ZoomIn.cur"))

            ElseIf mi Is miViewZoomOut Then
                myCursor = New Cursor([Assembly].GetExecutingAssembly.GetManifestResourceStream("ZalbeTra.ZoomOut.cur"))

            ElseIf mi Is miViewPan Then
                myCursor = New Cursor([Assembly].GetExecutingAssembly.GetManifestResourceStream("ZalbeTra.Pan.cur"))
            Else
                myCursor = Cursors.Default
            End If

            picPaint.Cursor = myCursor
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clears the check mark and pushed state of every drawing and view tool. DrawMenu and ViewMenu
    ''' then set only the chosen one.
    ''' </summary>
    Private Sub DeselectTools()
        'Deselect all the menu items
        miDrawPencil.Checked = False
        miDrawText.Checked = False
        miDrawLine.Checked = False
        miDrawEllipse.Checked = False
        miDrawFilledEllipse.Checked = False
        miDrawRectangle.Checked = False
        miDrawFilledRectangle.Checked = False
        miDrawPolygon.Checked = False
        miDrawFilledPolygon.Checked = False
        miViewZoomIn.Checked = False
        miViewZoomOut.Checked = False
        miViewPan.Checked = False

        'Unpush the tool buttons
        tbbPencil.Pushed = False
        tbbText.Pushed = False
        tbbLine.Pushed = False
        tbbEllipse.Pushed = False
        tbbEllipseFilled.Pushed = False
        tbbRectangle.Pushed = False
        tbbRectangleFilled.Pushed = False
        tbbPolygon.Pushed = False
        tbbPolygonFilled.Pushed = False
        tbbZoomIn.Pushed = False
        tbbZoomOut.Pushed = False
        tbbPan.Pushed = False
    End Sub

    ''' <summary>
    ''' Handles the File menu. New rebuilds the layers from the current view, takes a fresh
    ''' background and resets the zoom; Exit closes the form, which triggers the cache cleanup in
    ''' frmMain_Closing.
    ''' </summary>
    Private Sub FileMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                miFileNew.Click, miFileOpen.Click, miFileSave.Click, miFileSaveAs.Click, miFileExit.Click

        If sender.Equals(miFileNew) Then
            InitializeImage()
            SynchronizeView()
            miZoom100.PerformClick()

        ElseIf sender.Equals(miFileOpen) Then

        ElseIf sender.Equals(miFileSave) Then

        ElseIf sender.Equals(miFileSaveAs) Then

        ElseIf sender.Equals(miFileExit) Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Single-level undo: the snapshot is cloned back in as the draw layer and undo is disabled
    ''' until the next mouse down takes a new snapshot.
    ''' </summary>
    Private Sub EditMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditUndo.Click

        If sender.Equals(miEditUndo) Then
            m_bmpDrawLayer = m_bmpUndo.Clone
            ' A new Graphics is needed because the old one still draws on the replaced bitmap.
            m_grpDrawLayer = Graphics.FromImage(m_bmpDrawLayer)
            picPaint.Image = m_bmpDrawLayer
            miEditUndo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selects a drawing tool from the Draw menu or, through PerformClick, from the toolbar. Sets
    ''' the check mark, the cursor, the pushed button and m_intDrawTool.
    ''' </summary>
    Private Sub DrawMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                miDrawPencil.Click, miDrawText.Click, miDrawLine.Click, _
                miDrawEllipse.Click, miDrawFilledEllipse.Click, miDrawRectangle.Click, miDrawFilledRectangle.Click, _
                miDrawPolygon.Click, miDrawFilledPolygon.Click

        DeselectTools()
        SetCursor(sender)
        sender.Checked = True

        ' A polygon in progress is committed before m_intDrawTool changes. FinishPolygon reads the
        ' old tool, so this order decides whether it is drawn as an outline or filled.
        If m_intPoints > 0 Then
            FinishPolygon()
        End If

        If sender.Equals(miDrawPencil) Then
            tbbPencil.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawPencil
        ElseIf sender.Equals(miDrawText) Then
            tbbText.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawText
        ElseIf sender.Equals(miDrawLine) Then
            tbbLine.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawLine
        ElseIf sender.Equals(miDrawEllipse) Then
            tbbEllipse.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawEllipse
        ElseIf sender.Equals(miDrawFilledEllipse) Then
            tbbEllipseFilled.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawFilledEllipse
        ElseIf sender.Equals(miDrawRectangle) Then
            tbbRectangle.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawRectangle
        ElseIf sender.Equals(miDrawFilledRectangle) Then
            tbbRectangleFilled.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawFilledRectangle
        ElseIf sender.Equals(miDrawPolygon) Then
            tbbPolygon.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawPolygon
        ElseIf sender.Equals(miDrawFilledPolygon) Then
            tbbPolygonFilled.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawFilledPolygon
        End If

    End Sub

    ''' <summary>
    ''' Selects the zoom in, zoom out or pan tool. These act on the Google Earth camera in MouseUp
    ''' rather than on the draw layer.
    ''' </summary>
    Private Sub ViewMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                miViewZoomIn.Click, miViewZoomOut.Click, miViewPan.Click

        DeselectTools()
        SetCursor(sender)
        sender.Checked = True

        If sender.Equals(miViewZoomIn) Then
            tbbZoomIn.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawZoomIn
        ElseIf sender.Equals(miViewZoomOut) Then
            tbbZoomOut.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawZoomOut
        ElseIf sender.Equals(miViewPan) Then
            tbbPan.Pushed = True
            m_intDrawTool = DrawingToolEnum.conDrawPan
        End If

    End Sub

    Private Sub View2Menu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                miViewSynch.Click
        If sender.Equals(miViewSynch) Then
            Synch()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Create menu; only the Google item has an action, which is DrawGoogle.
    ''' </summary>
    Private Sub CreateMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                miCreateGoogle.Click, miCreateExport.Click
        If sender.Equals(miCreateGoogle) Then
            DrawGoogle()
        ElseIf sender.Equals(miCreateExport) Then

        End If
    End Sub

    ''' <summary>
    ''' Opens UserGuide.pdf from the start directory with the associated viewer, or reports the
    ''' expected path. Also shows the About dialog with the user name taken from registration.
    ''' </summary>
    Private Sub HelpMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        miHelpUsersGuide.Click, miHelpAbout.Click

        If sender.Equals(miHelpUsersGuide) Then
            Dim strFileName As String
            strFileName = m_strStartDir & "UserGuide.pdf"
            If File.Exists(strFileName) Then
                Process.Start(strFileName)
            Else
                MessageBox.Show("Unable to find User's Guide " & strFileName & ".", m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf sender.Equals(miHelpAbout) Then
            Dim dlgAbout As New frmAbout
            dlgAbout.ProgramName = "EarthPaint"
            dlgAbout.IconStream = [Assembly].GetExecutingAssembly.GetManifestResourceStream("ZalbeTra.EarthPaint.ico")
            dlgAbout.UserName = m_strUserName
            dlgAbout.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Moves the check mark in both size menus to the chosen index, whichever menu was clicked, and
    ''' sets the pen width from the item's text.
    ''' </summary>
    Private Sub SizeMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                miSize1.Click, miSize2.Click, miSize3.Click, miSize4.Click, miSize5.Click, _
                miSize6.Click, miSize7.Click, miSize8.Click, miSize9.Click, miSize10.Click
        Dim intCounter As Integer
        Dim intMenuItemCount As Integer = cmSize.MenuItems.Count

        For intCounter = 1 To intMenuItemCount
            cmSize.MenuItems(intCounter - 1).Checked = False
            miDrawSize.MenuItems(intCounter - 1).Checked = False
        Next intCounter

        For intCounter = 1 To intMenuItemCount
            If sender Is cmSize.MenuItems(intCounter - 1) Or sender Is miDrawSize.MenuItems(intCounter - 1) Then
                cmSize.MenuItems(intCounter - 1).Checked = True
                miDrawSize.MenuItems(intCounter - 1).Checked = True
                Exit For
            End If
        Next intCounter

        ' The menu text is converted to a number late-bound, so item text "3" gives a width of 3;
        ' each size item's text must be numeric.
        m_intPenWidth = sender.Text

    End Sub

    ''' <summary>
    ''' Moves the check mark in both colour menus to the chosen index and sets the pen colour.
    ''' </summary>
    Private Sub ColorMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        miColorWhite.Click, miColorBlack.Click, miColorGray.Click, miColorDarkGray.Click, _
        miColorRed.Click, miColorDarkRed.Click, miColorYellow.Click, miColorDarkYellow.Click, _
        miColorGreen.Click, miColorDarkGreen.Click, miColorCyan.Click, miColorDarkCyan.Click, _
        miColorBlue.Click, miColorDarkBlue.Click, miColorMagenta.Click, miColorDarkMagenta.Click

        Dim intCounter As Integer
        Dim intMenuItemCount As Integer = cmColor.MenuItems.Count
        Dim mi As MenuItem

        For intCounter = 1 To intMenuItemCount
            cmColor.MenuItems(intCounter - 1).Checked = False
            miDrawColor.MenuItems(intCounter - 1).Checked = False
        Next intCounter

        For intCounter = 1 To intMenuItemCount
            If sender Is cmColor.MenuItems(intCounter - 1) Or sender Is miDrawColor.MenuItems(intCounter - 1) Then
                cmColor.MenuItems(intCounter - 1).Checked = True
                miDrawColor.MenuItems(intCounter - 1).Checked = True
                ' The item is taken from cmColor even when its clone was clicked, because GetColor
                ' compares against the original named items.
                mi = cmColor.MenuItems(intCounter - 1)
                Exit For
            End If
        Next intCounter

        m_clrPenColor = GetColor(mi)

    End Sub

    Private Sub Color2Menu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miColorCustom.Click
        Dim dlg As New ColorDialog
        Dim intCounter As Integer

        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            For intCounter = 1 To cmColor.MenuItems.Count
                ' The checks of both colour menus are cleared, since a custom colour has no
                ' item of its own.
                cmColor.MenuItems(intCounter - 1).Checked = False
                miDrawColor.MenuItems(intCounter - 1).Checked = False
            Next intCounter
            m_clrPenColor = dlg.Color
        End If

    End Sub

    ''' <summary>
    ''' Sets m_sngZoom from the position of the chosen item (first 0.5, second 1, third 2) and
    ''' rescales the background to match. An item found at no position leaves the zoom unchanged.
    ''' </summary>
    Private Sub ZoomMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            miZoom50.Click, miZoom100.Click, miZoom200.Click
        Dim intCounter As Integer
        Dim intMenuItemCount As Integer = cmZoom.MenuItems.Count
        Dim intItem As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim objGraphics As Graphics
        Dim bmpNew As Bitmap
        Dim bmpCurrent As Bitmap

        'Select the current menu item
        For intCounter = 1 To intMenuItemCount
            cmZoom.MenuItems(intCounter - 1).Checked = False
            miViewZoom.MenuItems(intCounter - 1).Checked = False
        Next intCounter
        For intCounter = 1 To intMenuItemCount
            If sender Is cmZoom.MenuItems(intCounter - 1) Or sender Is miViewZoom.MenuItems(intCounter - 1) Then
                intItem = intCounter
                cmZoom.MenuItems(intCounter - 1).Checked = True
                miViewZoom.MenuItems(intCounter - 1).Checked = True
                Exit For
            End If
        Next intCounter

        'Apply the zoom factor
        Select Case intItem
            Case 1
                m_sngZoom = 0.5
            Case 2
                m_sngZoom = 1
            Case 3
                m_sngZoom = 2
        End Select

        'Reset the background images
        If File.Exists(m_strBackgroundImage) Then
            StartProcess("Resizing view...")

            'Resize the background image
            bmpCurrent = New Bitmap(m_strBackgroundImage)
            intWidth = bmpCurrent.Width * m_sngZoom
            intHeight = bmpCurrent.Height * m_sngZoom
            bmpNew = New Bitmap(intWidth, intHeight)
            objGraphics = Graphics.FromImage(bmpNew)
            objGraphics.DrawImage(bmpCurrent, 0, 0, intWidth, intHeight)
            objGraphics.Dispose()
            bmpCurrent.Dispose()
            If Not picPaint.BackgroundImage Is Nothing Then picPaint.BackgroundImage.Dispose()
            picPaint.BackgroundImage = bmpNew
            ' StretchImage scales the draw layer to the new box size, so strokes stored at full
            ' size line up with the rescaled background.
            picPaint.SizeMode = PictureBoxSizeMode.StretchImage
            picPaint.Width = intWidth
            picPaint.Height = intHeight

            StopProcess()
        End If


    End Sub

    ''' <summary>
    ''' Routes each toolbar button to the matching menu item's PerformClick, so the toolbar and
    ''' menus share one code path. The eraser, colour and size buttons have no action here.
    ''' </summary>
    Private Sub tbMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick

        'File buttons

        If e.Button Is tbbFileNew Then
            miFileNew.PerformClick()
        End If

        'Draw Tools
        If e.Button Is tbbPencil Then
            miDrawPencil.PerformClick()
        ElseIf e.Button Is tbbText Then
            miDrawText.PerformClick()
        ElseIf e.Button Is tbbLine Then
            miDrawLine.PerformClick()
        ElseIf e.Button Is tbbEllipse Then
            miDrawEllipse.PerformClick()
        ElseIf e.Button Is tbbEllipseFilled Then
            miDrawFilledEllipse.PerformClick()
        ElseIf e.Button Is tbbRectangle Then
            miDrawRectangle.PerformClick()
        ElseIf e.Button Is tbbRectangleFilled Then
            miDrawFilledRectangle.PerformClick()
        ElseIf e.Button Is tbbPolygon Then
            miDrawPolygon.PerformClick()
        ElseIf e.Button Is tbbPolygonFilled Then
            miDrawFilledPolygon.PerformClick()
        ElseIf e.Button Is tbbEraser Then

        ElseIf e.Button Is tbbColor Then

        ElseIf e.Button Is tbbSize Then

        End If

        'View buttons
        If e.Button Is tbbZoomIn Then
            miViewZoomIn.PerformClick()
        ElseIf e.Button Is tbbZoomOut Then
            miViewZoomOut.PerformClick()
        ElseIf e.Button Is tbbPan Then
            miViewPan.PerformClick()
        ElseIf e.Button Is tbbViewSynch Then
            miViewSynch.PerformClick()
        End If

        'Create button
        If e.Button Is tbbDrawGoogle Then
            miCreateGoogle.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Starts a gesture: records the start point in unzoomed pixels and arms the preview for the
    ''' current tool. Snapshots the layer for undo unless a polygon is already in progress.
    ''' </summary>
    Private Sub picPaint_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPaint.MouseDown
        Dim blnEditUndo As Boolean = False

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The division converts back to draw-layer pixels, with Integer assignment
                ' rounding half to even. At zoom 2, a click at x = 301 stores 150.
                m_intX1 = e.X / m_sngZoom
                m_intY1 = e.Y / m_sngZoom
                m_intX2 = e.X / m_sngZoom
                m_intY2 = e.Y / m_sngZoom
                Select Case m_intDrawTool
                    Case DrawingToolEnum.conDrawPencil, DrawingToolEnum.conDrawEraser
                        m_blnPaint = True
                        ' Fresh paths for each stroke: m_gpMouse collects unzoomed points for the
                        ' commit and m_gpMouseTemp collects zoomed points for the preview.
                        m_gpMouse = New Drawing2D.GraphicsPath
                        m_gpMouse.StartFigure()
                        m_gpMouseTemp = New Drawing2D.GraphicsPath
                        m_gpMouseTemp.StartFigure()
                        blnEditUndo = True
                    Case DrawingToolEnum.conDrawText, DrawingToolEnum.conDrawLine, _
                         DrawingToolEnum.conDrawEllipse, DrawingToolEnum.conDrawFilledEllipse, _
                         DrawingToolEnum.conDrawRectangle, DrawingToolEnum.conDrawFilledRectangle
                        m_blnPaint = True
                        blnEditUndo = True
                    ' Polygons do not set m_blnPaint here; picPaint_Click sets it once the first
                    ' vertex is added.
                    Case DrawingToolEnum.conDrawPolygon, DrawingToolEnum.conDrawFilledPolygon
                        blnEditUndo = True
                    Case DrawingToolEnum.conDrawZoomIn
                    Case DrawingToolEnum.conDrawZoomOut
                    Case DrawingToolEnum.conDrawPan
                End Select
                ' The m_intPoints = 0 test takes the undo snapshot only at a polygon's first
                ' vertex, so undo removes the whole polygon and not just its last click.
                If blnEditUndo And Not IsNothing(picPaint.Image) And m_intPoints = 0 Then
                    miEditUndo.Enabled = True
                    m_bmpUndo = m_bmpDrawLayer.Clone
                    m_grpUndo = Graphics.FromImage(m_bmpUndo)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Tracks the cursor: updates the end point and the geographic position under it, extends a
    ''' pencil stroke, and invalidates the picture box so Paint redraws the preview.
    ''' </summary>
    Private Sub picPaint_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPaint.MouseMove
        Try
            m_intX2 = e.X / m_sngZoom
            m_intY2 = e.Y / m_sngZoom
            ' Linear interpolation across the last extents. With West −10, East 10, a 1000-pixel
            ' layer and x = 250, the longitude is −10 + 0.25 × 20 = −5.
            m_dblLocalLon = m_dblWest + (m_intX2 / m_bmpDrawLayer.Width) * (m_dblEast - m_dblWest)
            ' Y runs downward, so the height is subtracted first. With South 40, North 50, height
            ' 800 and y = 200, the latitude is 40 + (600 / 800) × 10 = 47.5.
            m_dblLocalLat = m_dblSouth + ((m_bmpDrawLayer.Height - m_intY2) / m_bmpDrawLayer.Height) * (m_dblNorth - m_dblSouth)
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case m_intDrawTool
                    Case DrawingToolEnum.conDrawPencil, DrawingToolEnum.conDrawEraser
                        ' A zero-length segment at each sampled point builds the stroke as the
                        ' mouse moves.
                        m_gpMouse.AddLine(m_intX2, m_intY2, m_intX2, m_intY2)
                        m_gpMouseTemp.AddLine(m_intX2 * m_sngZoom, m_intY2 * m_sngZoom, m_intX2 * m_sngZoom, m_intY2 * m_sngZoom)
                    Case DrawingToolEnum.conDrawText

                    Case DrawingToolEnum.conDrawLine

                    Case DrawingToolEnum.conDrawEllipse

                    Case DrawingToolEnum.conDrawFilledEllipse

                    Case DrawingToolEnum.conDrawRectangle

                    Case DrawingToolEnum.conDrawFilledRectangle

                    Case DrawingToolEnum.conDrawZoomIn

                    Case DrawingToolEnum.conDrawZoomOut

                    Case DrawingToolEnum.conDrawPan

                End Select
                picPaint.Invalidate()
            Else
                Select Case m_intDrawTool
                    ' With no button held, a started polygon still repaints so the rubber-band
                    ' edge follows the cursor.
                    Case DrawingToolEnum.conDrawPolygon, DrawingToolEnum.conDrawFilledPolygon
                        If m_intPoints > 0 Then
                            picPaint.Invalidate()
                        End If
                End Select
            End If
            ' Coordinates appear only when the heading is within 0.1 degree of north, because the
            ' linear mapping above assumes an unrotated view.
            If m_objViewInfo.Azimuth > -0.1 And m_objViewInfo.Azimuth < 0.1 Then
                sbpStatus.Text = "Longitude = " & m_dblLocalLon.ToString("0.000") & "°, Latitude = " & m_dblLocalLat.ToString("0.000") & "°"
            Else
                sbpStatus.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Completes a gesture: commits the shape to the draw layer at full opacity in unzoomed
    ''' coordinates, or applies the zoom or pan to the camera and resynchronises.
    ''' </summary>
    Private Sub picPaint_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPaint.MouseUp
        Dim objPen As Pen
        Dim objBrush As Brush
        Dim rect As New Rectangle

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                objPen = New Pen(Color.FromArgb(m_intAlpha, m_clrPenColor), m_intPenWidth)
                objBrush = New SolidBrush(Color.FromArgb(m_intAlpha, m_clrPenColor))
                m_intX2 = e.X / m_sngZoom
                m_intY2 = e.Y / m_sngZoom

                Select Case m_intDrawTool
                    Case DrawingToolEnum.conDrawPencil, DrawingToolEnum.conDrawEraser
                        ' If press and release happen at the same point, a 1×1 rectangle is drawn
                        ' instead of the path, so a single click still leaves a dot.
                        If m_intX1 = m_intX2 And m_intY1 = m_intY2 Then
                            m_grpDrawLayer.DrawRectangle(objPen, m_intX1, m_intY1, 1, 1)
                        Else
                            m_grpDrawLayer.DrawPath(objPen, m_gpMouse)
                        End If
                        ' The paths are dropped here and recreated on the next mouse down.
                        m_gpMouse = Nothing
                        m_gpMouseTemp = Nothing
                        m_blnPaint = False

                    Case DrawingToolEnum.conDrawText
                        Dim dlgText As New frmText
                        dlgText.ShowDialog(Me)
                        If dlgText.DialogResult = Windows.Forms.DialogResult.OK Then
                            ' The text from the dialog is drawn with its own font at the release
                            ' point, in the pen colour.
                            m_grpDrawLayer.DrawString(dlgText.rtfText.Text, dlgText.rtfText.Font, objBrush, m_intX2, m_intY2)
                        End If
                        m_blnPaint = False

                    Case DrawingToolEnum.conDrawLine
                        m_grpDrawLayer.DrawLine(objPen, m_intX1, m_intY1, m_intX2, m_intY2)
                        m_blnPaint = False

                    Case DrawingToolEnum.conDrawEllipse, DrawingToolEnum.conDrawFilledEllipse, _
                            DrawingToolEnum.conDrawRectangle, DrawingToolEnum.conDrawFilledRectangle
                        ' Min and Abs normalise the rectangle, so dragging up or left gives the
                        ' same shape as dragging down or right.
                        rect.X = Min(m_intX1, m_intX2)
                        rect.Y = Min(m_intY1, m_intY2)
                        rect.Width = Abs(m_intX2 - m_intX1)
                        rect.Height = Abs(m_intY2 - m_intY1)
                        Select Case m_intDrawTool
                            Case DrawingToolEnum.conDrawEllipse
                                m_grpDrawLayer.DrawEllipse(objPen, rect)
                            Case DrawingToolEnum.conDrawFilledEllipse
                                m_grpDrawLayer.FillEllipse(objBrush, rect)
                            Case DrawingToolEnum.conDrawRectangle
                                m_grpDrawLayer.DrawRectangle(objPen, rect)
                            Case DrawingToolEnum.conDrawFilledRectangle
                                m_grpDrawLayer.FillRectangle(objBrush, rect)
                        End Select
                        m_blnPaint = False

                    Case DrawingToolEnum.conDrawZoomIn, DrawingToolEnum.conDrawZoomOut
                        If m_intDrawTool = DrawingToolEnum.conDrawZoomIn Then
                            ' Zoom in shortens the camera range to three quarters and zoom out
                            ' lengthens it by a quarter; a range of 1000 becomes 750 or 1250. The
                            ' view is recentred on the clicked position and turned flat and
                            ' north-up.
                            m_sngRange = m_sngRange * 0.75
                        Else
                            m_sngRange = m_sngRange * 1.25
                        End If
                        m_dblLongitude = m_dblLocalLon
                        m_dblLatitude = m_dblLocalLat
                        m_sngTilt = 0
                        m_sngAzimuth = 0
                        SynchronizeView()

                    Case DrawingToolEnum.conDrawPan
                        ' The view moves opposite to the drag so the ground follows the cursor.
                        ' Dragging 200 pixels right on a 1000-pixel layer spanning 20 degrees
                        ' lowers the longitude by 4.
                        m_dblLongitude = m_dblLongitude - ((m_intX2 - m_intX1) / m_bmpDrawLayer.Width) * (m_dblEast - m_dblWest)
                        ' Y grows downward, so Y1 − Y2 is used. Dragging 200 pixels down on an
                        ' 800-pixel layer spanning 10 degrees raises the latitude by 2.5.
                        m_dblLatitude = m_dblLatitude - ((m_intY1 - m_intY2) / m_bmpDrawLayer.Height) * (m_dblNorth - m_dblSouth)
                        m_sngRange = m_sngRange
                        m_sngTilt = 0
                        m_sngAzimuth = 0
                        SynchronizeView()

                End Select
                ' Reassigning the image makes the picture box show what was just drawn on the
                ' layer.
                picPaint.Image = m_bmpDrawLayer
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds a polygon vertex at the point recorded by the preceding mouse down. Each vertex is
    ''' stored in unzoomed coordinates for the commit and in zoomed coordinates for the preview.
    ''' </summary>
    Private Sub picPaint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picPaint.Click
        Select Case m_intDrawTool
            Case DrawingToolEnum.conDrawPolygon, DrawingToolEnum.conDrawFilledPolygon
                m_blnPaint = True

                'Increment the point count and increase the size of the array
                m_intPoints = m_intPoints + 1
                ReDim Preserve m_ptPolygon(m_intPoints - 1)
                m_ptPolygon(m_intPoints - 1).X = m_intX1
                m_ptPolygon(m_intPoints - 1).Y = m_intY1
                ReDim Preserve m_ptPolygonTemp(m_intPoints - 1)
                m_ptPolygonTemp(m_intPoints - 1).X = m_intX1 * m_sngZoom
                m_ptPolygonTemp(m_intPoints - 1).Y = m_intY1 * m_sngZoom
        End Select
    End Sub

    ''' <summary>
    ''' Double-click ends the polygon being built with either polygon tool.
    ''' </summary>
    Private Sub picPaint_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles picPaint.DoubleClick
        Select Case m_intDrawTool
            Case DrawingToolEnum.conDrawPolygon, DrawingToolEnum.conDrawFilledPolygon
                FinishPolygon()
        End Select
    End Sub

    ''' <summary>
    ''' Draws the half-transparent preview of the shape in progress onto the screen only, in zoomed
    ''' coordinates with a zoom-scaled pen. The draw layer is untouched until MouseUp or
    ''' FinishPolygon.
    ''' </summary>
    Private Sub picPaint_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picPaint.Paint
        Dim objPen As Pen
        Dim objBrush As Brush
        Dim intAlpha As Integer
        Dim rect As New Rectangle
        Dim ptPolygon() As Point

        If Not (m_blnPaint) Then Exit Sub

        Try
            intAlpha = 127
            objPen = New Pen(Color.FromArgb(intAlpha, m_clrPenColor), (m_intPenWidth * m_sngZoom))
            objBrush = New SolidBrush(Color.FromArgb(intAlpha, m_clrPenColor))

            Select Case m_intDrawTool
                Case DrawingToolEnum.conDrawPencil, DrawingToolEnum.conDrawEraser
                    e.Graphics.DrawPath(objPen, m_gpMouseTemp)

                Case DrawingToolEnum.conDrawText
                Case DrawingToolEnum.conDrawLine
                    e.Graphics.DrawLine(objPen, m_intX1 * m_sngZoom, m_intY1 * m_sngZoom, m_intX2 * m_sngZoom, m_intY2 * m_sngZoom)

                Case DrawingToolEnum.conDrawEllipse, DrawingToolEnum.conDrawFilledEllipse, _
                        DrawingToolEnum.conDrawRectangle, DrawingToolEnum.conDrawFilledRectangle
                    rect.X = Min(m_intX1 * m_sngZoom, m_intX2 * m_sngZoom)
                    rect.Y = Min(m_intY1 * m_sngZoom, m_intY2 * m_sngZoom)
                    rect.Width = Abs((m_intX2 * m_sngZoom) - (m_intX1 * m_sngZoom))
                    rect.Height = Abs((m_intY2 * m_sngZoom) - (m_intY1 * m_sngZoom))
                    Select Case m_intDrawTool
                        Case DrawingToolEnum.conDrawEllipse
                            e.Graphics.DrawEllipse(objPen, rect)
                        Case DrawingToolEnum.conDrawFilledEllipse
                            e.Graphics.FillEllipse(objBrush, rect)
                        Case DrawingToolEnum.conDrawRectangle
                            e.Graphics.DrawRectangle(objPen, rect)
                        Case DrawingToolEnum.conDrawFilledRectangle
                            e.Graphics.FillRectangle(objBrush, rect)
                    End Select

                Case DrawingToolEnum.conDrawPolygon, DrawingToolEnum.conDrawFilledPolygon
                    ' The preview array holds the placed vertices plus the current cursor point as
                    ' a closing rubber-band vertex.
                    ReDim ptPolygon(m_intPoints)
                    Array.Copy(m_ptPolygonTemp, ptPolygon, m_intPoints)
                    ptPolygon(m_intPoints).X = m_intX2 * m_sngZoom
                    ptPolygon(m_intPoints).Y = m_intY2 * m_sngZoom

                    ' A filled preview is drawn as an outline until at least two vertices exist,
                    ' since fewer than three points give no area to fill.
                    If m_intDrawTool = DrawingToolEnum.conDrawPolygon Or m_intPoints < 2 Then
                        e.Graphics.DrawPolygon(objPen, ptPolygon)
                    Else
                        e.Graphics.FillPolygon(objBrush, ptPolygon)
                    End If

                Case DrawingToolEnum.conDrawZoomIn

                Case DrawingToolEnum.conDrawZoomOut

                Case DrawingToolEnum.conDrawPan

            End Select

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Commits the collected vertices to the draw layer as an outline or a filled polygon,
    ''' according to the current tool. Then resets the vertex count and array and turns the preview
    ''' off.
    ''' </summary>
    Private Sub FinishPolygon()
        Dim objPen As Pen
        Dim objBrush As Brush

        Try
            objPen = New Pen(Color.FromArgb(m_intAlpha, m_clrPenColor), m_intPenWidth)
            objBrush = New SolidBrush(Color.FromArgb(m_intAlpha, m_clrPenColor))

            Select Case m_intDrawTool
                Case DrawingToolEnum.conDrawPolygon
                    m_grpDrawLayer.DrawPolygon(objPen, m_ptPolygon)
                Case DrawingToolEnum.conDrawFilledPolygon
                    m_grpDrawLayer.FillPolygon(objBrush, m_ptPolygon)
            End Select
            m_intPoints = 0
            ReDim m_ptPolygon(m_intPoints)
            m_blnPaint = False

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs once: the timer disables itself before starting the first Synch, so the dialog does not
    ''' reopen on the next tick.
    ''' </summary>
    Private Sub tmrStart_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrStart.Tick
        tmrStart.Enabled = False
        Synch()
    End Sub

End Class
