Imports System.IO
Imports System.Reflection

Public Class frmMessage

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function

    Private Sub frmMessage_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close also frees the bitmaps loaded in Load, so a caller needs a new
        ' frmMessage for each message rather than reopening a closed one.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows cMessageHeader, cMessageText, the picture for nMessagePict and the buttons for
    ''' nMessageMode.
    ''' </summary>
    Private Sub frmMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An nMessagePict that matches none of the four cases leaves this empty, and the icon is
        ' then left as it is.
        Dim cPicture As String = ""

        ' Reset first, so closing by the title-bar box, which clicks neither button, reads back as
        ' OK and not as the answer to an earlier message.
        lMessageCancel = False
        Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis2))

        Select Case nMessagePict
            Case nPicInfo
                cPicture = cPicInfo
            Case nPicWarning
                cPicture = cPicWarning
            Case nPicError
                cPicture = cPicError
            Case nPicSupport
                cPicture = cPicSupport
        End Select
        If cPicture <> "" Then pMessageIcon.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cPicture))

        Select Case nMessageMode
            Case nButOk
                btnMessageOk.Text = "OK"
                btnMessageCancel.Visible = False
            Case nButOkCancel
                btnMessageOk.Text = "OK"
                btnMessageCancel.Text = "Cancel"
            Case nButYesNo
                btnMessageOk.Text = "Yes"
                btnMessageCancel.Text = "No"
            ' Any other mode hides Cancel and shows OK only under ShowDialog, so a message opened
            ' with Show has no buttons and the caller must close it.
            Case Else
                ' A modal message still needs its OK to be closed.
                btnMessageOk.Visible = Me.Modal
                btnMessageCancel.Visible = False
        End Select

        lblMessageHeader.Text = cMessageHeader
        lblMessageText.Text = cMessageText
        ' Paints the labels at once, which matters for a modeless message while the caller keeps
        ' working.
        Application.DoEvents()
    End Sub

    Private Sub btnMessageOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMessageOk.Click
        lMessageCancel = False
        Me.Close()
    End Sub

    Private Sub btnMessageCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMessageCancel.Click
        ' Callers read lMessageCancel after the form closes: True for Cancel or No, False for OK
        ' or Yes.
        lMessageCancel = True
        Me.Close()
    End Sub

End Class
