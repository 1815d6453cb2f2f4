' Stand-in for ComponentOne's C1SuperLabel, which can't be had here: a plain Label showing its text
' as it is (Label already has the UseMnemonic the designers set).
Namespace C1.Win.C1SuperTooltip

    Public Class C1SuperLabel
        Inherits Label
    End Class

End Namespace
