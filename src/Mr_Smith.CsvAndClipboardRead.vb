' Reads measurement data from the clipboard and from CSV files and loads it into the form's marker
' and cursor tables. CheckClipboard calls GetDatFromClipBoard and sets the Enable.ClipBoard flags
' by looking at the text. ConvStr2Tbl then parses such text into a ConvCsvOfClipBoard table, with
' an optional header row. LoadMkrCsvMain and ImportCsrMain run an open dialog and then call
' LoadMkrCsv or LoadCsrCsv, which read file number 1 through JobName and convert each Re/Im pair
' by the marker type tp. The shared ClipboardReading flag keeps clipboard reads from nesting.
Imports System.Math
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.Encoding
Imports System.Text
Imports Mr_Smith_ver4.Mr_Smith_common
Imports Mr_Smith_ver4.Mr_Smith_Marker
Imports Mr_Smith_ver4.Mr_Smith_CWT
Imports Mr_Smith_ver4.ModLic

Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form

#Region "private method"
    '............................ supporting method ..................................
    Private Function CheckClipboard() As Boolean
        Dim cpber As Boolean
        Dim CpTxt As String

        CpTxt = GetDatFromClipBoard(result:=cpber)

        ' The return value reports only whether the clipboard read worked; the format verdict goes
        ' into Enable.ClipBoard, and after a failed read both flags keep their earlier values.
        CheckClipboard = cpber
        If cpber = True Then
            ' Text shorter than 15 characters clears both flags, so a short fragment such as "1,2"
            ' plus a line break is never offered as CSV.
            If Len(CpTxt) >= 15 Then
                ' Text that begins with a "frequency" header is taken as the Smt format, and no
                ' character scan follows.
                If CpTxt.Substring(0, 9) = "frequency" Then
                    Enable.ClipBoard.Smt = True
                    Enable.ClipBoard.csv = False
                    Exit Function
                End If
                ' Each numeric character sets csv, and separators leave the flags unchanged. The
                ' first other character clears both flags and stops the scan, so "1.0e-3,2" ends
                ' with csv True while "1,a" ends with both False. Text made only of separators
                ' keeps whatever flags were set before.
                For i = 0 To Len(CpTxt) - 1
                    Select Case CpTxt.Substring(i, 1)
                        Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "+", "-", "e", "E", "."
                            Enable.ClipBoard.csv = True
                            Enable.ClipBoard.Smt = False
                        Case ",", vbTab, vbCr, vbLf, vbCrLf, vbNullChar
                        Case Else
                            Enable.ClipBoard.csv = False
                            Enable.ClipBoard.Smt = False
                            Exit For
                    End Select
                Next i
            Else
                Enable.ClipBoard.Smt = False
                Enable.ClipBoard.csv = False
                Exit Function
            End If
        End If
    End Function
    '.....................Load Data from ClipBoard and Change Format dataStream to Text.............
    ''' <summary>
    ''' Under Mono a timer's tick can come inside a clipboard read, and a second read there spoils
    ''' the first; while one read runs, another finds no data.
    ''' </summary>
    Private Shared ClipboardReading As Boolean

    Private Function GetDatFromClipBoard(ByRef result As Boolean) As String

        ' On re-entry this returns "" and leaves result as the caller passed it, which is False
        ' from CheckClipboard.
        If ClipboardReading Then Return ""
        ClipboardReading = True
        ' Any exception jumps to Error_Handler, which clears ClipboardReading so later reads are
        ' not blocked.
        On Error GoTo Error_Handler

        ' No DoEvents before the read: under Mono, called from Timer3, it can wait for the next
        ' window event and stop the program; Mono's clipboard handles its own events.
        Dim Data = Clipboard.GetDataObject()

        result = False
        GetDatFromClipBoard = ""

        If Not (Data Is Nothing) Then
            ' result is True here as soon as a data object exists, but it is reset below if that
            ' object holds no usable CSV data.
            result = True
            Dim dataStream = Data.GetData(DataFormats.CommaSeparatedValue)
            ' The flag is cleared right after GetData, before the conversion, because only the
            ' clipboard access itself must not nest.
            ClipboardReading = False
            If TypeOf dataStream Is MemoryStream Then
                Dim CsvStream As MemoryStream = CType(dataStream, MemoryStream)
                ' The stream bytes are decoded with Encoding.Default.
                Return (System.Text.Encoding.Default.GetString(CsvStream.ToArray()))
            ElseIf TypeOf dataStream Is String Then
                Return (CType(dataStream, String))
            End If
        Else
            ClipboardReading = False
            result = False
            Return ""
        End If

