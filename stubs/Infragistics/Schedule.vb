' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Win.UltraWinSchedule: the calendar combo, a DateTimePicker underneath (Value is a
' date, Enabled comes from the picker).
Namespace Infragistics.Win.UltraWinSchedule

    Public Class UltraCalendarCombo
        Inherits DateTimePicker
        Implements ISupportInitialize

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        ' Kept only.
        Public Property Appearance As Appearance
        Public ReadOnly Property DateButtons As New List(Of CalendarCombo.DateButton)
        Public Property NonAutoSizeHeight As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule.CalendarCombo

    ' A button of the drop-down calendar; kept only, the picker has its own.
    Public Class DateButton
    End Class

End Namespace
