' Enumerates gradient fill directions; no code here interprets the members.
Namespace SwrAnalyzer.Framework.Controls
    Public Enum GradientMode
        Vertical
        VerticalCenter
        Horizontal
        HorizontalCenter
        Diagonal
    End Enum
End Namespace