' This label is reached by an error, and also by falling through when the CSV data is neither a
' MemoryStream nor a String, for example Nothing. In both cases result ends False and "" is
' returned.
Error_Handler:
        ClipboardReading = False
        result = False
        GetDatFromClipBoard = ""
        On Error GoTo 0
        Exit Function

    End Function
    '------------------------convert CWT->Table (Type=0)   Sting------------------———
    Private Function ConvStr2Tbl(ByVal M As Short, ByRef Str As String, ByRef Table As ConvCsvOfClipBoard) As Boolean
        Dim k As Short = 0
        Dim r As Short = 0
        Dim p As Short = 0
        Dim cnt As Integer = 0
        Dim Sz As Integer = Len(Str)
        Dim w As String = ""
        Dim tmp As String = ""

        ' The result stays True unless the header has no line break or a character is rejected.
        ' The table flags are cleared first, so a failed parse never leaves them set from an
        ' earlier call.
        ConvStr2Tbl = True
        Table.ValidHeader = False
        Table.ValidTable = False
        ' M = 0 means the text starts with a header row; with any other M, parsing starts at
        ' character 0 as data.
        If M = 0 Then
            'check Header
            Do While cnt < Sz
                w = Str.Substring(cnt, 1)
                Select Case w
                    Case ",", vbTab
                        Table.Header(p) = tmp
                        tmp = ""
                        p = p + 1
                    Case vbCrLf, vbCr, vbLf
                        Table.Header(p) = tmp
                        tmp = ""
                        GoTo EndHeader
                    Case Else
                        tmp = tmp + w
                End Select
                cnt = cnt + 1
            Loop
            ' Header text with no line break at all fails the parse.
            ConvStr2Tbl = False
            Exit Function
            'read parameter
EndHeader:
            ' p is the index of the last header field; after the frequency each marker has two, so
            ' p = 4 gives 1 and p = 6 gives 2.
            Table.LastMkr = CShort((p - 1) \ 2)
            Table.ValidHeader = True
            ' This skips the break character. For a CR LF ending, the LF then reaches the data
            ' loop with tmp empty and is ignored.
            cnt = cnt + 1
            tmp = ""
        End If


        ' Rows are limited by jmax on entry, and the function resets jmax to the number of rows
        ' read when it finishes.
        Do While (r < Table.jmax) And (cnt < Sz)
            w = Str.Substring(cnt, 1)
            Select Case w
                Case ",", vbTab
                    ' Empty fields are skipped, so "1,,2" gives two values, not three.
                    If tmp = "" Then Exit Select
                    Table.Table(r, k) = Double.Parse(tmp, Globalization.CultureInfo.InvariantCulture)
                    k += 1
                    ' Once k reaches imax, further values in the row overwrite the last column
                    ' instead of going past it.
                    If k >= Table.imax Then k = Table.imax
                    tmp = ""
                Case vbCrLf, vbCr, vbLf
                    ' Blank lines and the LF of a CR LF pair are skipped here because tmp is
                    ' empty.
                    If tmp = "" Then Exit Select
                    Table.Table(r, k) = Double.Parse(tmp, Globalization.CultureInfo.InvariantCulture)
                    r += 1
                    Table.LastFrq = r
                    Table.LastMkr = CShort((k - 1) \ 2)
                    ' imax shrinks to the last column index of this row, which caps every later
                    ' row. For example, "1,2,3,4,5" ends with k = 4, so LastMkr = 3 \ 2 = 1 and
                    ' imax = 4.
                    Table.imax = k
                    k = 0
                    tmp = ""
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "."
                    tmp = tmp + w
                    ' The last character of text without a closing line break ends its row as a
                    ' line break does.
                    If cnt >= Sz - 1 Then
                        Table.Table(r, k) = Double.Parse(tmp, Globalization.CultureInfo.InvariantCulture)
                        r += 1
                        Table.LastFrq = r
                        Table.LastMkr = CShort((k - 1) \ 2)
                        Table.imax = k
                    End If
                Case "e", "E"
                    ' An exponent letter is accepted only directly after a digit: "1e5" passes,
                    ' but ".e5" rejects the whole text.
                    Select Case Str.Substring(cnt - 1, 1)
                        Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                            tmp = tmp + w
                        Case Else
                            ConvStr2Tbl = False
                            Exit Function
                    End Select
                Case "+", "-"
                    ' A sign is allowed at the start of a field or right after e/E, so "-1.5e-3"
                    ' is accepted and "1-2" fails.
                    If Len(tmp) = 0 Then
                        tmp = tmp + w
                    Else
                        If Str.Substring(cnt - 1, 1) = "E" Then
                            tmp = tmp + w
                            GoTo NextLoop1
                        End If
                        If Str.Substring(cnt - 1, 1) = "e" Then
                            tmp = tmp + w
                            GoTo NextLoop1
                        End If
                        ConvStr2Tbl = False
                        Exit Function
                    End If
                ' Null characters, which can pad clipboard data, are ignored.
                Case vbNullChar
                Case Else
                    ConvStr2Tbl = False
                    Exit Function

            End Select
