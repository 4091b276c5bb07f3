Namespace SwrAnalyzer
''' <summary>
''' A mark dropped on the graph by middle-click. The public properties, in this order, are the
''' columns of frmPlaceHolder's grid.
''' </summary>
Public Class placeHolder
    Private x As Integer
    Private y As Integer
    Private index As Integer
    Private myRow As Integer
    Private myFreq As String
    Private myColor As Color

    ''' <summary>
    ''' x, y: pixel position on the screen control. The frequency is read from the scan table now,
    ''' so the mark keeps it when the table is regenerated.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal scanNumber As Integer, ByVal row As Integer, ByVal index As Integer)
        Me.x = x
        Me.y = y
        Me.myRow = row
        Me.index = index
        Me.myFreq = dataTable(scanNumber).sweepTable.Rows(row)("Freq")
        Me.myColor = Color.FromArgb(registryRead("Color", "SwrMarker", Color.Cyan.ToArgb))
    End Sub

    ''' <summary>
    ''' The number drawn beside the mark on the graph.
    ''' </summary>
    Public ReadOnly Property Nr() As Integer
        Get
            Return index
        End Get
    End Property

    Public ReadOnly Property Row() As Integer
        Get
            Return myRow
        End Get
    End Property

    ''' <summary>
    ''' Frequency in Hz, formatted as in the scan table.
    ''' </summary>
    Public ReadOnly Property Freq() As String
        Get
            Return myFreq
        End Get
    End Property

    '-------------------------------------------------------------------------------
    Public Sub drawPlaceholder(ByVal g As Graphics)
        Using myPen As New Pen(myColor, 1), myFont As New Font("Tahoma", 8, FontStyle.Bold)
            g.DrawLine(myPen, x - 4, y, x + 4, y)
            g.DrawLine(myPen, x, y - 4, x, y + 4)
            g.DrawString(index.ToString, myFont, myPen.Brush, x + 3, y - 15)
        End Using
    End Sub
End Class
End Namespace
