' Downloads an RSS-style XML feed and turns it into objects: RSSDownloadChannel holds the values
' of the rss/channel element and RSSDownloadModules holds the values of one rss/channel/item.
' Creating a channel with a URL fetches the feed at once and fills its properties.
' GetDownloadModules fetches the feed again and builds one module object per item. Both go through
' GetXMLDoc, which applies feed credentials and proxy settings read from shared state outside
' these classes. Failures are reported through the shared error message, the log and a message box
' rather than thrown, and values left unread stay as empty strings.
Imports System.Xml

#Region "Download Channel"
''' <summary>
''' Holds the channel-level values of one feed, all filled in the constructor; a later change to
''' FeedURL only affects later GetDownloadModules calls, because GetXMLDoc reads FeedURL on each
''' call.
''' </summary>
Public Class RSSDownloadChannel

#Region "Objects channel"
    Private m_FeedURL As String
    Private m_Title As String
    Private m_Link As String
    Private m_Status As String
    Private m_Text As String
    Private m_lCode As String
    Private m_lAction As String
    Private m_lversion As String
    Private m_lText As String

    Public Property FeedURL() As String
        Get
            Return m_FeedURL
        End Get
        Set(ByVal value As String)
            m_FeedURL = value
        End Set
    End Property
    Public Property iTitle() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property
    Public Property iLink() As String
        Get
            Return m_Link
        End Get
        Set(ByVal value As String)
            m_Link = value
        End Set
    End Property
    Public Property iStatus() As String
        Get
            Return m_Status
        End Get
        Set(ByVal value As String)
            m_Status = value
        End Set
    End Property
    Public Property iText() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property
    ''' <summary>
    ''' ilCode, ilaction, ilversion and ilText receive the channel's lcode, laction, lversion and
    ''' ltext child elements, kept as raw text.
    ''' </summary>
    Public Property ilCode() As String
        Get
            Return m_lCode
        End Get
        Set(ByVal value As String)
            m_lCode = value
        End Set
    End Property
    Public Property ilaction() As String
        Get
            Return m_lAction
        End Get
        Set(ByVal value As String)
            m_lAction = value
        End Set
    End Property
    Public Property ilversion() As String
        Get
            Return m_lversion
        End Get
        Set(ByVal value As String)
            m_lversion = value
        End Set
    End Property
    Public Property ilText() As String
        Get
            Return m_lText
        End Get
        Set(ByVal value As String)
            m_lText = value
        End Set
    End Property

#End Region

#Region "Method channel"
    ''' <summary>
    ''' Every property is reset to "" before the download, so if GetChannelInfo fails part way, each
    ''' value not yet read is "" rather than Nothing. The feed is fetched synchronously here, so
    ''' construction waits on the network and can show a message box.
    ''' </summary>
    Public Sub New(ByVal url As String)
        FeedURL = url
        iTitle = ""
        iLink = ""
        iStatus = ""
        iText = ""
        ilCode = ""
        ilaction = ""
        ilversion = ""
        ilText = ""
        GetChannelInfo()
    End Sub
    ''' <summary>
    ''' Downloads FeedURL again on every call, parses it and returns the nodes matching the XPath in
    ''' node, evaluated from the document root. On any failure it records the failure and returns
    ''' Nothing, so callers must handle a Nothing result inside their own Try blocks.
    ''' </summary>
    Private Function GetXMLDoc(ByVal node As String) As XmlNodeList
        ' get multiple nodes from the rss feed according to the xpath passed in
        Dim fProxyServer As String : fProxyServer = "no"
        ' Each progress flag starts as "no" and is set to "ok" or a description once its step
        ' succeeds, so the error message shows how far the request got. For example, a connection
        ' failure in GetResponse leaves WebRequest Response and every later step at "no" while the
        ' proxy flags already read "ok".
        Dim fCreateWebRequest As String : fCreateWebRequest = "no"
        Dim fCreateProxyUri As String : fCreateProxyUri = "no"
        Dim fSetProxyCredentials As String : fSetProxyCredentials = "no"
        Dim fSetProxyRequired As String : fSetProxyRequired = "no"
        Dim fWebRequestResponse As String : fWebRequestResponse = "no"
        Dim fWebRequestStream As String : fWebRequestStream = "no"
        Dim fWebRequestCreateXML As String : fWebRequestCreateXML = "no"
        Dim fWebRequestLoadXML As String : fWebRequestLoadXML = "no"

        Dim xList As XmlNodeList = Nothing
        Dim feedResponse As System.Net.WebResponse = Nothing
        Try

            Dim feedRequest As System.Net.WebRequest = System.Net.WebRequest.Create(FeedURL)
            ' Feed credentials are attached only when both user name and password are non-empty.
            ' This flag becomes "ok" only in that case, so "no" in the log can simply mean no
            ' credentials were set.
            If (cRssUsername <> "" And cRssPassword <> "") Then
                feedRequest.Credentials = New System.Net.NetworkCredential(cRssUsername, cRssPassword)
                fCreateWebRequest = "ok"
            End If
            ' A proxy is set only when proxy use is switched on and a non-blank server is stored;
            ' otherwise the request keeps the default proxy behaviour of the platform.
            If lUseProxy Then
                If Trim(aEpInfo.pServer) <> "" Then
                    ' The address is built as server:port and parsed as a Uri, so the stored
                    ' server must form a valid absolute URI once the port is appended; otherwise
                    ' the Uri constructor throws into the Catch below.
                    fProxyServer = aEpInfo.pServer & ":" & aEpInfo.pPort
                    Dim feedProxy As New System.Net.WebProxy()
                    Dim feedURI As Uri = New Uri(fProxyServer)
                    feedProxy.Address = feedURI
                    fCreateProxyUri = "ok"
                    ' The proxy receives either the current Windows user's credentials or an
                    ' explicit login, password and domain. The text kept for the log shows the
                    ' password only as ****.
                    If lUseProxyDefaultCredentials Then
                        feedProxy.UseDefaultCredentials = True
                        fSetProxyCredentials = "default"
                    Else
                        feedProxy.Credentials = New System.Net.NetworkCredential(aEpInfo.pLogin, aEpInfo.pPword, aEpInfo.pDomain)
                        fSetProxyCredentials = "[" & aEpInfo.pLogin & "] [****] [" & aEpInfo.pDomain & "]"
                    End If
                    feedRequest.Proxy = feedProxy
                    fSetProxyRequired = "ok"
                End If
            End If

            ' GetResponse performs the actual network call and throws on connection or HTTP
            ' errors, which land in the Catch below.
            feedResponse = feedRequest.GetResponse()
            fWebRequestResponse = "ok"
            Dim xmlStream As System.IO.Stream = feedResponse.GetResponseStream()
            fWebRequestStream = "ok"
            Dim xmlDoc As New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities referenced by the
            ' feed.
            xmlDoc.XmlResolver = Nothing
            fWebRequestCreateXML = "ok"
            xmlDoc.Load(xmlStream)
            fWebRequestLoadXML = "ok"
            ' Nodes are selected before Finally closes the response. They belong to the in-memory
            ' document, so they stay usable after the stream is closed.
            xList = xmlDoc.SelectNodes(node)
        Catch ex As Exception
            ' The message is rebuilt from scratch, written to the log and shown to the user. The
            ' exception is not rethrown, so xList stays Nothing.
            cErrorMsg = ""
            cErrorMsg &= "EError GetXMLDoc DownloadChannel..." & vbCrLf
            cErrorMsg &= "Use Proxy : " & lUseProxy.ToString & vbCrLf
            cErrorMsg &= "Proxy Address : " & fProxyServer & vbCrLf
            cErrorMsg &= "Create WebRequest : " & fCreateWebRequest & vbCrLf
            cErrorMsg &= "Proxy Uri : " & fCreateProxyUri & vbCrLf
            cErrorMsg &= "Proxy Credentials : " & fSetProxyCredentials & vbCrLf
            cErrorMsg &= "Proxy Request : " & fSetProxyRequired & vbCrLf

            cErrorMsg &= "WebRequest Response : " & fWebRequestResponse & vbCrLf
            cErrorMsg &= "WebRequest Stream : " & fWebRequestStream & vbCrLf
            cErrorMsg &= "WebRequest CreateXML : " & fWebRequestCreateXML & vbCrLf
            cErrorMsg &= "WebRequest LoadXML : " & fWebRequestLoadXML & vbCrLf
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        Finally
            ' Closing the response also releases its stream, on both the success path and the
            ' failure path.
            If feedResponse IsNot Nothing Then feedResponse.Close()
        End Try
        Return xList
    End Function
    Private Sub GetChannelInfo()
        ' get the channel title, link, description, etcthe file xml-channel
        Try

            ' get all the title nodes that are under the rss/channel path (there should only be 1 - it's just an easier way to get it)
            Dim chNodes As XmlNodeList = GetXMLDoc("rss/channel")
            ' Only the first rss/channel element is read. If GetXMLDoc returned Nothing, no
            ' channel matched, or a child element is missing, the exception is caught below.
            ' Properties assigned before the failure keep their values and the rest stay "". For
            ' example, a feed with title and link but no status element sets iTitle and iLink and
            ' leaves iStatus through ilText empty.
            iTitle = chNodes(0).SelectSingleNode("title").InnerText
            iLink = chNodes(0).SelectSingleNode("link").InnerText
            iStatus = chNodes(0).SelectSingleNode("status").InnerText
            iText = chNodes(0).SelectSingleNode("text").InnerText
            ilCode = chNodes(0).SelectSingleNode("lcode").InnerText
            ilaction = chNodes(0).SelectSingleNode("laction").InnerText
            ilversion = chNodes(0).SelectSingleNode("lversion").InnerText
            ilText = chNodes(0).SelectSingleNode("ltext").InnerText
        Catch ex As Exception
            cErrorMsg = "EError GetChannelInfo DownloadChannel..."
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the feed again and builds one RSSDownloadModules per rss/channel/item, in document
    ''' order. The result is always a list, never Nothing.
    ''' </summary>
    Public Function GetDownloadModules() As ArrayList
        ' get the modules that can be downloaded
        Dim modules As New ArrayList
        Try
            ' If the download failed, msgNodes is Nothing and the For Each throws at once, so an
            ' empty list is returned.
            Dim msgNodes As XmlNodeList = GetXMLDoc("rss/channel/item")
            For Each msgNode As XmlNode In msgNodes
                Dim rssMsg As New RSSDownloadModules
                With rssMsg
                    ' Each item must contain all 22 child elements read here. SelectSingleNode
                    ' returns Nothing for a missing one, and reading InnerText then throws.
                    ' Because the Try wraps the whole loop, the returned list keeps the modules
                    ' built before the bad item and drops that item and all items after it.
                    .iModule = msgNode.SelectSingleNode("module").InnerText
                    ' Dates and order values are stored as raw text; nothing here parses or
                    ' validates them.
                    .iPubDate = msgNode.SelectSingleNode("pubdate").InnerText

                    .iaStatus = msgNode.SelectSingleNode("astatus").InnerText
                    .iOrder = msgNode.SelectSingleNode("order").InnerText
                    .iMenu = msgNode.SelectSingleNode("menu").InnerText
                    .iFolder = msgNode.SelectSingleNode("folder").InnerText
                    .iApp = msgNode.SelectSingleNode("_app").InnerText
                    .iExe = msgNode.SelectSingleNode("_exe").InnerText
                    .iLic = msgNode.SelectSingleNode("_lic").InnerText
                    .iDba = msgNode.SelectSingleNode("_dba").InnerText
                    .iPdf = msgNode.SelectSingleNode("_pdf").InnerText
                    .iMnu = msgNode.SelectSingleNode("_mnu").InnerText
                    .iTip = msgNode.SelectSingleNode("_tip").InnerText
                    .iTxt = msgNode.SelectSingleNode("_txt").InnerText
                    .iP01 = msgNode.SelectSingleNode("_p01").InnerText
                    .iP02 = msgNode.SelectSingleNode("_p02").InnerText
                    .iP03 = msgNode.SelectSingleNode("_p03").InnerText
                    .iTg1 = msgNode.SelectSingleNode("_tg1").InnerText
                    .iTg2 = msgNode.SelectSingleNode("_tg2").InnerText
                    .iTg3 = msgNode.SelectSingleNode("_tg3").InnerText
                    .iTg4 = msgNode.SelectSingleNode("_tg4").InnerText
                    .iTg5 = msgNode.SelectSingleNode("_tg5").InnerText
                End With
                modules.Add(rssMsg)
            Next
        Catch ex As Exception
            cErrorMsg = "EError GetDownloadModules DownloadChannel..."
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        End Try
        Return modules
    End Function

#End Region

End Class
#End Region

#Region "Downloadmodules"
''' <summary>
''' Plain holder for the text of one feed item, each value kept as the raw InnerText string.
''' </summary>
Public Class RSSDownloadModules

