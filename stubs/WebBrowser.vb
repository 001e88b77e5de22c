' Stand-in for the WebBrowser control: Mono's needs a Gecko engine that Debian doesn't ship.
' The .vbproj compiles it into the program only where $(OS) isn't Windows_NT; declared in the
' framework's namespace, it is the type that frmMain.Designer.vb's System.Windows.Forms.WebBrowser binds to.
' It loads pages over HTTP (cookies kept, redirects followed), parses them with HtmlAgilityPack and,
' as a browser does, raises DocumentCompleted later on the UI thread.
Imports System.Net
Imports HtmlAgilityPack

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

        ''' <summary>
        ''' These three are only stored and change nothing here; in the real control they default to
        ''' True and govern dropping, the context menu and shortcuts.
        ''' </summary>
        Public Property AllowWebBrowserDrop As Boolean
        Public Property IsWebBrowserContextMenuEnabled As Boolean
        Public Property WebBrowserShortcutsEnabled As Boolean
        ''' <summary>
        ''' Setting Url here only records the address, whereas the real control's setter navigates
        ''' to it.
        ''' </summary>
        Public Property Url As Uri
        Public ReadOnly Property ReadyState As WebBrowserReadyState = WebBrowserReadyState.Uninitialized
        Public ReadOnly Property Document As HtmlDocument

        Private ReadOnly cookies As New CookieContainer
        Private loading As HttpWebRequest

        Public Sub Navigate(ByVal urlString As String)
            Load(New Uri(urlString), Nothing)
        End Sub

        Public Sub [Stop]()
            If loading IsNot Nothing Then loading.Abort()
            loading = Nothing
            _ReadyState = If(Document Is Nothing, WebBrowserReadyState.Uninitialized, WebBrowserReadyState.Complete)
        End Sub

        ''' <summary>Starts a load and returns at once; a form's fields, when given, are posted.</summary>
        Friend Sub Load(ByVal address As Uri, ByVal fields As String)
            If Not IsHandleCreated Then CreateHandle()
            Dim req As HttpWebRequest = WebRequest.Create(address)
            req.CookieContainer = cookies
            req.AllowAutoRedirect = True
            req.UserAgent = "Mozilla/4.0 (compatible; WebBrowser stand-in)"
            loading = req
            _ReadyState = WebBrowserReadyState.Loading
            Threading.ThreadPool.QueueUserWorkItem(
                Sub()
                    Try
                        If fields IsNot Nothing Then
                            req.Method = "POST"
                            req.ContentType = "application/x-www-form-urlencoded"
                            Using body = req.GetRequestStream
                                Dim bytes = Global.System.Text.Encoding.UTF8.GetBytes(fields)
                                body.Write(bytes, 0, bytes.Length)
                            End Using
                        End If
                        Using resp = req.GetResponse, reader As New IO.StreamReader(resp.GetResponseStream, Global.System.Text.Encoding.UTF8)
                            Dim html = reader.ReadToEnd, loaded = resp.ResponseUri
                            BeginInvoke(New Action(Sub() Me.Loaded(req, loaded, html)))
                        End Using
                    Catch ex As Exception When TypeOf ex Is WebException OrElse IsDisposed
                        'как в браузере: страница не загрузилась (или браузер закрыт), ReadyState остается Loading до Stop
                    End Try
                End Sub)
        End Sub

        Private Sub Loaded(ByVal req As HttpWebRequest, ByVal address As Uri, ByVal html As String)
            If req IsNot loading Then Exit Sub
            loading = Nothing
            Dim page As New HtmlAgilityPack.HtmlDocument
            page.LoadHtml(html)
            _Document = New HtmlDocument(Me, address, page)
            Url = address
            _ReadyState = WebBrowserReadyState.Complete
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(address))
        End Sub
    End Class

    Public Class HtmlDocument
        Friend ReadOnly Browser As WebBrowser
        Friend ReadOnly Address As Uri
        Private ReadOnly page As HtmlAgilityPack.HtmlDocument

        Friend Sub New(ByVal browser As WebBrowser, ByVal address As Uri, ByVal page As HtmlAgilityPack.HtmlDocument)
            Me.Browser = browser
            Me.Address = address
            Me.page = page
        End Sub

        Public Function GetElementById(ByVal id As String) As HtmlElement
            Dim node = page.GetElementbyId(id)
            Return If(node Is Nothing, Nothing, New HtmlElement(Me, node))
        End Function
    End Class

    Public Class HtmlElement
        Private ReadOnly document As HtmlDocument
        Private ReadOnly node As HtmlNode

        Friend Sub New(ByVal document As HtmlDocument, ByVal node As HtmlNode)
            Me.document = document
            Me.node = node
        End Sub

        Public ReadOnly Property InnerText As String
            Get
                Return WebUtility.HtmlDecode(node.InnerText)
            End Get
        End Property

        Public ReadOnly Property OuterHtml As String
            Get
                Return node.OuterHtml
            End Get
        End Property

        Public Function GetElementsByTagName(ByVal tagName As String) As List(Of HtmlElement)
            Return node.Descendants(tagName.ToLower).Select(Function(n) New HtmlElement(document, n)).ToList
        End Function

        Public Sub SetAttribute(ByVal attributeName As String, ByVal value As String)
            node.SetAttributeValue(attributeName, value)
        End Sub

        ''' <summary>"Click" on an element of a form submits the form, with the clicked button's own name and value.</summary>
        Public Function InvokeMember(ByVal methodName As String) As Object
            Dim form = node.Ancestors("form").FirstOrDefault
            ' Only "click" does anything here, and on any element inside a form, even a text box,
            ' it submits that form; the real control calls whichever DOM method is named, and a
            ' click on a text box submits nothing.
            If methodName.ToLower <> "click" OrElse form Is Nothing Then Return Nothing
            Dim fields As New List(Of String)
            ' Only input elements are sent, so the values of select and textarea fields, which a
            ' browser submits, are left out.
            For Each field In form.Descendants("input")
                Dim type = field.GetAttributeValue("type", "text").ToLower
                If field.GetAttributeValue("name", "") = "" Then Continue For
                If (type = "submit" OrElse type = "image" OrElse type = "button" OrElse type = "reset") AndAlso field IsNot node Then Continue For
                If (type = "checkbox" OrElse type = "radio") AndAlso Not field.Attributes.Contains("checked") Then Continue For
                fields.Add(Uri.EscapeDataString(field.GetAttributeValue("name", "")) & "=" & Uri.EscapeDataString(WebUtility.HtmlDecode(field.GetAttributeValue("value", ""))))
            Next
            Dim action As New Uri(document.Address, WebUtility.HtmlDecode(form.GetAttributeValue("action", "")))
            If form.GetAttributeValue("method", "get").ToLower = "post" Then
                document.Browser.Load(action, String.Join("&", fields))
            Else
                document.Browser.Load(New UriBuilder(action) With {.Query = String.Join("&", fields)}.Uri, Nothing)
            End If
            Return Nothing
        End Function
    End Class
End Namespace
