Imports System.IO
Imports System.Reflection

Public Class frmActivation

    ''' <summary>
    ''' Looks up a resource embedded in the running assembly by its full manifest name, which
    ''' callers build as the "DALRETIX." prefix plus a file name. GetManifestResourceStream returns
    ''' Nothing when no resource has that name.
    ''' </summary>
    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function


#Region "Events"
    ''' <summary>
    ''' Disposing on close releases the form and the bitmaps it holds, so the form cannot be shown
    ''' again after it closes.
    ''' </summary>
    Private Sub frmActivation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' KeyPreview lets form-level key handlers see keystrokes before the focused control does. Each
    ''' image is taken from a file in the data folder's system subfolder when one exists there, and
    ''' from the embedded copy otherwise.
    ''' </summary>
    Private Sub frmActivation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True

        ' ------ GUI parts --------START -----------------------

        If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis) Then
            Me.BackgroundImage = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis2)
        Else
            Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis))
        End If

        ' If a file of the same name sits in the system folder, it overrides the embedded icon.
        If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkicon) Then
            pActivationIcon.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkicon)
        Else
            pActivationIcon.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkicon))
        End If

        ' All three status lamps start grey, meaning not yet checked.
        pbInternet1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_grey001.jpg"))
        pbCusInfo1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_grey001.jpg"))
        pbActivation1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_grey001.jpg"))

        ' ------ GUI parts --------END -------------------------

        txtCusName.Text = aECusInfo.eCusName
        txtCusCode.Text = aECusInfo.eCusCode
        txtCusKey.Text = aECusInfo.eCusKey
        txtCusEmail.Text = aECusInfo.eCusEmail
        txtCusEmail2.Text = aECusInfo.eCusEmail2


    End Sub

    ''' <summary>
    ''' Runs the activation check as three stages: server connection, customer info URL and data,
    ''' then the match with what the user typed. Each stage turns its lamp green or red. The first
    ''' failure jumps to NotOk, which leaves the OK button disabled.
    ''' </summary>
    Private Sub btnActChk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnActChk.Click

        Me.Cursor = Cursors.WaitCursor

        Dim lZipCustomerInfo As Boolean = False
        Dim lUpdateCusInfo As Boolean = True
        Dim _ExpireYear As String = ""
        Dim _ExpireMonth As String = ""
        Dim _ExpireDay As String = ""

        ' Inputs and buttons are locked for the whole check so the fields cannot change while they
        ' are compared against server data.
        btnActChk.Enabled = False
        btnActChk.Refresh()
        btnCaspolSetUp.Enabled = False
        btnCaspolSetUp.Refresh()
        btnActOk.Enabled = False
        btnActCancel.Enabled = False

        pbInternet1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_grey001.jpg"))
        pbInternet1.Refresh()
        pbCusInfo1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_grey001.jpg"))
        pbCusInfo1.Refresh()
        pbActivation1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_grey001.jpg"))
        pbActivation1.Refresh()

        txtCusName.Enabled = False
        txtCusName.Refresh()
        txtCusCode.Enabled = False
        txtCusCode.Refresh()
        txtCusKey.Enabled = False
        txtCusKey.Refresh()
        txtCusEmail.Enabled = False
        txtCusEmail.Refresh()
        txtCusEmail2.Enabled = False
        txtCusEmail2.Refresh()

        lblExpireDate.Text = ""

        ' DoEvents lets the disabled controls and grey lamps repaint before the network calls
        ' below block the UI thread.
        Application.DoEvents() 'just to visualize button click


        ' Check Server (Internet) connection -----------------

        lServerConnection = TestServerConnection()

        If lServerConnection Then
            pbInternet1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_green001.jpg"))
        Else
            pbInternet1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_red001.jpg"))
            GoTo NotOk
        End If

        ' Check CustomerInfoUrl exists
        Application.DoEvents() 'just to visualize button click

        ' When the local customer code is "NA", the info and downloads URLs are rebuilt from the
        ' code the user typed. Otherwise the CustomerInfoUrl set elsewhere is used unchanged.
        If LocCusInfo.cusCode = "NA" Then
            lZipCustomerInfo = True
            CustomerInfoUrl = cRssDomainPart & LocCusInfo.dcFolder & "/" & Trim(txtCusCode.Text) & "/" & LocCusInfo.dcInfo
            CustomerDownloadsUrl = cRssDomainPart & LocCusInfo.dcFolder & "/" & Trim(txtCusCode.Text) & "/" & LocCusInfo.dDownloads
        End If

        If Not TestUrl(CustomerInfoUrl) Then
            lblExpireDate.Text = ""
            pbCusInfo1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_red001.jpg"))
            GoTo NotOk
        End If

        ' Read Customer Info
        Application.DoEvents() 'just to visualize button click

        ' GetCustomerInfo fills SrvCusInfo, which the checks below read.
        GetCustomerInfo(CustomerInfoUrl)

        ' Any empty field in the server record fails this stage. cusExpire is not checked here.
        If SrvCusInfo.Title = "" Then lUpdateCusInfo = False
        If SrvCusInfo.cusName = "" Then lUpdateCusInfo = False
        If SrvCusInfo.cusCode = "" Then lUpdateCusInfo = False
        If SrvCusInfo.cusKey = "" Then lUpdateCusInfo = False
        If SrvCusInfo.cusStatus = "" Then lUpdateCusInfo = False
        If SrvCusInfo.CusEmail = "" Then lUpdateCusInfo = False
        If SrvCusInfo.CusEmail2 = "" Then lUpdateCusInfo = False

        If lUpdateCusInfo Then
            ' cusExpire is read as YYMMDD by position. For example, "251231" gives "25", "12" and
            ' "31", and is shown as "25 Dec 31". A month outside 01 to 12 is shown as its raw
            ' digits, and a string that is too short gives empty parts.
            _ExpireYear = Mid(SrvCusInfo.cusExpire, 1, 2)
            _ExpireMonth = Mid(SrvCusInfo.cusExpire, 3, 2)
            Select Case _ExpireMonth
                Case "01" : _ExpireMonth = "Jan"
                Case "02" : _ExpireMonth = "Feb"
                Case "03" : _ExpireMonth = "Mar"
                Case "04" : _ExpireMonth = "Apr"
                Case "05" : _ExpireMonth = "May"
                Case "06" : _ExpireMonth = "Jun"
                Case "07" : _ExpireMonth = "Jul"
                Case "08" : _ExpireMonth = "Aug"
                Case "09" : _ExpireMonth = "Sep"
                Case "10" : _ExpireMonth = "Oct"
                Case "11" : _ExpireMonth = "Nov"
                Case "12" : _ExpireMonth = "Dec"
            End Select
            _ExpireDay = Mid(SrvCusInfo.cusExpire, 5, 2)
            lblExpireDate.Text = _ExpireYear & " " & _ExpireMonth & " " & _ExpireDay
            pbCusInfo1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_green001.jpg"))
        Else
            lblExpireDate.Text = ""
            pbCusInfo1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_red001.jpg"))
            GoTo NotOk
        End If

        ' Check Customer data with general Customer Info
        lUpdateCusInfo = True
        If SrvCusInfo.Title <> "CustomerInfo" Then lUpdateCusInfo = False
        If SrvCusInfo.cusStatus <> "active" Then lUpdateCusInfo = False

        ' The values are saved into aECusInfo one by one as each matches, so a matching name is
        ' kept even when the code or key then fails.
        If Trim(txtCusName.Text) = Trim(SrvCusInfo.cusName) Then
            aECusInfo.eCusName = Trim(txtCusName.Text)
            If Trim(txtCusCode.Text) = Trim(SrvCusInfo.cusCode) Then
                aECusInfo.eCusCode = Trim(txtCusCode.Text)
                If Trim(txtCusKey.Text) = Trim(SrvCusInfo.cusKey) Then
                    aECusInfo.eCusKey = Trim(txtCusKey.Text)
                Else
                    lUpdateCusInfo = False
                End If
            Else
                lUpdateCusInfo = False
            End If
        Else
            lUpdateCusInfo = False
        End If

        ' For non validation points -----------
        aECusInfo.eCusEmail = Trim(txtCusEmail.Text)
        aECusInfo.eCusEmail2 = Trim(txtCusEmail2.Text)

        ' Only non-empty typed e-mails replace the server's. A blank box keeps the server address
        ' in the record that is written locally.
        If lUpdateCusInfo Then
            ' Modify E-mails ---------------------
            If Trim(txtCusEmail.Text) <> "" Then SrvCusInfo.CusEmail = Trim(txtCusEmail.Text)
            If Trim(txtCusEmail2.Text) <> "" Then SrvCusInfo.CusEmail2 = Trim(txtCusEmail2.Text)

            ' --------- Update Local Customer.XML-file
            If UpdateCustomerInfoFile(cCustomerFile, SrvCusInfo) Then ReadLocalCustomerFile(cCustomerFile)

            ' --------- Update E-CusInfo-file
            If UpdateReadEcusInfoFile() Then
                ' Success here is the only path that reaches Done, by falling through. Done also
                ' enables OK and the caspol button.
                pbActivation1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_green001.jpg"))
                btnActOk.Enabled = True
            Else
                pbActivation1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_red001.jpg"))
                GoTo NotOk
            End If
        Else
            pbActivation1.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX.but_red001.jpg"))
            GoTo NotOk
        End If

' Unlike NotOk, this exit leaves btnCaspolSetUp and btnActOk enabled.
Done:
        Me.Cursor = Cursors.Default
        txtCusName.Enabled = True
        txtCusName.Refresh()
        txtCusCode.Enabled = True
        txtCusCode.Refresh()
        txtCusKey.Enabled = True
        txtCusKey.Refresh()
        txtCusEmail.Enabled = True
        txtCusEmail.Refresh()
        txtCusEmail2.Enabled = True
        txtCusEmail2.Refresh()

        btnActChk.Enabled = True
        btnActChk.Refresh()
        btnCaspolSetUp.Enabled = True
        btnActOk.Enabled = True
        btnActCancel.Enabled = True
        Application.DoEvents() 'just to visualize button click
        Exit Sub

' Every failed stage lands here. Fields and the check button are re-enabled so the user can
' correct the input and retry, but OK and caspol setup stay disabled.
NotOk:
        Me.Cursor = Cursors.Default
        txtCusName.Enabled = True
        txtCusName.Refresh()
        txtCusCode.Enabled = True
        txtCusCode.Refresh()
        txtCusKey.Enabled = True
        txtCusKey.Refresh()
        txtCusEmail.Enabled = True
        txtCusEmail.Refresh()
        txtCusEmail2.Enabled = True
        txtCusEmail2.Refresh()

        btnActChk.Enabled = True
        btnActChk.Refresh()
        btnCaspolSetUp.Enabled = False
        btnActOk.Enabled = False
        btnActCancel.Enabled = True
        Application.DoEvents() 'just to visualize button click
        Exit Sub

    End Sub

    Private Sub btnActOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnActOk.Click
        ' lActivateOk is set only by this button. Cancel or closing the window leaves it
        ' unchanged.
        lActivateOk = True
        Me.Close()
    End Sub

    Private Sub btnActCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnActCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The name, code, key and first e-mail boxes each re-evaluate whether checking is allowed.
    ''' txtCusEmail2 has no handler because it is optional.
    ''' </summary>
    Private Sub txtCusName_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtCusName.TextChanged
        ActFieldsNotEmpty()
    End Sub
    Private Sub txtCusCode_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtCusCode.TextChanged
        ActFieldsNotEmpty()
    End Sub
    Private Sub txtCusKey_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtCusKey.TextChanged
        ActFieldsNotEmpty()
    End Sub
    Private Sub txtCusEmail_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtCusEmail.TextChanged
        ActFieldsNotEmpty()
    End Sub
    ''' <summary>
    ''' Enables the check button only when all four required boxes hold something other than
    ''' whitespace. For example, a key of "   " disables it.
    ''' </summary>
    Private Sub ActFieldsNotEmpty()
        Dim lAllActFields As Boolean = True

        If Trim(txtCusName.Text) = "" Then lAllActFields = False
        If Trim(txtCusCode.Text) = "" Then lAllActFields = False
        If Trim(txtCusKey.Text) = "" Then lAllActFields = False
        If Trim(txtCusEmail.Text) = "" Then lAllActFields = False

        btnActChk.Enabled = lAllActFields

    End Sub

    ''' <summary>
    ''' ShowCaspol is reached only after a successful check, because every failed check disables
    ''' this button.
    ''' </summary>
    Private Sub btnCaspolSetUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCaspolSetUp.Click
        ShowCaspol()
    End Sub

#End Region

End Class
