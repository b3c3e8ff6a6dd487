Imports System.IO


Public Class clsPrintLabel

    ''' <summary>
    ''' Writes the DataSet out through clsCSVFormat, then has clsBartender open and print the label
    ''' file at strLabelPath, in that order.
    ''' </summary>
    Public Shared Sub PrintBulkLabels(ByVal ds As DataSet, ByVal strLabelPath As String)

        Dim objBartender As New clsBartender

        Dim csvFile As clsCSVFormat
        ' When csvLabelPath is missing or empty, the CSV goes to mdlStartUp.g_strLabelDataFile
        ' after c:\Labels is created if absent; otherwise the setting's value is passed instead.
        Dim strCSVLabelDirectory As String = clsAppConfigSettings.ReadSetting("csvLabelPath")
        If String.IsNullOrEmpty(strCSVLabelDirectory) Then
            'Ensure directory exists
            If Not Directory.Exists("c:\Labels") Then
                Directory.CreateDirectory("c:\Labels")
            End If
            csvFile = New clsCSVFormat(ds, mdlStartUp.g_strLabelDataFile)
        Else
            csvFile = New clsCSVFormat(ds, strCSVLabelDirectory)
        End If

        csvFile.writeData()
        ' Processes pending Windows messages, keeping the UI responsive before the DataSet is
        ' disposed and printing starts.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        ' Disposes the caller's DataSet, so callers must not use it after this call.
        ds.Dispose()
        objBartender.OpenLabelAndPrint(strLabelPath)
        System.Windows.Forms.Application.DoEvents()

    End Sub
 End Class
