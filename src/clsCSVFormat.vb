''' <summary>
''' Writes the first table of a DataSet to a CSV file: a header line of column names, then a line
''' per row.
''' </summary>
Public Class clsCSVFormat

    Private m_dsData As DataSet
    Private m_strPath As String

    Public Sub New(ByVal ds As DataSet, ByVal strPath As String)
        m_dsData = ds
        m_strPath = strPath
    End Sub

    ''' <summary>
    ''' Replaces the file at the path with the CSV text of the first table.
    ''' </summary>
    Public Sub writeData()
        Dim dtData As DataTable = m_dsData.Tables(0)
        Dim aobjNames(dtData.Columns.Count - 1) As Object
        For ii As Integer = 0 To dtData.Columns.Count - 1
            aobjNames(ii) = dtData.Columns(ii).ColumnName
        Next
        Using swFile As New System.IO.StreamWriter(m_strPath, False)
            swFile.Write(FormatLine(aobjNames))
            For Each drRow As DataRow In dtData.Rows
                swFile.Write(FormatLine(drRow.ItemArray))
            Next
        End Using
    End Sub

    ' Joins the values with commas. A value holding a comma, quote or line break is quoted, with
    ' its quotes doubled; a null value is written empty.
    Private Shared Function FormatLine(ByVal aobjValues() As Object) As String
        Dim astrValues(aobjValues.Length - 1) As String
        For ii As Integer = 0 To aobjValues.Length - 1
            astrValues(ii) = Convert.ToString(aobjValues(ii))
            If astrValues(ii).IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then astrValues(ii) = """" & astrValues(ii).Replace("""", """""") & """"
        Next
        Return String.Join(",", astrValues) & vbCrLf
    End Function

End Class
