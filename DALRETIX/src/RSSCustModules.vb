''' <summary>
''' Holds one item element of the customer feed and is filled by
''' RSSCustomerChannel.GetCustomerModules. Every value is the element's raw text, and nothing is
''' parsed or validated, so sizes, versions and dates compare as strings.
''' </summary>
Public Class RSSCustModules

#Region "Public Properties"
    ''' <summary>
    ''' Holds the InnerText of the item's module element, which joins all descendant text, so any
    ''' markup nested inside that element is dropped.
    ''' </summary>
    Private m_module As String
    Public Property iModule() As String
        Get
            Return Me.m_module
        End Get

        Set(ByVal value As String)
            ' The setter has no guard, so assigning Nothing here undoes the "" default set by the
            ' constructor, and later reads return Nothing.
            m_module = value
        End Set
    End Property

    Private m_status As String
    Public Property iStatus() As String
        Get
            Return Me.m_status
        End Get

        Set(ByVal value As String)
            m_status = value
        End Set
    End Property

    Private m_pubdate As String
    Public Property iPubDate() As String
        Get
            Return Me.m_pubdate
        End Get

        Set(ByVal value As String)
            m_pubdate = value
        End Set
    End Property

    Private m_menu As String
    Public Property iMenu() As String
        Get
            Return Me.m_menu
        End Get
        Set(ByVal value As String)
            m_menu = value
        End Set
    End Property

    ''' <summary>
    ''' Each property is filled from the item child element whose name is the property name in lower
    ''' case without the leading i, so iModType comes from modtype and iPubDate from pubdate.
    ''' </summary>
    Private m_modtype As String
    Public Property iModType() As String
        Get
            Return Me.m_modtype
        End Get
        Set(ByVal value As String)
            m_modtype = value
        End Set
    End Property

    ''' <summary>
    ''' As text, "10" sorts before "9", so parse the parts before comparing versions.
    ''' </summary>
    Private m_version As String
    Public Property iVersion() As String
        Get
            Return Me.m_version
        End Get
        Set(ByVal value As String)
            m_version = value
        End Set
    End Property

    Private m_action As String
    Public Property iAction() As String
        Get
            Return Me.m_action
        End Get
        Set(ByVal value As String)
            m_action = value
        End Set
    End Property

    Private m_display As String
    Public Property iDisplay() As String
        Get
            Return Me.m_display
        End Get
        Set(ByVal value As String)
            m_display = value
        End Set
    End Property

    Private m_install As String
    Public Property iInstall() As String
        Get
            Return Me.m_install
        End Get
        Set(ByVal value As String)
            m_install = value
        End Set
    End Property

    ''' <summary>
    ''' This element is read like the other twelve. Its text is stored as given, with no conversion
    ''' to Boolean.
    ''' </summary>
    Private m_required As String
    Public Property iRequired() As String
        Get
            Return Me.m_required
        End Get
        Set(ByVal value As String)
            m_required = value
        End Set
    End Property

    ''' <summary>
    ''' Comparing sizes as text goes wrong, because ordinal order puts "1200" before "900" since '1'
    ''' is less than '9'. Convert both values to numbers before comparing.
    ''' </summary>
    Private m_size As String
    Public Property iSize() As String
        Get
            Return Me.m_size
        End Get
        Set(ByVal value As String)
            m_size = value
        End Set
    End Property

    Private m_value As String
    Public Property iValue() As String
        Get
            Return Me.m_value
        End Get
        Set(ByVal value As String)
            m_value = value
        End Set
    End Property

    ''' <summary>
    ''' The folder text is stored unchecked, with no path normalisation or existence test.
    ''' </summary>
    Private m_folder As String
    Public Property iFolder() As String
        Get
            Return Me.m_folder
        End Get
        Set(ByVal value As String)
            m_folder = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' All properties start as "" so a fresh instance never returns Nothing. GetCustomerModules
    ''' overwrites every one of them.
    ''' </summary>
    Public Sub New()
        ' GetCustomerModules adds an item only after all thirteen assignments succeed, so these
        ' defaults are seen only by instances used outside that method.
        iModule = ""
        iStatus = ""
        iPubDate = ""
        iMenu = ""
        iModType = ""
        iVersion = ""
        iAction = ""
        iDisplay = ""
        iInstall = ""
        iRequired = ""
        iSize = ""
        iValue = ""
        iFolder = ""

    End Sub
End Class
