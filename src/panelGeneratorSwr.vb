' Provides a sweep-style panel that fills every override of panelBaseClass by keeping the scale
' settings in private fields and doing no drawing. Each setter stores its value without passing it
' to any child control or triggering a repaint. redraw, exportTable and the extendedMarker setter
' have empty bodies, and exportGraph returns Nothing.
Imports System.Drawing.Printing

Namespace SwrAnalyzer
Public Class panelGeneratorSwr
    Inherits panelBaseClass

    ''' <summary>
    ''' Only the scaleType property reads or writes this field, and it returns the value unchanged.
    ''' </summary>
    Private myScaleType As Integer

    Sub New()
        InitializeComponent()

    End Sub

    Overrides Sub redraw()

    End Sub

    Overrides Function printGraph(ByVal e As PrintPageEventArgs, ByVal p As PointF) As PointF

    End Function

    ''' <summary>
    ''' Any print or export path that asks this panel for an image receives Nothing instead of a
    ''' bitmap.
    ''' </summary>
    Overrides Function exportGraph() As Bitmap
        Return Nothing
    End Function

    Overrides Property scaleType As Integer
        Get
            Return myScaleType
        End Get
        Set(ByVal value As Integer)
            myScaleType = value

        End Set
    End Property

    ''' <summary>
    ''' The start and step frequencies are stored here, but no member of this class reads them.
    ''' </summary>
    Private myStartFrequency, myStepFrequency As Integer
    Private myFondoScalaDb As Integer

    Private myOffsetDB As Integer

    Private myDbScaleSign As Integer
    ''' <summary>
    ''' Like the other scale properties here, the setter only records the value, and nothing is
    ''' redrawn.
    ''' </summary>
    Overrides Property dbScaleSign As Integer
        Get
            Return myDbScaleSign
        End Get
        Set(ByVal value As Integer)
            myDbScaleSign = value

        End Set
    End Property
    Overrides Property offsetDb As Integer
        Get
            Return myOffsetDB
        End Get
        Set(ByVal value As Integer)
            myOffsetDB = value

        End Set
    End Property

    Overrides Property fondoScalaDb As Integer
        Get
            Return myFondoScalaDb
        End Get
        Set(ByVal value As Integer)
            myFondoScalaDb = value


        End Set
    End Property

    ''' <summary>
    ''' The property is write-only, so a caller can set the value but cannot read it back.
    ''' </summary>
    Overrides WriteOnly Property startFrequency() As Integer
        Set(ByVal Value As Integer)
            myStartFrequency = Value
        End Set
    End Property
    Overrides WriteOnly Property stepFrequency() As Integer
        Set(ByVal Value As Integer)
            myStepFrequency = Value
        End Set
    End Property

    Overrides Sub exportTable(ByVal fileName As String)

    End Sub

    Overrides WriteOnly Property extendedMarker() As scaleScreen.markerStructure
        Set(ByVal value As scaleScreen.markerStructure)

        End Set
    End Property
End Class
End Namespace
