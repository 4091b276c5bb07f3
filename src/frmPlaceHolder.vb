' Shows the shared placeHolderList in a grid, lets the user delete the current entry, and stores
' the window's position, size and on-top flag under "PlaceHolder" through reg. Construction and
' Load restore the geometry the same way, and Load also binds the grid. refreshPlaceHolederList is
' public so other code can rebind after changing the list. Deleting edits the list itself and then
' rebinds. savePlaceHolder persists the window settings only, not the list.
Namespace SwrAnalyzer
Public Class frmPlaceHolder
    Private frmPos As Point
    Private frmSize As Size


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.frmPos.X = reg.registryRead("PlaceHolder", "PlaceHolderPosX", 0)
        Me.frmPos.Y = reg.registryRead("PlaceHolder", "PlaceHolderPosY", 0)
        Me.frmSize.Width = reg.registryRead("PlaceHolder", "PlaceHolderWidth", 300)
        Me.frmSize.Height = reg.registryRead("PlaceHolder", "PlaceHolderHeight", 200)
        Me.Location = Me.frmPos
        Me.Size = Me.frmSize

        initializeHelp()

    End Sub
    Private Sub frmPlaceHolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Location = Me.frmPos
        Me.Size = Me.frmSize
        ' TopMost is assigned directly because CheckedChanged does not fire if the stored value
        ' equals the current one.
        Me.chbOnTop.Checked = reg.registryRead("PlaceHolder", "OnTop", False)
        Me.TopMost = Me.chbOnTop.Checked
        refreshPlaceHolederList()
    End Sub

    Public Sub refreshPlaceHolederList()

        ' An empty list empties the grid.
        Me.DataGridView1.DataSource = Nothing
        If placeHolderList.Count > 0 Then
            ' Clearing first (above) forces a rebind; assigning the same list again would not
            ' refresh the grid.
            Me.DataGridView1.DataSource = placeHolderList
            ' The first two columns are narrowed to 30 pixels each after every rebind; this step
            ' is skipped when the list is empty.
            Me.DataGridView1.Columns(0).Width = 30
            Me.DataGridView1.Columns(1).Width = 30
        End If

    End Sub
    Public Sub savePlaceHolder()

        ' A negative X or Y stores 0, 0 so the window reopens on screen.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("PlaceHolder", "PlaceHolderPosX", 0)
            reg.registryWrite("PlaceHolder", "PlaceHolderPosY", 0)
        Else
            reg.registryWrite("PlaceHolder", "PlaceHolderPosX", Me.Location.X)
            reg.registryWrite("PlaceHolder", "PlaceHolderPosY", Me.Location.Y)
        End If
        reg.registryWrite("PlaceHolder", "PlaceHolderWidth", Me.Size.Width)
        reg.registryWrite("PlaceHolder", "PlaceHolderHeight", Me.Size.Height)
        reg.registryWrite("PlaceHolder", "OnTop", Me.chbOnTop.Checked)

    End Sub
    Private Sub initializeHelp()

        Dim toolTip1 As New ToolTip()

        toolTip1.ShowAlways = True

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        frmMain.btnPlaceHolder.FlatStyle = Windows.Forms.FlatStyle.System
        Me.Visible = False

    End Sub

    Private Sub chbOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbOnTop.CheckedChanged

        Me.TopMost = Me.chbOnTop.Checked

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' CurrentRow is Nothing on an empty grid. The index check keeps RemoveAt in range: with 3
        ' items, index 3 is skipped.
        If Me.DataGridView1.CurrentRow IsNot Nothing AndAlso Me.DataGridView1.CurrentRow.Index < placeHolderList.Count Then
            placeHolderList.RemoveAt(Me.DataGridView1.CurrentRow.Index)
        End If
        ' Rebinding shows the removal; deleting the last item leaves the grid unbound and empty.
        refreshPlaceHolederList()

    End Sub
End Class
End Namespace
