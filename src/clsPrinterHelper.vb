Imports System.IO.Ports
Imports System.Drawing.Printing


Public Class clsPrinterHelper
    Friend strTextToBePrinted As String

    Private Shared Function WriteToFileToPrint( _
        ByVal strData As String) As String

        Dim strTempFolder As String
        Dim strFileName As String = ""
        Dim sw As System.IO.StreamWriter

        Try
            strTempFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            ' Names the file by time of day, so calls within the same second share a name. The old
            ' file is deleted first because the writer appends.
            strFileName = strTempFolder & "\" & Format(Now, "HHmmss") & ".txt"
            If System.IO.File.Exists(strFileName) Then
                System.IO.File.Delete(strFileName)
            End If
            sw = My.Computer.FileSystem.OpenTextFileWriter(strFileName, True)
            sw.WriteLine(strData)
            sw.Close()
        Catch ex As Exception
            If CBool(clspConfiguration.GetValue("Debug")) Then
                MessageBox.Show("WriteToFileToPrint - " & ex.Message)
            End If
        End Try

        ' Returns "" only if the failure came before the name was built. A failed write still
        ' returns the name.
        WriteToFileToPrint = strFileName

    End Function

    Public Shared Sub PrintLabelFromTextFile( _
        ByVal strDataToPrint As String, _
        ByVal strPrintPort As String)
        Dim myProcess As New Process
        Dim strFileToPrint As String
        Try
            strFileToPrint = WriteToFileToPrint(strDataToPrint)
            If String.IsNullOrEmpty(strFileToPrint) Then
                If CBool(clspConfiguration.GetValue("Debug")) Then
                    MessageBox.Show("PrintLabelFromTextFile - No file created..")
                End If
                Exit Sub
            End If
            ' The port goes into the cmd.exe line unquoted, so a port containing shell special
            ' characters ends the call without printing or any message.
            If Not String.IsNullOrEmpty(strPrintPort) AndAlso _
                strPrintPort.IndexOfAny(New Char() {""""c, "&"c, "|"c, "<"c, ">"c, "^"c, "%"c}) >= 0 Then
                Exit Sub
            End If
            With myProcess.StartInfo
                .FileName = "cmd.exe"
                .Arguments = "/C COPY """ & strFileToPrint & """ " & strPrintPort

                .WindowStyle = ProcessWindowStyle.Hidden
            End With

            'Start the process on the printer.
            myProcess.Start()
            ' Waits at most five seconds for COPY, then kills it so a stalled port cannot hang the
            ' caller.
            myProcess.WaitForExit(5000)
            If myProcess.HasExited = False Then
                myProcess.Kill()
            End If
        Catch ex As Exception
            MessageBox.Show("PrintLabelFromTextFile - " & ex.Message & " FILE " & strFileToPrint)
        End Try
    End Sub
    Public Shared Sub PrintLabelThroughCommport( _
        ByVal strDataToPrint As String, _
        ByVal strPrintPort As String)
        Using prtPrintLabelData As SerialPort = My.Computer.Ports.OpenSerialPort(strPrintPort)
            ' Opens the port only if it is not already open.
            If Not prtPrintLabelData.IsOpen Then
                prtPrintLabelData.Open()
            End If
            'Stream to printer
            prtPrintLabelData.Write(strDataToPrint)
            prtPrintLabelData.Close()
        End Using
    End Sub
   
    Public Sub Print(ByVal strText As String, ByVal strPrinterName As String)

        ' Kept in a field because PrintPageHandler reads the text from there, not from an
        ' argument.
        strTextToBePrinted = strText

        Dim pd As New PrintDocument()
        Using (pd)

            pd.PrinterSettings.PrinterName = strPrinterName
            AddHandler pd.PrintPage, AddressOf PrintPageHandler

            pd.Print()

            RemoveHandler pd.PrintPage, AddressOf PrintPageHandler

        End Using

    End Sub

    Private Sub PrintPageHandler(ByVal sender As Object, ByVal args As PrintPageEventArgs)

        Using printFont As Font = New Font("Courier New", 9), regularFont As New Font(printFont, FontStyle.Regular)
            ' Draws all text on one page at 50,50 in default page units (hundredths of an inch).
            ' HasMorePages is never set, so overflow is cut off.
            args.Graphics.DrawString(strTextToBePrinted, regularFont, Brushes.Black, 50, 50)
        End Using

    End Sub
End Class
