' Drives a panel made of a level scale (scaleUnitY1), a screen (scaleScreen1) and a frequency
' scale (scaleFrequency1). Property setters store each value and push it on to the child controls
' that use it, so the getters can answer without asking those children. redraw repaints the screen
' and has frmMarker refresh its markers. exportGraph joins the three children's printer images
' into one bitmap, and printGraph scales that bitmap onto a page and returns the position below
' it, so printed items can be stacked.
Imports System.Drawing.Printing

Namespace SwrAnalyzer
Public Class panelSweep
    Inherits panelBaseClass


    ''' <summary>
    ''' startFrequency and stepFrequency are kept only so their setters can spot a changed value.
    ''' </summary>
    Private myScaleType, myStartFrequency, myStepFrequency, myFondoScalaDb, myOffsetDB, myDbScaleSign As Integer

    Sub New()
        InitializeComponent()

    End Sub

    Overrides Sub redraw()
        scaleScreen1.Refresh()
        frmMarker.refreshMarker(Me)
    End Sub

    ''' <summary>
    ''' This only passes the call to the screen's refreshScale, and the marker window is not updated
    ''' as it is in redraw.
    ''' </summary>
    Sub refreshScale()
        scaleScreen1.refreshScale()
    End Sub

    ''' <summary>
    ''' Draws the graph at p (relative to the margins) scaled to the margin width, and returns the
    ''' point below it.
    ''' </summary>
    Overrides Function printGraph(ByVal e As PrintPageEventArgs, ByVal p As PointF) As PointF
        Dim img As Image = exportGraph()
        ' Example: with a 600-wide margin box and p.X = 100, w = 500, so a 1000×400 image gets h =
        ' 400 × 500 / 1000 = 200, which keeps its aspect ratio.
        Dim w As Single = e.MarginBounds.Width - p.X
        Dim h As Single = img.Height * w / img.Width

        e.Graphics.DrawImage(img, e.MarginBounds.Left + p.X, e.MarginBounds.Top + p.Y, w, h)
        ' Only Y advances, and X comes back unchanged, so the next item keeps the same indent.
        p.Y = p.Y + h
        Return p
    End Function

    ''' <summary>
    ''' The level scale, the screen and the frequency scale joined as they stand on screen.
    ''' </summary>
    Overrides Function exportGraph() As Bitmap
        Dim img As Image = mergeImgUpDown(mergeImgSideBySide(scaleUnitY1.drawToPrinter(), scaleScreen1.drawToPrinter()), scaleFrequency1.drawToPrinter())
        Dim bmp As New Bitmap(img.Width, img.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' The corner right of the screen, which no part covers, keeps the panel's colour (a JPEG
        ' would turn it black).
        g.Clear(Me.BackColor)
        g.DrawImage(img, 0, 0)
        ' The Graphics is released here, but the returned bitmap is not disposed by this method.
        g.Dispose()
        Return bmp
    End Function
    Overrides Sub exportTable(ByVal fileName As String)

    End Sub

    Overrides Property scaleType As Integer
        Get
            Return myScaleType
        End Get
        Set(ByVal value As Integer)
            myScaleType = value
            ' The same type goes to both the level scale and the screen, so they stay in step with
            ' the field.
            scaleUnitY1.scaleUnitType = myScaleType
            scaleScreen1.scaleType() = myScaleType
        End Set
    End Property
    Overrides Property dbScaleSign As Integer
        Get
            Return myDbScaleSign
        End Get
        Set(ByVal value As Integer)
            myDbScaleSign = value
            ' Only the level scale receives the sign, and the screen is not given it.
            scaleUnitY1.dbScaleSign = value

        End Set
    End Property


    Overrides WriteOnly Property startFrequency() As Integer
        Set(ByVal value As Integer)

            ' The comparison needs the old field value, so it must run before the assignment
            ' below, and the frequency scale repaints only on a real change.
            If value <> myStartFrequency Then
                scaleFrequency1.Refresh()
            End If
            myStartFrequency = value
        End Set
    End Property
    Overrides WriteOnly Property stepFrequency() As Integer
        Set(ByVal value As Integer)
            If value <> myStepFrequency Then
                scaleFrequency1.Refresh()
            End If
            myStepFrequency = value
        End Set
    End Property
    Overrides Property fondoScalaDb() As Integer
        Get
            Return myFondoScalaDb
        End Get
        Set(ByVal value As Integer)
            ' Both the level scale and the screen get the new full-scale value.
            myFondoScalaDb = value
            scaleUnitY1.fondoScalaDb = value
            scaleScreen1.fondoScalaDb = value
        End Set
    End Property

    Overrides Property offsetDb() As Integer
        Get
            Return myOffsetDB
        End Get
        Set(ByVal value As Integer)
            myOffsetDB = value
            scaleUnitY1.offsetDb = value
            scaleScreen1.offsetDB = value
        End Set
    End Property


    Overrides WriteOnly Property extendedMarker() As scaleScreen.markerStructure
        Set(ByVal value As scaleScreen.markerStructure)
            ' The marker is handed to the screen and not kept here, which is why the property has
            ' no getter.
            scaleScreen1.extendedMarker() = value
        End Set
    End Property


End Class
End Namespace
