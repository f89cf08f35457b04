''' <summary>
''' Runs console checks against default_getscreenwidth.aspx on local port 8080, passing different
''' query strings and cookie sets. Open folds the status code into the returned text so that Check
''' can match it like page content. Check tallies results in module counters, which Main turns into
''' the exit code.
''' </summary>
Module Tests

    Dim Passed, Failed As Integer

    Function Open(ByVal Query As String, Optional ByVal Browser As CookieContainer = Nothing) As String

        Dim Request As HttpWebRequest = WebRequest.Create("http://127.0.0.1:8080/default_getscreenwidth.aspx?" & Query)
        Dim Response As HttpWebResponse
        Request.CookieContainer = If(Browser, New CookieContainer)

        ' Error statuses such as 401 raise WebException, so the response is taken from the
        ' exception to keep its status and body.
        Try
            Response = Request.GetResponse()
        Catch ex As WebException
            Response = ex.Response
        End Try

        Using Response
            Return "Status " & CInt(Response.StatusCode) & vbLf & New StreamReader(Response.GetResponseStream()).ReadToEnd()
        End Using

    End Function

    ''' <summary>
    ''' Stops at the first missing string, so each named check counts exactly once, as either a pass
    ''' or a failure.
    ''' </summary>
    Sub Check(ByVal Name As String, ByVal Page As String, ParamArray Wanted() As String)

        For Each Text As String In Wanted
            If Not Page.Contains(Text) Then
                Console.WriteLine("FAIL " & Name & ": no " & Text)
                Failed += 1
                Return
            End If
        Next

        Console.WriteLine("ok " & Name)
        Passed += 1

    End Sub

    Function Main() As Integer

        Check("tree host", Open("FromNavTree=True&SortSeed=0803"), "var HostID = '12';", "var HostFolder = 'False';", "var hostName = 'web01';", "<style type=""text/css"">")
        Check("tree root", Open("FromNavTree=True"), "var HostID = '0';")
        Check("new folder", Open("NavFrom=AddNewFolder"), "var HostFolder = 'True';")

        ' Sharing one container keeps the session cookie, so the second request runs in the same
        ' session as the first.
        Dim Browser As New CookieContainer
        Check("view host", Open("ViewHost=true", Browser), "var HostFolder = 'False';")
        Check("view host folder", Open("ViewHostFolder=true", Browser), "var HostFolder = 'True';")

        ' A session cookie the server never issued should look like a timed-out session and get
        ' status 401.
        Dim Stale As New CookieContainer
        Stale.Add(New Cookie("ASP.NET_SessionId", "ABCDEF0123456789ABCDEF01", "/", "127.0.0.1"))
        Check("timed out session", Open("FromNavTree=True", Stale), "Status 401")

        Console.WriteLine(Passed & " passed, " & Failed & " failed")
        ' Exit code 1 signals that at least one check failed.
        Return If(Failed = 0, 0, 1)

    End Function

End Module
