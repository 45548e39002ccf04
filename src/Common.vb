Public Class Common

    ' The page's check that its session is signed in: without a UserID the request ends with 401.
    Public Shared Sub QuerySessionStatus(ByVal Path As String)
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UserID") Is Nothing OrElse context.Session("UserID").ToString = "" Then
            context.Response.StatusCode = 401
            context.Response.Write("Not signed in: " + HttpUtility.HtmlEncode(Path))
            context.Response.End()
        End If
    End Sub

    Public Shared Function ReturnCSSStyling() As String
        Return "<style>body{font-family:sans-serif} td,th{padding:3px}</style>"
    End Function

    ' Runs one SQL statement on the Security database, its values as parameters @p0, @p1, ...
    Public Shared Function QueryDatabase(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
        Using Connection As New SqliteConnection(ConfigurationManager.ConnectionStrings("Security").ConnectionString)
            Connection.Open()
            Using Command As New SqliteCommand(SQL, Connection)
                For i As Integer = 0 To Values.Length - 1
                    Command.Parameters.AddWithValue("@p" & i, Values(i))
                Next
                Dim Table As New DataTable
                Table.Load(Command.ExecuteReader())
                Return Table
            End Using
        End Using
    End Function

End Class
