Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.FileSystem
Imports Microsoft.VisualBasic.Strings

Friend Class clsIniFile
    Dim ErrorMessage As String

    Friend Function ListItemKey(ByRef Ini As IniFileType, ByVal Section As String, ByVal nIndex As Integer) As String

        ' Returns the INI file ItemKey associated with the nIndex'th ItemKey in the Section, where nIndex = 1 .. NumberOfItems.
        ' If the requested ItemKey is not found, an empty string is returned.

        On Error GoTo ErrHandler

        Dim Item As Integer
        Dim StartSearch As Integer
        Dim EndSearch As Integer
        Dim EqualNdx As Integer
        Dim GoodItem As Integer
        Dim GoodItemKey As String

        Bracketize(Section)

        Dim SectionNdx As Integer = SectionExists(Ini, Section)
        If SectionNdx = -1 Then
            ' The section doesn't exist.
            ListItemKey = ""
            Exit Function
        End If

        StartSearch = Ini.SectionIndex(SectionNdx) + 1
        EndSearch = Ini.SectionIndex(SectionNdx) + Ini.NumItems(SectionNdx)
        GoodItem = 0

        For Item = StartSearch To EndSearch
            EqualNdx = InStr(Ini.IniFile(Item), "=")
            If EqualNdx > 0 Then
                GoodItem = GoodItem + 1
                GoodItemKey = Left(Ini.IniFile(Item), EqualNdx - 1)
                If GoodItem = nIndex Then
                    ListItemKey = GoodItemKey
                    Exit Function
                End If
            End If
        Next Item

        ListItemKey = ""
        Exit Function

ErrHandler:

        ErrorMessage = "Error " & CStr(Err.Number) & " (" & Err.Description & ") occurred while reading a value from the data structure containing " & Ini.FileName & "." & vbCrLf & "Ini Section Name = " & Section

        DisplayErrorMessage(ErrorMessage, "ReadFrom")
        Exit Function

    End Function

    Friend Function ReadFrom(ByRef Ini As IniFileType, ByVal Section As String, ByRef ItemKey As String, Optional ByRef standard As String = "") As String

        On Error GoTo ErrHandler

        Bracketize(Section)

        Dim SectionNdx As Integer = SectionExists(Ini, Section)
        If SectionNdx = -1 Then
            ' The section doesn't exist.
            ReadFrom = standard
            Exit Function
        End If

        Dim ItemNdx As Integer = ItemExists(Ini, SectionNdx, ItemKey)
        If ItemNdx = -1 Then
            ' The requested item doesn't exist.
            ReadFrom = standard
            Exit Function
        End If

        ReadFrom = Right(Ini.IniFile(ItemNdx), Len(Ini.IniFile(ItemNdx)) - InStr(Ini.IniFile(ItemNdx), "="))
        Exit Function

ErrHandler:

        ErrorMessage = "Error " & CStr(Err.Number) & " (" & Err.Description & ") occurred while reading a value from the data structure containing " & Ini.FileName & "." & vbCrLf & "Ini Section Name = " & Section & ", Item Key = " & ItemKey
        DisplayErrorMessage(ErrorMessage, "ReadFrom")

    End Function

    Friend Sub WriteTo(ByRef Ini As IniFileType, ByVal Section As String, ByRef Item As String, ByRef Value As String)

        ' NOTES:
        ' 1) We have deliberately chosen not to validate the parms in order to make this routine run faster.  This means that Item or Value cannot include control characters that cannot be written to
        ' a text file (including the "~" and "^" chars that are used by VB as designators for Chr() specs.), begin or end with blanks, or begin with the "[" char.  Failure to be aware of these limitations
        ' might lead to an incorrectly formatted ini file if the user writes incorrectly spec'd data to it.

        On Error GoTo ErrHandler

        Dim Item_Count As Integer
        Dim Item_Counter As Integer
        Dim NewItemNdx As Integer

        Bracketize(Section)

        Dim SectionNdx As Integer = SectionExists(Ini, Section)
        If SectionNdx = -1 Then
            CreateNewSection(Ini, Section)
            ' Add the Item & Value to the new section.
            Ini.TotalIniLines = Ini.TotalIniLines + 1
            ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
            Ini.IniFile(Ini.TotalIniLines) = Item & "=" & Trim(Value)
            Ini.NumItems(Ini.SectionCount) = 1
            Exit Sub
        End If

        Dim ItemNdx As Integer = ItemExists(Ini, SectionNdx, Item)
        If ItemNdx <> -1 Then
            ' The ItemKey already exists, so all we need to do is replace the value.
            Ini.IniFile(ItemNdx) = Item & "=" & Trim(Value)
            Exit Sub
        End If

        ' Save the new ItemKey=Value line to the bottom of the section.
        NewItemNdx = Ini.SectionIndex(SectionNdx) + Ini.NumItems(SectionNdx) + 1

        If Ini.IniFile(NewItemNdx - 1) = "" Then NewItemNdx = NewItemNdx - 1

        ReDim Preserve Ini.IniFile(Ini.TotalIniLines + 1)

        For Item_Counter = Ini.TotalIniLines + 1 To NewItemNdx + 1 Step -1
            Ini.IniFile(Item_Counter) = Ini.IniFile(Item_Counter - 1)
        Next Item_Counter

        Ini.IniFile(NewItemNdx) = Item & "=" & Trim(Value)

        Ini.TotalIniLines = Ini.TotalIniLines + 1
        Ini.NumItems(SectionNdx) = Ini.NumItems(SectionNdx) + 1

        For Item_Count = SectionNdx + 1 To Ini.SectionCount
            Ini.SectionIndex(Item_Count) = Ini.SectionIndex(Item_Count) + 1
        Next Item_Count

        Exit Sub

