' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Win: the appearance object and the enums that the designers set. They are kept as
' plain values; only TextHAlign and ForeColor are read (by the grid).
Namespace Infragistics.Win

    Public Class Appearance
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackGradientStyle As GradientStyle
        Public Property BorderColor As Color
        Public ReadOnly Property FontData As New FontData
        Public Property ForeColor As Color
        Public Property Image As Image
        Public Property TextHAlign As HAlign
        Public Property TextHAlignAsString As String
        Public Property TextTrimming As TextTrimming
        Public Property TextVAlignAsString As String
    End Class

    Public Class FontData
        Public Property SizeInPoints As Single
    End Class

    Public Enum DefaultableBoolean
        [True]
        [False]
    End Enum

    Public Enum GradientAlignment
        Element
    End Enum

    Public Enum GradientStyle
        Horizontal
        Vertical
    End Enum

    Public Enum HAlign
        [Default]
        Right
    End Enum

    Public Enum HeaderStyle
        WindowsXPCommand
        XPThemed
    End Enum

    Public Enum TextTrimming
        EllipsisCharacter
    End Enum

    Public Enum UIElementBorderStyle
        Dotted
        Rounded4
        Solid
    End Enum

    Public Enum UIElementButtonStyle
        ButtonSoft
    End Enum

End Namespace