NextLoop1:
            cnt += 1
        Loop
        ' Reaching the end of the text or the row limit marks the table valid.
        Table.ValidTable = True
        Table.jmax = r
End Function

Private Sub LoadMkrCsvMain(ByVal tp As Integer)
    Dim Mkr As New Mr_Smith_Marker
    Dim cmn As New Mr_Smith_common
    Dim CurPath As String = CurDir()

    ' Loading goes ahead only when SaveCheck returns True. The marker and circle tables are
    ' cleared before the dialog, so they stay cleared even if the user cancels.
    If SaveCheck(Msg.LoadMkrCsvMsg1, Msg.LoadMkrCsvMsg2) = True Then
        Mkr.ClearMarkerTable()
        cmn.CircleTableInitialise()
        'Setup common-Dialog Open 
        OpenFileDialog1.Title = Msg.LoadMkrTitle
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = "csv"
        OpenFileDialog1.Filter = Msg.FilterTxt
        OpenFileDialog1.CheckFileExists = True
        '....................................................
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Scrn.Init stays False during the load and is set True only after a successful load
            ' and menu update.
            Scrn.Init = False
            '------------------------------------------
            JobName = OpenFileDialog1.FileName
            ' selected file-name change to JobName

            If LoadMkrCsv(tp) = True Then

                Text = Sys.Title + " [" + JobName + "]"
                Markers.Visible = True
                MarkerType.Visible = True
                cmn.InitMainMenuEnable()
                EnableMainMenu()
                EnableContextMenu()
                RenewalMarkerList()  'it can rewrite marker information.
                ' The linear-scale setting is recomputed from the newly loaded frequencies.
                Sys.LinearScale = CheckFrqInterval()
                Scrn.Init = True

                InitChart()  'it can redraw chart window. 

            End If
        End If

    End If

    ' Restores the working directory captured on entry, whatever the dialog or the load changed.
    ChDir(CurPath)
