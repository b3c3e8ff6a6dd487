''' <summary>
''' Exercises the user and configuration data classes directly against the test database, without
''' forms; the constructor's Connect call points the shared connection string there before each
''' test. Sort expressions that name no column, or that carry extra SQL, must come back as
''' ApplicationException.
''' </summary>
Public Class DataTests
    Public Sub New()
        Connect()
    End Sub

    <Fact>
    Public Sub InsertedUserLogsInOnlyWithItsPassword()
        ' The eight hex digits from a new GUID keep this name apart from rows left by other runs.
        Dim strName As String = "picker" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim guidID As Guid = clspUser.Insert(strName, "secret", True)
        Assert.Equal(guidID, clspUser.GetID(strName, "secret"))
        ' A wrong password yields Guid.Empty rather than an exception.
        Assert.Equal(Guid.Empty, clspUser.GetID(strName, "wrong"))
        Dim dts As DataSet = clspUser.GetDataSetLikeSort("UserName", New SqlParameter("@UserName", strName))
        Assert.Equal(GetType(Boolean), dts.Tables("pUser").Columns("UserIsActive").DataType)
        Assert.True(CBool(dts.Tables("pUser").Rows(0)("UserIsActive")))
    End Sub

    <Fact>
    Public Sub ConfigurationValueOfMissingKeyIsNothingAndSeedPasswordIsLowerCase()
        Assert.Null(clspConfiguration.GetValue("NoSuchKey"))
        Assert.Equal("password", clspConfiguration.GetValue("Password"))
    End Sub

    <Fact>
    Public Sub SortExpressionsOutsideTheColumnsAreRefused()
        Assert.Throws(Of ApplicationException)(Function() clspConfiguration.GetDataTableSort("NoSuchColumn"))
        Assert.Throws(Of ApplicationException)(Function() clspConfiguration.GetDataTableSort("ConfigurationKey; DROP TABLE pUser"))
        Assert.Throws(Of ApplicationException)(Function() clspUser.GetDataSetLikeSort("UserName; DROP TABLE pUser"))
    End Sub

    <Fact>
    Public Sub StatementRefusedByTheServerReachesTheCallerAsApplicationException()
        ' Unlike the configuration case, this sort is expected to reach the server, and the
        ' server's SqlException must survive as the inner exception.
        Dim ex = Assert.Throws(Of ApplicationException)(Function() clspUser.GetDataSetLikeSort("NoSuchColumn"))
        Assert.IsType(Of SqlException)(ex.InnerException)
    End Sub
End Class
