' Abstract Panel base for graph panels, declaring the contract that each concrete panel
' implements: dB scale type, offset, full scale and sign, frequency axis start and step, and an
' extended marker, plus redraw, printing onto a page, exporting a table to a file and exporting
' the graph as a Bitmap.
Imports System.Drawing
Imports System.Drawing.Printing

Namespace SwrAnalyzer
Public MustInherit Class panelBaseClass
  Inherits Panel

  Public MustOverride Property scaleType() As Integer
  Public MustOverride Property offsetDb() As Integer
  Public MustOverride Property fondoScalaDb() As Integer
  Public MustOverride WriteOnly Property startFrequency() As Integer
  Public MustOverride WriteOnly Property stepFrequency() As Integer
  Public MustOverride WriteOnly Property extendedMarker() As scaleScreen.markerStructure
  Public MustOverride Property dbScaleSign() As Integer

  Public MustOverride Sub redraw()
  Public MustOverride Function printGraph(ByVal e As PrintPageEventArgs, ByVal p As PointF) As PointF
  Public MustOverride Sub exportTable(ByVal filename As String)
  Public MustOverride Function exportGraph() As Bitmap

End Class
End Namespace
