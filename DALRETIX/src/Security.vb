' Reads the volume serial number of a drive through the Windows API and turns it into a
' non-negative decimal string, using fixed fallback values when the lookup fails. SerNum wraps the
' API call, GetDriveSerial normalises its result, and StringInvert reverses a string.
Imports System.Runtime.InteropServices

Module Security
    ''' <summary>
    ''' ANSI form of the Win32 call. Only the serial-number output is used; the name and file-system
    ''' buffers only receive text, with their sizes passed alongside.
    ''' </summary>
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

    ' get the volume serial number of the drive
    Private Function SerNum(ByVal cDrive As String) As Long
        Dim iR As Integer
        Dim iMaxLen As Integer
        Dim iFlags As Integer
        Dim lSerNum As Long
        ' The API expects a root path such as "D:\", so cDrive should be a single drive letter.
        Dim cRoot As String : cRoot = UCase(cDrive) & ":\"
        Dim cName As String : cName = Space(1024)
        Dim cFsType As String : cFsType = Space(1024)
        Dim cFak As Long : cFak = 0
        Try
            iR = GetVolumeInformation(cRoot, cName, Len(cName), lSerNum, iMaxLen, iFlags, cFsType, Len(cFsType))
            ' A zero return means the call failed, for example when the drive has no disk. A fixed
            ' fallback then replaces the serial, and the same fallback is used if the call throws.
            If iR = 0 Then
                lSerNum = -1802780619
            End If
        Catch ex As Exception
            lSerNum = -1802780619
        Finally
            cFak = lSerNum
        End Try
        Return cFak
    End Function

    Public Function GetDriveSerial(ByVal cDrive As String) As String
        ' retreive the serial number of any disk drive passed in
        Dim clSer As Long : clSer = 0
        Dim cFak As String : cFak = ""
        Dim cMsg As String : cMsg = ""
        Try
            ' The serial is negated, retried on drive C when it is zero, then made positive. A raw
            ' -5 becomes 5, and a raw 7 becomes -7 and then 7, so the result is the absolute
            ' value.
            clSer = SerNum(cDrive) * -1
            If clSer = 0 Then
                clSer = SerNum("C") * -1
            End If
            If clSer < 0 Then
                clSer = clSer * -1
            End If
            cFak = clSer.ToString
        Catch ex As Exception
            cFak = "9160872081"
        Finally
            cMsg = cFak
        End Try

        Return cMsg
    End Function

    Private Function StringInvert(ByVal cString As String) As String
        ' reverse a string (ie ABC becomes CBA)
        Dim iLen As Integer : iLen = 0
        Dim cTemp As String : cTemp = ""
        Dim cFak As String : cFak = ""
        If cString = "" Then Return cFak
        Try
            iLen = cString.Length
            ' Takes characters from the last position back to the first with Mid. The result is
            ' then trimmed, so "AB " gives "BA".
            Do Until iLen = 0
                cTemp &= Mid(cString, iLen, 1)
                iLen = iLen - 1
            Loop
        Catch
            cFak = ""
        Finally
            cFak = Trim(cTemp)
        End Try
        Return cFak
    End Function
End Module
