''' <summary>
''' Prints BarTender label files through BarTender's automation, late-bound so that no BarTender
''' library is needed to build.
''' </summary>
Public Class clsBartender

    ' BarTender's BtSaveOptions value that closes without saving.
    Private Const btDoNotSaveChanges As Integer = 1

    ' Shared, so that CloseBartender on any instance reaches the BarTender that printing started.
    Private Shared s_objBtApp As Object

    ''' <summary>
    ''' Opens the label file in BarTender (started on first use), prints it and closes it unsaved.
    ''' </summary>
    Public Sub OpenLabelAndPrint(ByVal strLabelPath As String)
        If s_objBtApp Is Nothing Then s_objBtApp = CreateObject("BarTender.Application")
        Dim objFormat As Object = s_objBtApp.Formats.Open(strLabelPath, False, "")
        objFormat.PrintOut(False, False)
        objFormat.Close(btDoNotSaveChanges)
    End Sub

    ''' <summary>
    ''' Quits BarTender if printing started it.
    ''' </summary>
    Public Sub CloseBartender()
        If s_objBtApp Is Nothing Then Exit Sub
        s_objBtApp.Quit(btDoNotSaveChanges)
        s_objBtApp = Nothing
    End Sub

    ''' <summary>
    ''' Lets the user pick a BarTender label file and keeps it under strSettingKey. Returns the
    ''' chosen path, or on Cancel the path already kept.
    ''' </summary>
    Public Function FindLabelPath(ByVal strTitle As String, ByVal strInitialFolder As String, ByVal strSettingKey As String) As String
        Using ofdLabel As New OpenFileDialog
            ofdLabel.Title = strTitle
            ofdLabel.InitialDirectory = strInitialFolder
            ofdLabel.Filter = "BarTender label files (*.btw)|*.btw"
            If ofdLabel.ShowDialog() = DialogResult.OK Then
                clsAppConfigSettings.WriteSetting(strSettingKey, ofdLabel.FileName)
                Return ofdLabel.FileName
            End If
        End Using
        Return clsAppConfigSettings.ReadSetting(strSettingKey)
    End Function

End Class
