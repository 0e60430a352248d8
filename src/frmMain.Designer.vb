Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.picPaint = New System.Windows.Forms.PictureBox
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.mmMain = New System.Windows.Forms.MainMenu
        Me.miFile = New System.Windows.Forms.MenuItem
        Me.miFileNew = New System.Windows.Forms.MenuItem
        Me.miFileOpen = New System.Windows.Forms.MenuItem
        Me.miFileSave = New System.Windows.Forms.MenuItem
        Me.miFileSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.miFileExit = New System.Windows.Forms.MenuItem
        Me.miEdit = New System.Windows.Forms.MenuItem
        Me.miEditUndo = New System.Windows.Forms.MenuItem
        Me.miDraw = New System.Windows.Forms.MenuItem
        Me.miDrawPencil = New System.Windows.Forms.MenuItem
        Me.miDrawText = New System.Windows.Forms.MenuItem
        Me.miDrawLine = New System.Windows.Forms.MenuItem
        Me.miDrawEllipse = New System.Windows.Forms.MenuItem
        Me.miDrawFilledEllipse = New System.Windows.Forms.MenuItem
        Me.miDrawRectangle = New System.Windows.Forms.MenuItem
        Me.miDrawFilledRectangle = New System.Windows.Forms.MenuItem
        Me.miDrawPolygon = New System.Windows.Forms.MenuItem
        Me.miDrawFilledPolygon = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.miDrawColor = New System.Windows.Forms.MenuItem
        Me.miDrawSize = New System.Windows.Forms.MenuItem
        Me.miView = New System.Windows.Forms.MenuItem
        Me.miViewZoomIn = New System.Windows.Forms.MenuItem
        Me.miViewZoomOut = New System.Windows.Forms.MenuItem
        Me.miViewPan = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.miViewSynch = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.miViewZoom = New System.Windows.Forms.MenuItem
        Me.miCreate = New System.Windows.Forms.MenuItem
        Me.miCreateGoogle = New System.Windows.Forms.MenuItem
        Me.miCreateExport = New System.Windows.Forms.MenuItem
        Me.miHelp = New System.Windows.Forms.MenuItem
        Me.miHelpUsersGuide = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miHelpAbout = New System.Windows.Forms.MenuItem
        Me.tbMain = New System.Windows.Forms.ToolBar
        Me.tbbFileNew = New System.Windows.Forms.ToolBarButton
        Me.tbbFileOpen = New System.Windows.Forms.ToolBarButton
        Me.tbbFileSave = New System.Windows.Forms.ToolBarButton
        Me.tbbSep0 = New System.Windows.Forms.ToolBarButton
        Me.tbbPencil = New System.Windows.Forms.ToolBarButton
        Me.tbbText = New System.Windows.Forms.ToolBarButton
        Me.tbbLine = New System.Windows.Forms.ToolBarButton
        Me.tbbEllipse = New System.Windows.Forms.ToolBarButton
        Me.tbbEllipseFilled = New System.Windows.Forms.ToolBarButton
        Me.tbbRectangle = New System.Windows.Forms.ToolBarButton
        Me.tbbRectangleFilled = New System.Windows.Forms.ToolBarButton
        Me.tbbPolygon = New System.Windows.Forms.ToolBarButton
        Me.tbbPolygonFilled = New System.Windows.Forms.ToolBarButton
        Me.tbbSep1 = New System.Windows.Forms.ToolBarButton
        Me.tbbEraser = New System.Windows.Forms.ToolBarButton
        Me.tbbSep2 = New System.Windows.Forms.ToolBarButton
        Me.tbbColor = New System.Windows.Forms.ToolBarButton
        Me.cmColor = New System.Windows.Forms.ContextMenu
        Me.miColorWhite = New System.Windows.Forms.MenuItem
        Me.miColorBlack = New System.Windows.Forms.MenuItem
        Me.miColorGray = New System.Windows.Forms.MenuItem
        Me.miColorDarkGray = New System.Windows.Forms.MenuItem
        Me.miColorRed = New System.Windows.Forms.MenuItem
        Me.miColorDarkRed = New System.Windows.Forms.MenuItem
        Me.miColorYellow = New System.Windows.Forms.MenuItem
        Me.miColorDarkYellow = New System.Windows.Forms.MenuItem
        Me.miColorGreen = New System.Windows.Forms.MenuItem
        Me.miColorDarkGreen = New System.Windows.Forms.MenuItem
        Me.miColorCyan = New System.Windows.Forms.MenuItem
        Me.miColorDarkCyan = New System.Windows.Forms.MenuItem
        Me.miColorBlue = New System.Windows.Forms.MenuItem
        Me.miColorDarkBlue = New System.Windows.Forms.MenuItem
        Me.miColorMagenta = New System.Windows.Forms.MenuItem
        Me.miColorDarkMagenta = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.miColorCustom = New System.Windows.Forms.MenuItem
        Me.tbbSize = New System.Windows.Forms.ToolBarButton
        Me.cmSize = New System.Windows.Forms.ContextMenu
        Me.miSize1 = New System.Windows.Forms.MenuItem
        Me.miSize2 = New System.Windows.Forms.MenuItem
        Me.miSize3 = New System.Windows.Forms.MenuItem
        Me.miSize4 = New System.Windows.Forms.MenuItem
        Me.miSize5 = New System.Windows.Forms.MenuItem
        Me.miSize6 = New System.Windows.Forms.MenuItem
        Me.miSize7 = New System.Windows.Forms.MenuItem
        Me.miSize8 = New System.Windows.Forms.MenuItem
        Me.miSize9 = New System.Windows.Forms.MenuItem
        Me.miSize10 = New System.Windows.Forms.MenuItem
        Me.tbbSep3 = New System.Windows.Forms.ToolBarButton
        Me.tbbZoomIn = New System.Windows.Forms.ToolBarButton
        Me.tbbZoomOut = New System.Windows.Forms.ToolBarButton
        Me.tbbPan = New System.Windows.Forms.ToolBarButton
        Me.tbbSep4 = New System.Windows.Forms.ToolBarButton
        Me.tbbViewSynch = New System.Windows.Forms.ToolBarButton
        Me.tbbViewZoom = New System.Windows.Forms.ToolBarButton
        Me.cmZoom = New System.Windows.Forms.ContextMenu
        Me.miZoom50 = New System.Windows.Forms.MenuItem
        Me.miZoom100 = New System.Windows.Forms.MenuItem
        Me.miZoom200 = New System.Windows.Forms.MenuItem
        Me.tbbSep5 = New System.Windows.Forms.ToolBarButton
        Me.tbbDrawGoogle = New System.Windows.Forms.ToolBarButton
        Me.imlMain = New System.Windows.Forms.ImageList(Me.components)
        Me.sbMain = New System.Windows.Forms.StatusBar
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel
        Me.tmrStart = New System.Windows.Forms.Timer(Me.components)
        Me.imlColor = New System.Windows.Forms.ImageList(Me.components)
        Me.tbbSep6 = New System.Windows.Forms.ToolBarButton
        Me.pnlContainer.SuspendLayout()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picPaint
        '
        Me.picPaint.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picPaint.Location = New System.Drawing.Point(0, 0)
        Me.picPaint.Name = "picPaint"
        Me.picPaint.Size = New System.Drawing.Size(456, 360)
        Me.picPaint.TabIndex = 2
        Me.picPaint.TabStop = False
        '
        'pnlContainer
        '
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlContainer.Controls.Add(Me.picPaint)
        Me.pnlContainer.Location = New System.Drawing.Point(0, 28)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(568, 464)
        Me.pnlContainer.TabIndex = 14
        '
        'mmMain
        '
        Me.mmMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile, Me.miEdit, Me.miDraw, Me.miView, Me.miCreate, Me.miHelp})
        '
        'miFile
        '
        Me.miFile.Index = 0
        Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFileNew, Me.miFileOpen, Me.miFileSave, Me.miFileSaveAs, Me.MenuItem4, Me.miFileExit})
        Me.miFile.Text = "&File"
        '
        'miFileNew
        '
        Me.miFileNew.Index = 0
        Me.miFileNew.Text = "&New"
        '
        'miFileOpen
        '
        Me.miFileOpen.Index = 1
        Me.miFileOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.miFileOpen.Text = "&Open..."
        Me.miFileOpen.Visible = False
        '
        'miFileSave
        '
        Me.miFileSave.Index = 2
        Me.miFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.miFileSave.Text = "&Save"
        Me.miFileSave.Visible = False
        '
        'miFileSaveAs
        '
        Me.miFileSaveAs.Index = 3
        Me.miFileSaveAs.Text = "Save &As..."
        Me.miFileSaveAs.Visible = False
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "-"
        '
        'miFileExit
        '
        Me.miFileExit.Index = 5
        Me.miFileExit.Text = "E&xit"
        '
        'miEdit
        '
        Me.miEdit.Index = 1
        Me.miEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditUndo})
        Me.miEdit.Text = "&Edit"
        '
        'miEditUndo
        '
        Me.miEditUndo.Index = 0
        Me.miEditUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.miEditUndo.Text = "&Undo"
        '
        'miDraw
        '
        Me.miDraw.Index = 2
        Me.miDraw.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miDrawPencil, Me.miDrawText, Me.miDrawLine, Me.miDrawEllipse, Me.miDrawFilledEllipse, Me.miDrawRectangle, Me.miDrawFilledRectangle, Me.miDrawPolygon, Me.miDrawFilledPolygon, Me.MenuItem1, Me.miDrawColor, Me.miDrawSize})
        Me.miDraw.Text = "&Draw"
        '
        'miDrawPencil
        '
        Me.miDrawPencil.Index = 0
        Me.miDrawPencil.Text = "&Pencil"
        '
        'miDrawText
        '
        Me.miDrawText.Index = 1
        Me.miDrawText.Text = "&Text"
        '
        'miDrawLine
        '
        Me.miDrawLine.Index = 2
        Me.miDrawLine.Text = "&Line"
        '
        'miDrawEllipse
        '
        Me.miDrawEllipse.Index = 3
        Me.miDrawEllipse.Text = "&Ellipse"
        '
        'miDrawFilledEllipse
        '
        Me.miDrawFilledEllipse.Index = 4
        Me.miDrawFilledEllipse.Text = "&Filled Ellipse"
        '
        'miDrawRectangle
        '
        Me.miDrawRectangle.Index = 5
        Me.miDrawRectangle.Text = "&Rectangle"
        '
        'miDrawFilledRectangle
        '
        Me.miDrawFilledRectangle.Index = 6
        Me.miDrawFilledRectangle.Text = "Fille&d Rectangle"
        '
        'miDrawPolygon
        '
        Me.miDrawPolygon.Index = 7
        Me.miDrawPolygon.Text = "&Polygon"
        '
        'miDrawFilledPolygon
        '
        Me.miDrawFilledPolygon.Index = 8
        Me.miDrawFilledPolygon.Text = "Filled Poly&gon"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Text = "-"
        '
        'miDrawColor
        '
        Me.miDrawColor.Index = 10
        Me.miDrawColor.Text = "&Color"
        '
        'miDrawSize
        '
        Me.miDrawSize.Index = 11
        Me.miDrawSize.Text = "Line &Width"
        '
        'miView
        '
        Me.miView.Index = 3
        Me.miView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miViewZoomIn, Me.miViewZoomOut, Me.miViewPan, Me.MenuItem8, Me.miViewSynch, Me.MenuItem3, Me.miViewZoom})
        Me.miView.Text = "&View"
        '
        'miViewZoomIn
        '
        Me.miViewZoomIn.Index = 0
        Me.miViewZoomIn.Text = "Zoom &In"
        Me.miViewZoomIn.Visible = False
        '
        'miViewZoomOut
        '
        Me.miViewZoomOut.Index = 1
        Me.miViewZoomOut.Text = "Zoom &Out"
        Me.miViewZoomOut.Visible = False
        '
        'miViewPan
        '
        Me.miViewPan.Index = 2
        Me.miViewPan.Text = "&Pan"
        Me.miViewPan.Visible = False
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        Me.MenuItem8.Visible = False
        '
        'miViewSynch
        '
        Me.miViewSynch.Index = 4
        Me.miViewSynch.Text = "&Synchronize View..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'miViewZoom
        '
        Me.miViewZoom.Index = 6
        Me.miViewZoom.Text = "Zoom"
        '
        'miCreate
        '
        Me.miCreate.Index = 4
        Me.miCreate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCreateGoogle, Me.miCreateExport})
        Me.miCreate.Text = "&Create"
        '
        'miCreateGoogle
        '
        Me.miCreateGoogle.Index = 0
        Me.miCreateGoogle.Text = "Send to &Google Earth..."
        '
        'miCreateExport
        '
        Me.miCreateExport.Index = 1
        Me.miCreateExport.Text = "Export to &KML..."
        Me.miCreateExport.Visible = False
        '
        'miHelp
        '
        Me.miHelp.Index = 5
        Me.miHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miHelpUsersGuide, Me.MenuItem2, Me.miHelpAbout})
        Me.miHelp.Text = "&Help"
        '
        'miHelpUsersGuide
        '
        Me.miHelpUsersGuide.Index = 0
        Me.miHelpUsersGuide.Text = "&User's Guide..."
        Me.miHelpUsersGuide.Visible = False
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        Me.MenuItem2.Visible = False
        '
        'miHelpAbout
        '
        Me.miHelpAbout.Index = 2
        Me.miHelpAbout.Text = "&About..."
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbFileNew, Me.tbbFileOpen, Me.tbbFileSave, Me.tbbSep0, Me.tbbPencil, Me.tbbText, Me.tbbLine, Me.tbbEllipse, Me.tbbEllipseFilled, Me.tbbRectangle, Me.tbbRectangleFilled, Me.tbbPolygon, Me.tbbPolygonFilled, Me.tbbSep1, Me.tbbEraser, Me.tbbSep2, Me.tbbColor, Me.tbbSize, Me.tbbSep3, Me.tbbZoomIn, Me.tbbZoomOut, Me.tbbPan, Me.tbbSep4, Me.tbbViewSynch, Me.tbbSep5, Me.tbbViewZoom, Me.tbbSep6, Me.tbbDrawGoogle})
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.imlMain
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(1012, 28)
        Me.tbMain.TabIndex = 21
        '
        'tbbFileNew
        '
        Me.tbbFileNew.ImageIndex = 0
        Me.tbbFileNew.ToolTipText = "New"
        '
        'tbbFileOpen
        '
        Me.tbbFileOpen.ImageIndex = 1
        Me.tbbFileOpen.ToolTipText = "Open"
        Me.tbbFileOpen.Visible = False
        '
        'tbbFileSave
        '
        Me.tbbFileSave.ImageIndex = 2
        Me.tbbFileSave.ToolTipText = "Save"
        Me.tbbFileSave.Visible = False
        '
        'tbbSep0
        '
        Me.tbbSep0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbPencil
        '
        Me.tbbPencil.ImageIndex = 3
        Me.tbbPencil.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbPencil.ToolTipText = "Pencil"
        '
        'tbbText
        '
        Me.tbbText.ImageIndex = 4
        Me.tbbText.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbText.ToolTipText = "Text"
        '
        'tbbLine
        '
        Me.tbbLine.ImageIndex = 5
        Me.tbbLine.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbLine.ToolTipText = "Line"
        '
        'tbbEllipse
        '
        Me.tbbEllipse.ImageIndex = 6
        Me.tbbEllipse.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbEllipse.ToolTipText = "Ellipse"
        '
        'tbbEllipseFilled
        '
        Me.tbbEllipseFilled.ImageIndex = 8
        Me.tbbEllipseFilled.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbEllipseFilled.ToolTipText = "Filled Ellipse"
        '
        'tbbRectangle
        '
        Me.tbbRectangle.ImageIndex = 9
        Me.tbbRectangle.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbRectangle.ToolTipText = "Rectangle"
        '
        'tbbRectangleFilled
        '
        Me.tbbRectangleFilled.ImageIndex = 11
        Me.tbbRectangleFilled.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbRectangleFilled.ToolTipText = "Filled Rectangle"
        '
        'tbbPolygon
        '
        Me.tbbPolygon.ImageIndex = 12
        Me.tbbPolygon.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbPolygon.ToolTipText = "Polygon"
        '
        'tbbPolygonFilled
        '
        Me.tbbPolygonFilled.ImageIndex = 14
        Me.tbbPolygonFilled.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbPolygonFilled.ToolTipText = "Filled Polygon"
        '
        'tbbSep1
        '
        Me.tbbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbbSep1.Visible = False
        '
        'tbbEraser
        '
        Me.tbbEraser.ImageIndex = 15
        Me.tbbEraser.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbEraser.ToolTipText = "Eraser"
        Me.tbbEraser.Visible = False
        '
        'tbbSep2
        '
        Me.tbbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbColor
        '
        Me.tbbColor.DropDownMenu = Me.cmColor
        Me.tbbColor.ImageIndex = 16
        Me.tbbColor.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbColor.ToolTipText = "Color"
        '
        'cmColor
        '
        Me.cmColor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miColorWhite, Me.miColorBlack, Me.miColorGray, Me.miColorDarkGray, Me.miColorRed, Me.miColorDarkRed, Me.miColorYellow, Me.miColorDarkYellow, Me.miColorGreen, Me.miColorDarkGreen, Me.miColorCyan, Me.miColorDarkCyan, Me.miColorBlue, Me.miColorDarkBlue, Me.miColorMagenta, Me.miColorDarkMagenta, Me.MenuItem6, Me.miColorCustom})
        '
        'miColorWhite
        '
        Me.miColorWhite.Index = 0
        Me.miColorWhite.Text = "White"
        '
        'miColorBlack
        '
        Me.miColorBlack.Index = 1
        Me.miColorBlack.Text = "Black"
        '
        'miColorGray
        '
        Me.miColorGray.Index = 2
        Me.miColorGray.Text = "Gray"
        '
        'miColorDarkGray
        '
        Me.miColorDarkGray.Index = 3
        Me.miColorDarkGray.Text = "Dark Gray"
        '
        'miColorRed
        '
        Me.miColorRed.Index = 4
        Me.miColorRed.Text = "Red"
        '
        'miColorDarkRed
        '
        Me.miColorDarkRed.Index = 5
        Me.miColorDarkRed.Text = "Dark Red"
        '
        'miColorYellow
        '
        Me.miColorYellow.Index = 6
        Me.miColorYellow.Text = "Yellow"
        '
        'miColorDarkYellow
        '
        Me.miColorDarkYellow.Index = 7
        Me.miColorDarkYellow.Text = "Dark Yellow"
        '
        'miColorGreen
        '
        Me.miColorGreen.Index = 8
        Me.miColorGreen.Text = "Green"
        '
        'miColorDarkGreen
        '
        Me.miColorDarkGreen.Index = 9
        Me.miColorDarkGreen.Text = "Dark Green"
        '
        'miColorCyan
        '
        Me.miColorCyan.Index = 10
        Me.miColorCyan.Text = "Cyan"
        '
        'miColorDarkCyan
        '
        Me.miColorDarkCyan.Index = 11
        Me.miColorDarkCyan.Text = "Dark Cyan"
        '
        'miColorBlue
        '
        Me.miColorBlue.Index = 12
        Me.miColorBlue.Text = "Blue"
        '
        'miColorDarkBlue
        '
        Me.miColorDarkBlue.Index = 13
        Me.miColorDarkBlue.Text = "Dark Blue"
        '
        'miColorMagenta
        '
        Me.miColorMagenta.Index = 14
        Me.miColorMagenta.Text = "Magenta"
        '
        'miColorDarkMagenta
        '
        Me.miColorDarkMagenta.Index = 15
        Me.miColorDarkMagenta.Text = "Dark Magenta"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 16
        Me.MenuItem6.Text = "-"
        Me.MenuItem6.Visible = False
        '
        'miColorCustom
        '
        Me.miColorCustom.Index = 17
        Me.miColorCustom.Text = "Custom..."
        Me.miColorCustom.Visible = False
        '
        'tbbSize
        '
        Me.tbbSize.DropDownMenu = Me.cmSize
        Me.tbbSize.ImageIndex = 17
        Me.tbbSize.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbSize.ToolTipText = "Line Width"
        '
        'cmSize
        '
        Me.cmSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSize1, Me.miSize2, Me.miSize3, Me.miSize4, Me.miSize5, Me.miSize6, Me.miSize7, Me.miSize8, Me.miSize9, Me.miSize10})
        '
        'miSize1
        '
        Me.miSize1.Index = 0
        Me.miSize1.Text = "1"
        '
        'miSize2
        '
        Me.miSize2.Index = 1
        Me.miSize2.Text = "2"
        '
        'miSize3
        '
        Me.miSize3.Index = 2
        Me.miSize3.Text = "3"
        '
        'miSize4
        '
        Me.miSize4.Index = 3
        Me.miSize4.Text = "4"
        '
        'miSize5
        '
        Me.miSize5.Index = 4
        Me.miSize5.Text = "5"
        '
        'miSize6
        '
        Me.miSize6.Index = 5
        Me.miSize6.Text = "6"
        '
        'miSize7
        '
        Me.miSize7.Index = 6
        Me.miSize7.Text = "7"
        '
        'miSize8
        '
        Me.miSize8.Index = 7
        Me.miSize8.Text = "8"
        '
        'miSize9
        '
        Me.miSize9.Index = 8
        Me.miSize9.Text = "9"
        '
        'miSize10
        '
        Me.miSize10.Index = 9
        Me.miSize10.Text = "10"
        '
        'tbbSep3
        '
        Me.tbbSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbZoomIn
        '
        Me.tbbZoomIn.ImageIndex = 18
        Me.tbbZoomIn.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbZoomIn.ToolTipText = "Zoom In"
        Me.tbbZoomIn.Visible = False
        '
        'tbbZoomOut
        '
        Me.tbbZoomOut.ImageIndex = 19
        Me.tbbZoomOut.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbZoomOut.ToolTipText = "Zoom Out"
        Me.tbbZoomOut.Visible = False
        '
        'tbbPan
        '
        Me.tbbPan.ImageIndex = 20
        Me.tbbPan.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbPan.ToolTipText = "Pan"
        Me.tbbPan.Visible = False
        '
        'tbbSep4
        '
        Me.tbbSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbbSep4.Visible = False
        '
        'tbbViewSynch
        '
        Me.tbbViewSynch.ImageIndex = 21
        Me.tbbViewSynch.ToolTipText = "Synchronize View"
        '
        'tbbViewZoom
        '
        Me.tbbViewZoom.DropDownMenu = Me.cmZoom
        Me.tbbViewZoom.ImageIndex = 22
        Me.tbbViewZoom.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbViewZoom.ToolTipText = "Zoom"
        '
        'cmZoom
        '
        Me.cmZoom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miZoom50, Me.miZoom100, Me.miZoom200})
        '
        'miZoom50
        '
        Me.miZoom50.Index = 0
        Me.miZoom50.Text = "50%"
        '
        'miZoom100
        '
        Me.miZoom100.Index = 1
        Me.miZoom100.Text = "100%"
        '
        'miZoom200
        '
        Me.miZoom200.Index = 2
        Me.miZoom200.Text = "200%"
        '
        'tbbSep5
        '
        Me.tbbSep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbDrawGoogle
        '
        Me.tbbDrawGoogle.ImageIndex = 23
        Me.tbbDrawGoogle.ToolTipText = "Send to Google Earth"
        '
        'imlMain
        '
        Me.imlMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlMain.ImageStream = CType(resources.GetObject("imlMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(0, 696)
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpStatus})
        Me.sbMain.ShowPanels = True
        Me.sbMain.Size = New System.Drawing.Size(1012, 22)
        Me.sbMain.TabIndex = 22
        '
        'sbpStatus
        '
        Me.sbpStatus.Width = 10000
        '
        'imlColor
        '
        Me.imlColor.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlColor.ImageStream = CType(resources.GetObject("imlColor.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlColor.TransparentColor = System.Drawing.Color.Transparent
        '
        'tbbSep6
        '
        Me.tbbSep6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1012, 718)
        Me.Controls.Add(Me.sbMain)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.pnlContainer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mmMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EarthPaint"
        Me.pnlContainer.ResumeLayout(False)
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picPaint As System.Windows.Forms.PictureBox
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents tbbColor As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPencil As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEraser As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbRectangle As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents miFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents miDraw As System.Windows.Forms.MenuItem
    Friend WithEvents miHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents cmColor As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbFileOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbFileNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbFileSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep0 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPan As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSize As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmSize As System.Windows.Forms.ContextMenu
    Friend WithEvents miSize1 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize2 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize3 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize4 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize5 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize6 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize7 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize8 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize9 As System.Windows.Forms.MenuItem
    Friend WithEvents miSize10 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbRectangleFilled As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDrawGoogle As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents miColorCustom As System.Windows.Forms.MenuItem
    Friend WithEvents miFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents miFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpUsersGuide As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mmMain As System.Windows.Forms.MainMenu
    Friend WithEvents imlMain As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbViewSynch As System.Windows.Forms.ToolBarButton
    Friend WithEvents sbMain As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents tmrStart As System.Windows.Forms.Timer
    Friend WithEvents miView As System.Windows.Forms.MenuItem
    Friend WithEvents tbbSep5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEllipse As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEllipseFilled As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbText As System.Windows.Forms.ToolBarButton
    Friend WithEvents miColorWhite As System.Windows.Forms.MenuItem
    Friend WithEvents miColorBlack As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkMagenta As System.Windows.Forms.MenuItem
    Friend WithEvents miColorMagenta As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkBlue As System.Windows.Forms.MenuItem
    Friend WithEvents miColorBlue As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkCyan As System.Windows.Forms.MenuItem
    Friend WithEvents miColorCyan As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miColorGreen As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miColorYellow As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkRed As System.Windows.Forms.MenuItem
    Friend WithEvents miColorRed As System.Windows.Forms.MenuItem
    Friend WithEvents miColorGray As System.Windows.Forms.MenuItem
    Friend WithEvents miColorDarkGray As System.Windows.Forms.MenuItem
    Friend WithEvents miEdit As System.Windows.Forms.MenuItem
    Friend WithEvents miEditUndo As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents miViewPan As System.Windows.Forms.MenuItem
    Friend WithEvents miViewSynch As System.Windows.Forms.MenuItem
    Friend WithEvents miCreate As System.Windows.Forms.MenuItem
    Friend WithEvents miCreateGoogle As System.Windows.Forms.MenuItem
    Friend WithEvents miCreateExport As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawPencil As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawText As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawEllipse As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawFilledEllipse As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawRectangle As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawFilledRectangle As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawLine As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawColor As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawSize As System.Windows.Forms.MenuItem
    Friend WithEvents imlColor As System.Windows.Forms.ImageList
    Friend WithEvents tbbPolygon As System.Windows.Forms.ToolBarButton
    Friend WithEvents miDrawFilledPolygon As System.Windows.Forms.MenuItem
    Friend WithEvents miDrawPolygon As System.Windows.Forms.MenuItem
    Friend WithEvents tbbPolygonFilled As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoom As System.Windows.Forms.MenuItem
    Friend WithEvents tbbViewZoom As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmZoom As System.Windows.Forms.ContextMenu
    Friend WithEvents miZoom50 As System.Windows.Forms.MenuItem
    Friend WithEvents miZoom100 As System.Windows.Forms.MenuItem
    Friend WithEvents miZoom200 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbSep6 As System.Windows.Forms.ToolBarButton

End Class