ErrHandler:

        ErrorMessage = "Error " & CStr(Err.Number) & " (" & Err.Description & ") occurred while writing a value to the data structure containing " & Ini.FileName & "." & vbCrLf & "Ini Section Name = " & Section & ", Item Key = " & Item

        DisplayErrorMessage(ErrorMessage, "WriteTo")

    End Sub

    Friend Sub LoadIniFile(ByRef Ini As IniFileType)
        ' Reads the contents of the file specified in Ini.FileName into the structure Ini.
        ' If the named file doesn't exist, it is created and the structure is left empty.

        On Error GoTo ErrHandler

        Dim FileNumber As Short
        Dim StrReadLine As String
        Dim InitLineCounter As Integer

        ClearIni(Ini)

        FileNumber = FreeFile()

        If Not FileExists(Ini.FileName) Then
            ' Create a new, empty file.
            FileOpen(FileNumber, Ini.FileName, OpenMode.Output)
            FileClose(FileNumber)
            Exit Sub
        End If

        FileOpen(FileNumber, Ini.FileName, OpenMode.Input)

        Do Until EOF(FileNumber)
            InitLineCounter = InitLineCounter + 1
            ReDim Preserve Ini.IniFile(InitLineCounter)
            StrReadLine = LineInput(FileNumber)
            Ini.IniFile(InitLineCounter) = Trim(StrReadLine)
            If IsSectionHeader(Ini.IniFile(InitLineCounter)) Then
                ' header line
                Ini.SectionCount = Ini.SectionCount + 1
                ReDim Preserve Ini.SectionIndex(Ini.SectionCount)
                ReDim Preserve Ini.SectionName(Ini.SectionCount)
                ReDim Preserve Ini.NumItems(Ini.SectionCount)
                Ini.SectionName(Ini.SectionCount) = Ini.IniFile(InitLineCounter)
                Ini.SectionIndex(Ini.SectionCount) = InitLineCounter
            ElseIf Ini.SectionCount > 0 Then
                ' In the middle of a section somewhere, not any kind of header line... increment number of items
                Ini.NumItems(Ini.SectionCount) = Ini.NumItems(Ini.SectionCount) + 1
            End If
        Loop

        FileClose(FileNumber)
        Ini.TotalIniLines = InitLineCounter

        Exit Sub

ErrHandler:

        FileClose(FileNumber)
        ErrorMessage = "Error " & CStr(Err.Number) & " (" & Err.Description & ") occurred while reading " & Ini.FileName & " from disk."

        DisplayErrorMessage(ErrorMessage, "LoadIniFile")
        Ini.TotalIniLines = -1

    End Sub

    Friend Sub WriteIniFile(ByRef Ini As IniFileType)
        ' Overwrites the file specified in Ini.FileName with the contents of Ini.

        On Error GoTo ErrHandler

        Dim Item As Integer
        Dim FileNumber As Short

        FileNumber = FreeFile()

        FileOpen(FileNumber, Ini.FileName, OpenMode.Output)

        For Item = 1 To Ini.TotalIniLines
            PrintLine(FileNumber, Trim(Ini.IniFile(Item)))
        Next Item

        FileClose(FileNumber)
        Exit Sub