End Sub
'............................read csv file .............................
Private Function LoadMkrCsv(ByVal tp As Integer) As Boolean
    Dim i As Short
    Dim frq As Double
    Dim Re As Double
    Dim Im As Double
    Dim Xpp As Double
    Dim Ypp As Double
    Dim Point As Short
    Dim valid As New UTL1
    Dim cmn As New Mr_Smith_common
    Dim maxp = Mr_Smith_common.MaxPoint
    On Error GoTo Error_Handler

    ' The file holds the point count, then the Zo real and imaginary parts, then one frequency,
    ' Re, Im record per point.
    FileOpen(1, JobName, OpenMode.Input, OpenAccess.Read)
    Input(1, Point)
    ' The point count must pass ValChk with bounds 1 and maxp + 1; otherwise the nested Ifs fall
    ' through to Error_Handler.
    If valid.ValChk(Point, 1, maxp + 1) Then
        Input(1, Re)
        If valid.ValChk(Re, 0) Then
            Input(1, Im)
            Sys.Point = Point
            If Point > 1 Then
                Sys.FrqSweep = True
            Else
                Sys.FrqSweep = False
            End If
            Mr_Smith_common.Zo.Re = Re
            Mr_Smith_common.Zo.Im = Im
            ' The arrays are resized to the declared count before any record is read, and they
            ' stay resized if the load later fails. Only marker slot 0 of each point is filled
            ' here.
            ReDim Mr_Smith_common.frequency(Point - 1)
            ReDim Mkr(Point - 1, 32)
            ReDim BUMkr(Point - 1)
            ReDim Rotation.Tmp(Point - 1)
            i = 0
            Do Until EOF(1)
                ' More records than the declared count is a read error.
                If i >= Point Then GoTo Error_Handler
                Input(1, frq)
                If valid.ValChk(frq, 0) = False Then GoTo Error_Handler
                Input(1, Re)
                Input(1, Im)
                Select Case tp
                    Case mkS
                        cmn.XY(Re, Im, Xpp, Ypp)
                    Case mkG
                        Xpp = Re
                        Ypp = Im
                    Case Else
                        ' For types other than mkS and mkG, a real part that fails ValChk is
                        ' replaced by 1e-12 before ZtoGamma.
                        If valid.ValChk(Re) = False Then
                            Re = 0.000000000001
                        End If
                        cmn.ZtoGamma(Re, Im, Xpp, Ypp)
                End Select

                Mkr(i, 0).Check = True
                Mkr(i, 0).frq = frq
                Mr_Smith_common.frequency(i) = frq
                Mkr(i, 0).Im = Ypp
                Mkr(i, 0).LenTxt = 0
                Mkr(i, 0).Norm = False
                Mkr(i, 0).OpeParam.Im = 0
                Mkr(i, 0).OpeParam.Re = 0
                Mkr(i, 0).Operand = 0
                Mkr(i, 0).Operation = opNew
                Mkr(i, 0).Re = Xpp
                Mkr(i, 0).Tp = tp
                Mkr(i, 0).Txt = ""

                i += 1
            Loop
            ' Fewer records than the declared count are a read error too.
            If i < Point Then GoTo Error_Handler

            ' The active frequency starts near the middle point. Math.Round rounds halves to even,
            ' so Point = 5 gives 2 - 1 = 1, Point = 7 gives 4 - 1 = 3, and Point = 1 gives -1,
            ' which is clamped to 0.
            Active_frq = CShort(Round(Point / 2) - 1)
            If (Active_frq < 0) Then Active_frq = 0
            Sys.StartFrq = Mkr(0, 0).frq
            Sys.StopFrq = Mkr(Point - 1, 0).frq
            ActiveMarker = 0
            LastMarker = 0
            With MkrSetSts
                .Clear = False
                .Command = 0
                .EndStatus = True
                .FirstClick = False
                .MarkerType = tp
                .MousePoint.Im = 0
                .MousePoint.Re = 0
            End With
            FileClose(1)
            On Error GoTo 0
            LoadMkrCsv = True
            Exit Function
        End If
    End If
' Reached by errors and by failed count or Zo checks. The function then returns its default False
' after closing the file and showing the disk error message.
Error_Handler:
    FileClose(1)
    On Error GoTo 0
    DskErrMsg(Msg.DskErrMSG4, Msg.DskErrMSG2)
    Exit Function

End Function

