Namespace SwrAnalyzer
Public Class frmTable

    Private frmX, frmY As Integer
    Private flagAutoClear As Boolean
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        frmX = reg.registryRead("DataTable", "TablePosX", 0)
        frmY = reg.registryRead("DataTable", "TablePosY", 0)
        Me.Location = New Point(frmX, frmY)
        '
        flagAutoClear = reg.registryRead("DataTable", "AutoClear", True)
    End Sub
    '
    ' All'avviio della form ne carico la posizione
    '
    Private Sub frmTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.ckbAutoClear.Checked = flagAutoClear
        Me.Location = New Point(frmX, frmY)
        ' carica la tabella
        Me.DataGridView1.DataSource = dataTable(scanNumber).sweepTable

        Call sortComumns()


        'formatto la tabella
        For Each column As DataGridViewColumn In DataGridView1.Columns
            ' Fill mode would otherwise shrink columns below 50 pixels.
            column.MinimumWidth = 50
        Next


        Me.Text = "Scan Table #" & scanNumber.ToString
        ' brin brin !
        Me.ckbOnTop.Checked = reg.registryRead("DataTable", "TableOnTop", False)
        ' Set directly because CheckedChanged does not fire when the saved value is False, the
        ' checkbox's initial state.
        Me.TopMost = Me.ckbOnTop.Checked
    End Sub
    '
    '
    ' cambio tabella ?
    '
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        dataTable(scanNumber).clearTable()
        Dim marker As New scaleScreen.markerStructure
        ' One marker position, at index 0.
        ReDim marker.position(0)
        If flagDebug Then
            marker.type = 1
        Else
            ' In debug mode a Line marker replaces the cleared one instead of None.
            marker.type = 0
        End If
        activePanel.extendedMarker = marker

        frmMain.Refresh()
        ' vai !
    End Sub
    '
    '
    '
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' ControlBox is off, so this button is the only close control on the window.
        frmMain.btnTable.FlatStyle = Windows.Forms.FlatStyle.System
        Me.Visible = False
    End Sub
    '
    ' QUESTO PER LA NUOVA VERSIONE
    '
    Public Sub changeScanTable(ByVal myScanNumber As Int16)
        Me.Text = "Scan Table #" & myScanNumber.ToString
        ' carica la tabella
        Me.DataGridView1.DataSource = dataTable(myScanNumber).sweepTable

        Call sortComumns()
    End Sub
    '
    ' salva la posizione form
    '
    Public Sub saveTable()
        ' A negative X or Y resets both coordinates to 0, so a window dragged off the left or top
        ' edge reopens at the screen origin.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("DataTable", "TablePosX", 0)
            reg.registryWrite("DataTable", "TablePosY", 0)
        Else
            reg.registryWrite("DataTable", "TablePosX", Me.Location.X)
            reg.registryWrite("DataTable", "TablePosY", Me.Location.Y)
        End If

        reg.registryWrite("DataTable", "AutoClear", flagAutoClear)
        reg.registryWrite("DataTable", "TableOnTop", Me.ckbOnTop.Checked)
    End Sub
    '
    ' ordina le colonne e fixa size form In easy e debug mode
    '
    Public Sub sortComumns(Optional ByVal tipoScala As Int32 = -1)
        With DataGridView1
            ' Binds an unbound grid itself, so callers need not set DataSource first; a bound grid
            ' keeps the table that changeScanTable chose. The fixed indices below assume
            ' sweepTable has at least eight columns in this order.
            If .DataSource Is Nothing Then .DataSource = dataTable(scanNumber).sweepTable

            If flagDebug = False Then
                .Columns(0).Visible = False
                .Columns(1).Visible = False
                .Columns(5).Visible = False
                .Columns(7).Visible = False
                ' reorder
                .Columns(2).DisplayIndex = 0
                .Columns(3).DisplayIndex = 1
                .Columns(4).DisplayIndex = 2
                .Columns(6).DisplayIndex = 3
                ' rename columns header
                .Columns(1).HeaderText = "RL dB"
                ' check for SWR scale
                If tipoScala = CommonFunctions.ScaleMode.Swr Then
                    .Columns(3).Visible = False
                Else
                    .Columns(3).Visible = True
                End If
                ' form width
                Me.Width = 350
            Else
                Me.Width = 550
            End If
        End With
    End Sub
    '
    ' property del checkbox flag auto clear
    '
    Public Property autoClear() As Boolean
        Get
            Return flagAutoClear
        End Get
        Set(ByVal value As Boolean)
            Me.ckbAutoClear.Checked = value
            flagAutoClear = value
        End Set
    End Property

    Private Sub ckbAutoClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAutoClear.Click
        ' This handles Click rather than CheckedChanged, so setting Checked from code does not
        ' reach here. The autoClear setter updates the flag itself.
        flagAutoClear = Me.ckbAutoClear.Checked
    End Sub

    Private Sub ckbOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbOnTop.CheckedChanged
        Me.TopMost = Me.ckbOnTop.Checked
    End Sub

End Class
End Namespace