ErrHandler:

        FileClose(FileNumber)
        ErrorMessage = "Error " & CStr(Err.Number) & " (" & Err.Description & ") occurred while writing " & Ini.FileName & " to disk."

        DisplayErrorMessage(ErrorMessage, "WriteIniFile")

    End Sub

    Friend Sub ClearIni(ByRef Ini As IniFileType)
        ' Clears the contents of Ini.

        Ini.IniFile = Nothing
        ReDim Ini.IniFile(1)
        Ini.SectionIndex = Nothing
        ReDim Ini.SectionIndex(1)
        Ini.NumItems = Nothing
        ReDim Ini.NumItems(1)
        Ini.SectionName = Nothing
        ReDim Ini.SectionName(1)
        Ini.TotalIniLines = 0
        Ini.SectionCount = 0

    End Sub

    Friend Sub CreateNewSection(ByRef Ini As IniFileType, ByRef Section As String)
        ' Add a new section to Ini.

        If Ini.TotalIniLines > 0 Then
            If Ini.IniFile(Ini.TotalIniLines) <> "" Then
                Ini.TotalIniLines = Ini.TotalIniLines + 1
                ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
                Ini.IniFile(Ini.TotalIniLines) = ""
            End If
        End If

        Bracketize(Section)

        Ini.TotalIniLines = Ini.TotalIniLines + 1
        ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
        Ini.IniFile(Ini.TotalIniLines) = Section

        Ini.SectionCount = Ini.SectionCount + 1
        ReDim Preserve Ini.NumItems(Ini.SectionCount)
        ReDim Preserve Ini.SectionIndex(Ini.SectionCount)
        ReDim Preserve Ini.SectionName(Ini.SectionCount)

        Ini.NumItems(Ini.SectionCount) = 0
        Ini.SectionName(Ini.SectionCount) = Section
        Ini.SectionIndex(Ini.SectionCount) = Ini.TotalIniLines

    End Sub

    Friend Sub DeleteSection(ByRef Ini As IniFileType, ByRef Section As String)
        ' Deletes the section pointed to by a section header in Ini.

        Dim SectionNdx As Integer
        Dim SectionIndex1 As Integer
        Dim NumItems1 As Integer
        Dim SectionIndex2 As Integer
        Dim wCount As Integer

        Bracketize(Section)

        SectionNdx = SectionExists(Ini, Section)

        If SectionNdx = -1 Then
            ' No such section.
            Exit Sub
        End If

        If Ini.SectionCount = 1 AndAlso Ini.SectionIndex(1) = 1 Then
            ClearIni(Ini)
            Exit Sub
        End If

        If SectionNdx = Ini.SectionCount Then
            ' The last section in the file is being deleted.  Simply remove the section header
            ' and section values.
            Ini.TotalIniLines = Ini.SectionIndex(SectionNdx) - 1
            ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
            Ini.SectionCount = Ini.SectionCount - 1
            ReDim Preserve Ini.NumItems(Ini.SectionCount)
            ReDim Preserve Ini.SectionIndex(Ini.SectionCount)
            ReDim Preserve Ini.SectionName(Ini.SectionCount)
            Exit Sub
        End If

        SectionIndex1 = Ini.SectionIndex(SectionNdx)
        NumItems1 = Ini.NumItems(SectionNdx)
        SectionIndex2 = Ini.SectionIndex(SectionNdx + 1)

        ' Move all of the lines in the .IniFile file up by the # of lines in this section.
        For wCount = SectionIndex2 To Ini.TotalIniLines
            Ini.IniFile(SectionIndex1) = Ini.IniFile(wCount)
            SectionIndex1 = SectionIndex1 + 1
        Next wCount

        ' Now, truncate data from Ini.
        Ini.TotalIniLines = Ini.TotalIniLines - (Ini.NumItems(SectionNdx) + 1)
        ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
        For wCount = SectionNdx To Ini.SectionCount - 1
            Ini.NumItems(wCount) = Ini.NumItems(wCount + 1)
            Ini.SectionIndex(wCount) = Ini.SectionIndex(wCount + 1)
            Ini.SectionIndex(wCount) = Ini.SectionIndex(wCount) - NumItems1 - 1
            Ini.SectionName(wCount) = Ini.SectionName(wCount + 1)
        Next wCount
        Ini.SectionCount = Ini.SectionCount - 1
        ReDim Preserve Ini.NumItems(Ini.SectionCount)
        ReDim Preserve Ini.SectionIndex(Ini.SectionCount)
        ReDim Preserve Ini.SectionName(Ini.SectionCount)

    End Sub

    Friend Sub DeleteItem(ByRef Ini As IniFileType, ByRef Section As String, ByRef ItemKey As String)
        ' Deletes the item, ItemKey, in Ini.

        Dim wCount As Integer

        Bracketize(Section)

        Dim SectionNdx As Integer = SectionExists(Ini, Section)
        If SectionNdx = -1 Then
            ' No such section.
            Exit Sub
        End If

        Dim ItemNdx As Integer = ItemExists(Ini, SectionNdx, ItemKey)
        If ItemNdx = -1 Then
            ' No such item.
            Exit Sub
        End If

        If ItemNdx = Ini.TotalIniLines Then
            ' The value appears at the last line in the file.  Simply decrement the number of items
            ' in this section and truncate the array.
            Ini.NumItems(SectionNdx) = Ini.NumItems(SectionNdx) - 1
            Ini.TotalIniLines = Ini.TotalIniLines - 1
            ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
            Exit Sub
        End If

        ' Item must be in the middle of the array.  Move all of the array elements
        ' up by 1, then ReDim Preserve.

        For wCount = ItemNdx To Ini.TotalIniLines - 1
            Ini.IniFile(wCount) = Ini.IniFile(wCount + 1)
        Next wCount

        Ini.TotalIniLines = Ini.TotalIniLines - 1
        ReDim Preserve Ini.IniFile(Ini.TotalIniLines)
        Ini.NumItems(SectionNdx) = Ini.NumItems(SectionNdx) - 1

        If SectionNdx = Ini.SectionCount Then
            ' The value is in the last section of the ini file; we don't have to update the index
            ' of any section after this one.
            Exit Sub
        End If

        For wCount = SectionNdx + 1 To Ini.SectionCount
            ' All subsequent sections must have their index decremented.
            Ini.SectionIndex(wCount) = Ini.SectionIndex(wCount) - 1
        Next wCount

    End Sub

    Private Function IsSectionHeader(ByRef IniLine As String) As Boolean
        ' True if IniLine is a Section Header.

        Dim bIsSectionHeader As Boolean

        bIsSectionHeader = CBool(Left(IniLine, 1) = "[" And Right(IniLine, 1) = "]")

        IsSectionHeader = bIsSectionHeader

    End Function

    Private Sub Bracketize(ByRef Section As String)
        ' Ensure that Section has a "[" and "]" in the 1st and last position, respectively.

        If Left(Section, 1) <> "[" Then Section = "[" & Trim(Section)
        If Right(Section, 1) <> "]" Then Section = Trim(Section) & "]"
    End Sub

    Friend Function SectionExists(ByRef Ini As IniFileType, ByRef Section As String) As Integer
        ' Returns the section number of Section (range = 1..NumberOfSections) or -1 if Section doesn't exist.

        Dim SectionCounter As Integer
        Dim TestSection As String

        TestSection = UCase(Section)

        For SectionCounter = 1 To Ini.SectionCount
            If TestSection = UCase(Ini.SectionName(SectionCounter)) Then
                SectionExists = SectionCounter
                Exit Function
            End If
        Next SectionCounter

        SectionExists = -1

    End Function

    Private Function ItemExists(ByRef Ini As IniFileType, ByRef SectionNdx As Integer, ByRef ItemKey As String) As Integer
        ' Returns the Ini File Item array index number of ItemKey within Section SectionNdx or -1 if ItemKey doesn't exist.

        Dim wCount As Integer
        Dim wBeg As Integer
        Dim [wEnd] As Integer
        Dim wEqualLoc As Integer
        Dim TestItemKey As String

        TestItemKey = UCase(ItemKey)

        wBeg = Ini.SectionIndex(SectionNdx) + 1
        [wEnd] = Ini.SectionIndex(SectionNdx) + Ini.NumItems(SectionNdx)

        For wCount = wBeg To [wEnd]
            wEqualLoc = InStr(Ini.IniFile(wCount), "=")
            If wEqualLoc > 0 Then
                If TestItemKey = UCase(Left(Ini.IniFile(wCount), wEqualLoc - 1)) Then
                    ItemExists = wCount
                    Exit Function
                End If
            End If
        Next wCount

        ItemExists = -1

    End Function

    Private Function FileExists(ByRef PathFileName As String) As Boolean
        ' Determines whether the file already exists; returns the result as boolean.

        On Error Resume Next
        FileExists = CBool(Dir(PathFileName, FileAttribute.Hidden) <> "")

    End Function

    Private Sub DisplayErrorMessage(ByRef ErrorMessage As String, ByRef ProcedureName As String)
        ' Displays an error message that consists of ErrorMessage while specifying the fact that the cause
        ' of the error was a call to procedure ProcedureName.

        Dim ButtonClicked As Short
        ButtonClicked = MsgBox(ErrorMessage, MsgBoxStyle.Critical, ".Ini Error in Procedure '" & ProcedureName & "'")

    End Sub

End Class
