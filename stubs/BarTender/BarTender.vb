' Stand-in for BarTender's automation, for running DraviRix without BarTender. It offers only
' what clsBartender calls: CreateObject("BarTender.Application"), Formats.Open, PrintOut, Close
' and Quit. Nothing is printed; PrintOut appends "<timestamp> printed <label file>" to a log,
' BarTender.log in the program's base directory, or the file the environment variable
' BARTENDER_LOG names.

<System.Runtime.InteropServices.ProgId("BarTender.Application")>
Public Class Application

    Public ReadOnly Property Formats As New Formats

    Public Sub Quit(Optional ByVal SaveChanges As Integer = 0)
    End Sub

End Class

Public Class Formats

    Public Function Open(ByVal FileName As String, Optional ByVal CloseOutFirstFormat As Boolean = False, Optional ByVal UsePrinter As String = "") As Format
        Return New Format(FileName)
    End Function

End Class

Public Class Format

    Private ReadOnly m_strFileName As String

    Friend Sub New(ByVal strFileName As String)
        m_strFileName = strFileName
    End Sub

    Public Sub PrintOut(Optional ByVal ShowStatusWindow As Boolean = False, Optional ByVal ShowPrintDialog As Boolean = False)
        Dim strLogPath As String = Environment.GetEnvironmentVariable("BARTENDER_LOG")
        If String.IsNullOrEmpty(strLogPath) Then strLogPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BarTender.log")
        System.IO.File.AppendAllText(strLogPath, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " printed " & m_strFileName & Environment.NewLine)
    End Sub

    Public Sub Close(Optional ByVal SaveChanges As Integer = 0)
    End Sub

End Class
