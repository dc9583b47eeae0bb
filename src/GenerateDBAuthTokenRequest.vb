''' <summary>
''' Plain data holder with four settable properties: instance identifier, username, port and
''' hostname.
''' </summary>
Class GenerateDBAuthTokenRequest
    Public Property DBInstanceIdentifier As String
    Public Property Username As String
    Public Property DBPort As Integer
    Public Property DBHostname As String
End Class
