' Stand-in for the Infragistics Windows Forms controls, written for DraviRix to run without them.
' Infragistics.Win.UltraWinExplorerBar: a column of group headers, each followed by one button per
' item (its text under its image); clicking an item raises ItemClick.
Namespace Infragistics.Win.UltraWinExplorerBar

    Public Class UltraExplorerBar
        Inherits UserControl
        Implements ISupportInitialize

        Public Event ItemClick(sender As Object, e As ItemEventArgs)

        Public ReadOnly Property Groups As New List(Of UltraExplorerBarGroup)
        Public ReadOnly Property GroupSettings As New GroupSettings
        Public Property ImageSizeLarge As Size
        Public Property Style As UltraExplorerBarStyle

        Public Sub New()
            AutoScroll = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ' The designer adds the groups between BeginInit and EndInit.
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowGroups()
        End Sub

        ' Builds the headers and item buttons of the visible groups, top to bottom.
        Private Sub ShowGroups()
            Dim shown As New List(Of Control)
            For Each group As UltraExplorerBarGroup In Groups
                For Each item As UltraExplorerBarItem In group.Items
                    item.Group = group
                Next
                If Not group.Visible Then Continue For
                Dim header As New Label With {.Text = group.Text, .Height = 26, .TextAlign = ContentAlignment.MiddleLeft,
                    .Font = New Font(Font, FontStyle.Bold), .BackColor = SystemColors.ActiveCaption, .ForeColor = SystemColors.ActiveCaptionText}
                shown.Add(header)
                For Each item As UltraExplorerBarItem In group.Items
                    Dim button As New Button With {.Text = item.Text, .FlatStyle = FlatStyle.Flat,
                        .TextImageRelation = TextImageRelation.ImageAboveText, .Height = ImageSizeLarge.Height + 32}
                    button.FlatAppearance.BorderSize = 0
                    Dim look As Appearance = item.Settings.AppearancesLarge.Appearance
                    If look IsNot Nothing AndAlso look.Image IsNot Nothing Then
                        button.Image = If(ImageSizeLarge.IsEmpty, look.Image, New Bitmap(look.Image, ImageSizeLarge))
                    End If
                    Dim clicked As UltraExplorerBarItem = item
                    AddHandler button.Click, Sub() RaiseEvent ItemClick(Me, New ItemEventArgs(clicked))
                    shown.Add(button)
                Next
            Next
            Controls.Clear()
            ' Controls docked to the top stack in reverse order of adding.
            For i As Integer = shown.Count - 1 To 0 Step -1
                shown(i).Dock = DockStyle.Top
                Controls.Add(shown(i))
            Next
        End Sub
    End Class

    Public Class UltraExplorerBarGroup
        Public ReadOnly Property Items As New List(Of UltraExplorerBarItem)
        Public Property Key As String
        Public Property Text As String
        Public Property Visible As Boolean = True
    End Class

    Public Class UltraExplorerBarItem
        Public Property Key As String
        Public Property Text As String
        Public ReadOnly Property Settings As New ItemSettings

        Private m_group As UltraExplorerBarGroup
        Public Property Group As UltraExplorerBarGroup
            Get
                Return m_group
            End Get
            Friend Set(value As UltraExplorerBarGroup)
                m_group = value
            End Set
        End Property
    End Class

    Public Class ItemSettings
        Public ReadOnly Property AppearancesLarge As New ItemAppearances
    End Class

    Public Class ItemAppearances
        ' ActiveAppearance is kept only; the buttons show Appearance's image.
        Public Property ActiveAppearance As Appearance
        Public Property Appearance As Appearance
    End Class

    Public Class GroupSettings
        Public Property Style As GroupStyle
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs

        Public Sub New(item As UltraExplorerBarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    ' The designer sets these two by number only; the values are kept, not used.
    Public Enum GroupStyle
        [Default]
    End Enum

    Public Enum UltraExplorerBarStyle
        [Default]
    End Enum

End Namespace