Private Sub ImportCsrMain(ByVal tp As Integer)
    Dim cmn As New Mr_Smith_common
    Dim fn As String = JobName
    Dim i As Integer
    Dim t As Integer
    ' At most 128 cursor records are allowed; beyond that only an error message is shown.
    If LastCursor < 128 Then
        OpenFileDialog1.Title = Msg.ImportCsrTitle
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = "csv"
        OpenFileDialog1.Filter = Msg.FilterTxt
        OpenFileDialog1.CheckFileExists = True
        '....................................................
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            '...........................................
            If LastCursor = 0 Then
                ' An empty list is LastCursor = 0 with slot 0 at operation 0, and that slot is reused
                ' instead of appending.
                If (CsrRec(0).Operation = 0) Then
                    i = LastCursor
                Else
                    LastCursor += 1
                    i = LastCursor
                End If
            Else
                LastCursor += 1
                i = LastCursor
            End If
            ' Each import gets a new CsrTable row number t, which is stored in the record's
            ' Operand.Re.
            LastCsrTable += 1
            t = LastCsrTable
            With CsrRec(i)
                .Operation = CsrIpt
                .Operand.Re = t
                .MkrNum = 255
            End With
            '.............................................
            JobName = OpenFileDialog1.FileName

            ' selected file-name change to JobName
            If LoadCsrCsv(tp, t) = True Then
                ' Only the last 50 characters of the path are kept as the record's text.
                CsrRec(i).OperandTxt = Microsoft.VisualBasic.Right(JobName, 50)
                TypCsrName.ShowDialog()
                MainWindow.Refresh() 'it can rewrite marker information.
            Else
                ' On failure the record's operation becomes 0 and the table counter is rolled back.
                ' The cursor counter is rolled back only for a slot other than 0; an empty slot 0 is
                ' reused by the next import.
                With CsrRec(i)
                    .Operation = 0
                    .Operand.Re = 0
                    .MkrNum = 0
                End With
                If i <> 0 Then
                    LastCursor -= 1
                End If
                LastCsrTable -= 1
            End If

        End If
        ' The chart and menus are refreshed even when the dialog is cancelled.
        InitChart()  'it can redraw chart window. 
        cmn.InitMainMenuEnable()
        EnableMainMenu()
        EnableContextMenu()
    Else
        t = DskErrMsg(Msg.DskErrMSG5, Msg.DskErrMSG6)
        JobName = fn
        Exit Sub
    End If
    ' JobName was borrowed to pass the cursor file name and is restored to the job's own name.
    JobName = fn

End Sub
Private Function LoadCsrCsv(ByVal tp As Integer, ByVal i As Integer) As Boolean
    Dim Re As Double
    Dim Im As Double
    Dim Xpp As Double
    Dim Ypp As Double
    Dim cmn As New Mr_Smith_common
    Dim js As Integer
    Dim valid As New UTL1

    On Error GoTo Error_Handler

    FileOpen(1, JobName, OpenMode.Input, OpenAccess.Read)
    js = 0
    ' Each Re, Im pair becomes one point of table row i, and reading stops at end of file or at
    ' MaxCsrPoint points.
    Do Until EOF(1)
        Input(1, Re)
        Input(1, Im)
        Select Case tp
            Case mkS
                cmn.XY(Re, Im, Xpp, Ypp)
            Case mkG
                Xpp = Re
                Ypp = Im
            Case Else
                If valid.ValChk(Re) = False Then
                    Re = 0.000000000001
                End If
                cmn.ZtoGamma(Re, Im, Xpp, Ypp)
        End Select
        CsrTable(i, js).Re = Xpp
        CsrTable(i, js).Im = Ypp
        js += 1
        If js >= MaxCsrPoint Then
            Exit Do
        End If
    Loop
    ' Re = 9999 in the slot after the last point marks the end of the row.
    CsrTable(i, js).Re = 9999
    FileClose(1)
    On Error GoTo 0
    Return True

' On failure, points already written to row i remain, and the caller resets the cursor record.
Error_Handler:
    FileClose(1)
    On Error GoTo 0
    DskErrMsg(Msg.DskErrMSG7, Msg.DskErrMSG2)
    Return False
End Function

#End Region
End Class
