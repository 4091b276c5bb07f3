' Keeps a free-text notes window of up to 1024 characters whose position, size, on-top flag and
' text are stored under the "Notes" section through reg. The constructor reads the stored geometry
' into frmPos and frmSize, and Load applies it again together with the on-top setting. saveNotes
' writes everything back and must be called from outside. The text is reached through userNotes.
' Closing only hides the form, so its text survives until the next time it is shown.
Namespace SwrAnalyzer
Public Class frmNotes
    Private frmPos As Point
    Private frmSize As Size

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.frmPos.X = reg.registryRead("Notes", "NotesPosX", 0)
        Me.frmPos.Y = reg.registryRead("Notes", "NotesPosY", 0)
        Me.frmSize.Width = reg.registryRead("Notes", "NotesWidth", 300)
        Me.frmSize.Height = reg.registryRead("Notes", "NotesHeight", 200)
        Me.Location = Me.frmPos
        Me.Size = Me.frmSize

        ' MaxLength limits only typed input, and with shortcuts off, keyboard paste cannot go past
        ' it either.
        Me.rtbNotes.MaxLength = 1024
        Me.rtbNotes.ShortcutsEnabled = False
        initializeHelp()

    End Sub


    Private Sub frmNotes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Location = Me.frmPos
        Me.Size = Me.frmSize
        ' Setting Checked raises CheckedChanged only when the value changes, so TopMost is also
        ' set directly.
        Me.ckbOnTop.Checked = reg.registryRead("Notes", "NotesOnTop", False)
        Me.TopMost = Me.ckbOnTop.Checked

    End Sub

    Public Sub saveNotes()

        ' Any negative coordinate resets both, e.g. X = -8, Y = 40 is saved as 0, 0.
        If Me.Location.X < 0 Or Me.Location.Y < 0 Then
            reg.registryWrite("Notes", "NotesPosX", 0)
            reg.registryWrite("Notes", "NotesPosY", 0)
        Else
            reg.registryWrite("Notes", "NotesPosX", Me.Location.X)
            reg.registryWrite("Notes", "NotesPosY", Me.Location.Y)
        End If
        reg.registryWrite("Notes", "NotesWidth", Me.Size.Width)
        reg.registryWrite("Notes", "NotesHeight", Me.Size.Height)

        ' Text assigned through userNotes can exceed MaxLength, so 1500 characters are cut to the
        ' first 1024 before saving.
        If Me.rtbNotes.TextLength > 1024 Then Me.rtbNotes.Text = Microsoft.VisualBasic.Left(Me.rtbNotes.Text, 1024)
        reg.registryWrite("Notes", "UserNotes", rtbNotes.Text)
        reg.registryWrite("Notes", "NotesOnTop", Me.ckbOnTop.Checked)

    End Sub

    Private Sub initializeHelp()

        Dim toolTip1 As New ToolTip()

        toolTip1.ShowAlways = True

        toolTip1.SetToolTip(Me.rtbNotes, "Enter/edit here notes you want to print (File/Print Graphic)" & vbCrLf & "Up to 1024 characters are available.")

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Restores the Notes buttons on both forms that open this window.
        frmMain.btnNotes.FlatStyle = Windows.Forms.FlatStyle.System
        frmPrintGraph.btnNotes.FlatStyle = Windows.Forms.FlatStyle.System
        Me.Visible = False

    End Sub

    Private Sub ckbOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbOnTop.CheckedChanged

        Me.TopMost = Me.ckbOnTop.Checked

    End Sub

    Public Property userNotes() As String
        Get
            Return Me.rtbNotes.Text
        End Get
        Set(ByVal value As String)
            Me.rtbNotes.Text = value
        End Set
    End Property

End Class
End Namespace
