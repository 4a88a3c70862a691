' Stand-in code, not a real browser: Mono's WebBrowser control has no engine on this machine and there
' is no Internet Explorer. This assembly (mono-webkit) holds the engine Mono loads when
' MONO_BROWSER_ENGINE=webkit (WebBrowser.vb), the Internet Explorer stand-in (InternetExplorer.vb)
' and the DOM both hand out (Dom.vb). This class is what the two share: page loading and clicks.
Namespace Mono.WebKit
    Public MustInherit Class Browser
        Public Page As Document

        ' Loads an absolute http address with .NET's web client, which honours http_proxy and does
        ' not send the #fragment; post, when given, is sent as a form body. A failed load gives a
        ' short error page.
        Protected Sub Fetch(ByVal url As String, Optional ByVal post As String = Nothing)
            Dim text As String
            Try
                Using client As New WebClient()
                    client.Encoding = Encoding.UTF8
                    If post Is Nothing Then
                        text = client.DownloadString(New Uri(url))
                    Else
                        client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                        text = client.UploadString(New Uri(url), post)
                    End If
                End Using
            Catch ex As System.Exception
                text = "<html><body>" & WebUtility.HtmlEncode(ex.Message) & "</body></html>"
            End Try
            Page = New Document(Me, url, text)
        End Sub

        ' Opens url (with a form body for a POST) as a new page of this browser.
        Protected MustOverride Sub Open(ByVal url As String, ByVal post As String)

        ' A link follows its href; a submit button (input type=submit, or button) submits its form
        ' with its named fields, by GET or POST as the form says.
        Public Sub Click(ByVal el As Element)
            If el.TagName = "A" Then
                Open(Resolve(el.GetAttribute("href")), Nothing)
                Return
            End If
            If Not (el.TagName = "BUTTON" OrElse el.TagName = "INPUT" AndAlso el.GetAttribute("type").ToLowerInvariant() = "submit") Then Return
            Dim form As Element = el.Up
            Do Until form Is Nothing OrElse form.TagName = "FORM"
                form = form.Up
            Loop
            If form Is Nothing Then Return
            Dim fields As New List(Of String)
            For Each field As Element In form.All
                Dim type As String = field.GetAttribute("type").ToLowerInvariant()
                If field.GetAttribute("name") <> "" AndAlso (field Is el OrElse field.TagName = "INPUT" AndAlso type <> "submit" AndAlso type <> "button") Then
                    fields.Add(Uri.EscapeDataString(field.GetAttribute("name")) & "=" & Uri.EscapeDataString(field.GetAttribute("value")))
                End If
            Next
            Dim action As String = Resolve(form.GetAttribute("action"))
            If form.GetAttribute("method").ToUpperInvariant() = "POST" Then
                Open(action, String.Join("&", fields))
            Else
                Open(action.Split("?"c)(0) & "?" & String.Join("&", fields), Nothing)
            End If
        End Sub

        Function Resolve(ByVal href As String) As String
            Return New Uri(New Uri(Page.Url), href).AbsoluteUri
        End Function
    End Class
End Namespace
