Imports DALRETIX

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the main window as the program does, in a data folder of its own.
Friend Module TestApp

    Private cRoot As String = ""

    ''' <summary>
    ''' An empty ALLUSERSPROFILE for this test run. The VB runtime reads the environment once, so
    ''' the folder stays the same and is emptied for each test.
    ''' </summary>
    Friend Function NewDataRoot() As String
        If cRoot = "" Then
            cRoot = Path.Combine(Path.GetTempPath(), "dalretix_" & Guid.NewGuid().ToString("N"))
            Environment.SetEnvironmentVariable("ALLUSERSPROFILE", cRoot)
        End If
        If Directory.Exists(cRoot) Then Directory.Delete(cRoot, True)
        Directory.CreateDirectory(cRoot)
        Return cRoot
    End Function

    Friend Function NewDataRootPath() As String
        Return cRoot
    End Function

    ''' <summary>The default instance of frmMain, shown, so that its Load runs.</summary>
    Friend Function StartMainWindow(Optional ByVal lActivated As Boolean = False) As frmMain
        NewDataRoot()
        If lActivated Then WriteActivatedCustomer()
        Return ReopenMainWindow()
    End Function

    ''' <summary>A new main window on the data folder of the last one.</summary>
    Friend Function ReopenMainWindow() As frmMain
        Dim frm As frmMain = DALRETIX.My.MyProject.Forms.frmMain
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' The customer file that a successful activation leaves, written as the program writes it.
    ''' The licence stand-in never activates, so tests that need it begin here.
    ''' </summary>
    Friend Sub WriteActivatedCustomer()
        Dim c As DALRETIX.Helpers.CustomerInfo = Nothing
        c.Title = "CustomerInfo" : c.pCode = "0000" : c.pAction = "0001" : c.Provider = "Sample Software House"
        c.pUrl = "http://www.vendor.example" : c.pUrl2 = c.pUrl : c.pSupport = "support@vendor.example"
        c.pSupport2 = c.pSupport : c.pSales = "sales@vendor.example"
        c.pictn = "bCompany_N.jpg" : c.picth = "bCompany_H.jpg" : c.picti = "bCompany_I.jpg"
        c.cCode = "0000" : c.cAction = "0001"
        c.cusName = "Example Customer" : c.cusCode = "C001" : c.cusKey = "K1" : c.cusStatus = "active"
        c.cusExpire = "261231" : c.CusEmail = "it@customer.example" : c.CusEmail2 = "NA"
        c.dServer = "http://www.vendor.example/downloads" : c.dlUsr = "u" : c.dlPw = "p" : c.dSeed = "s"
        c.dcVersion = "0001" : c.dcFolder = "customers" : c.dcInfo = "customerinfo.xml" : c.dDownloads = "downloads.xml"
        c.dRss = "rss" : c.dUpdates = "updates.xml" : c.dTest = "testconnection.xml"
        Dim cSystem As String = DALRETIX.Helpers.GetDataStoragePath(DALRETIX.Helpers.cLoaderFolderPart) & "\System"
        Directory.CreateDirectory(cSystem)
        DALRETIX.Helpers.UpdateCustomerInfoFile(cSystem & "\DALRETIX_Customer.txt", c)
    End Sub

    Friend Sub CloseMainWindow()
        DALRETIX.My.MyProject.Forms.frmMain.Close()
        DALRETIX.My.MyProject.Forms.frmMain = Nothing
        Application.DoEvents()
    End Sub

    ''' <summary>The stand-in for the outside programs, as the feed-server stand-in serves it.</summary>
    Friend Function ServedProgram(ByVal cName As String) As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/feedserver/www/downloads", cName))
    End Function

    ''' <summary>The line that the stand-in program at this path logged when it ran, or Nothing.</summary>
    Friend Function LoggedRun(ByVal cProgram As String) As String
        Dim cLog As String = cProgram.Replace("\", "/") & ".log"
        For i As Integer = 1 To 50
            ' The file can exist a moment before its line is written.
            Dim cLine As String = If(File.Exists(cLog), File.ReadAllText(cLog).Trim(), "")
            If cLine <> "" Then Return cLine
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>Calls a private member of the main window, as its own handlers do.</summary>
    Friend Function CallPrivate(ByVal frm As Object, ByVal cName As String, ParamArray args() As Object) As Object
        Return frm.GetType().GetMethod(cName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Function

End Module

' Raises events on controls as a user would, and answers the program's dialogs.
Friend Module TestUser

    ''' <summary>Raises the control's Click event, so the handler joined to it runs.</summary>
    Friend Sub ClickOn(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    Friend Sub RaiseOn(ByVal ctl As Control, ByVal cEvent As String)
        GetType(Control).GetMethod("On" & cEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

End Module

''' <summary>
''' While it runs, a timer on the window's thread answers each dialog the program opens, with the
''' answer the test gave for its form, and keeps the texts of the messages shown.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly sightings As New Dictionary(Of Form, Integer)
    Private WithEvents tmr As New Timer With {.Interval = 100}

    Public ReadOnly Errors As New List(Of Exception)

    Public Sub New()
        AddHandler Application.ThreadException, AddressOf OnError
        tmr.Start()
    End Sub

    Private Sub OnError(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Errors.Add(e.Exception)
    End Sub

    ''' <summary>The answer for a form of this name; it runs once for each form shown.</summary>
    Public Sub Answer(ByVal cForm As String, ByVal a As Action(Of Form))
        answers(cForm) = a
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse handled.Contains(f) Then Continue For
            ' A form is answered from its third sighting on, once its Load has ended.
            sightings(f) = If(sightings.ContainsKey(f), sightings(f), 0) + 1
            If sightings(f) < 3 Then Continue For
            If TypeOf f Is frmMessage Then
                Dim m As frmMessage = CType(f, frmMessage)
                If Not m.btnMessageOk.Visible Then Continue For
                handled.Add(f)
                Messages.Add(m.lblMessageText.Text)
                m.BeginInvoke(New Action(Sub() m.btnMessageOk.PerformClick()))
            ElseIf answers.ContainsKey(f.Name) Then
                handled.Add(f)
                Seen.Add(f.Name)
                Dim a As Action(Of Form) = answers(f.Name)
                f.BeginInvoke(New Action(Sub() a(f)))
            ElseIf f.Modal AndAlso Not TypeOf f Is frmMain Then
                ' Any other dialog, a message box among them, is noted and closed.
                handled.Add(f)
                Seen.Add(f.GetType().Name & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf OnError
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class

' The stand-in for the vendor's feed server (stubs/feedserver): started for the server tests
' unless it already answers, and stopped after them.
Public Class FeedServer
    Implements IDisposable

    Friend Const cProxy As String = "http://127.0.0.1:8089"
    Private ReadOnly nginx As Process

    Public Sub New()
        If Not Answers() Then
            Dim cDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/feedserver"))
            nginx = Process.Start(New ProcessStartInfo("nginx", "-p " & cDir & " -c nginx.conf") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            For i As Integer = 1 To 50
                If Answers() Then Exit For
                Threading.Thread.Sleep(100)
            Next
        End If
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy(cProxy)
    End Sub

    Private Shared Function Answers() As Boolean
        Try
            Using c As New Net.Sockets.TcpClient("127.0.0.1", 8089)
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If nginx IsNot Nothing Then nginx.Kill()
    End Sub

End Class
