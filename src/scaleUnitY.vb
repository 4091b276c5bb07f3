' A user control that draws the vertical axis labels for a chart, repositioning a fixed array of
' labels whenever it is resized or its scale sign or unit type changes. drawScaleY first hides and
' resets every label, then chooses a layout from myScaleUnitType: a linear volt scale for 0, a 10
' dB grid for 1 or 2, or SWR marks for 3. The offset and full-scale setters only store their
' value, so set them before a setter or resize that triggers a redraw. drawToPrinter redraws and
' then captures the control as an image.
Imports System.Windows.Forms

Namespace SwrAnalyzer
Public Class scaleUnitY
    Private nDivisioniAsseY As Integer
    Private nDivisioniAsseX As Integer
    Private stepScala As Single
    Private meta As Single

    Private meWidth As Single
    Private meHeight As Single
    Private myScaleUnitType As Integer
    Private myFondoScalaDb As Integer
    Private myOffsetDB As Integer

    Private mydBScaleSign As Integer = -1 '-1, scala positiva, 1 scala negativa
    Private ADCstepDB As Double = 0.0586
    ' One regular and one bold font serve every label and every redraw.
    Private labelFont As New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
    Private labelFontBold As New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Caches the new size, because the layout routines compute spacing from meWidth and meHeight.
    ''' </summary>
    Private Sub scaleLbl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        meWidth = Me.Width
        meHeight = Me.Height

        drawScaleY()
    End Sub
    Public WriteOnly Property dbScaleSign() As Integer

        Set(ByVal Value As Integer)
            mydBScaleSign = Value
            drawScaleY()
        End Set
    End Property
    Public WriteOnly Property scaleUnitType() As Integer

        Set(ByVal Value As Integer)
            myScaleUnitType = Value
            drawScaleY()
        End Set
    End Property
    ''' <summary>
    ''' Only stores the value; the axis shows it at the next redraw.
    ''' </summary>
    Public WriteOnly Property offsetDb() As Integer

        Set(ByVal Value As Integer)
            myOffsetDB = Value
        End Set
    End Property
    Public WriteOnly Property fondoScalaDb() As Integer

        Set(ByVal Value As Integer)
            myFondoScalaDb = Value
        End Set
    End Property
    ''' <summary>
    ''' Redraws first so the captured labels match the current settings; the bitmap has the
    ''' control's size and is created from the screen's Graphics.
    ''' </summary>
    Public Function drawToPrinter() As Image

        Dim myBitmap As Bitmap
        Dim myRectangle As Rectangle

        drawScaleY()

        myRectangle = New Rectangle()
        myRectangle.Width = Me.Width
        myRectangle.Height = Me.Height
        Using screenG As Graphics = Me.CreateGraphics
            myBitmap = New Bitmap(myRectangle.Width, myRectangle.Height, screenG)
        End Using
        Me.DrawToBitmap(myBitmap, myRectangle)
        ' Mono's DrawToBitmap leaves out child controls, so the visible value labels are drawn
        ' where they stand.
        Using g As Graphics = Graphics.FromImage(myBitmap)
            For Each l As Label In lbl
                If l.Visible Then TextRenderer.DrawText(g, l.Text, l.Font, l.Bounds, l.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
            Next
        End Using
        Return myBitmap
    End Function

    Private Sub drawScaleY()
        Dim n As Integer = 0

        'disattiviamo ed indicizziamo le labels
        For n = 0 To lbl.GetUpperBound(0)
            lbl(n).Visible = False
            lbl(n).BorderStyle = BorderStyle.None
            lbl(n).BackColor = Drawing.Color.Transparent
            lbl(n).Font = labelFont
            ' valoriSWR sizes and aligns its labels itself; the others keep the designer's.
            lbl(n).AutoSize = False
            lbl(n).Size = New Drawing.Size(35, 25)
            lbl(n).TextAlign = Drawing.ContentAlignment.MiddleRight
        Next

        Select Case myScaleUnitType
            Case 0
                valoriVolt()
            Case 1, 2
                valoriLog()
            Case 3
                valoriSWR()
        End Select

    End Sub

    ''' <summary>
    ''' Spaces five labels evenly, with full scale at the top down to zero at the bottom;
    ''' fondoScalaVolt 2 gives 2.00, 1.50, 1.00, 0.50 and 0.00.
    ''' </summary>
    Private Sub valoriVolt()
        Dim n As Integer
        stepScala = meHeight / 4

        n = 4
        For q = 0 To 4
            ' Each label is centred on its tick by subtracting half its height.
            lbl(q).Location = New Drawing.Point(0, q * stepScala - lbl(q).Height / 2)
            lbl(q).Visible = True

            lbl(q).Text = Format(n * fondoScalaVolt / 4, "#0.00")
            n -= 1

        Next
        ' The end labels are pinned inside the control so they are not clipped.
        lbl(0).Location = New Drawing.Point(0, 0)
        lbl(4).Location = New Drawing.Point(0, meHeight - lbl(4).Height)


    End Sub
    Private Sub valoriLog()
        Dim y As Single
        Dim q As Double
        ' A zero full scale is replaced and kept; with the default sign -1 it becomes 80.
        If myFondoScalaDb = 0 Then myFondoScalaDb = -80 * mydBScaleSign


        ' stepScala becomes pixels per dB; a zero span is forced to 1 to avoid dividing by zero.
        nDivisioniAsseY = Math.Abs(myFondoScalaDb - myOffsetDB)
        If nDivisioniAsseY = 0 Then nDivisioniAsseY = 1

        stepScala = meHeight / nDivisioniAsseY
        ' With an offset, its value takes the top label and the 0 dB mark moves down by offset
        ' times stepScala; without one, 0 dB sits at the top edge.
        If myOffsetDB <> 0 Then
            lbl(0).Location = New Drawing.Point(0, 0)
            lbl(0).Visible = True
            lbl(0).Text = Format(myOffsetDB, "#0.0")
            lbl(1).Location = New Drawing.Point(0, mydBScaleSign * myOffsetDB * stepScala - lbl(0).Height / 2)
        Else
            lbl(1).Location = New Drawing.Point(0, mydBScaleSign * myOffsetDB * stepScala)
        End If

        lbl(1).Visible = True
        lbl(1).BackColor = Drawing.Color.Beige
        lbl(1).BorderStyle = BorderStyle.FixedSingle
        lbl(1).Font = labelFontBold

        If myScaleUnitType = 1 Then
            lbl(1).Text = "0dB"
        Else
            lbl(1).Text = "0dB"
        End If
        ' Keeps the highlighted 0 dB label above any label it overlaps.
        lbl(1).BringToFront()
        y = 2

        ' Steps every 10 dB below 0 dB; height 400, span 80 and sign -1 give 5 px per dB and
        ' labels at 37.5, 87.5 … 337.5 reading 10.0 to 70.0.
        For q = myOffsetDB * mydBScaleSign * stepScala + stepScala * 10 - lbl(0).Height / 2 To Me.Height - stepScala * 10 Step stepScala * 10
            Try
                lbl(y).Location = New Drawing.Point(0, q)
                lbl(y).Visible = True
                lbl(y).Text = Format(-10 * mydBScaleSign * (y - 1), "#0.0")
                y += 1
                ' Stops one before the last index so the bottom label below still has a slot.
                If y = lbl.GetUpperBound(0) Then Exit For
            Catch ex As Exception
                Log.logMsg(Log.MessageType.Warning, "scaleUnitY.valoriLog lbl index = " + y.ToString + " [" + ex.Message + "].")
                ' If the array runs out, the bottom label reuses the last index.
                y = lbl.GetUpperBound(0)
                Exit For
            End Try
        Next

        ' The last label sits at the bottom edge and shows the next 10 dB value, 80.0 in the
        ' example above.
        lbl(y).Location = New Drawing.Point(0, Me.Height - lbl(0).Height)
        lbl(y).Visible = True
        lbl(y).Text = Format(-10 * mydBScaleSign * (y - 1), "#0.0")
    End Sub

    ''' <summary>
    ''' Label 0 holds the header; each entry of dBSwrValue1 is converted to dB and placed in the
    ''' next label.
    ''' </summary>
    Private Sub valoriSWR()
        Dim dbSWR As Single
        Dim stepSWR As Single
        Dim ySWR As Single
        Dim id As Integer = 0


        lbl(0).Visible = True
        lbl(0).BackColor = Drawing.Color.Beige
        lbl(0).BorderStyle = BorderStyle.FixedSingle
        lbl(0).Font = labelFontBold

        lbl(0).Text = "SWR"
        lbl(0).Location = New Drawing.Point(0, 0)

        stepSWR = meHeight / maxCampioniVolt
        For id = 0 To dBSwrValue1.GetUpperBound(0)
            dbSWR = SwrToDb(dBSwrValue1(id))
            ' unitToY returns a position in samples, and stepSWR turns it into pixels.
            ySWR = unitToY(1, dbSWR) * stepSWR - lbl(id).Height / 2
            lbl(id + 1).AutoSize = True
            lbl(id + 1).Visible = True
            lbl(id + 1).TextAlign = ContentAlignment.MiddleLeft
            lbl(id + 1).Location = New Drawing.Point(0, ySWR)
            lbl(id + 1).Text = Format(dBSwrValue1(id), "#0.00")


        Next

    End Sub
    ''' <summary>
    ''' Converts a volt or dB value into a sample position measured from the top of the plot.
    ''' </summary>
    Private Function unitToY(ByVal myScaleType As Integer, ByVal myUnit As Single) As Single
        'conversione Unita -> dot da plottare

        If myFondoScalaDb - myOffsetDB = 0 Then
            ' ADCstepDB is the dB per sample; a zero span uses 1 to avoid dividing by zero.
            ADCstepDB = 1
        Else
            ADCstepDB = Math.Abs((myFondoScalaDb - myOffsetDB) / maxCampioniVolt)
        End If

        Select Case myScaleType
            Case 0
                unitToY = (fondoScalaVolt - myUnit) / ADCstepVOLT
            Case Else
                unitToY = maxCampioniVolt + (dBSign * myFondoScalaDb - myUnit) / ADCstepDB
        End Select

    End Function


End Class
End Namespace
