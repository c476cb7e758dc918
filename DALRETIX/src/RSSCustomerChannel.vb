' Downloads a customer RSS feed, exposes its first channel's fields as string properties and lists
' the feed's items as module records. The constructor blanks every property but FeedURL, then
' GetChannelInfo requests rss/channel through GetXMLDoc and copies one child element per property
' in a fixed order. GetCustomerModules fetches the feed again through GetXMLDoc and builds one
' RSSCustModules per item. Each request gets the same credential and proxy settings. Failures are
' logged through DalretixLog and shown with MsgBox rather than thrown, so callers get empty
' strings, partly filled properties or a shorter list instead of an exception.
Imports System.Xml
Imports System.Net
Imports System.IO

Public Class RSSCustomerChannel

#Region "Public Properties"
    ''' <summary>
    ''' FeedURL is the address each GetXMLDoc call requests; the channel properties are read once in
    ''' the constructor, so changing it later affects only GetCustomerModules.
    ''' </summary>
    Private m_FeedURL As String
    Public Property FeedURL() As String
        Get
            Return Me.m_FeedURL
        End Get

        Set(ByVal value As String)
            m_FeedURL = value
        End Set
    End Property

    ''' <summary>
    ''' Each property from Title onward is filled by GetChannelInfo from the first channel's child
    ''' element whose name is the property name in lower case, such as PictN from pictn.
    ''' </summary>
    Private m_Title As String
    Public Property Title() As String
        Get
            Return Me.m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

    Private m_pCode As String
    Public Property pCode() As String
        Get
            Return Me.m_pCode
        End Get
        Set(ByVal value As String)
            m_pCode = value
        End Set
    End Property

    Private m_pAction As String
    Public Property pAction() As String
        Get
            Return Me.m_pAction
        End Get
        Set(ByVal value As String)
            m_pAction = value
        End Set
    End Property

    Private m_Provider As String
    Public Property Provider() As String
        Get
            Return Me.m_Provider
        End Get
        Set(ByVal value As String)
            m_Provider = value
        End Set
    End Property

    Private m_pUrl As String
    Public Property pUrl() As String
        Get
            Return Me.m_pUrl
        End Get
        Set(ByVal value As String)
            m_pUrl = value
        End Set
    End Property

    Private m_pUrl2 As String
    Public Property pUrl2() As String
        Get
            Return Me.m_pUrl2
        End Get
        Set(ByVal value As String)
            m_pUrl2 = value
        End Set
    End Property

    Private m_pSupport As String
    Public Property pSupport() As String
        Get
            Return Me.m_pSupport
        End Get
        Set(ByVal value As String)
            m_pSupport = value
        End Set
    End Property


    Private m_pSupport2 As String
    Public Property pSupport2() As String
        Get
            Return Me.m_pSupport2
        End Get
        Set(ByVal value As String)
            m_pSupport2 = value
        End Set
    End Property

    Private m_pSales As String
    Public Property pSales() As String
        Get
            Return Me.m_pSales
        End Get
        Set(ByVal value As String)
            m_pSales = value
        End Set
    End Property


    Private m_pictn As String
    Public Property PictN() As String
        Get
            Return Me.m_pictn
        End Get
        Set(ByVal value As String)
            m_pictn = value
        End Set
    End Property

    Private m_picth As String
    Public Property PictH() As String
        Get
            Return Me.m_picth
        End Get
        Set(ByVal value As String)
            m_picth = value
        End Set
    End Property

    Private m_picti As String
    Public Property PictI() As String
        Get
            Return Me.m_picti
        End Get
        Set(ByVal value As String)
            m_picti = value
        End Set
    End Property

    Private m_cCode As String
    Public Property cCode() As String
        Get
            Return Me.m_cCode
        End Get
        Set(ByVal value As String)
            m_cCode = value
        End Set
    End Property

    Private m_cAction As String
    Public Property cAction() As String
        Get
            Return Me.m_cAction
        End Get
        Set(ByVal value As String)
            m_cAction = value
        End Set
    End Property

    Private m_CusName As String
    Public Property CusName() As String
        Get
            Return Me.m_CusName
        End Get
        Set(ByVal value As String)
            m_CusName = value
        End Set
    End Property

    Private m_CusCode As String
    Public Property CusCode() As String
        Get
            Return Me.m_CusCode
        End Get
        Set(ByVal value As String)
            m_CusCode = value
        End Set
    End Property

    Private m_CusKey As String
    Public Property CusKey() As String
        Get
            Return Me.m_CusKey
        End Get
        Set(ByVal value As String)
            m_CusKey = value
        End Set
    End Property

    Private m_CusStatus As String
    Public Property CusStatus() As String
        Get
            Return Me.m_CusStatus
        End Get
        Set(ByVal value As String)
            m_CusStatus = value
        End Set
    End Property

    Private m_CusExpire As String
    Public Property CusExpire() As String
        Get
            Return Me.m_CusExpire
        End Get
        Set(ByVal value As String)
            m_CusExpire = value
        End Set
    End Property

    Private m_CusEmail As String
    Public Property CusEmail() As String
        Get
            Return Me.m_CusEmail
        End Get
        Set(ByVal value As String)
            m_CusEmail = value
        End Set
    End Property

    Private m_CusEmail2 As String
    Public Property CusEmail2() As String
        Get
            Return Me.m_CusEmail2
        End Get
        Set(ByVal value As String)
            m_CusEmail2 = value
        End Set
    End Property

    Private m_dServer As String
    Public Property dServer() As String
        Get
            Return Me.m_dServer
        End Get
        Set(ByVal value As String)
            m_dServer = value
        End Set
    End Property

    Private m_dlUsr As String
    Public Property dlUsr() As String
        Get
            Return Me.m_dlUsr
        End Get
        Set(ByVal value As String)
            m_dlUsr = value
        End Set
    End Property

    Private m_dlPw As String
    Public Property dlPw() As String
        Get
            Return Me.m_dlPw
        End Get
        Set(ByVal value As String)
            m_dlPw = value
        End Set
    End Property

    Private m_dSeed As String
    Public Property dSeed() As String
        Get
            Return Me.m_dSeed
        End Get
        Set(ByVal value As String)
            m_dSeed = value
        End Set
    End Property

    Private m_dcVersion As String
    Public Property dcVersion() As String
        Get
            Return Me.m_dcVersion
        End Get
        Set(ByVal value As String)
            m_dcVersion = value
        End Set
    End Property

    Private m_dcFolder As String
    Public Property dcFolder() As String
        Get
            Return Me.m_dcFolder
        End Get
        Set(ByVal value As String)
            m_dcFolder = value
        End Set
    End Property

    Private m_dcInfo As String
    Public Property dcInfo() As String
        Get
            Return Me.m_dcInfo
        End Get
        Set(ByVal value As String)
            m_dcInfo = value
        End Set
    End Property

    Private m_dDownloads As String
    Public Property dDownloads() As String
        Get
            Return Me.m_dDownloads
        End Get
        Set(ByVal value As String)
            m_dDownloads = value
        End Set
    End Property

    Private m_dRss As String
    Public Property dRss() As String
        Get
            Return Me.m_dRss
        End Get
        Set(ByVal value As String)
            m_dRss = value
        End Set
    End Property

    Private m_dUpdates As String
    Public Property dUpdates() As String
        Get
            Return Me.m_dUpdates
        End Get
        Set(ByVal value As String)
            m_dUpdates = value
        End Set
    End Property

    Private m_dTest As String
    Public Property dTest() As String
        Get
            Return Me.m_dTest
        End Get
        Set(ByVal value As String)
            m_dTest = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The blanking must come before GetChannelInfo so that any property its sequence does not
    ''' reach is an empty string rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal url As String)
        FeedURL = url
        Title = ""
        pCode = ""
        pAction = ""
        Provider = ""
        pUrl = ""
        pUrl2 = ""
        pSupport = ""
        pSupport2 = ""
        pSales = ""
        PictN = ""
        PictH = ""
        PictI = ""
        cCode = ""
        cAction = ""
        CusName = ""
        CusCode = ""
        CusKey = ""
        CusStatus = ""
        CusExpire = ""
        CusEmail = ""
        CusEmail2 = ""
        dServer = ""
        dlUsr = ""
        dlPw = ""
        dSeed = ""
        dcVersion = ""
        dcFolder = ""
        dcInfo = ""
        dDownloads = ""
        dRss = ""
        dUpdates = ""
        dTest = ""

        ' Construction therefore blocks on a web request and may show message boxes before the
        ' object is returned.
        Call GetChannelInfo()

    End Sub

    ''' <summary>
    ''' Returns the nodes matching the XPath in node, or Nothing after any failure. Each failure is
    ''' stored in cErrorMsg, passed to DalretixLog and shown in a message box.
    ''' </summary>
    Private Function GetXMLDoc(ByVal node As String) As XmlNodeList
        Dim nodes As XmlNodeList = Nothing
        Try
            Dim request As WebRequest = WebRequest.Create(Me.FeedURL)

            ' Either credential left blank sends the request without credentials.
            If cRssUsername <> "" And cRssPassword <> "" Then
                request.Credentials = New System.Net.NetworkCredential(cRssUsername, cRssPassword)
            End If

            If lUseProxy Then
                ' A blank proxy server skips the rest of the proxy block, so the request keeps its
                ' default proxy.
                If Trim(aEpInfo.pServer) = "" Then GoTo skipIt
                Dim cProxy As String = ""
                ' The port follows a colon; if the joined string is not a valid Uri, the Uri
                ' constructor throws and the outer handler reports message 2.
                cProxy = aEpInfo.pServer & ":" & aEpInfo.pPort
                Dim proxy1 = New WebProxy()
                Dim uri1 = New Uri(cProxy)
                proxy1.Address = uri1
                ' The proxy gets either the process's default credentials or the stored login,
                ' password and domain, never both.
                If lUseProxyDefaultCredentials Then
                    proxy1.UseDefaultCredentials = True
                Else
                    proxy1.Credentials = New NetworkCredential(aEpInfo.pLogin, aEpInfo.pPword, aEpInfo.pDomain)
                End If
                request.Proxy = proxy1
            End If

skipIt:
            ' Declared here so the inner Finally can close the response whether reading succeeds
            ' or fails.
            Dim response As WebResponse = Nothing
            Try
                ' Failures from here on, such as network errors, non-success HTTP statuses or
                ' malformed XML, are reported as message 1.
                response = request.GetResponse()
                Dim xmlStream As Stream = response.GetResponseStream()

                Dim xmlDoc As New XmlDocument()
                ' Clearing the resolver stops Load from fetching external DTDs or entities the
                ' feed refers to.
                xmlDoc.XmlResolver = Nothing

                xmlDoc.Load(xmlStream)

                ' SelectNodes gives an empty list, not Nothing, when the path matches nothing, so
                ' a successful fetch can still yield zero nodes.
                nodes = xmlDoc.SelectNodes(node)

            Catch ex As Exception
                ' Message 1 covers the download and parse; the same text is logged and shown.
                cErrorMsg = "EError GetXMLDoc Customer Channel 1"
                DalretixLog(cErrorMsg)
                MsgBox(cErrorMsg)
            Finally
                If response IsNot Nothing Then response.Close()
            End Try

        Catch ex As Exception
            ' Message 2 covers request creation and proxy setup, such as an unsupported URL scheme
            ' or a bad proxy Uri.
            cErrorMsg = "EError GetXMLDoc Customer Channel 2"
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        End Try

        ' nodes is still Nothing whenever either handler ran.
        Return nodes
    End Function

    ''' <summary>
    ''' Reads the first rss/channel element, one SelectSingleNode per property in the order written.
    ''' </summary>
    Private Sub GetChannelInfo()
        Try
            ' A Nothing or empty result makes the first line below throw, so after a failed fetch
            ' the user sees GetXMLDoc's message and then this method's message.
            Dim xTitleNodes As XmlNodeList = GetXMLDoc("rss/channel")

            ' A missing element makes SelectSingleNode return Nothing and InnerText throw, ending
            ' the sequence: if psupport2 is absent, Title through pSupport keep their feed values
            ' and pSupport2 onward stay empty.
            Title = xTitleNodes(0).SelectSingleNode("title").InnerText
            pCode = xTitleNodes(0).SelectSingleNode("pcode").InnerText
            pAction = xTitleNodes(0).SelectSingleNode("paction").InnerText
            Provider = xTitleNodes(0).SelectSingleNode("provider").InnerText
            pUrl = xTitleNodes(0).SelectSingleNode("purl").InnerText
            pUrl2 = xTitleNodes(0).SelectSingleNode("purl2").InnerText
            pSupport = xTitleNodes(0).SelectSingleNode("psupport").InnerText
            pSupport2 = xTitleNodes(0).SelectSingleNode("psupport2").InnerText
            pSales = xTitleNodes(0).SelectSingleNode("psales").InnerText
            PictN = xTitleNodes(0).SelectSingleNode("pictn").InnerText
            PictH = xTitleNodes(0).SelectSingleNode("picth").InnerText
            PictI = xTitleNodes(0).SelectSingleNode("picti").InnerText

            ' The c and Cus group follows, so a missing element in the group above leaves all of
            ' these empty.
            cCode = xTitleNodes(0).SelectSingleNode("ccode").InnerText
            cAction = xTitleNodes(0).SelectSingleNode("caction").InnerText
            CusName = xTitleNodes(0).SelectSingleNode("cusname").InnerText
            CusCode = xTitleNodes(0).SelectSingleNode("cuscode").InnerText
            CusKey = xTitleNodes(0).SelectSingleNode("cuskey").InnerText
            CusStatus = xTitleNodes(0).SelectSingleNode("cusstatus").InnerText
            CusExpire = xTitleNodes(0).SelectSingleNode("cusexpire").InnerText
            CusEmail = xTitleNodes(0).SelectSingleNode("cusemail").InnerText
            CusEmail2 = xTitleNodes(0).SelectSingleNode("cusemail2").InnerText

            ' The d group is read last and is empty whenever any earlier element is missing.
            dServer = xTitleNodes(0).SelectSingleNode("dserver").InnerText
            dlUsr = xTitleNodes(0).SelectSingleNode("dlusr").InnerText
            dlPw = xTitleNodes(0).SelectSingleNode("dlpw").InnerText
            dSeed = xTitleNodes(0).SelectSingleNode("dseed").InnerText
            dcVersion = xTitleNodes(0).SelectSingleNode("dcversion").InnerText
            dcFolder = xTitleNodes(0).SelectSingleNode("dcfolder").InnerText
            dcInfo = xTitleNodes(0).SelectSingleNode("dcinfo").InnerText
            dDownloads = xTitleNodes(0).SelectSingleNode("ddownloads").InnerText
            dRss = xTitleNodes(0).SelectSingleNode("drss").InnerText
            dUpdates = xTitleNodes(0).SelectSingleNode("dupdates").InnerText
            dTest = xTitleNodes(0).SelectSingleNode("dtest").InnerText
        Catch ex As Exception
            ' Reached for a failed fetch as well as for a missing element; the text does not say
            ' which.
            cErrorMsg = "EError GetChannelInfo Customer Channel"
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one RSSCustModules per item under the channel, in document order, each filled from
    ''' thirteen child elements; the list is never Nothing.
    ''' </summary>
    Public Function GetCustomerModules() As ArrayList
        Dim tList As New ArrayList
        Dim tNode As XmlNode
        Try
            ' A new request, separate from the constructor's, so the feed may have changed since
            ' the channel properties were read.
            Dim oNodes As XmlNodeList = GetXMLDoc("rss/channel/item")
            ' If GetXMLDoc returned Nothing, For Each throws here and the empty list is returned
            ' after the error message.
            For Each tNode In oNodes
                Dim oModule1 As New RSSCustModules
                ' Each item must carry all thirteen elements, and the first missing one ends the
                ' loop: with three items where the second lacks size, the list comes back holding
                ' only the first item.
                oModule1.iModule = tNode.SelectSingleNode("module").InnerText
                oModule1.iStatus = tNode.SelectSingleNode("status").InnerText
                oModule1.iPubDate = tNode.SelectSingleNode("pubdate").InnerText
                oModule1.iMenu = tNode.SelectSingleNode("menu").InnerText
                oModule1.iModType = tNode.SelectSingleNode("modtype").InnerText
                oModule1.iVersion = tNode.SelectSingleNode("version").InnerText
                oModule1.iAction = tNode.SelectSingleNode("action").InnerText
                oModule1.iDisplay = tNode.SelectSingleNode("display").InnerText
                oModule1.iInstall = tNode.SelectSingleNode("install").InnerText
                oModule1.iRequired = tNode.SelectSingleNode("required").InnerText
                oModule1.iSize = tNode.SelectSingleNode("size").InnerText
                oModule1.iValue = tNode.SelectSingleNode("value").InnerText
                oModule1.iFolder = tNode.SelectSingleNode("folder").InnerText
                ' A module is added only after all its fields are read, so the list never holds a
                ' partly filled entry.
                tList.Add(oModule1)
            Next
        Catch ex As Exception
            cErrorMsg = "EError GetCustomerModules Customer Channel"
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        End Try
        ' Returned even after an error, holding the items read before the failure.
        Return tList
    End Function

End Class
