' A GroupBox-based numeric entry control: a text box shows the value with digit grouping, and nine
' small scroll bars in three groups of three each step one decimal digit. A scroll adds the bar's
' weight to the value, clamps the result to valueMin..valueMax and rewrites the text. Any text
' change, whether typed or set in code, is converted back into the value and raises valueChanged
' unless enableEvent was set to False.
Imports System.Windows.Forms
Imports System.Drawing
Namespace SwrAnalyzer
Public Class thumbWheelSwitch
    Inherits GroupBox

#Region "Members"
    Private Const DIGIT As Short = 8
    ''' <summary>
    ''' The array holds nine bars (DIGIT + 1), indices 0 to 8, with weights from 100,000,000 down to
    ''' 1.
    ''' </summary>
    Private myVScrollBar As VScrollBar() = New VScrollBar(DIGIT + 1) {}
    Private myTxt As TextBox
    Private myValue As Integer
    Private myValueMax As Integer
    Private myValueMin As Integer
    Private myEnabled As Boolean
    Private myEventEnabled As Boolean = True
#End Region

#Region "Construction/Destruction"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Delegates"
    Public Delegate Sub valueChangedEventHandler(ByVal value As Integer)

#End Region

#Region "Events"
    Public Event valueChanged As valueChangedEventHandler
#End Region

#Region "Texts"

#End Region

#Region "Methods"
    Protected Overrides Sub OnPaint(ByVal pEvent As PaintEventArgs)

        ' Assigning new text triggers TextChanged, so a repaint can raise valueChanged when the
        ' formatted text differs from the current text.
        myTxt.Text = Format(myValue, "###,###,##0")
    End Sub
    Private Sub InitializeComponent()

        Me.AutoSize = True
        Me.Size = New System.Drawing.Size(185, 95)
        Me.FlatStyle = FlatStyle.System
        Me.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        'init textbox
        myTxt = New TextBox
        With myTxt
            .Size = New Size(158, 40)
            .Location = New Point(12, 32)
            .BackColor = System.Drawing.SystemColors.Info
            .BorderStyle = BorderStyle.FixedSingle
            .TextAlign = HorizontalAlignment.Right
            .Font = New Font("Tahoma", 18, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .Text = Format(myValue, "###,###,##0")
            AddHandler .TextChanged, AddressOf myTxt_TextChanged
            AddHandler .KeyPress, AddressOf myTxt_KeyPressed
        End With
        Me.Controls.Add(myTxt)

        'init vScrollBars
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer = 100000000
        Dim x As Integer

        i = 0
        For x = 12 To 162 Step 54
            For j = 0 To 2
                Me.myVScrollBar(i) = New VScrollBar
                With Me.myVScrollBar(i)
                    .Location = New Point(Me.myVScrollBar(i).Size.Width * j + x, 16)
                    .Size = New Size(16, 68)
                    .Tag = k
                    k = k / 10.0
                    .Maximum = 10
                    .Minimum = -10
                    .SmallChange = 1
                    .Value = 0
                    AddHandler .Scroll, AddressOf myVScrollBar_Click
                End With
                Me.Controls.Add(Me.myVScrollBar(i))
                i = i + 1
            Next j
        Next x
    End Sub
    Private Sub myTxt_KeyPressed(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' Only digit characters and Backspace get through. Other control keys fail this test.
        If (Char.IsNumber(e.KeyChar) = False) And e.KeyChar <> ControlChars.Back Then
            e.Handled = True
            Microsoft.VisualBasic.Beep()
        End If
    End Sub
    ''' <summary>
    ''' When the text won't convert (for example, empty text), it is replaced by the current value.
    ''' That assignment re-enters this handler with plain digits before the conversion below runs.
    ''' </summary>
    Private Sub myTxt_TextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Integer
        Try
            i = CInt(Me.myTxt.Text.Trim)
        Catch ex As Exception
            Me.myTxt.Text = Me.myValue.ToString
            Microsoft.VisualBasic.Beep()
        End Try

        myValue = myTxt.Text
        If myEventEnabled = True Then
            RaiseEvent valueChanged(myValue)
        End If

    End Sub
    Private Sub myVScrollBar_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim scrollBar As VScrollBar = DirectCast(sender, VScrollBar) 'VScrollBar(WhatHasBeenClicked)
        Dim ScrollEvent As ScrollEventArgs = DirectCast(e, ScrollEventArgs)

        If ScrollEvent.NewValue <> 0 Then
            ' Each bar's Tag holds its digit weight, from 100,000,000 on the leftmost down to 1 on
            ' the ninth. A bar rests at 0 and its value falls when clicked upward, so a NewValue
            ' of -1 on the 1,000 bar adds 1,000. The rest position, not OldValue, is compared:
            ' Mono gives OldValue -1.
            Me.myValue -= scrollBar.Tag * ScrollEvent.NewValue

            ' Both limits start at 0, so until valueMax and valueMin are set, every scroll clamps
            ' the value to 0. For example, with a maximum of 10,000, a value of 9,500 plus 1,000
            ' gives 10,500, which is cut to 10,000.
            If (Me.myValue > Me.myValueMax) Then
                Me.myValue = Me.myValueMax
            End If

            If (Me.myValue < Me.myValueMin) Then
                Me.myValue = Me.myValueMin
            End If

        End If

        ' Rewriting the text goes through TextChanged, which is where valueChanged is raised.
        Me.myTxt.Text = Format(Me.myValue, "###,###,##0")

        ' Returning the bar to its rest position makes the next click report ±1 again instead of
        ' an accumulated offset.
        ScrollEvent.NewValue = 0
    End Sub
#End Region

#Region "Properties"
    Public Property value() As Integer
        Get
            Return Me.myValue
        End Get
        Set(ByVal Value As Integer)
            ' This setter doesn't clamp to the limits. The value reaches listeners only through
            ' the text update, so valueChanged fires only when the formatted text actually
            ' changes.
            Me.myValue = Value
            myTxt.Text = Format(myValue, "###,###,##0")
        End Set
    End Property
    Public Property valueMax() As Integer
        Get
            Return Me.myValueMax
        End Get
        Set(ByVal Value As Integer)
            Me.myValueMax = Value
        End Set
    End Property

    Public Property valueMin() As Integer
        Get
            Return Me.myValueMin
        End Get
        Set(ByVal Value As Integer)
            Me.myValueMin = Value
        End Set
    End Property


    Public Property enable() As Boolean
        Get
            Return myEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me.myEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Set this to False to change the value without raising valueChanged.
    ''' </summary>
    Public WriteOnly Property enableEvent() As Boolean
        Set(ByVal Value As Boolean)
            Me.myEventEnabled = Value
        End Set
    End Property


#End Region

End Class

End Namespace
