' Stand-in for ComponentOne's C1Command docking tabs (C1DockingTab, C1DockingTabPage), which can't be
' had here: a plain TabControl and TabPage that keep the designers' extra settings without acting on them.
Namespace C1.Win.C1Command

    ' The designers only cast numbers to these enums (CType(5, VisualStyle), CType(4, TabStyleEnum));
    ' VB needs one named member, so each has a neutral one.
    Public Enum VisualStyle
        [Default] = 0
    End Enum

    Public Enum TabStyleEnum
        [Default] = 0
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        Public Property TabStyle As TabStyleEnum
        Public Property TabsSpacing As Integer
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage
    End Class

End Namespace
