' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Win.Misc: label and button, plain Windows Forms Label and Button underneath.
Namespace Infragistics.Win.Misc

    Public Class UltraLabel
        Inherits Label

        ' Kept only; the label is drawn as a plain Label.
        Public Property Appearance As Appearance
    End Class

    Public Class UltraButton
        Inherits Button
    End Class

End Namespace
