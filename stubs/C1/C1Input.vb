' Stand-in for ComponentOne's C1Input controls (C1Button, C1TextBox), which can't be had here:
' a plain Button and TextBox that keep the designers' extra settings without acting on them.
Namespace C1.Win.C1Input

    Public Enum VisualStyle
        ' 2 is the number the designers also cast (CType(2, VisualStyle)) for the same kind of button.
        Office2007Blue = 2
    End Enum

    Public Class C1Button
        Inherits Button
        Implements ISupportInitialize

        Public Property VisualStyleBaseStyle As VisualStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public Property TextDetached As Boolean
        Public Property BorderColor As Color

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
