Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Answers with status 401 and ends the response when the session is new but the browser
        ''' still sent a session cookie, meaning the server no longer holds the session that cookie
        ''' named; otherwise it returns and the page runs on.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(ByVal PagePath As String)

            Dim Context As HttpContext = HttpContext.Current

            ' InStr returns 0 when the Cookie header is missing, so a first visit without any
            ' cookie passes through.
            If Context.Session.IsNewSession And InStr(Context.Request.Headers("Cookie"), "ASP.NET_SessionId") > 0 Then

                Context.Response.StatusCode = 401
                Context.Response.Write("The session for " & PagePath & " has timed out.")
                ' Response.End stops the rest of the page from running after the message is
                ' written.
                Context.Response.End()

            End If

        End Sub

        Public Shared Function ReturnCSSStyling() As String

            Return "<style type=""text/css"">body { font-family: Arial, Helvetica, sans-serif; font-size: 9pt; }</style>"

        End Function

    End Class

    Public Class Crypto

        ''' <summary>
        ''' Each pair of hex digits in Text becomes one character, XORed with the key character at
        ''' the same position, the key repeating; for example "41" with key "B" gives 0x41 Xor 0x42
        ''' = 3. A trailing odd digit is dropped, and Key must not be empty.
        ''' </summary>
        Public Shared Function XORDecryption(ByVal Key As String, ByVal Text As String) As String

            Dim Result As String = ""

            For i As Integer = 0 To Text.Length \ 2 - 1
                Result &= ChrW(Convert.ToInt32(Text.Substring(i * 2, 2), 16) Xor AscW(Key(i Mod Key.Length)))
            Next

            Return Result

        End Function

    End Class

    Public Class User

        ''' <summary>
        ''' Rereads Hosts.xml on each call; with no matching ID the session keeps its old values,
        ''' and with duplicate IDs the last match wins.
        ''' </summary>
        Public Shared Sub QueryDefaultHostsTabRecordType(ByVal HostID As String)

            Dim Context As HttpContext = HttpContext.Current

            For Each Host As XElement In XElement.Load(Context.Server.MapPath("~/App_Data/Hosts.xml")).Elements("Host")

                If Host.@ID = HostID Then

                    Context.Session("HostFolder") = Host.@Folder
                    Context.Session("HostNameForTab") = Host.@Name

                End If

            Next

        End Sub

    End Class

End Namespace
