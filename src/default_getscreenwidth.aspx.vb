Imports Passwordstate

Partial Class hosts_default_getscreenwidth
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On the first load only, this checks the session against the requested path and writes the
    ''' shared CSS into the page head. It then sets the session's HostID and HostFolder from
    ''' query-string flags, with the permalink flags applied last so they override earlier choices.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Page.IsPostBack = False Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            If Request.QueryString("FromNavTree") = "True" Then

                If Request.QueryString("SortSeed") <> "" Then

                    ' SortSeed carries the host ID in encrypted form, so it is decrypted before
                    ' being stored.
                    Session("HostID") = Crypto.XORDecryption("9119", Request.QueryString("SortSeed"))
                    Passwordstate.User.QueryDefaultHostsTabRecordType(Session("HostID"))

                Else

                    Session("HostID") = "0" ' the root node has been selected in the navigation tree

                End If

            ElseIf Request.QueryString("NavFrom") = "AddNewFolder" Then

                ' This branch leaves HostID unchanged and only marks that a folder is meant.
                Session("HostFolder") = "True"

            Else

                Session("HostID") = Session("LastHostsNavTreeNode")
                Passwordstate.User.QueryDefaultHostsTabRecordType(Session("HostID"))

            End If


            ' When both permalink flags are "true", ViewHost runs second, so HostFolder ends as
            ' "False".
            If Request.QueryString("ViewHostFolder") = "true" Then

                Session("HostID") = Session("PermalinkHostID")
                Session("HostFolder") = "True"

            End If


            If Request.QueryString("ViewHost") = "true" Then

                Session("HostID") = Session("PermalinkHostID")
                Session("HostFolder") = "False"

            End If

        End If

    End Sub

End Class
