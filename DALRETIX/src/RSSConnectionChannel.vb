' Fetches an RSS feed when constructed and keeps only the title of its first channel. The
' constructor stores the URL, blanks Title and calls GetChannelInfo, which asks GetXMLDoc for the
' rss/channel nodes. GetXMLDoc downloads and parses the feed, applying the feed credentials and an
' optional proxy from shared settings, and returns Nothing on any failure without reporting it, so
' Title then stays empty.
Imports System
Imports System.IO
Imports System.Net
Imports System.Xml

Public Class RSSConnectionChannel

#Region "Public Properties"
    Private m_FeedURL As String
    Public Property FeedURL() As String
        Get
            Return Me.m_FeedURL
        End Get

        Set(ByVal value As String)
            m_FeedURL = value
        End Set
    End Property

    Private m_Title As String
    Public Property Title() As String
        Get
            Return Me.m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Construction blocks on a web request; Title is blanked first so it is never Nothing after a
    ''' failed fetch.
    ''' </summary>
    Public Sub New(ByVal url As String)
        FeedURL = url
        Title = ""

        Call GetChannelInfo()

    End Sub

    Private Function GetXMLDoc(ByVal node As String) As XmlNodeList
        Dim nodes As XmlNodeList = Nothing
        Dim response As WebResponse = Nothing
        Try
            Dim request As WebRequest = WebRequest.Create(Me.FeedURL)

            ' Credentials are sent only when both the username and the password are non-empty.
            If cRssUsername <> "" And cRssPassword <> "" Then
                request.Credentials = New System.Net.NetworkCredential(cRssUsername, cRssPassword)
            End If

            If lUseProxy Then
                ' A blank proxy server jumps past the proxy setup, so the request keeps its
                ' default proxy.
                If Trim(aEpInfo.pServer) = "" Then GoTo skipIt
                Dim cProxy As String = ""
                ' The port follows a colon; a joined string that Uri cannot parse throws, and the
                ' fetch ends with Nothing.
                cProxy = aEpInfo.pServer & ":" & aEpInfo.pPort
                Dim proxy1 = New WebProxy()
                Dim uri1 = New Uri(cProxy)
                proxy1.Address = uri1

                If lUseProxyDefaultCredentials Then
                    proxy1.UseDefaultCredentials = True
                Else
                    proxy1.Credentials = New NetworkCredential(aEpInfo.pLogin, aEpInfo.pPword, aEpInfo.pDomain)
                End If
                request.Proxy = proxy1
            End If
skipIt:

            response = request.GetResponse()
            Dim xmlStream As Stream = response.GetResponseStream()

            Dim xmlDoc As New XmlDocument()
            ' With no resolver, Load does not fetch external DTDs or entities the feed refers to.
            xmlDoc.XmlResolver = Nothing

            xmlDoc.Load(xmlStream)

            nodes = xmlDoc.SelectNodes(node)
        Catch ex As Exception

        Finally
            ' Runs on success and failure alike, releasing the connection.
            If response IsNot Nothing Then response.Close()
        End Try

        Return nodes
    End Function

    Private Sub GetChannelInfo()
        ' GetXMLDoc returns Nothing after any failure, and the check below treats that like an
        ' empty list.
        Dim xTitleNodes As XmlNodeList = GetXMLDoc("rss/channel")

        ' Only the first channel element is read; a feed without one leaves the title empty.
        If xTitleNodes Is Nothing OrElse xTitleNodes.Count = 0 Then Exit Sub
        Dim xTitle As XmlNode = xTitleNodes(0).SelectSingleNode("title")
        If xTitle IsNot Nothing Then Title = xTitle.InnerText
    End Sub

End Class
