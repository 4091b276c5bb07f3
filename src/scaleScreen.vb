' Draws a chart control that plots sweep data by frequency over a volt, dB or SWR grid, with band
' shading, frequency and level markers, placeholders and a live mouse cursor. OnPaint hands each
' frame to DrawForm, which works in two passes. While flagScale is set, it renders the static
' layer (bands, grid, 0 dB line, scale name) into m_BufferBitmap, clears the flag and calls itself
' again. In the later pass it copies that layer and draws the traces, placeholders, cursor and
' markers over it. Resize, refreshScale and the scaleType setter set flagScale. stepX and stepY
' turn sample rows and level units into pixels, and unitToY/yToUnit convert between level units
' and those rows.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports Microsoft.VisualBasic.ControlChars

Namespace SwrAnalyzer
Public Class scaleScreen

    'Variabili per trattare l'asse Y
    Private nDivisioniAsseY As Integer
    ''' <summary>
    ''' Set to 40 in drawScale; no other shown code reads it.
    ''' </summary>
    Private nDivisioniAsseX As Integer
    ''' <summary>
    ''' Static grid layer from the last rescaling paint. DrawForm copies it under every later frame
    ''' and disposes the old one when a new grid replaces it.
    ''' </summary>
    Private m_BufferBitmap As Bitmap
    Private new_bitmap As Bitmap
    ''' <summary>
    ''' Shared drawing surface, pointed at a new bitmap on each paint and disposed at the end of
    ''' DrawForm.
    ''' </summary>
    Private m_BufferGraphics As Graphics

    ''' <summary>
    ''' Pixels per sample row across the width. On screen it is Width / maxCampioniFreq, so with
    ''' Width 800 and 400 samples a row is 2 px wide: x = row * stepX and row = X / stepX.
    ''' </summary>
    Private stepX As Single
    ''' <summary>
    ''' Pixels per vertical unit. Every unitToY result is multiplied by it to get a pixel Y.
    ''' </summary>
    Private stepY As Single
    ''' <summary>
    ''' dB per vertical unit, equal to |myFondoScala - myOffsetDB| / maxCampioniVolt. It is
    ''' recomputed at the start of each conversion.
    ''' </summary>
    Private ADCstepDB As Double
    Private lblScaleWidth As Integer
    ''' <summary>
    ''' 0 volt, 1 dBV, 2 dBmV, 3 swr, following the cases in drawScale and drawMouse.
    ''' </summary>
    Private myScaleType As Integer
    ''' <summary>
    ''' dB full scale. The first scalaDB call that finds 0 replaces it with -80 * dBSign, and that
    ''' value stays in the field.
    ''' </summary>
    Private myFondoScala As Integer
    Private myOffsetDB As Integer
    ''' <summary>
    ''' Both marker pens read the same SwrMarker colour. The label pen is used only for its Brush.
    ''' </summary>
    Private myPenMarker As Pen
    Private myPenMarkerLabel As Pen
    ''' <summary>
    ''' Trace pens indexed (gridKey, channel). Row 0 holds print colours and row 1 screen colours;
    ''' columns 0 to 3 follow the dataTable index.
    ''' </summary>
    Private penS(,) As Pen

    'Cursore posiziona Placeholder
    Private flagCursorPos As Boolean
    ''' <summary>
    ''' Reread from the registry on every DrawForm, so a setup change shows on the next paint.
    ''' </summary>
    Private flagShowMarker As Boolean

    Private vdB0AD As Single
    ''' <summary>
    ''' X positions are in sample rows, turned into pixels by stepX in drawExtendedMarker.
    ''' </summary>
    Private myExtendedMarker As markerStructure
    ''' <summary>
    ''' A type of 0 makes drawExtendedMarker draw nothing.
    ''' </summary>
    Structure markerStructure
        Dim position() As PointF
        Dim type As Integer 'linear,SMITH,...
    End Structure
    ''' <summary>
    ''' Last mouse position seen by MouseMove. drawMouse reads it to place the cursor.
    ''' </summary>
    Private myMousePosition As Point
    ''' <summary>
    ''' One row per band: column 0 is the low edge and column 1 the high edge, both scaled by 1000
    ''' so they can be compared with the sweep's Freq values. Column 2 is the label text.
    ''' </summary>
    Private bandArrayTemp(,) As Integer

    '-------------------------------------------------------------------------------
    ' GRID CONTROL PARAMETERS
    Public flagScale As Boolean = True 'Next displays performs a new scale
    ''' <summary>
    ''' Shared font for band labels and cursor text. Several methods declare a local font of the
    ''' same name, which hides this one.
    ''' </summary>
    Private myFont As Font

    'Colors and drawing parameters
    Public Structure gridParameters
        Dim backColor As Color
        Dim lineVCenterType As Pen
        Dim lineH1nr As Integer
        Dim lineH1type As Pen
        Dim lineH2nr As Integer
        Dim lineH2type As Pen
        Dim lineH3nr As Integer
        Dim lineH3type As Pen
        Dim lineV1nr As Integer
        Dim lineV1type As Pen
        Dim lineV2nr As Integer
        Dim lineV2type As Pen
        Dim semiTransBrush As SolidBrush
        Dim penCursor As Pen
    End Structure

    ''' <summary>
    ''' Four grid sets: 0 print and 1 screen, read by drawScale and scalaLin; 2 print and 3 screen,
    ''' read by scalaDB through gridKey + 2.
    ''' </summary>
    Dim gridType() As gridParameters
    ''' <summary>
    ''' 1 on screen, because DrawForm resets it on every paint. drawToPrinter sets it to 0 to pick
    ''' the print colours.
    ''' </summary>
    Dim gridKey As Integer

    '-------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
        ' Two colour sets (print, screen) by four channels.
        ReDim penS(1, 3)
        myFont = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        ' Setup's "cursor position" box (Scale/ShowCursor) is the cursor-places-placeholder flag.
        flagCursorPos = CBool(registryRead("Scale", "ShowCursor", True))
        flagShowMarker = CBool(registryRead("Scale", "ShowMarker", False))
        ' Grid pens and band table are built once here, so later registry changes to colours or
        ' region need a new instance.
        Call inizializeGridType()
        Call inizializeBandArray()
    End Sub

    '-------------------------------------------------------------------------------
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' do nothing
    End Sub

    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnPaint(ByVal pEvent As PaintEventArgs)
        ' get a graphics object for drawing on the form
        Call DrawForm(pEvent.Graphics)

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub refreshScale()
        ' Reuses the Resize handler to recompute stepX/stepY, set flagScale and repaint at once.
        Call scaleScreen_Resize(Me, Nothing)
    End Sub

    '-------------------------------------------------------------------------------
    Public Function drawToPrinter() As Image
        ' Renders one full frame into a new bitmap for printing, using the print colours and a
        ' plot that spans the whole width, and returns it to the caller.
        Dim bmpOut As Bitmap
        Dim formDrawToPrinter As Graphics

        ' Print colours. The value stays 0 until the next DrawForm sets it back to 1.
        gridKey = 0
        Using screenG As Graphics = Me.CreateGraphics
            ' The bitmap matches the control's size and takes its resolution from a screen
            ' Graphics.
            bmpOut = New Bitmap(Me.Width, Me.Height, screenG)
        End Using
        ' Dividing by maxCampioniFreq - 1 puts the last sample exactly on the right edge. The
        ' screen uses Width / maxCampioniFreq (Resize), set back at the end.
        stepX = Me.Width / (maxCampioniFreq - 1)
        ' Kept the same as on screen, so the vertical mapping matches the display.
        stepY = Me.Height / maxCampioniVolt

        ' Forces the next screen paint to rebuild the grid, because the grid drawn here used the
        ' print stepX.
        flagScale = True
        formDrawToPrinter = Graphics.FromImage(bmpOut)
        ' Bands go first so their translucent fill sits under the grid lines and traces. The 0 dB
        ' line, placeholders and mouse cursor are not drawn in this output.
        formDrawToPrinter.Clear(gridType(gridKey).backColor)
        Call Me.drawBands(formDrawToPrinter)
        Call Me.drawScale(formDrawToPrinter)
        Call Me.drawScaleName(formDrawToPrinter)
        Call Me.drawFigure(formDrawToPrinter)
        Call Me.drawMarker(formDrawToPrinter)
        ' One-pixel black border around the printed image.
        formDrawToPrinter.DrawRectangle(System.Drawing.Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)
        formDrawToPrinter.Dispose()

        ' Restores the screen scale, the same formula as in Resize.
        stepX = Me.Width / maxCampioniFreq
        stepY = Me.Height / maxCampioniVolt

        Return bmpOut

    End Function

    '-------------------------------------------------------------------------------
    Private Sub scaleScreen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Repaints only when the position really changed, so repeated events at one point do not
        ' redraw.
        If myMousePosition <> e.Location Then
            myMousePosition = e.Location
            ' Invalidate rather than Refresh, so fast moves merge into fewer paints.
            Me.Invalidate()
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub scaleScreen_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Dim rowTemp As DataRow
        Dim xTemp As Single
        Dim scaleYtemp As Integer
        Dim rowTemp2 As DataRow

        ' The modifier decides what a click sets. Shift sets a frequency marker together with the
        ' Y value of the clicked row, Ctrl sets a level marker, and no modifier sets a frequency
        ' marker only, with the middle button adding a placeholder.
        If My.Computer.Keyboard.ShiftKeyDown Then
            'Mode Freq
            Select Case e.Button
                Case MouseButtons.Left
                    ' Pixel X to sample row. With stepX 2, X 301 gives 150.5, and CInt rounds that
                    ' to the even value 150.
                    xTemp = e.X / stepX
                    frmMarker.markerX1 = xTemp
                    ' A click past the last row makes Rows() throw. Nothing in this handler
                    ' catches it.
                    rowTemp = dataTable(scanNumber).sweepTable.Rows(CInt(xTemp))
                    frmMarker.markerY1 = rowTemp("YValue")

                Case MouseButtons.Right
                    xTemp = e.X / stepX
                    frmMarker.markerX2 = xTemp
                    rowTemp = dataTable(scanNumber).sweepTable.Rows(CInt(xTemp))
                    frmMarker.markerY2 = rowTemp("YValue")
            End Select
        ElseIf My.Computer.Keyboard.CtrlKeyDown Then
            'Mode Y
            Select Case e.Button
                Case MouseButtons.Left
                    ' The pixel Y divided by stepY gives a vertical unit, which yToUnit turns into
                    ' the current scale's value.
                    frmMarker.markerY1 = yToUnit(myScaleType, e.Y / stepY)
                Case MouseButtons.Right
                    frmMarker.markerY2 = yToUnit(myScaleType, e.Y / stepY)
            End Select
        Else
            'Mode X
            Select Case e.Button
                Case MouseButtons.Left
                    frmMarker.markerX1 = e.X / stepX
                Case MouseButtons.Right
                    frmMarker.markerX2 = e.X / stepX
                Case MouseButtons.Middle
                    Try
                        ' Placeholders are added only when the cursor-position option is on.
                        If flagCursorPos Then
                            rowTemp2 = dataTable(scanNumber).sweepTable.Rows(CInt(e.X / stepX))
                            ' Always places the point with the dB branch of unitToY (type 3),
                            ' whatever scale is shown. It uses the same -dBSign sign turn as
                            ' drawFigure.
                            scaleYtemp = CInt(unitToY(3, -dBSign * rowTemp2("YValue")) * stepY)
                            ' Stores pixel X and Y with the scan, the row's Row# and an index
                            ' equal to the list count before adding.
                            placeHolderList.Add(New placeHolder(e.X, scaleYtemp, scanNumber, CInt(rowTemp2("Row#")), placeHolderList.Count))
                            frmPlaceHolder.refreshPlaceHolederList()
                        End If

                    Catch myException As Exception
                        ' Reached when the table is empty or the click is beyond its rows. The
                        ' click is logged and ignored.
                        Log.logMsg(Log.MessageType.Warning, "scaleScreen.placeHolder: empty table [" + myException.Message + "].")
                    End Try
            End Select

        End If
        ' An immediate repaint, so new markers and placeholders show at once.
        Me.Refresh()
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub scaleScreen_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Recomputed on every resize, so the full sample count always spans the width.
        stepX = Me.Width / maxCampioniFreq
        stepY = Me.Height / maxCampioniVolt
        ' The grid bitmap is the old size and must be rebuilt.
        flagScale = True 'Next displays performs a new scale
        Me.Refresh()
    End Sub

    '-------------------------------------------------------------------------------
    Public WriteOnly Property scaleType() As Integer
        Set(ByVal myValue As Integer)
            ' The grid and conversions depend on the scale type, so the grid is rebuilt and
            ' repainted now.
            myScaleType = myValue
            flagScale = True
            Me.Refresh()
        End Set
    End Property

    '-------------------------------------------------------------------------------
    Public WriteOnly Property fondoScalaDb() As Integer
        Set(ByVal myValue As Integer)
            ' No repaint here. unitToY and yToUnit use the new value on their next call, but the
            ' dB grid changes only at the next rescale.
            myFondoScala = myValue
        End Set

    End Property

    '-------------------------------------------------------------------------------
    Public Property offsetDB() As Integer
        Get
            Return myOffsetDB
        End Get
        Set(ByVal myValue As Integer)
            ' Sets where 0 dB sits. scalaDB starts its grid at |offset| * pixels per dB from the
            ' top.
            myOffsetDB = myValue
        End Set
    End Property

    '-------------------------------------------------------------------------------
    Public WriteOnly Property extendedMarker() As markerStructure
        Set(ByVal myValue As markerStructure)
            ' Repaints at once. This does not set flagScale, because these markers belong to the
            ' dynamic layer.
            myExtendedMarker = myValue
            Me.Refresh()
        End Set

    End Property

    '-------------------------------------------------------------------------------
    Private Sub inizializeGridType()
        ' Builds the four grid parameter sets and the eight trace pens from registry colours, each
        ' with a built-in default.
        Dim fullGridLineCenterColor As Color
        Dim transparencyLevel As Integer
        Dim fullGrid As Object

        Dim redMarker As Pen, greenMarker As Pen, DotedMarker As Pen
        ' Alpha of 40 out of 255 for the band fill, so traces and grid stay visible through it.
        transparencyLevel = 40
        ' The FullGrid setting chooses denser vertical and
        ' horizontal grids below.
        fullGrid = registryRead("Scale", "FullGrid", False)
        ' Colours are stored as ARGB integers and turned back into colours with Color.FromArgb.
        myPenMarker = New Pen(Color.FromArgb(registryRead("Color", "SwrMarker", Color.Cyan.ToArgb)), 1)
        myPenMarkerLabel = New Pen(Color.FromArgb(registryRead("Color", "SwrMarker", Color.Cyan.ToArgb)), 1)
        redMarker = New Pen(Color.Black)
        redMarker.DashStyle = DashStyle.Dash
        DotedMarker = New Pen(Color.Black)
        DotedMarker.DashStyle = DashStyle.Dot
        greenMarker = New Pen(Color.Green)
        greenMarker.DashStyle = DashStyle.Dash

        ReDim Me.gridType(4)

        With gridType(0)
            .backColor = Color.FromArgb(registryRead("Color", "SwrBackColorPrint", Color.White.ToArgb))
            .lineVCenterType = New Pen(Color.FromArgb(registryRead("Color", "SwrVCenterPrint", Color.Red.ToArgb)), 1)

            ' A count of 0 makes drawScale's step passoX / 0 an infinite Single, so that loop
            ' draws only the line at x = 0.
            .lineV1nr = 0
            .lineV1type = New Pen(Color.FromArgb(registryRead("Color", "SwrV1Print", Color.Green.ToArgb)), 1)
            ' Eight steps: a line every eighth of the width, nine lines counting both edges.
            .lineV2nr = 8
            .lineV2type = New Pen(Color.FromArgb(registryRead("Color", "SwrV2Print", Color.LightGreen.ToArgb)), 1)

            ' scalaLin uses lineH1nr * 4 steps. 0 gives an infinite step and only the top line.
            .lineH1nr = 0
            .lineH1type = New Pen(Color.FromArgb(registryRead("Color", "SwrH1Print", Color.Green.ToArgb)), 1)
            .lineH2type = New Pen(Color.FromArgb(registryRead("Color", "SwrH2Print", Color.LightGreen.ToArgb)), 1)
            .lineH3type = New Pen(Color.FromArgb(registryRead("Color", "SwrH3Print", Color.Coral.ToArgb)), 1)

            ' The print band fill is translucent black by default, the screen one white.
            .semiTransBrush = New SolidBrush(Color.FromArgb(transparencyLevel, Color.FromArgb(registryRead("Color", "SwrBandPrint", Color.Black.ToArgb))))
            .penCursor = New Pen(Color.Black, 1)
        End With

        ' Print trace colours, chosen in drawFigure when gridKey is 0.
        penS(0, 0) = New Pen(Color.FromArgb(registryRead("Color", "Graph1Print", Color.DarkBlue.ToArgb)), 1)
        penS(0, 1) = New Pen(Color.FromArgb(registryRead("Color", "Graph2Print", Color.Blue.ToArgb)), 1)
        penS(0, 2) = New Pen(Color.FromArgb(registryRead("Color", "Graph3Print", Color.Red.ToArgb)), 1)
        penS(0, 3) = New Pen(Color.FromArgb(registryRead("Color", "Graph4Print", Color.Lime.ToArgb)), 1)

        With gridType(1)
            .backColor = Color.FromArgb(registryRead("Color", "SwrBackColor", Color.Black.ToArgb))
            .lineVCenterType = New Pen(Color.FromArgb(registryRead("Color", "SwrVCenter", Color.Red.ToArgb)), 1)

            ' fullGrid is an Object; Option Strict Off lets it be tested as a Boolean here.
            If fullGrid Then
                .lineV1nr = 0
                .lineV2nr = 8
            Else
                .lineV1nr = 0
                .lineV2nr = 4
            End If
            .lineV1type = New Pen(Color.FromArgb(registryRead("Color", "SwrV1", Color.Green.ToArgb)), 1)
            .lineV2type = New Pen(Color.FromArgb(registryRead("Color", "SwrV2", Color.LightGreen.ToArgb)), 1)

            ' 5 * 4 = 20 linear divisions in scalaLin.
            .lineH1nr = 5
            .lineH1type = New Pen(Color.FromArgb(registryRead("Color", "SwrH1", Color.Green.ToArgb)), 1)
            .lineH2type = New Pen(Color.FromArgb(registryRead("Color", "SwrH2", Color.LightGreen.ToArgb)), 1)
            .lineH3type = New Pen(Color.FromArgb(registryRead("Color", "SwrH3", Color.Coral.ToArgb)), 1)

            .semiTransBrush = New SolidBrush(Color.FromArgb(transparencyLevel, Color.FromArgb(registryRead("Color", "SwrBand", Color.White.ToArgb))))
            .penCursor = New Pen(Color.FromArgb(registryRead("Color", "SwrCursor", Color.Orange.ToArgb)), 1)
        End With

        penS(1, 0) = New Pen(Color.FromArgb(registryRead("Color", "Graph1", Color.Yellow.ToArgb)), 1)
        penS(1, 1) = New Pen(Color.FromArgb(registryRead("Color", "Graph2", Color.Fuchsia.ToArgb)), 1)
        penS(1, 2) = New Pen(Color.FromArgb(registryRead("Color", "Graph3", Color.White.ToArgb)), 1)
        penS(1, 3) = New Pen(Color.FromArgb(registryRead("Color", "Graph4", Color.Lime.ToArgb)), 1)

        'chart for printer
        With gridType(2)
            .backColor = Color.FromArgb(registryRead("Color", "SwrBackColorPrint", Color.White.ToArgb))
            .lineVCenterType = New Pen(Color.FromArgb(registryRead("Color", "SwrVCenterPrint", Color.Red.ToArgb)), 1)

            .lineV1nr = 40
            .lineV1type = New Pen(Color.FromArgb(registryRead("Color", "SwrV1Print", Color.Green.ToArgb)), 1)
            .lineV2nr = 8
            .lineV2type = New Pen(Color.FromArgb(registryRead("Color", "SwrV2Print", Color.LightGreen.ToArgb)), 1)

            .lineH1nr = 2
            .lineH1type = New Pen(Color.FromArgb(registryRead("Color", "SwrH1Print", Color.Green.ToArgb)), 1)
            .lineH2type = New Pen(Color.FromArgb(registryRead("Color", "SwrH2Print", Color.LightGreen.ToArgb)), 1)
            .lineH3type = New Pen(Color.FromArgb(registryRead("Color", "SwrH3Print", Color.Coral.ToArgb)), 1)

            .semiTransBrush = New SolidBrush(Color.FromArgb(transparencyLevel, Color.FromArgb(registryRead("Color", "SwrBandPrint", Color.Black.ToArgb))))
            .penCursor = New Pen(Color.Black, 1)
        End With

        'chart for screen
        With gridType(3)
            .backColor = Color.FromArgb(registryRead("Color", "SwrBackColor", Color.Black.ToArgb))
            .lineVCenterType = New Pen(Color.FromArgb(registryRead("Color", "SwrVCenter", Color.Red.ToArgb)), 1)

            If fullGrid Then
                .lineV1nr = 40
                .lineV2nr = 8
            Else
                .lineV1nr = 20
                .lineV2nr = 4
            End If
            .lineV1type = New Pen(Color.FromArgb(registryRead("Color", "SwrV1", Color.Green.ToArgb)), 1)
            .lineV2type = New Pen(Color.FromArgb(registryRead("Color", "SwrV2", Color.LightGreen.ToArgb)), 1)

            If fullGrid Then
                ' 10 gives a dB line every 1 dB, and 2 every 5 dB.
                .lineH1nr = 10
            Else
                .lineH1nr = 2

            End If

            .lineH1type = New Pen(Color.FromArgb(registryRead("Color", "SwrH1", Color.Green.ToArgb)), 1)
            ' Dashed, so the fine dB lines stand apart from the solid 10 dB lines drawn with
            ' lineH2type.
            .lineH1type.DashStyle = Drawing2D.DashStyle.Dash
            .lineH2type = New Pen(Color.FromArgb(registryRead("Color", "SwrH2", Color.LightGreen.ToArgb)), 1)
            .lineH3type = New Pen(Color.FromArgb(registryRead("Color", "SwrH3", Color.Coral.ToArgb)), 1)

            .semiTransBrush = New SolidBrush(Color.FromArgb(transparencyLevel, Color.FromArgb(registryRead("Color", "SwrBand", Color.White.ToArgb))))
            .penCursor = New Pen(Color.FromArgb(registryRead("Color", "SwrCursor", Color.Orange.ToArgb)), 1)
        End With

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub inizializeBandArray()
        ' Copies the band table of the region set in the registry into bandArrayTemp, scaling the
        ' edges by 1000.
        Dim bandRegion As Short
        Dim bandMax As Integer
        Dim bandNr As Integer
        ' 3 and 2 choose those regions. Any other value, the default 1 included, uses region 1.
        bandRegion = registryRead("Scale", "Region", 1)
        ' The size and every loop come from region 1's upper bound, so the region 2 and 3 tables
        ' need at least that many rows.
        bandMax = bandRegion1.GetUpperBound(0)
        ReDim Me.bandArrayTemp(bandMax, 2)

        Select Case bandRegion
            Case 3 'region 3
                For bandNr = 0 To bandRegion1.GetUpperBound(0)
                    ' Scaled by 1000 so the edges can be compared directly with the sweep table's
                    ' Freq column in drawBands.
                    bandArrayTemp(bandNr, 0) = bandRegion3(bandNr, 0) * 1000
                    bandArrayTemp(bandNr, 1) = bandRegion3(bandNr, 1) * 1000
                    bandArrayTemp(bandNr, 2) = bandRegion3(bandNr, 2)
                Next
            Case 2 'region 2
                For bandNr = 0 To bandRegion1.GetUpperBound(0)
                    bandArrayTemp(bandNr, 0) = bandRegion2(bandNr, 0) * 1000
                    bandArrayTemp(bandNr, 1) = bandRegion2(bandNr, 1) * 1000
                    bandArrayTemp(bandNr, 2) = bandRegion2(bandNr, 2)
                Next
            Case Else 'region 1
                For bandNr = 0 To bandRegion1.GetUpperBound(0)
                    bandArrayTemp(bandNr, 0) = bandRegion1(bandNr, 0) * 1000
                    bandArrayTemp(bandNr, 1) = bandRegion1(bandNr, 1) * 1000
                    bandArrayTemp(bandNr, 2) = bandRegion1(bandNr, 2)
                Next
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub DrawForm(ByVal gr As Graphics)

        ' Full-size bitmap for one frame. It is drawn onto the control in one call, so the screen
        ' never shows a part-drawn frame.
        Dim image1 As Bitmap

        ' Reread on every paint, so toggling markers in setup takes effect without a rescale.
        flagShowMarker = CBool(registryRead("Scale", "ShowMarker", False))
        gridKey = 1 'default
        image1 = New Bitmap(Me.Size.Width, Me.Size.Height, gr)

        ' Rescaling pass: draws only the static layer and keeps the bitmap as the new grid buffer.
        If flagScale Then
            m_BufferGraphics = Graphics.FromImage(image1)
            m_BufferGraphics.Clear(gridType(gridKey).backColor)

            Me.drawBands(m_BufferGraphics)
            Me.drawScale(m_BufferGraphics)
            Me.draw0dBLevel(m_BufferGraphics)
            Me.drawScaleName(m_BufferGraphics)

            Me.m_BufferGraphics.DrawImage(image1, 0, 0)
            ' The old grid bitmap is disposed before the reference moves to the new one.
            If m_BufferBitmap IsNot Nothing Then m_BufferBitmap.Dispose()
            Me.m_BufferBitmap = image1
        Else
            ' Normal pass: starts from a copy of the grid buffer, then draws in order traces,
            ' placeholders, cursor, frequency/level markers and extended markers, each over the
            ' one before.
            m_BufferGraphics = Graphics.FromImage(image1)
            ' Needs an earlier rescaling pass to have filled m_BufferBitmap. The recursion below
            ' makes sure of that on the first paint.
            m_BufferGraphics.DrawImage(m_BufferBitmap, 0, 0)
            Me.drawFigure(m_BufferGraphics)
            Call Me.drawPlaceholder(m_BufferGraphics)
            Me.drawMouse(m_BufferGraphics)
            Me.drawMarker(m_BufferGraphics)
            Me.drawExtendedMarker(m_BufferGraphics)
        End If


        m_BufferGraphics.Dispose()
        ' The whole frame goes to the control in one draw.
        gr.DrawImage(image1, 0, 0)
        ' The copy is drawn; only the grid bitmap is kept.
        If Not flagScale Then image1.Dispose()

        If flagScale Then
            flagScale = False
            ' Runs exactly once, because the flag is cleared before the call. The second call
            ' draws the traces and cursor over the new grid.
            Me.DrawForm(gr)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub scaleToBitmap()
        ' Renders the grid alone on the control's BackColor and makes it the buffered layer.
        Dim image1 As Bitmap

        image1 = New Bitmap(Me.Size.Width, Me.Size.Height, Me.CreateGraphics)
        m_BufferGraphics = Graphics.FromImage(image1)
        m_BufferGraphics.Clear(Me.BackColor)
        Me.drawScale(m_BufferGraphics)
        Me.m_BufferBitmap = image1
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub figureToBitmap()
        ' Renders grid and traces onto a bitmap that is not cleared, and makes it the buffered
        ' layer.
        Dim image1 As Bitmap

        image1 = New Bitmap(Me.Size.Width, Me.Size.Height, Me.CreateGraphics)

        m_BufferGraphics = Graphics.FromImage(image1)
        Me.drawScale(m_BufferGraphics)
        Me.drawFigure(m_BufferGraphics)

        Me.m_BufferBitmap = image1
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawScale(ByVal gMG As Graphics)
        Dim y, x, passoY, passoX, passoV As Single
        Dim drawY As Single

        ' Fixed at 40 vertical divisions.
        nDivisioniAsseX = 40

        ' Plot width in pixels. On screen this equals Width. When printing, stepX is Width / (max
        ' - 1), so with Width 800 and 400 samples passoX is about 802.
        passoX = maxCampioniFreq * stepX
        ' Plot height, equal to Height because stepY = Height / maxCampioniVolt.
        drawY = stepY * maxCampioniVolt

        passoV = passoX / nDivisioniAsseX

        ' Horizontal centre, where the centre line is drawn.
        x = passoX / 2

        'draw vertical lines
        For y = 0 To passoX Step passoX / gridType(gridKey).lineV1nr
            ' With lineV1nr 20 and passoX 800 the step is 40 px, giving lines at 0, 40, up to 800:
            ' 21 lines.
            gMG.DrawLine(gridType(gridKey).lineV1type, y, 0, y, drawY)
        Next

        'draw vertical lines
        For y = 0 To passoX Step passoX / gridType(gridKey).lineV2nr
            gMG.DrawLine(gridType(gridKey).lineV2type, y, 0, y, drawY)
        Next

        'draw vertical center line
        gMG.DrawLine(gridType(gridKey).lineVCenterType, x, 0, x, drawY)

        ' Horizontal lines depend on the scale. Both dB scales share scalaDB, and SWR adds its own
        ' lines over the dB grid.
        Select Case myScaleType
            Case 0 'volt
                Call Me.scalaLin(gMG, passoX, drawY)
            Case 1 'dBV
                Call Me.scalaDB(gMG, passoX, drawY)
            Case 2 'dBmV
                Call Me.scalaDB(gMG, passoX, drawY)
            Case 3 'swr
                Call Me.scalaDB(gMG, passoX, drawY)
                Call Me.scalaSwr(gMG, passoX, drawY)
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub scalaLin(ByVal gMG As Graphics, ByVal meWidth As Single, ByVal meHeight As Single)

        ' Horizontal grid for the volt scale. meWidth and meHeight are drawScale's plot width and
        ' height.
        Dim y, drawV, drawY As Single
        Dim myDashPen As Pen

        'draw an horizontal line from the bottom
        For y = 0 To meHeight Step meHeight / (gridType(gridKey).lineH1nr * 4)
            ' lineH1nr * 4 steps from the top. On screen that is 20, so a 400 px plot gets a line
            ' every 20 px.
            gMG.DrawLine(gridType(gridKey).lineH1type, 0, y, meWidth, y)
        Next

        'draw an horizontal line from the center
        drawV = meHeight / 4
        ' Heavier lines at one quarter, one half and three quarters of the height.
        For y = drawV To meHeight - drawV Step drawV
            gMG.DrawLine(gridType(gridKey).lineH2type, 0, y, meWidth, y)
        Next

        'draw an horizontal red line at the bottom
        myDashPen = New Pen(Color.Red, 1)
        ' Red line along the bottom edge of the plot.
        gMG.DrawLine(myDashPen, 0, meHeight, meWidth, meHeight)

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub scalaDB(ByVal gMG As Graphics, ByVal meWidth As Single, _
                            ByVal meHeight As Single)
        Dim drawX As Single
        Dim nDb As Integer
        Dim myFont As Font

        myFont = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        ' 0 means not set yet, and the value written here stays in the field.
        If myFondoScala = 0 Then
            myFondoScala = -80 * dBSign
        End If
        ' dB span shown. With full scale -80 and offset 0 it is 80 dB, so a 400 px plot gives
        ' drawX = 5 px per dB.
        nDivisioniAsseY = Math.Abs(myFondoScala - myOffsetDB)
        drawX = meHeight / nDivisioniAsseY

        'draw an horizontal line from the 0dB
        Dim ygi As Single

        ' Fine lines go up and down from the 0 dB row at |offset| * drawX, one every 10 / lineH1nr
        ' dB. With lineH1nr 2 and 5 px/dB the step is 25 px.
        For ygi = Math.Abs(myOffsetDB) * drawX To 0 Step -drawX * 10 / gridType(gridKey + 2).lineH1nr
            gMG.DrawLine(gridType(gridKey + 2).lineH1type, 0, ygi, meWidth, ygi)
        Next

        For ygi = Math.Abs(myOffsetDB) * drawX To meHeight Step drawX * 10 / gridType(gridKey + 2).lineH1nr
            gMG.DrawLine(gridType(gridKey + 2).lineH1type, 0, ygi, meWidth, ygi)
        Next

        'draw negative dB lines
        nDb = 0

        ' Heavier lines every 10 dB from the 0 dB row down. This loop uses the control's Height
        ' and Width, not the parameters.
        For ygi = Math.Abs(myOffsetDB) * drawX To Height - drawX Step drawX * 10
            gMG.DrawLine(gridType(gridKey + 2).lineH2type, 0, ygi, Width, ygi)
            nDb = nDb + 1
        Next

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub scalaSwr(ByVal gMG As Graphics, ByVal meWidth As Single, ByVal meHeight As Single)
        ' Draws one horizontal line for each entry of an SWR table: dBSwrValue1 with FullGrid,
        ' dBSwrValue2 without.
        Dim textB1B2 As String
        Dim ySWR As Single
        Dim i As Integer 'label counter
        Dim myFont As Font
        Dim fullGridSWR As Object

        myFont = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        ' FullGrid is read from the registry on each grid rebuild.
        fullGridSWR = registryRead("Scale", "FullGrid", False)
        If fullGridSWR Then
            For i = 0 To dBSwrValue1.GetUpperBound(0)
                ' SwrToDb turns the table entry into text, CSng parses it, and unitToY's dB branch
                ' (type 1) places it vertically before stepY scales it.
                textB1B2 = SwrToDb(dBSwrValue1(i))
                ySWR = unitToY(1, CSng(textB1B2)) * stepY

                'draw an horizontal line for VSWR
                gMG.DrawLine(gridType(gridKey).lineH3type, 0, ySWR, meWidth, ySWR)
            Next i
        Else
            For i = 0 To dBSwrValue2.GetUpperBound(0)
                textB1B2 = SwrToDb(dBSwrValue2(i))
                ySWR = unitToY(1, CSng(textB1B2)) * stepY

                'draw an horizontal line for VSWR
                gMG.DrawLine(gridType(gridKey).lineH3type, 0, ySWR, meWidth, ySWR)
            Next i

        End If

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawFigure(ByVal gMG As Graphics)

        ' Plots one polyline per channel from the sweep tables, joining row x - 1 to row x.
        Dim i, x As Integer
        Dim newY As Single
        Dim lowIndex, hiIndex As Integer
        Dim oldYArray() As Single
        Dim redraw As Boolean

        redraw = False
        ReDim oldYArray(3)

        'figure
        Select Case scanNumber
            Case 0
                lowIndex = 0
                hiIndex = 0
            Case 4
                lowIndex = 4
                hiIndex = 4
            Case Else
                lowIndex = 1
                hiIndex = 3
        End Select

        Try
            'for Y scales
            'set graphics for each channell [i)
            For i = lowIndex To hiIndex
                ' The first point of each channel comes from row 0.
                oldYArray(i) = unitToY(myScaleType, -dBSign * dataTable(i).sweepTable.Rows(0).Item("YValue")) * stepY
            Next i

            ' x runs to maxCampioniFreq inclusive, so a full trace needs maxCampioniFreq + 1 rows;
            ' the last point lands at maxCampioniFreq * stepX, the right edge on screen.
            For x = 1 To maxCampioniFreq
                For i = lowIndex To hiIndex
                    ' YValue is sign-turned by -dBSign, converted by unitToY for the current
                    ' scale, then scaled by stepY.
                    newY = unitToY(myScaleType, -dBSign * dataTable(i).sweepTable.Rows(x).Item("YValue")) * stepY

                    ' Pen colour depends on the channel and on screen or print.
                    gMG.DrawLine(penS(gridKey, i), (x - 1) * stepX, oldYArray(i), _
                        x * stepX, newY)
                    oldYArray(i) = newY
                Next i
            Next x
        Catch myException As Exception
            ' A missing table or row stops plotting at that point. Segments already drawn remain.
            Log.logMsg(Log.MessageType.Warning, "scaleScreen.drawFigure error #2 [" + myException.Message + "].")

        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawMarker(ByVal gMG As Graphics)

        ' Draws the two frequency markers M1/M2 and two level markers M3/M4 from frmMarker's
        ' numeric fields, each with a label.
        Dim myFont As Font
        Dim x1, x2, y1, y2 As Single
        Dim markerLabel As Single

        ' The font is created before the early exit and disposed on both paths.
        myFont = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        markerLabel = 0

        If Not flagShowMarker Then
            myFont.Dispose()
            Exit Sub
        End If

        ' X values are sample rows. Y values are in scale units and are converted to vertical
        ' units here.
        x1 = frmMarker.nudX1.Value
        x2 = frmMarker.nudX2.Value
        y1 = unitToY(myScaleType, frmMarker.nudY1.Value * dBSign)
        y2 = unitToY(myScaleType, frmMarker.nudY2.Value * dBSign)

        Try
            'frequency 1 marker
            gMG.DrawLine(myPenMarker, (x1 * stepX), 0, x1 * stepX, Me.Height)
            'Sings for 1 marker
            markerLabel = x1 * stepX

            ' A label within 25 px of the right edge moves 20 px left of the line. With Width 800,
            ' a line at 790 gets its label at 770.
            If markerLabel > Me.Width - 25 Then
                markerLabel = x1 * stepX - 20
            End If

            ' With the cursor option on, the label sits 30 px from the bottom, clear of the cursor
            ' frequency text drawn at Height - 15.
            If Not (flagCursorPos) Then
                gMG.DrawString("M1", myFont, myPenMarkerLabel.Brush, markerLabel, Me.Height - 15)
            Else
                gMG.DrawString("M1", myFont, myPenMarkerLabel.Brush, markerLabel, Me.Height - 30)
            End If

            'frequency x2 marker
            gMG.DrawLine(myPenMarker, x2 * stepX, 0, x2 * stepX, Me.Height)
            'Sigla x2
            markerLabel = x2 * stepX
            If markerLabel > Me.Width - 25 Then
                markerLabel = x2 * stepX - 20
            End If

            If Not (flagCursorPos) Then
                gMG.DrawString("M2", myFont, myPenMarkerLabel.Brush, markerLabel, Me.Height - 15)
            Else
                gMG.DrawString("M2", myFont, myPenMarkerLabel.Brush, markerLabel, Me.Height - 30)
            End If

            'Draw Y marker 1 & label
            gMG.DrawLine(myPenMarker, 0, y1 * stepY, Me.Width, y1 * stepY)
            ' The label goes 14 px above the line, or just below it when that would land within 5
            ' px of the top.
            markerLabel = y1 * stepY - 14
            If markerLabel < 5 Then
                markerLabel = y1 * stepY
            End If

            gMG.DrawString("M3", myFont, myPenMarkerLabel.Brush, 0, markerLabel)

            'Draw Y marker 2 & label
            gMG.DrawLine(myPenMarker, 0, y2 * stepY, Me.Width, y2 * stepY)
            markerLabel = y2 * stepY - 14
            If markerLabel < 5 Then
                markerLabel = y2 * stepY
            End If

            gMG.DrawString("M4", myFont, myPenMarkerLabel.Brush, 0, markerLabel)

        Catch myException As Exception
        End Try
        myFont.Dispose()

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawPlaceholder(ByVal gMG As Graphics)

        ' Each placeholder draws itself in list order, so later ones cover earlier ones.
        For Each myPlaceholder As placeHolder In placeHolderList
            myPlaceholder.drawPlaceholder(gMG)
        Next
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawMouse(ByVal gMG As Graphics)
        Dim cursorPosX As Integer
        Dim cursorPosY As Integer
        Dim rowTemp As DataRow
        Dim rowNumber As Integer
        Dim posYtemp As Single

        Try
            ' The sweep row under the mouse. An empty or too-short table logs a warning and draws
            ' no cursor.
            rowTemp = dataTable(scanNumber).sweepTable.Rows(CInt(myMousePosition.X / stepX))
        Catch myException As Exception
            Log.logMsg(Log.MessageType.Warning, "scaleScreen.drawMouse: empty table [" + myException.Message + "].")
            Exit Sub
        End Try

        ' A paint also writes text into other forms, so those fields follow the mouse.
        frmMarker.lblX.Text = rowTemp("Freq")
        frmMain.tbCursorFreqSwr.Text = rowTemp("Freq")
        rowNumber = CInt(myMousePosition.X / stepX)

        ' Cursor option off: values come from the mouse's Y position, not the data. The same pair
        ' goes into all three multi-scan boxes, and no crosshair is drawn.
        If flagCursorPos = False Then
            posYtemp = yToUnit(myScaleType, myMousePosition.Y / stepY)
            frmMarker.lblYbis.Text = (dBSign * posYtemp).ToString
            ' The SWR readout is dBtoSwr applied to the unsigned value, while the dB readout shows
            ' it multiplied by dBSign.
            frmMarker.lblY.Text = dBtoSwr(posYtemp)
            frmMain.tbCursorSwrSwr.Text = frmMarker.lblY.Text
            frmMain.tbCursorDbSwr.Text = frmMarker.lblYbis.Text

            frmMain.tbMultiScan10.Text = frmMarker.lblY.Text
            frmMain.tbMultiScan11.Text = frmMarker.lblYbis.Text
            frmMain.tbMultiScan20.Text = frmMarker.lblY.Text
            frmMain.tbMultiScan21.Text = frmMarker.lblYbis.Text
            frmMain.tbMultiScan30.Text = frmMarker.lblY.Text
            frmMain.tbMultiScan31.Text = frmMarker.lblYbis.Text
            Exit Sub

        Else
            ' Cursor option on: SWR and dB come from columns 3 and 4 of the row, by position.
            frmMarker.lblY.Text = rowTemp(3)
            frmMarker.lblYbis.Text = rowTemp(4)
            frmMain.tbCursorSwrSwr.Text = frmMarker.lblY.Text
            frmMain.tbCursorDbSwr.Text = frmMarker.lblYbis.Text

            Dim lossTemp As Single
            ' Loss comes from the SWR text, and ERP is 100 minus the loss, both shown to one
            ' decimal.
            lossTemp = SwrToLoss(frmMarker.lblY.Text)
            frmMain.tbPwrLoss.Text = Format(lossTemp, "#0.0")
            frmMain.tbPwrERP.Text = Format(100 - lossTemp, "#0.0")

        End If
        cursorPosY = myMousePosition.Y - 15
        If myMousePosition.Y < 20 Then
            cursorPosY = myMousePosition.Y
        End If

        ' Vertical cursor line at the mouse X.
        gMG.DrawLine(gridType(gridKey).penCursor, myMousePosition.X, 0, myMousePosition.X, Me.Height)
        ' Frequency text starts at the line, or ends at it when it would run past the right edge.
        cursorPosX = adjustCursorPosX(myMousePosition.X, gMG, myFont, rowTemp("Freq"))
        gMG.DrawString(rowTemp("Freq"), myFont, gridType(gridKey).penCursor.Brush, cursorPosX, Me.Height - 15)

        Try
            ' The crosshair follows the data, not the mouse Y. The volt scale uses the raw
            ' SampleADC counted down from maxCampioniVolt, and the other scales convert YValue
            ' like drawFigure does.
            Select Case myScaleType
                Case 0 'volt
                    cursorPosY = (maxCampioniVolt - rowTemp("SampleADC")) * stepY
                Case 3 'swr
                    cursorPosY = unitToY(myScaleType, -dBSign * rowTemp("YValue")) * stepY
                Case Else 'volt log
                    cursorPosY = unitToY(myScaleType, -dBSign * rowTemp("YValue")) * stepY
            End Select

        Catch myException As Exception
            ' A missing column or a bad value puts the horizontal line at the top.
            cursorPosY = 0
            cursorPosX = 0

        End Try

        'draw Y line
        gMG.DrawLine(gridType(gridKey).penCursor, 0, cursorPosY, Me.Width, cursorPosY)

        ' The dB text sits 15 px above the line unless the line is within 15 px of the top.
        If cursorPosY > 15 Then
            cursorPosY = cursorPosY - 15
        End If
        gMG.DrawString(rowTemp(4), myFont, gridType(gridKey).penCursor.Brush, 0, cursorPosY)

        'draw SWR
        cursorPosX = adjustCursorPosX(Me.Width, gMG, myFont, rowTemp(3))
        gMG.DrawString(rowTemp(3), myFont, gridType(gridKey).penCursor.Brush, cursorPosX, cursorPosY)

        'Scan 1
        rowTemp = dataTable(1).sweepTable.Rows(rowNumber)
        frmMain.tbMultiScan10.Text = rowTemp(3)
        frmMain.tbMultiScan11.Text = rowTemp(4)

        'Scan 2
        rowTemp = dataTable(2).sweepTable.Rows(rowNumber)
        frmMain.tbMultiScan20.Text = rowTemp(3)
        frmMain.tbMultiScan21.Text = rowTemp(4)


        'Scan 3
        rowTemp = dataTable(3).sweepTable.Rows(rowNumber)
        frmMain.tbMultiScan30.Text = rowTemp(3)
        frmMain.tbMultiScan31.Text = rowTemp(4)

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub draw0dBLevel(ByVal gMG As Graphics)

        ' Marks the 0 dB reference when flagShow0dB is set: two lines on the volt scale, a label
        ' only on the dB scales, nothing for SWR.
        Dim y As Single
        Dim myFont As Font
        Dim myPen As Pen

        myPen = New Pen(Color.Violet, 1)
        myFont = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        ' The pen and font are created before this exit.
        If Not flagShow0dB Then Exit Sub

        Select Case myScaleType
            Case 0 'volt
                ' On the volt scale, vdB0 and vdB0AD each get a violet line at their volt
                ' position.
                y = unitToY(myScaleType, vdB0) * stepY
                gMG.DrawLine(myPen, 0, y, Me.Width, y)
                ' Keeps the label, drawn at y - 15, inside the top edge.
                If y < 15 Then
                    y = 15
                End If
                gMG.DrawString("0dB", myFont, Brushes.Violet, 2, y - 15)
                y = unitToY(myScaleType, vdB0AD) * stepY
                gMG.DrawLine(myPen, 0, y, Me.Width, y)
                If y < 15 Then
                    y = 15
                End If
                gMG.DrawString("0dB", myFont, Brushes.Violet, 2, y - 15)

            Case 1 'dBV
                ' On dB scales 0 dB maps through unitToY. Only the text is drawn: vdB0AD for dBV,
                ' vdB0 for dBmV.
                y = unitToY(myScaleType, 0) * stepY
                If y < 15 Then
                    y = 15
                End If
                gMG.DrawString(Format(vdB0AD, "#0.00") + "V", myFont, Brushes.Violet, 2, y - 15)
            Case 2 'dBmV
                y = unitToY(myScaleType, 0) * stepY
                If y < 15 Then
                    y = 15
                End If
                gMG.DrawString(Format(vdB0, "#0.00") + "V", myFont, Brushes.Violet, 2, y - 15)
            Case 3 'swr
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawScaleName(ByVal gMG As Graphics)

        ' Writes getScaleName's text for the current scale in the top-left corner when
        ' flagShowScaleName is set.
        Dim myFont As Font
        Dim myPen As Pen

        myPen = New Pen(Color.Violet, 1)
        myFont = New Font("Tahoma", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        If flagShowScaleName Then
            gMG.DrawString(getScaleName(myScaleType), myFont, Brushes.Violet, 0, 0)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawExtendedMarker(ByVal gMG As Graphics)
        ' Draws a full-height violet line for each extended-marker position.
        Dim markerLineMax As Single
        Dim drawY As Single
        Dim myPen As Pen

        ' Exits when the type is 0 or when the position array is empty.
        If myExtendedMarker.type = 0 Then Exit Sub ' no type
        If myExtendedMarker.position.Length = 0 Then Exit Sub 'no data

        myPen = New Pen(Color.Violet, 1)

        markerLineMax = (maxCampioniFreq - 1) * stepX
        drawY = stepY * maxCampioniVolt

        ' Each X is a sample row, so the line sits at X * stepX, like the M1/M2 markers.
        For pos As Integer = 0 To myExtendedMarker.position.Length - 1
            gMG.DrawLine(myPen, myExtendedMarker.position(pos).X * stepX, 0, _
                myExtendedMarker.position(pos).X * stepX, drawY)
        Next

    End Sub

    '-------------------------------------------------------------------------------
    Private Sub drawBands(ByVal gMG As Graphics)
        ' Shades each band from bandArrayTemp that reaches into the swept range, and writes its
        ' label at the top-left of the shaded area.
        Dim lowFreq, hiFreq As Integer
        Dim rect As RectangleF

        ' MarkBands off skips all shading. The default is on.
        If registryRead("Scale", "MarkBands", True) <> True Then
            Exit Sub
        End If
        ' Band frequencies
        rect.X = 100
        rect.Y = 0
        rect.Width = 200
        rect.Height = Me.Height

        ' set the range of sweep freq.
        Try
            ' The sweep range is the Freq of row 0 and of row maxCampioniFreq. A short table is
            ' logged and no bands are drawn.
            lowFreq = dataTable(scanNumber).sweepTable.Rows(0).Item("Freq")
            hiFreq = dataTable(scanNumber).sweepTable.Rows(maxCampioniFreq).Item("Freq")
        Catch myException As Exception
            Log.logMsg(Log.MessageType.Warning, "scaleScreen.drawBands: empty table [" + myException.Message + "].")
            Exit Sub
        End Try

        For n As Integer = 0 To bandArrayTemp.GetUpperBound(0)

            ' Four cases from comparing each band edge with the sweep ends. Edges inside the range
            ' map through frequencyToX, and edges outside clamp to 0 or the plot width. The
            ' comparisons are strict, so an edge equal to a sweep end counts as outside. With a
            ' sweep of 7000 to 7300 and a band of 7050 to 7200, the shading runs from
            ' frequencyToX(7050) to frequencyToX(7200).
            If bandArrayTemp(n, 0) > lowFreq Then
                ' Lower frequnecy in band
                If bandArrayTemp(n, 1) < hiFreq Then
                    ' lower and upper frequency in band
                    rect.X = frequencyToX(bandArrayTemp(n, 0))
                    rect.Width = frequencyToX(bandArrayTemp(n, 1)) - rect.X
                    ' A zero or negative width means nothing to show, so neither fill nor label is
                    ' drawn.
                    If rect.Width > 0 Then
                        gMG.FillRectangle(gridType(gridKey).semiTransBrush, rect)
                        gMG.DrawString(bandArrayTemp(n, 2), myFont, gridType(gridKey).penCursor.Brush, rect.X, 0)
                    End If
                Else
                    ' Only lower frequnecy in band
                    rect.X = frequencyToX(bandArrayTemp(n, 0))
                    ' Runs from the band's low edge to the right end of the plot.
                    rect.Width = maxCampioniFreq * stepX - rect.X
                    If rect.Width > 0 Then
                        gMG.FillRectangle(gridType(gridKey).semiTransBrush, rect)
                        gMG.DrawString(bandArrayTemp(n, 2), myFont, gridType(gridKey).penCursor.Brush, rect.X, 0)
                    End If
                End If
            Else
                ' Lower frequency out of band
                If bandArrayTemp(n, 1) < hiFreq Then
                    ' Only upper frequency in band
                    rect.X = 0
                    ' Runs from the left edge to the band's high edge.
                    rect.Width = frequencyToX(bandArrayTemp(n, 1))
                    If rect.Width > 0 Then
                        gMG.FillRectangle(gridType(gridKey).semiTransBrush, rect)
                        gMG.DrawString(bandArrayTemp(n, 2), myFont, gridType(gridKey).penCursor.Brush, rect.X, 0)
                    End If
                Else
                    ' Lower and upper frequency out of band 
                    rect.X = 0
                    ' The band covers the whole sweep, so the fill spans the full plot width.
                    rect.Width = maxCampioniFreq * stepX
                    If rect.Width > 0 Then
                        gMG.FillRectangle(gridType(gridKey).semiTransBrush, rect)
                        gMG.DrawString(bandArrayTemp(n, 2), myFont, gridType(gridKey).penCursor.Brush, rect.X, 0)
                    End If
                End If
            End If
        Next n
    End Sub

    '-------------------------------------------------------------------------------
    Private Function xToFrequency(ByVal myX As Single) As Integer

        ' An empty table returns DDSminFreq.
        If dataTable(scanNumber).sweepTable.Rows.Count = 0 Then
            Return DDSminFreq
        End If
        ' myX is a row index. Past the count it returns row maxCampioniFreq - 1, below 0 it
        ' returns row 0, and otherwise the Single index is converted to an integer row under
        ' Option Strict Off.
        If myX > dataTable(scanNumber).sweepTable.Rows.Count Then
            Return dataTable(scanNumber).sweepTable.Rows(maxCampioniFreq - 1).Item("Freq")
        ElseIf myX < 0 Then
            Return dataTable(scanNumber).sweepTable.Rows(0).Item("Freq")
        Else
            Return dataTable(scanNumber).sweepTable.Rows(myX).Item("Freq")

        End If

    End Function

    '-------------------------------------------------------------------------------
    Private Function frequencyToX(ByVal myFrequency As Integer) As Single
        Dim x As Single
        Dim rowSweep As DataRow

        ' An empty table returns DDSminFreq unchanged as the pixel value.
        If dataTable(scanNumber).sweepTable.Rows.Count = 0 Then
            Return DDSminFreq
        End If
        ' findFrequency picks the row for the frequency; its Row# times stepX gives the pixel X.
        rowSweep = dataTable(scanNumber).findFrequency(myFrequency)
        x = rowSweep("Row#") * stepX
        Return x
    End Function

    '-------------------------------------------------------------------------------
    Private Function yToUnit(ByVal myScale As Integer, ByVal myY As Single) As Single
        'return the value in the selected scale 

        ADCstepDB = Math.Abs((myFondoScala - myOffsetDB) / maxCampioniVolt)

        Select Case myScale
            Case 0
                'scale in volt
                Return Math.Round(fondoScalaVolt - myY * ADCstepVOLT, 1)
            Case Else
                'scale in dBmV or swr
                Return Math.Round(((myY - maxCampioniVolt) * ADCstepDB / dBSign) - myFondoScala, 1)
        End Select

    End Function

    '-------------------------------------------------------------------------------
    Private Function unitToY(ByVal myScaleType As Integer, ByVal myUnit As Single) As Single

        ' Recomputed on each call, so changes to full scale or offset apply at once.
        ADCstepDB = Math.Abs((myFondoScala - myOffsetDB) / maxCampioniVolt)

        ' Volt: (fondoScalaVolt - value) / ADCstepVOLT units from the top. Other scales: with the
        ' example values in yToUnit, 20 gives 400 + (-80 + 20) / 0.2 = 100, the exact round trip.
        Select Case myScaleType
            Case 0
                'scale in volt
                Return ((fondoScalaVolt - myUnit) / ADCstepVOLT)
            Case Else
                'scale in dBmV or swr
                Return (maxCampioniVolt + dBSign * (myFondoScala + myUnit) / ADCstepDB)
        End Select

    End Function

    '-------------------------------------------------------------------------------
    Private Function adjustCursorPosX(ByVal myLocX As Single, ByVal mygMG As Graphics, ByVal myFont As Font, ByVal myStr As String) As Single
        Dim stringWidth As Single
        stringWidth = mygMG.MeasureString(myStr, myFont).Width
        If myLocX > Me.Width - stringWidth Then
            Return myLocX - stringWidth
        End If
        Return myLocX
    End Function

End Class
End Namespace
