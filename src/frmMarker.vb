' Provides a floating marker window for the sweep plots. Pickers M1 and M2 select row indices in
' the current scan's sweep table, and pickers M3 and M4 set two levels. Labels show each selected
' row's Freq and fourth-column values, the absolute XValue span between M1 and M2, and the level
' difference. A user change to a picker updates the labels and redraws the active panel. Outside
' code pushes values in through refreshMarker and the marker properties, which detach the
' ValueChanged handlers while writing so that no redraw starts from inside. saveMarker writes the
' position, on-top state and marker values to the registry, and the constructor and Load read
' settings back.
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing

Namespace SwrAnalyzer
Public Class frmMarker


    ''' <summary>
    ''' Stays True until the end of Load, and the picker handlers exit at once while it is set, so
    ''' values assigned before Load do not touch the sweep table or trigger a redraw.
    ''' </summary>
    Dim flagInit As Boolean = True
    ''' <summary>
    ''' Scratch row shared by the handlers, refreshMarker and updateX1X2; after updateX1X2 runs it
    ''' points at M2's row, not M1's.
    ''' </summary>
    Dim mySweepRow As DataRow
    Private frmX, frmY As Integer
    Public Sub New()

        ' Add any initialization after the InitializeComponent() call.
        InitializeComponent()
        ' The saved window position defaults to 0,0 when nothing is stored.
        frmX = reg.registryRead("Status", "MarkerPosX", 0)
        frmY = reg.registryRead("Status", "MarkerPosY", 0)

        Me.Location = New Point(frmX, frmY)

        ' Misc initializations
        initHelp()
    End Sub

    Private Sub frmMarker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fitted to the Close button, so the window holds its controls when fonts scale them.
        Me.ClientSize = New Size(btnClose.Right + 12, btnClose.Bottom + 8)
        ' Load applies the same saved coordinates again.
        Me.Location = New Point(Me.frmX, Me.frmY)

        ckbShowMarker.Checked = reg.registryRead("Scale", "ShowMarker", False)

        ' Column index 3 is the plotted quantity; its name heads both Y labels, and lblX1 and
        ' lblX2 show values from this same column.
        lblColY.Text = dataTable(scanNumber).sweepTable.Columns(3).ColumnName
        lblCursorY.Text = dataTable(scanNumber).sweepTable.Columns(3).ColumnName
        ckbOnTop.Checked = reg.registryRead("Status", "MarkerOnTop", False)
        Me.TopMost = ckbOnTop.Checked
        flagInit = False

    End Sub

    Private Sub nudX1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudX1.ValueChanged
        If flagInit = True Then Exit Sub
        ' nudX1.Value is a row index, not a frequency, and the Freq column supplies the shown
        ' frequency; an index past the last row throws here, whereas refreshMarker falls back to
        ' row 0.
        mySweepRow = dataTable(scanNumber).sweepTable.Rows(nudX1.Value)
        nudX1lbl.Text = CType(mySweepRow("Freq"), String)
        lblX1.Text = CType(mySweepRow(3), String)
        updateX1x2()
        ' Redraw figures
        activePanel.redraw()
    End Sub

    Private Sub nudX2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudX2.ValueChanged
        If flagInit = True Then Exit Sub
        mySweepRow = dataTable(scanNumber).sweepTable.Rows(nudX2.Value)
        nudX2lbl.Text = CType(mySweepRow("Freq"), String)
        lblX2.Text = CType(mySweepRow(3), String)
        updateX1x2()
        ' Redraw figures
        activePanel.redraw()
    End Sub

    ''' <summary>
    ''' The level pickers never read the sweep table; for example M3 = -3.5 and M4 = -10.0 give
    ''' "6.5".
    ''' </summary>
    Private Sub nudY1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudY1.ValueChanged
        If flagInit = True Then Exit Sub
        ' update the Y1-Y2 value
        lblY1Y2.Text = Format(Math.Abs(nudY2.Value - nudY1.Value), "#0.0")
        ' Redraw figures
        activePanel.redraw()
    End Sub

    Private Sub nudY2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudY2.ValueChanged
        If flagInit = True Then Exit Sub
        ' update the Y1-Y2 value
        lblY1Y2.Text = Format(Math.Abs(nudY2.Value - nudY1.Value), "#0.0")
        ' Redraw figures
        activePanel.redraw()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Close marker form; 
        frmMain.btnMarker.FlatStyle = Windows.Forms.FlatStyle.System
        ' Hides the form rather than closing it, so the instance and its marker values stay
        ' available to the main form.
        Me.Visible = False
    End Sub

    Private Sub btnM1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM1.Click
        ' Set Start T/W
        Dim tempRow As DataRow = dataTable(scanNumber).sweepTable.Rows(nudX1.Value)
        Dim x As Integer
        ' Assigning XValue to an Integer rounds any fractional value before it goes to the
        ' thumbwheel.
        x = tempRow("XValue")
        frmMain.twsStart.Value = x
    End Sub

    Private Sub btnM2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM2.Click
        ' Set Stop T/W
        Dim tempRow As DataRow = dataTable(scanNumber).sweepTable.Rows(nudX2.Value)
        Dim x As Integer
        x = tempRow("XValue")
        frmMain.twsStop.Value = x
    End Sub

    ''' <summary>
    ''' findMin's result is used directly as a row index; setting nudX1.Value raises
    ''' nudX1_ValueChanged, which refreshes the labels and redraws, and a value outside the picker's
    ''' range throws.
    ''' </summary>
    Private Sub btnMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMin.Click
        ' Set M1 to the Min of current sweep

        nudX1.Value = dataTable(scanNumber).findMin
    End Sub

    Private Sub btnMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMax.Click
        ' Send M2 to max of current Sweep
        nudX2.Value = dataTable(scanNumber).findMax
    End Sub

    ''' <summary>
    ''' Also fires during Load when the stored value differs from the designer default, because
    ''' flagInit is not checked here; it then writes the same value back and redraws.
    ''' </summary>
    Private Sub ckbShowMarker_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckbShowMarker.CheckedChanged
        ' Redraw figure
        reg.registryWrite("Scale", "ShowMarker", ckbShowMarker.Checked)
        activePanel.redraw()
    End Sub

    Private Sub ckbOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles ckbOnTop.CheckedChanged
        ' The on-top state is written to the registry only by saveMarker.
        Me.TopMost = ckbOnTop.Checked
    End Sub


    Public Sub saveMarker()
        ' Save marker coordinates into the registry
        reg.registryWrite("Status", "M1", nudX1.Value)
        reg.registryWrite("Status", "M2", nudX2.Value)
        ' Levels are stored multiplied by 1000, so -3.5 becomes -3500, and any reader must divide
        ' again.
        reg.registryWrite("Status", "M3", nudY1.Value * 1000)
        reg.registryWrite("Status", "M4", nudY2.Value * 1000)
        ' If either coordinate is negative, both are reset to 0 so the window reopens at the
        ' top-left corner.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("Status", "MarkerPosX", 0)
            reg.registryWrite("Status", "MarkerPosY", 0)
        Else
            reg.registryWrite("Status", "MarkerPosX", Me.Location.X)
            reg.registryWrite("Status", "MarkerPosY", Me.Location.Y)
        End If
        reg.registryWrite("Status", "MarkerOnTop", ckbOnTop.Checked)


    End Sub

    ''' <summary>
    ''' Handlers stay detached for the whole refresh, so the fallback resets of the pickers below do
    ''' not redraw; removeH must run before the assignments and addH after them.
    ''' </summary>
    Public Sub refreshMarker(ByVal myPanel As panelBaseClass)

        lblColY.Text = dataTable(scanNumber).sweepTable.Columns(3).ColumnName
        lblCursorY.Text = dataTable(scanNumber).sweepTable.Columns(3).ColumnName

        ' Remove handles
        removeH()

        ' X1 markers
        Try

            ' A new sweep with fewer rows than the stored index throws here; the marker then falls
            ' back to row 0 and its picker is reset to match.
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(nudX1.Value)

        Catch ex As Exception
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(0)
            nudX1.Value = 0
        End Try
        nudX1lbl.Text = CType(mySweepRow("Freq"), String)
        lblX1.Text = CType(mySweepRow(3), String)

        ' X2 markers
        Try

            mySweepRow = dataTable(scanNumber).sweepTable.Rows(nudX2.Value)

        Catch ex As Exception
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(0)
            nudX2.Value = 0
        End Try
        nudX2lbl.Text = CType(mySweepRow("Freq"), String)
        lblX2.Text = CType(mySweepRow(3), String)

        ' Update bandwidth
        updateX1X2()

        ' update the Y1-Y2 value
        lblY1Y2.Text = Format(Math.Abs(nudY2.Value - nudY1.Value), "#0.0")

        ' Add handles
        addH()

    End Sub

    ''' <summary>
    ''' The span is |XValue(M1) - XValue(M2)|; for example, 14000000 and 14350000 show "350,000".
    ''' Out-of-range indices fall back to row 0 here without changing the pickers.
    ''' </summary>
    Public Sub updateX1X2()
        Dim xm1 As Integer
        Try
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(nudX1.Value)
        Catch ex As Exception
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(0)

        End Try
        ' xm1 is an Integer, so a fractional XValue is rounded before the subtraction.
        xm1 = mySweepRow("XValue")
        '-------------------------------------------------
        Try
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(nudX2.Value)
        Catch ex As Exception
            mySweepRow = dataTable(scanNumber).sweepTable.Rows(0)
        End Try

        lblX1X2.Text = Format(Math.Abs(xm1 - mySweepRow("XValue")), "###,###,##0")
    End Sub

    ''' <summary>
    ''' Must be paired with addH; an AddHandler without a prior RemoveHandler would attach a second
    ''' copy of the handler, and every change would then run it twice.
    ''' </summary>
    Private Sub removeH()
        RemoveHandler nudX1.ValueChanged, AddressOf Me.nudX1_ValueChanged
        RemoveHandler nudX2.ValueChanged, AddressOf Me.nudX2_ValueChanged
        RemoveHandler nudY1.ValueChanged, AddressOf Me.nudY1_ValueChanged
        RemoveHandler nudY2.ValueChanged, AddressOf Me.nudY2_ValueChanged
    End Sub

    Private Sub addH()
        AddHandler nudX1.ValueChanged, AddressOf Me.nudX1_ValueChanged
        AddHandler nudX2.ValueChanged, AddressOf Me.nudX2_ValueChanged
        AddHandler nudY1.ValueChanged, AddressOf Me.nudY1_ValueChanged
        AddHandler nudY2.ValueChanged, AddressOf Me.nudY2_ValueChanged
    End Sub

    Private Sub initHelp()
        ' Tool tip for Start/Stop Freq
        Dim toolTip1 As ToolTip = New ToolTip
        ' The tips show even when the form is not the active window.
        toolTip1.ShowAlways = True
        ' Set up the ToolTip text for the Object
        toolTip1.SetToolTip(btnM1, "Copy the current M1 frequency into" & vbCrLf & "the thumbswheel switch START Frequency.")
        toolTip1.SetToolTip(btnM2, "Copy the current M2 frequency into" & vbCrLf & "the thumbswheel switch STOP Frequency.")
        toolTip1.SetToolTip(btnMin, "Move marker M1 to MIN SWR." & vbCrLf & "(Need to have a figure plotted.)")
        toolTip1.SetToolTip(btnMax, "Move marker M2 to MAX SWR." & vbCrLf & "(Need to have a figure plotted.)")
        toolTip1.SetToolTip(lblY1Y2, "ABS(M3-M4)")
        toolTip1.SetToolTip(lblX1X2, "ABS(M1-M2)")

    End Sub

    ''' <summary>
    ''' The getter parses the Freq label and so returns a frequency, but the setter takes a row
    ''' index; the setter updates the labels and span but does not redraw the panel.
    ''' </summary>
    Public Property markerX1() As Single
        Get
            ' get the M1 marker frequency
            Return CType(nudX1lbl.Text, Single)
        End Get
        Set(ByVal value As Single)
            ' Remove handles
            removeH()

            ' Update X1 Marker with new freq
            nudX1.Value = value
            ' The Single index is converted to an integer row index, so a fractional value is
            ' rounded.
            nudX1lbl.Text = CType(dataTable(scanNumber).sweepTable.Rows(value)("Freq"), String)
            lblX1.Text = CType(dataTable(scanNumber).sweepTable.Rows(value)(3), String)
            updateX1x2()
            ' Add handles
            addH()
        End Set
    End Property


    Public Property markerX2() As Single
        Get
            ' get the M2 marker frequency
            Return CType(nudX2lbl.Text, Single)
        End Get
        Set(ByVal value As Single)
            ' Remove handles
            removeH()

            ' Update X2 Marker with new freq
            nudX2.Value = value
            nudX2lbl.Text = CType(dataTable(scanNumber).sweepTable.Rows(value)("Freq"), String)
            lblX2.Text = CType(dataTable(scanNumber).sweepTable.Rows(value)(3), String)
            updateX1x2()
            ' Add handles
            addH()
        End Set
    End Property


    ''' <summary>
    ''' The value is multiplied by dBSign before it reaches the picker; the property is write-only,
    ''' so callers cannot read the level back through it.
    ''' </summary>
    Public WriteOnly Property markerY1() As Single
        Set(ByVal value As Single)
            ' Remove handles
            removeH()
            ' Update Y1 Marker with new level
            nudY1.Value = dBSign * value
            ' update the Y1-Y2 value
            lblY1Y2.Text = Format(Math.Abs(nudY2.Value - nudY1.Value), "#0.0")
            ' Add handles
            addH()
        End Set

    End Property

    ''' <summary>
    ''' Mirrors markerY1 for M4, including the dBSign factor and the detached handlers, so the
    ''' difference label is refreshed without a redraw.
    ''' </summary>
    Public WriteOnly Property markerY2() As Single
        Set(ByVal value As Single)
            ' Remove handles
            removeH()
            ' Update Y2 Marker with new level
            nudY2.Value = dBSign * value
            ' update the Y1-Y2 value
            lblY1Y2.Text = Format(Math.Abs(nudY2.Value - nudY1.Value), "#0.0")
            ' Add handles
            addH()
        End Set

    End Property
End Class
End Namespace