#Region "Objects modules"
    Private m_module As String
    Private m_pubdate As String

    Private m_astatus As String
    Private m_order As String
    Private m_menu As String
    Private m_folder As String
    Private m_app As String
    Private m_exe As String
    Private m_lic As String
    Private m_dba As String
    Private m_pdf As String
    Private m_mnu As String
    Private m_tip As String
    Private m_txt As String
    Private m_p01 As String
    Private m_p02 As String
    Private m_p03 As String
    Private m_tg1 As String
    Private m_tg2 As String
    Private m_tg3 As String
    Private m_tg4 As String
    Private m_tg5 As String

    Public Property iModule() As String
        Get
            Return m_module
        End Get
        Set(ByVal value As String)
            m_module = value
        End Set
    End Property
    Public Property iPubDate() As String
        Get
            Return m_pubdate
        End Get
        Set(ByVal value As String)
            m_pubdate = value
        End Set
    End Property
    Public Property iaStatus() As String
        Get
            Return m_astatus
        End Get
        Set(ByVal value As String)
            m_astatus = value
        End Set
    End Property
    Public Property iOrder() As String
        Get
            Return m_order
        End Get
        Set(ByVal value As String)
            m_order = value
        End Set
    End Property
    Public Property iMenu() As String
        Get
            Return m_menu
        End Get
        Set(ByVal value As String)
            m_menu = value
        End Set
    End Property
    Public Property iFolder() As String
        Get
            Return m_folder
        End Get
        Set(ByVal value As String)
            m_folder = value
        End Set
    End Property
    Public Property iApp() As String
        Get
            Return m_app
        End Get
        Set(ByVal value As String)
            m_app = value
        End Set
    End Property
    Public Property iExe() As String
        Get
            Return m_exe
        End Get
        Set(ByVal value As String)
            m_exe = value
        End Set
    End Property
    Public Property iLic() As String
        Get
            Return m_lic
        End Get
        Set(ByVal value As String)
            m_lic = value
        End Set
    End Property
    Public Property iDba() As String
        Get
            Return m_dba
        End Get
        Set(ByVal value As String)
            m_dba = value
        End Set
    End Property
    Public Property iPdf() As String
        Get
            Return m_pdf
        End Get
        Set(ByVal value As String)
            m_pdf = value
        End Set
    End Property
    Public Property iMnu() As String
        Get
            Return m_mnu
        End Get
        Set(ByVal value As String)
            m_mnu = value
        End Set
    End Property
    Public Property iTip() As String
        Get
            Return m_tip
        End Get
        Set(ByVal value As String)
            m_tip = value
        End Set
    End Property
    Public Property iTxt() As String
        Get
            Return m_txt
        End Get
        Set(ByVal value As String)
            m_txt = value
        End Set
    End Property
    Public Property iP01() As String
        Get
            Return m_p01
        End Get
        Set(ByVal value As String)
            m_p01 = value
        End Set
    End Property
    Public Property iP02() As String
        Get
            Return m_p02
        End Get
        Set(ByVal value As String)
            m_p02 = value
        End Set
    End Property
    Public Property iP03() As String
        Get
            Return m_p03
        End Get
        Set(ByVal value As String)
            m_p03 = value
        End Set
    End Property
    Public Property iTg1() As String
        Get
            Return m_tg1
        End Get
        Set(ByVal value As String)
            m_tg1 = value
        End Set
    End Property
    Public Property iTg2() As String
        Get
            Return m_tg2
        End Get
        Set(ByVal value As String)
            m_tg2 = value
        End Set
    End Property
    Public Property iTg3() As String
        Get
            Return m_tg3
        End Get
        Set(ByVal value As String)
            m_tg3 = value
        End Set
    End Property
    Public Property iTg4() As String
        Get
            Return m_tg4
        End Get
        Set(ByVal value As String)
            m_tg4 = value
        End Set
    End Property
    Public Property iTg5() As String
        Get
            Return m_tg5
        End Get
        Set(ByVal value As String)
            m_tg5 = value
        End Set
    End Property
#End Region

#Region "Method modules"
    ''' <summary>
    ''' Starts every property at "", so an object built outside GetDownloadModules never exposes
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        iModule = ""
        iPubDate = ""
        iaStatus = ""
        iOrder = ""
        iMenu = ""
        iFolder = ""
        iApp = ""
        iExe = ""
        iLic = ""
        iDba = ""
        iPdf = ""
        iMnu = ""
        iTip = ""
        iTxt = ""
        iP01 = ""
        iP02 = ""
        iP03 = ""
        iTg1 = ""
        iTg2 = ""
        iTg3 = ""
        iTg4 = ""
        iTg5 = ""

    End Sub

#End Region

End Class
#End Region
