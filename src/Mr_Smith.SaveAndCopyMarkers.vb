' Saves the marker and cursor state to the file named by JobName, either as a file that records
' every field in a fixed order or as comma separated tables of marker values or impedances. It
' also copies one or all markers to the clipboard as tab and comma separated text. The three file
' writers share file number 1 and use On Error to jump to a label that closes that file, shows
' DskErrMsg and returns False; otherwise they return True. Each one walks frequency points 0 to
' Sys.Point - 1 and markers 0 to LastMarker in the Mkr(point, marker) array. Items of a group are
' written with Write and the group's last item with WriteLine, so each group ends its own line.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Resources
Imports Mr_Smith_ver4.Mr_Smith_common

Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form

    'マーカーとカーソルのデータをファイルに保存
    Private Function SaveMkrSmt() As Boolean
        ' Writes, in order: the marker status and sweep settings one per line, all frequencies on
        ' one line, then Ep, ActiveMarker and LastMarker. After that comes one line per marker and
        ' finally the cursor section in the layout for SmtVersion, so a reader must take the
        ' fields back in exactly this order.
        Dim i, k, j As Integer
        ' Set when any cursor record has Operation equal to CsrIpt; it decides whether the
        ' CsrTable section is written at the end.
        Dim TranWr As Boolean = False
        ' Index of the last frequency point: with Sys.Point = 101 it is 100, so points 0 to 99 go
        ' through the loops and point 100 ends the line.
        Dim LastMkr As Integer = Sys.Point - 1
        Dim LastMkrNum As Integer = LastMarker
        Dim LastCsrNum As Short = CShort(LastCursor)

        ' The dialog runs before On Error is set, so a failure inside it is not caught by the
        ' label below; if SmtVersion is neither 3 nor 4 when the Select runs, no cursor section is
        ' written.
        If SmtVersion < 4 Then

            Form_SmtVersion.ShowDialog()

        End If


        ' From here any runtime error, including a failed open, jumps to SaveMkrFileError1;
        ' OpenMode.Output replaces any existing content of JobName.
        On Error GoTo SaveMkrFileError1
        FileOpen(1, JobName, OpenMode.Output, OpenAccess.Write)

        'Save Marker Status
        WriteLine(1, MkrSetSts.Clear)
        WriteLine(1, MkrSetSts.Command)
        WriteLine(1, MkrSetSts.EndStatus)
        WriteLine(1, MkrSetSts.FirstClick)
        WriteLine(1, MkrSetSts.MarkerType)
        WriteLine(1, MkrSetSts.MousePoint.Im)
        WriteLine(1, MkrSetSts.MousePoint.Re)
        WriteLine(1, Sys.FrqSweep)
        WriteLine(1, Sys.Point)
        WriteLine(1, Sys.StartFrq)
        WriteLine(1, Sys.StopFrq)
        WriteLine(1, Active_frq)

        'save frequency (unit=Hz)
        If LastMkr <> 0 Then
            For k = 0 To LastMkr - 1
                Write(1, Mr_Smith_common.frequency(k))
            Next k
        End If
        ' The last frequency goes through WriteLine so that all frequencies share one line; with a
        ' single point only this call runs.
        WriteLine(1, Mr_Smith_common.frequency(LastMkr))

        WriteLine(1, Ep)
        WriteLine(1, ActiveMarker)
        WriteLine(1, LastMarker)   '2013.3.13 Change LastMkr to LastMarker


        ' One line per marker j from 0 to LastMarker, holding 12 fields for each point in turn
        ' with the last point's Txt ending the line, so a line has 12 × Sys.Point fields (1212 for
        ' 101 points).
        For j = 0 To LastMkrNum
            If LastMkr <> 0 Then
                'save Mkr[ ,maker number]
                For k = 0 To LastMkr - 1

                    Write(1, Mkr(k, j).Check)
                    Write(1, Mkr(k, j).frq)
                    Write(1, Mkr(k, j).Im)
                    Write(1, Mkr(k, j).LenTxt)
                    Write(1, Mkr(k, j).Norm)
                    Write(1, Mkr(k, j).OpeParam.Im)
                    Write(1, Mkr(k, j).OpeParam.Re)
                    Write(1, Mkr(k, j).Operand)
                    Write(1, Mkr(k, j).Operation)
                    Write(1, Mkr(k, j).Re)
                    Write(1, Mkr(k, j).Tp)
                    Write(1, Mkr(k, j).Txt)
                Next k
            End If

            Write(1, Mkr(LastMkr, j).Check)
            Write(1, Mkr(LastMkr, j).frq)
            Write(1, Mkr(LastMkr, j).Im)
            Write(1, Mkr(LastMkr, j).LenTxt)
            Write(1, Mkr(LastMkr, j).Norm)
            Write(1, Mkr(LastMkr, j).OpeParam.Im)
            Write(1, Mkr(LastMkr, j).OpeParam.Re)
            Write(1, Mkr(LastMkr, j).Operand)
            Write(1, Mkr(LastMkr, j).Operation)
            Write(1, Mkr(LastMkr, j).Re)
            Write(1, Mkr(LastMkr, j).Tp)
            WriteLine(1, Mkr(LastMkr, j).Txt)

        Next j

        Dim CsrNumb As Short

        ' The two layouts differ in the stored cursor count, an extra OperandTxt per cursor record
        ' and a CsrStatus block; both write cursor records 0 to LastCursor on one line.
        Select Case SmtVersion

            Case 3

                'カーソル数(Version 4にて値の入力を開始)
                CsrNumb = LastCsrNum + 0

                ' The count is written unchanged here, so LastCursor = 3 is stored as 3.
                WriteLine(1, CsrNumb)

                If LastCsrNum <> 0 Then
                    For j = 0 To LastCsrNum - 1
                        Write(1, CsrRec(j).MkrNum)

                        'データにする場合はSTRファンクションに掛ける　変換の必要なし
                        Write(1, CsrRec(j).Operand.Im)
                        Write(1, CsrRec(j).Operand.Re)
                        Write(1, CsrRec(j).Operation)

                        ' The cursor table is written only when at least one cursor, including the
                        ' last one, has operation CsrIpt.
                        If CsrRec(j).Operation = CsrIpt Then TranWr = True
                    Next j
                End If

                ' The last record is written after the loop so its Operation ends the cursor line;
                ' record LastCursor is written even when LastCursor is 0.
                Write(1, CsrRec(LastCsrNum).MkrNum)

                'データにする場合はSTRファンクションに掛ける　変換の必要なし
                Write(1, CsrRec(LastCsrNum).Operand.Im)
                Write(1, CsrRec(LastCsrNum).Operand.Re)

                'データにする場合はSTRファンクションに掛ける　変換の必要なし
                WriteLine(1, CsrRec(LastCsrNum).Operation)

                If CsrRec(LastCsrNum).Operation = CsrIpt Then TranWr = True


                If TranWr = True Then

                    ' Table layout: the value LastCsrTable, then for each row i one Re,Im line per
                    ' entry until an entry whose Re is 9999, then a 9999 line, so a row with two
                    ' entries takes three lines.
                    WriteLine(1, LastCsrTable)

                    For i = 0 To LastCsrTable
                        j = 0
                        Do
                            If CsrTable(i, j).Re = 9999 Then Exit Do

                            Write(1, CsrTable(i, j).Re)
                            WriteLine(1, CsrTable(i, j).Im)
                            j += 1
                            ' At most 128 entries (j 0 to 127) are written for a row that holds no
                            ' 9999 entry.
                            If j > 127 Then Exit Do
                        Loop
                        ' The terminator is written even when the row was cut at 128 entries or
                        ' began with 9999, so every row ends with a 9999 line.
                        WriteLine(1, 9999)
                    Next i
                End If


            Case 4

                'カーソル数　(Version 4にて値の入力を開始)
                CsrNumb = LastCsrNum + 10000

                ' Offset by 10000, so LastCursor = 3 is written as 10003 rather than the 3 of the
                ' version 3 layout.
                WriteLine(1, CsrNumb)  '2013.4.5

                If LastCsrNum <> 0 Then
                    For j = 0 To LastCsrNum - 1
                        Write(1, CsrRec(j).MkrNum)

                        '2013.4.11 データにする場合はSTRファンクションに掛ける　変換の必要なし
                        Write(1, CsrRec(j).Operand.Im)
                        Write(1, CsrRec(j).Operand.Re)
                        Write(1, CsrRec(j).Operation)

                        ' An empty OperandTxt is replaced by a single space in CsrRec itself, so
                        ' the record in memory keeps the space after saving.
                        If CsrRec(j).OperandTxt = "" Then _
                            CsrRec(j).OperandTxt = " "

                        Write(1, CsrRec(j).OperandTxt)

                        If CsrRec(j).Operation = CsrIpt Then TranWr = True
                    Next j
                End If

                Write(1, CsrRec(LastCsrNum).MkrNum)

                '2013.4.11 データにする場合はSTRファンクションに掛ける　変換の必要なし
                Write(1, CsrRec(LastCsrNum).Operand.Im)
                Write(1, CsrRec(LastCsrNum).Operand.Re)

                '2013.4.11 データにする場合はSTRファンクションに掛ける　変換の必要なし
                Write(1, CsrRec(LastCsrNum).Operation)

                If CsrRec(LastCsrNum).OperandTxt = "" Then _
                    CsrRec(LastCsrNum).OperandTxt = " "

                WriteLine(1, CsrRec(LastCsrNum).OperandTxt)

                If CsrRec(LastCsrNum).Operation = CsrIpt Then TranWr = True

                '2013.4.5 カーソルステータスはカーソルの数だけ必要
                For j = 0 To LastMkrNum
                    ' One line of six status fields for each CsrStatus index from 0 to LastMarker,
                    ' written before the optional table.
                    Write(1, CsrStatus(j).CsrConj)
                    Write(1, CsrStatus(j).CsrConstB)
                    Write(1, CsrStatus(j).CsrConstG)
                    Write(1, CsrStatus(j).CsrConstR)
                    Write(1, CsrStatus(j).CsrConstX)
                    WriteLine(1, CsrStatus(j).CsrSWR)
                Next j


                If TranWr = True Then

                    WriteLine(1, LastCsrTable)

                    For i = 0 To LastCsrTable
                        j = 0
                        Do
                            If CsrTable(i, j).Re = 9999 Then Exit Do

                            Write(1, CsrTable(i, j).Re)
                            WriteLine(1, CsrTable(i, j).Im)
                            j += 1
                            If j > 127 Then Exit Do
                        Loop

                        WriteLine(1, 9999)
                    Next i
                End If

            ' Any other version writes nothing after the marker lines, and the file still closes
            ' normally below.
            Case Else
        End Select
        ' Normal exit closes file 1 and clears error handling before returning, so the label code
        ' runs only after an error.
        FileClose(1)
        On Error GoTo 0
        Return True
' Closes file 1, which may hold a partial write, shows the error with DskErrMSG3 as title and
' DskErrMSG2 as text, and returns False.
SaveMkrFileError1:
        '2010/10/06
        FileClose(1)
        On Error GoTo 0

        DskErrMsg(Msg.DskErrMSG3, Msg.DskErrMSG2)
        Return False
    End Function

    'マーカーデータのテキストファイル生成
    Private Function SaveMkrTxt() As Boolean
        ' Builds a comma separated table: Zo and Ep lines, three header rows, then one row per
        ' frequency point holding the frequency and a Re,Im pair for each marker 0 to LastMarker.
        Dim j, k As Integer
        Dim LastMkr As Integer = Sys.Point - 1
        Dim LastMkrNum As Integer = LastMarker   '2013.3.11 Change LastMkr to LastMarker 

        On Error GoTo SaveMkrTxtError1

        FileOpen(1, JobName, OpenMode.Output, OpenAccess.Write)

        ' Write and WriteLine put string fields in quotes, so the labels appear quoted in the
        ' file.
        WriteLine(1, "Zo=", Mr_Smith_common.Zo.Re, Mr_Smith_common.Zo.Im, "[ohm]")
        WriteLine(1, "Ep=", Ep)


        'カーソル番号とそれに対するコマンド名を表記　ヘッダー
        Write(1, "Mkr No")

        If LastMkrNum <> 0 Then

            For k = 0 To LastMkrNum - 1   '2013.3.8 Change LastMkr to LastMkrNum
                ' Each index is followed by an empty field so it sits above the first column of
                ' that marker's Re,Im pair.
                Write(1, k, "")
            Next

        End If

        WriteLine(1, LastMkrNum, "")  '2013.3.8 Change LastMkr to LastMkrNum

        'カーソル番号とオペレーションを表示
        Write(1, "Operation:")

        If LastMkrNum <> 0 Then

            For k = 0 To LastMkrNum - 1
                Write(1, Mkr(0, k).Txt, "-")  '2013.3.11 change Mkr(k) to Mkr(0,k)
            Next

        End If

        ' After the loop k equals LastMkrNum, and it stays 0 when the loop is skipped, so Mkr(0,
        ' k) is the last marker; with LastMarker = 2 the row lists the Txt of markers 0, 1 and 2.
        WriteLine(1, Mkr(0, k).Txt, "-")  '2013.3.11 change Mkr(LastMkrNum) to Mkr(0,k)

        '全カーソルの周波数を出力
        '2013.3.11---↓---
        Write(1, "frequency[Hz]")

        If LastMkrNum <> 0 Then

            For k = 0 To LastMkrNum - 1
                Write(1, "Re", "Im")
            Next

        End If

        WriteLine(1, "Re", "Im")
        '---------------------↑

        For j = 0 To LastMkr

            '全カーソルの周波数を出力
            '2013.3.11---↓---
            Write(1, Mr_Smith_common.frequency(j))

            '各カーソルの値を出力(Re,Im
            If LastMkrNum <> 0 Then

                ' After this loop k is LastMkrNum, which the two writes below use to add the last
                ' marker's pair and end the row.
                For k = 0 To LastMkrNum - 1
                    Write(1, Mkr(j, k).Re)
                    Write(1, Mkr(j, k).Im)
                Next

            End If

            '最終データに改行を挿入
            Write(1, Mkr(j, k).Re)
            WriteLine(1, Mkr(j, k).Im)
            '---------------------↑

        Next j

        FileClose(1)
        On Error GoTo 0
        Return True

SaveMkrTxtError1:
        '2010/10/06
        FileClose(1)
        On Error GoTo 0

        DskErrMsg(Msg.DskErrMSG3, Msg.DskErrMSG2)
        Return False
    End Function

    'マーカーデータの　インピーダンス　テキストファイル生成
    Private Function SaveMkrTxtZ() As Boolean

        ' Same layout as SaveMkrTxt, but each marker value is passed through GammatoZ on a
        ' Mr_Smith_common instance and the columns are labelled R and X.
        Dim CalComp As New Mr_Smith_common
        Dim j, k As Integer
        Dim ImpRre, ImpRIm As Double
        Dim LastMkr As Integer = Sys.Point - 1
        Dim LastMkrNum As Integer = LastMarker

        On Error GoTo SaveMkrTxtError1

        FileOpen(1, JobName, OpenMode.Output, OpenAccess.Write)

        WriteLine(1, "Zo=", Mr_Smith_common.Zo.Re, Mr_Smith_common.Zo.Im, "[ohm]")
        WriteLine(1, "Ep=", Ep)

        'カーソル番号とそれに対するコマンド名を表記　ヘッダー
        Write(1, "Marker")

        If LastMkrNum <> 0 Then

            For k = 0 To LastMkrNum - 1
                Write(1, k, "")
            Next

        End If

        ' Unlike SaveMkrTxt, the last index has no empty field after it.
        WriteLine(1, LastMkrNum)

        'カーソル番号とオペレーションを表示
        Write(1, "Operation:")

        If LastMkrNum <> 0 Then

            For k = 0 To LastMkrNum - 1
                Write(1, Mkr(0, k).Txt, "-")
            Next

        End If

        WriteLine(1, Mkr(0, k).Txt, "-")

        '全カーソルの周波数を出力
        Write(1, "frequency")

        If LastMkrNum <> 0 Then

            For k = 0 To LastMkrNum - 1
                Write(1, "R", "X")
            Next

        End If

        WriteLine(1, "R", "X")

        For j = 0 To LastMkr

            '全カーソルの周波数を出力
            Write(1, Mr_Smith_common.frequency(j))

            If LastMkrNum <> 0 Then

                'Mkr[,]各カーソルの値をインピーダンスに変換して出力
                For k = 0 To LastMkrNum - 1
                    ' GammatoZ takes the stored Re, Im and leaves its results in ImpRre and
                    ' ImpRIm, which are then written; the same two variables serve every marker.
                    CalComp.GammatoZ(Mkr(j, k).Re, Mkr(j, k).Im, ImpRre, ImpRIm)
                    Write(1, ImpRre)
                    Write(1, ImpRIm)
                Next

            End If

            ' The last marker is addressed by LastMkrNum directly rather than through k, and its
            ' pair ends the row.
            CalComp.GammatoZ(Mkr(j, LastMkrNum).Re, Mkr(j, LastMkrNum).Im, ImpRre, ImpRIm)
            Write(1, ImpRre)
            WriteLine(1, ImpRIm)

        Next j

        FileClose(1)
        On Error GoTo 0
        Return True

SaveMkrTxtError1:
        '2010/10/06
        FileClose(1)
        On Error GoTo 0

        DskErrMsg(Msg.DskErrMSG3, Msg.DskErrMSG2)
        Return False
    End Function

    'ディスクエラーメッセージ表示関数
    Private Function DskErrMsg(ByVal TTL As String, ByVal Msg As String) As MsgBoxResult
        ' Beeps and shows a critical message box with TTL as caption; the pressed button comes
        ' back to the caller. Inside, the parameter Msg hides the Msg object used by the callers.
        Dim TypeOfMsg As MsgBoxStyle

        Beep()
        TypeOfMsg = MsgBoxStyle.Critical
        DskErrMsg = MsgBox(Msg, TypeOfMsg, TTL)
    End Function

    Private Function DataNoSaveMsg(ByVal TTL As String, ByVal Msg As String) As MsgBoxResult
        ' Yes/No/Cancel box with the third button, Cancel, as default, so pressing Enter answers
        ' Cancel.
        Dim TypeOfMsg As MsgBoxStyle

        Beep()
        TypeOfMsg = MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton3
        DataNoSaveMsg = MsgBox(Msg, TypeOfMsg, TTL)
    End Function

    '2017/05/20 test start
    'マーカーデータをクリップボードへコピーする
    Private Function Mkr2ClipboardMain(ByVal MkrNum As Integer) As Boolean
        ' MkrNum -1 selects all markers and 0 to 32 selects one marker; a value above 32 takes the
        ' Else branch and one below -1 matches no case, so both leave the result False.
        Dim sDataTxt As String = ""
        Dim sDataCsv As String = ""
        Dim bytBuffer() As Byte
        Dim stmTemp As System.IO.MemoryStream
        Dim dataObj As DataObject

        Select Case MkrNum
            Case -1
                sDataTxt = GenAllMkrTsv()
                sDataCsv = GenAllMkrCsv()
                Mkr2ClipboardMain = True
            Case Is >= 0
                If MkrNum <= 32 Then
                    sDataTxt = GenSelectedMkrTsv(MkrNum)
                    sDataCsv = GenSelectedMkrCsv(MkrNum)
                    Mkr2ClipboardMain = True
                Else
                    Mkr2ClipboardMain = False
                End If
        End Select
        ' Nothing to copy leaves the clipboard as it was.
        If Mkr2ClipboardMain = False Then Exit Function

        'マーカーデータをテキストでコピー
        bytBuffer = System.Text.Encoding.Default.GetBytes(sDataCsv)
        ' The CSV text is turned into bytes with Encoding.Default and offered as a stream under
        ' CommaSeparatedValue, while the tab separated text goes in as a string under Text, so a
        ' paste target can take whichever format it reads.
        stmTemp = New System.IO.MemoryStream(bytBuffer)

        dataObj = New DataObject()
        dataObj.SetData(DataFormats.CommaSeparatedValue, stmTemp)
        dataObj.SetData(DataFormats.Text, sDataTxt)
        ' Without the copy flag, SetDataObject does not keep the data on the clipboard after the
        ' program exits.
        Clipboard.SetDataObject(dataObj)

    End Function

    'クリップボードへのコピー
    Private Function GenSelectedMkrTsv(ByVal i As Integer) As String
        ' Returns a tab separated table for marker i: a header naming two columns by marker type
        ' and index, then one CRLF-ended row per frequency point; if i is above LastMarker the
        ' result is an empty string.
        Dim ImpRre, ImpRim, AdmRre, AdmRiM, TheR, TheI, Freq As Double
        Dim COMPLEX_work As COMPLEX
        ' Mr_Smith_common here is a local object used for the conversions, and CalComp is a
        ' different type from the CalComp variable in SaveMkrTxtZ.
        Dim Mr_Smith_common As New Mr_Smith_common
        Dim CalComp As New CalComp
        Dim MkrData As String = ""
        Dim LastMkr As Integer = Sys.Point - 1
        Dim LastMkrNum As Integer = LastMarker
        Dim j As Integer

        If i <= LastMkrNum Then

            MkrData = MkrData & "frequency" & vbTab

            ' The conversion is chosen by the Tp of marker i at point 0 and applied to every
            ' point; a Tp matching no case leaves only "frequency" and a tab, with no line break
            ' and no rows.
            Select Case Mkr(0, i).Tp
                Case mkZ
                    MkrData = MkrData & "R" & i.ToString & vbTab & "X" & i.ToString
                    MkrData = MkrData & vbCrLf
                    For j = 0 To LastMkr
                        ' Each row takes its frequency from marker 0, not from marker i.
                        Freq = Mkr(j, 0).frq
                        MkrData = MkrData + Freq.ToString + vbTab
                        Mr_Smith_common.GammatoZ(Mkr(j, i).Re, Mkr(j, i).Im, ImpRre, ImpRim)
                        ' With Norm set, the impedance is passed through CalComp.Cdev together
                        ' with Zo before it is written.
                        If Mkr(0, i).Norm Then
                            COMPLEX_work.Re = ImpRre
                            COMPLEX_work.Im = ImpRim
                            COMPLEX_work = CalComp.Cdev(COMPLEX_work, Mr_Smith_common.Zo)
                            ImpRre = COMPLEX_work.Re
                            ImpRim = COMPLEX_work.Im
                        End If
                        MkrData = MkrData + ImpRre.ToString + vbTab + ImpRim.ToString
                        MkrData = MkrData & vbCrLf
                    Next j
                Case mkY
                    MkrData = MkrData & "G" & i.ToString & vbTab & "B" & i.ToString
                    MkrData = MkrData & vbCrLf
                    For j = 0 To LastMkr
                        Freq = Mkr(j, 0).frq
                        MkrData = MkrData + Freq.ToString + vbTab
                        Mr_Smith_common.GammatoZ(Mkr(j, i).Re, Mkr(j, i).Im, ImpRre, ImpRim)
                        ' The columns headed G and B come from GammatoZ followed by YtoZ, whose
                        ' last two arguments receive the written values.
                        Mr_Smith_common.YtoZ(ImpRre, ImpRim, AdmRre, AdmRiM)
                        If Mkr(0, i).Norm Then
                            COMPLEX_work.Re = AdmRre
                            COMPLEX_work.Im = AdmRiM
                            COMPLEX_work = CalComp.Cmpl(COMPLEX_work, Mr_Smith_common.Zo)
                            AdmRre = COMPLEX_work.Re
                            AdmRiM = COMPLEX_work.Im
                        End If
                        MkrData = MkrData + AdmRre.ToString + vbTab + AdmRiM.ToString
                        MkrData = MkrData & vbCrLf
                    Next j
                Case mkS
                    MkrData = MkrData & "Mag" & i.ToString & vbTab & "Phase" & i.ToString
                    MkrData = MkrData & vbCrLf
                    For j = 0 To LastMkr
                        Freq = Mkr(j, 0).frq
                        MkrData = MkrData + Freq.ToString + vbTab
                        ' Rtheta splits the stored Re, Im into the two values written under Mag
                        ' and Phase.
                        Mr_Smith_common.Rtheta(Mkr(j, i).Re, Mkr(j, i).Im, TheR, TheI)
                        MkrData = MkrData + TheR.ToString + vbTab + TheI.ToString
                        MkrData = MkrData & vbCrLf
                    Next j
                Case mkG
                    MkrData = MkrData & "Re" & i.ToString & vbTab & "Im" & i.ToString
                    MkrData = MkrData & vbCrLf
                    For j = 0 To LastMkr
                        Freq = Mkr(j, 0).frq
                        MkrData = MkrData + Freq.ToString + vbTab
                        ' Stored values are written as they are, with no conversion.
                        ImpRre = Mkr(j, i).Re
                        ImpRim = Mkr(j, i).Im
                        MkrData = MkrData + ImpRre.ToString + vbTab + ImpRim.ToString
                        MkrData = MkrData & vbCrLf
                    Next j
                Case mkW
                    MkrData = MkrData & "SWR" & i.ToString & vbTab & "Phase" & i.ToString
                    MkrData = MkrData & vbCrLf
                    For j = 0 To LastMkr
                        Freq = Mkr(j, 0).frq
                        MkrData = MkrData + Freq.ToString + vbTab
                        COMPLEX_work.Re = Mkr(j, i).Re
                        COMPLEX_work.Im = Mkr(j, i).Im
                        ' SWR comes from GammatoSWR on the stored pair; the phase column reuses
                        ' TheI from Rtheta, and TheR is not written.
                        ImpRre = Mr_Smith_common.GammatoSWR(COMPLEX_work)
                        Mr_Smith_common.Rtheta(Mkr(j, i).Re, Mkr(j, i).Im, TheR, TheI)
                        MkrData = MkrData + ImpRre.ToString + vbTab + TheI.ToString
                        MkrData = MkrData & vbCrLf
                    Next j
                Case Else
            End Select

        End If

        ' ToString follows the current culture, so the decimal separator in the copied text
        ' depends on system settings.
        GenSelectedMkrTsv = MkrData
    End Function
    '2017/05/20 test end
End Class
