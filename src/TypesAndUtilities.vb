#Region "定数定義"
'数学定数
Public Structure constants
    ''' <summary>
    ''' Structure fields start at zero and nothing here assigns them; the fixed Pie and c values
    ''' used by the calculations below come from MathConst, not from this structure.
    ''' </summary>
    Public Pie As Double
    Public c As Double
    Public Rad As Double
    Public Deg As Double
End Structure
#End Region

#Region "メニューバー制御構造体定義"
''' <summary>
''' Groups one enable-flag structure per menu so the whole menu state can be passed as a single
''' value. Every member is itself a structure, so assigning a MenuEnable copies all nested flags
''' rather than sharing them.
''' </summary>
Structure MenuEnable
    Friend File As FileMenu
    Friend Marker As MarkerMenu
    Friend Rotate As RotateMenu
    Friend Circle As CircleMenu
    Friend Chart As ChartMenu
    Friend Tools As ToolsMenu
    Friend Help As HelpMenu
    Friend ClipBoard As ClipBoardEnable
End Structure

''' <summary>
''' Two independent flags, one for each clipboard format; both start False.
''' </summary>
Structure ClipBoardEnable
    Friend Smt As Boolean
    Friend csv As Boolean
End Structure

'ファイル
Structure FileMenu
    Friend Open As Boolean
    Friend Save As Boolean
    Friend SaveAs As Boolean
    Friend Print As Boolean
    Friend SetPage As Boolean
    Friend Preview As Boolean
    Friend ImportMkr As Boolean
    Friend ImportCsr As Boolean
End Structure
'マーカー
Structure MarkerMenu
    Friend All As Boolean
    Friend Impedance As Boolean
    Friend Addmitance As Boolean
    Friend Refrection As Boolean
    Friend Imported As Boolean
    Friend Imported_csv As Boolean
    Friend Copy As Boolean
    Friend Paste As Boolean
    Friend EraseMkr As Boolean
    Friend EditMkr As Boolean
End Structure
'マーカー回転コマンド
Structure RotateMenu
    Friend all As Boolean
    Friend Serial As Boolean
    Friend S_Imported As Boolean
    Friend S_Pasted As Boolean
    Friend Pararel As Boolean
    Friend P_Imported As Boolean
    Friend P_Pasted As Boolean
    Friend Complex As Boolean
    Friend Line As Boolean
End Structure
'サークル
Structure CircleMenu
    Friend all As Boolean
    Friend ConstR As Boolean
    Friend ConstG As Boolean
    Friend ConstX As Boolean
    Friend ConstB As Boolean
    Friend Conjugate As Boolean
    Friend ConstSWR As Boolean
    ''' <summary>
    ''' A nested structure, so the per-circle erase flags are copied along with CircleMenu.
    ''' </summary>
    Friend EraseCsr As EraseCirMenu
End Structure
'個別コマンド削除
Structure EraseCirMenu
    Friend EraseR As Boolean
    Friend EraseG As Boolean
    Friend EraseX As Boolean
    Friend EraseB As Boolean
    Friend EraseConj As Boolean
    Friend EraseSWR As Boolean
End Structure
'チャートメニュー
Structure ChartMenu
    Friend Zchart As Boolean
    Friend Ychart As Boolean
    Friend Ichart As Boolean
    ''' <summary>
    ''' SWRcursor and Qcursor share the ChartCsrMenu shape, and each has its own Draw and Ers pair.
    ''' </summary>
    Friend SWRcursor As ChartCsrMenu
    Friend Qcursor As ChartCsrMenu
    Friend ImpCursorErase As Boolean
End Structure
Structure ChartCsrMenu
    Friend Draw As Boolean
    Friend Ers As Boolean
End Structure
'ツールメニュー
Structure ToolsMenu
    Friend CopyChart2clipboard As Boolean
    Friend CopyMarkers2clipboard As Boolean
    Friend CopyOperation2clipboard As Boolean
End Structure
Structure HelpMenu
    Friend Authentication As Boolean
End Structure
#End Region

#Region "マーカー構造体定義"
'マーカー構造
Structure Marker
    ''' <summary>
    ''' Txt and LenTxt are stored separately, and nothing in the structure keeps LenTxt equal to the
    ''' length of Txt, so code that changes one must update the other.
    ''' </summary>
    Friend frq As Double
    Friend Re As Double
    Friend Im As Double
    Friend Tp As Integer
    Friend Operand As Integer
    Friend Operation As Integer
    ''' <summary>
    ''' OpeParam is a value-type COMPLEX, so copying a Marker copies its real and imaginary parts as
    ''' well.
    ''' </summary>
    Friend OpeParam As COMPLEX
    Friend Txt As String
    Friend LenTxt As Integer
    Friend Norm As Boolean
    Friend Check As Boolean
End Structure
''' <summary>
''' Holds settings found in MarkerSettingStatus and ChartSystem in flat form, with the mouse point
''' split into MousePointRe and MousePointIm instead of a COMPLEX, so converting between them means
''' copying the two parts by hand.
''' </summary>
Structure SmtFormatHead
    Friend Filename As String
    Friend Clear As Boolean
    Friend Command As Integer
    Friend EndStatus As Boolean
    Friend FirstClick As Boolean
    Friend MarkerType As Integer
    Friend MousePointRe As Double
    Friend MousePointIm As Double
    Friend FrqSweep As Boolean
    Friend Point As Integer
    Friend StartFrq, StopFrq As Double
    ''' <summary>
    ''' ActiveFrequency is a Short, so it is limited to 32767, unlike the Integer fields around it.
    ''' </summary>
    Friend ActiveFrequency As Short
    Friend Ep As Double
    Friend Z0 As COMPLEX
    Friend ActiveMkr As Integer
    Friend LastMkr As Integer
End Structure
''' <summary>
''' Header and Table are array fields that stay Nothing until something allocates them, so they must
''' be sized before use; the counters are Short and so top out at 32767.
''' </summary>
Structure ConvCsvOfClipBoard
    Friend ValidHeader As Boolean
    Friend ValidTable As Boolean
    Friend LastMkr As Short
    Friend LastFrq As Short
    Friend imax As Short
    Friend jmax As Short
    Friend Header() As String
    ''' <summary>
    ''' The type does not tie the bounds of this two-dimensional table to imax and jmax; code that
    ''' fills it must keep them in step.
    ''' </summary>
    Friend Table(,) As Double
End Structure
'カーソル情報
Public Structure CursorStatus
    Friend Operation As Integer
    ''' <summary>
    ''' Operand and OperandTxt are separate fields, so the text form is not updated when the complex
    ''' value changes.
    ''' </summary>
    Friend Operand As COMPLEX
    Friend OperandTxt As String
    Friend MkrNum As Integer
End Structure
''' <summary>
''' One flag per constant-circle kind, matching the six entries of EraseCirMenu.
''' </summary>
Structure ScaleState
    Friend CsrConstR As Boolean
    Friend CsrConstG As Boolean
    Friend CsrConstX As Boolean
    Friend CsrConstB As Boolean
    Friend CsrSWR As Boolean
    Friend CsrConj As Boolean
End Structure

'マーカーの中心位置及び半径
Public Structure ChartScale
    Friend Xo As Double
    Friend Yo As Double
    Friend radius As Double
End Structure
'チャートスクリーン構造
Public Structure ChartScreen
    ''' <summary>
    ''' LocX, LocY, Width and Height describe the form, while ChartWidth and ChartHeight describe
    ''' the chart inside it; Init starts False.
    ''' </summary>
    Friend LocX As Integer
    Friend LocY As Integer
    Friend Width As Integer  'フォームのサイズ
    Friend Height As Integer
    Friend ChartWidth As Integer  'チャートのサイズ
    Friend ChartHeight As Integer
    Friend Init As Boolean
End Structure

Public Structure MarkerSettingStatus
    Friend Clear As Boolean
    Friend FirstClick As Boolean 'CSR中心をセット
    Friend Command As Integer
    ''' <summary>
    ''' Unlike SmtFormatHead, the mouse point is kept here as one COMPLEX.
    ''' </summary>
    Friend MousePoint As COMPLEX
    Friend MarkerType As Integer
    Friend EndStatus As Boolean
End Structure

''' <summary>
''' Inside a Structure, Dim declares public fields, and a new COMPLEX is 0 + 0j.
''' </summary>
Public Structure COMPLEX
    Dim Re As Double
    Dim Im As Double
End Structure

'オプションモード選択
Public Structure OptionMenu
    ''' <summary>
    ''' Mode is a string paired with a complex parameter split into ParamRe and ParamIm; Dim makes
    ''' these public fields too.
    ''' </summary>
    Dim Mode As String
    Dim ParamRe As Double
    Dim ParamIm As Double
End Structure
#End Region

#Region "チャートシステム構造体定義"
''' <summary>
''' StartFrq, StopFrq and CenterFrq are separate fields, so nothing here derives CenterFrq from the
''' other two or keeps the three consistent.
''' </summary>
Public Structure ChartSystem
    Friend Title As String
    Friend Version As String
    Friend Time_stamp As String
    Friend English As Boolean
    Friend ChartType As Integer
    Friend StartFrq As Double
    Friend StopFrq As Double
    Friend LinearScale As Boolean
    Friend CenterFrq As Double
    Friend Point As Integer
    Friend FrqSweep As Boolean
    Friend FrqChanged As Boolean
End Structure
#End Region

#Region "メッセージ構造体定義"
'メッセージテキスト
Structure MsgText
    Friend TitleNew As String
    Friend CloseDialogTitle As String
    Friend EraseMarkDialogMsg1 As String
    Friend EraseMarkDialogMsg2 As String
    Friend PrinterErr As String
    Friend PerrMsg As String
    Friend DskErrMSG1 As String
    Friend DskErrMSG2 As String
    Friend SaveChkMsg1 As String
    Friend SaveChkMsg2 As String
    Friend SaveAsTitle As String
    Friend SaveAsFilter As String
    Friend DskErrMSG3 As String
    Friend LoadMkrCsvMsg1 As String
    Friend LoadMkrCsvMsg2 As String
    Friend LoadMkrTitle As String
    Friend DskErrMSG4 As String
    Friend ImportCsrTitle As String
    Friend FilterTxt As String
    Friend DskErrMSG5 As String
    Friend DskErrMSG6 As String
    Friend DskErrMSG7 As String
    Friend CripBoardErrMsg1 As String
    Friend CripBoardErrMsg2 As String
    Friend SaveChkClear As String
    Friend SaveChkOpnCalData As String
    Friend OpnCalDataTitle As String
    Friend OpnFrqTableTitle As String
    Friend OpnCalDataFilter As String
    Friend EditMkrDialogMsg As String
    Friend EditMkrDialogTitle As String
    Friend RotateSX As String
    Friend RotateSC As String
    Friend RotateSL As String
    Friend RotateSR As String
    Friend RotatePX As String
    Friend RotatePC As String
    Friend RotatePL As String
    Friend RotatePR As String
    Friend RotateZ As String
    Friend RotateY As String
    Friend RotateLine As String
    Friend DefaultSetting As String
    Friend CanNotChangeZo As String
    Friend NotFindCsr As String
    Friend LoadMkrErrMsg1 As String
    Friend LoadMkrErrMsg2 As String
    Friend LoadMkrErrMsg3 As String
    Friend LoadMkrErrMsg4 As String
    Friend LoadMkrErrMsg5 As String
    Friend LoadMkrErrMsg6 As String
    Friend LoadMkrErrMsg7 As String
    Friend LoadMkrErrMsg8 As String
    Friend ChgConditionMsg As String
    Friend FrequencyTitleIrregular As String
    Friend FrequencyTitleRegular As String
    Friend CsrSWRTitle As String
    Friend CsrQTitle As String
    Friend CsrIptTitle As String
    Friend SWRLabel2 As String
    Friend NoItem As String
    Friend MkrCommentTxt1 As String
    Friend MkrCommentTxt2 As String
    Friend MkrCommentTxt3 As String
    Friend MkrCommentTxt4 As String
    Friend MkrCommentTxt5 As String
    Friend MkrCommentTxt6 As String
    Friend MkrZRe As String
    Friend MkrZIm As String
    Friend MkrZReMag As String
    Friend MkrZImPhs As String
    Friend SimbolSPSX As String
    Friend SimbolSPSC As String
    Friend SimbolSPSL As String
    Friend SimbolSPSR As String
    Friend SimbolSPPX As String
    Friend SimbolSPPC As String
    Friend SimbolSPPL As String
    Friend SimbolSPPR As String
    Friend ToolTipSPSX As String
    Friend ToolTipSPSC As String
    Friend ToolTipSPSL As String
    Friend ToolTipSPSR As String
    Friend ToolTipSPPX As String
    Friend ToolTipSPPC As String
    Friend ToolTipSPPL As String
    Friend ToolTipSPPR As String
    Friend ToolTipVscrollSX As String
    Friend ToolTipVscrollSC As String
    Friend ToolTipVscrollSL As String
    Friend ToolTipVscrollSR As String
    Friend ToolTipVscrollPX As String
    Friend ToolTipVscrollPC As String
    Friend ToolTipVscrollPL As String
    Friend ToolTipVscrollPR As String
    Friend SimbolSPSY As String
    Friend SimbolSPPZ As String
    Friend ToolTipSPSYRe As String
    Friend ToolTipSPSYIm As String
    Friend ToolTipSPPZRe As String
    Friend ToolTipSPPZIm As String
    Friend ToolTipVscrollSY As String
    Friend ToolTipVscrollPZ As String
    Friend SimbolSPLN As String
    Friend ToolTipSPLNZL As String
    Friend ToolTipSPLNm As String
    Friend ToolTipSPLNw As String
    Friend ToolTipSPLNp As String
    Friend ToolTipVscrollZL As String
    Friend ToolTipVscrollLm As String
    Friend ToolTipVscrollLw As String
    Friend ToolTipVscrollLp As String
    Friend SWRtitleCsrSWR As String
    Friend SWRtitleCsrQ As String
    Friend SWRValueTitleCsrSWR As String
    Friend SWRValueTitleCsrQ As String
    Friend SWRLastCsrMSG As String
    Friend ToolTipSWRValueCsrSWR As String
    Friend ToolTipSWRValueCsrQ As String
    Friend ToolTipVscrollSWR As String
    Friend ToolTipVscrollQ As String
End Structure
#End Region

#Region "ローテートメニュー定義"
'回転コマンド語句定義
Structure ROTATE
    ''' <summary>
    ''' LenTitle and LenMarkerWord sit beside Title and MarkerWord as separate numbers, and ELvalRe
    ''' and ELvalIm sit beside the Elvalue strings, so callers must update each pair together.
    ''' </summary>
    Friend Mode As Integer
    Friend Title As String
    Friend LenTitle As Integer
    Friend Elvalue As String
    Friend Elvalue2 As String
    Friend ELvalRe As Double
    Friend ELvalIm As Double
    Friend Marker As Integer
    Friend MarkerWord As String
    Friend LenMarkerWord As Integer
    Friend Frag As Boolean
    Friend FragR As Boolean
End Structure
#End Region

#Region "UTL1"
''' <summary>
''' Holds only instance methods and no fields, so any instance gives the same results and calls
''' cannot affect one another.
''' </summary>
Class UTL1
    ''' <summary>
    ''' Scales X by powers of 1000 until its magnitude lies in [1, 1000) and appends the matching SI
    ''' prefix from p to G. Example: 0.0047 takes one multiply to 4.7 with GMKint -1 and gets m;
    ''' -2500000 takes two divisions to -2.5 and gets M.
    ''' </summary>
    Friend Function GMK(ByVal X As Double) As String
        Dim GMKtag As String = ""
        Dim GMKint As Integer = 0
        Dim Xabs As Double = Math.Abs(X)
        GMKint = 0
        ' Zero is left unscaled and gets a single space as its tag, so it keeps the same
        ' one-character tag width as prefixed values.
        If Xabs = 0 Then
            GMKint = 0
        ElseIf Xabs < 1 Then
            ' The test uses Math.Abs because X keeps its sign. The loop stops at GMKint -4, so
            ' values below one pico unit stay below 1 and are shown with the p tag.
            Do
                GMKint = GMKint - 1
                X = X * 1000
            Loop While Math.Abs(X) < 1 And GMKint > -4
        ElseIf Xabs >= 1000 Then
            ' Division stops at GMKint 3, so values of 10^12 or more keep a mantissa of 1000 or
            ' more in front of the G tag.
            Do
                GMKint = GMKint + 1
                X = X / 1000
            Loop While Math.Abs(X) >= 1000 And GMKint < 3
        End If
        Select Case GMKint
            Case -4
                GMKtag = "p"
            Case -3
                GMKtag = "n"
            Case -2
                GMKtag = "u"
            Case -1
                GMKtag = "m"
            Case 0
                GMKtag = " "
            Case 1
                GMKtag = "k"
            Case 2
                GMKtag = "M"
            Case 3
                GMKtag = "G"
        End Select
        ' The formatted number is cut to its first 6 characters, counting the sign and the decimal
        ' point, so long mantissas lose trailing digits without rounding.
        GMK = Left(Format(X, ""), 6) + GMKtag
        Return GMK
    End Function

    ''' <summary>
    ''' Uses the same scaling and prefix choice as GMK, but formats with j optional decimal digits
    ''' and pads the result to width k, either right-aligned or centred.
    ''' </summary>
    Friend Function GMK2(ByVal X As Double, j As Integer, k As Integer, Center As Boolean) As String
        Dim GMKtag As String = ""
        Dim GMKint As Integer = 0
        ' Each # after the point adds one optional decimal digit, and the # before the point
        ' forces no leading zero.
        Dim GMKf As String = "###."
        If j > k Then j = k - 2 '小課点位置が表示可能？に修正
        GMKint = 0
        Dim Xabs As Double = Math.Abs(X)
        'k=6 : 6桁表示で作成
        'j=0 : 小数点以下2位表示 ###.##
        'j=1 : 小数点以下3位表示 ###.###
        '+-123.
        '-123.

        If Xabs = 0 Then
            GMKint = 0
        ElseIf Xabs < 1 Then
            Do
                GMKint = GMKint - 1
                X = X * 1000
            Loop While Math.Abs(X) < 1 And GMKint > -4
        ElseIf Xabs >= 1000 Then
            Do
                GMKint = GMKint + 1
                X = X / 1000
            Loop While Math.Abs(X) >= 1000 And GMKint < 3
        End If
        Select Case GMKint
            Case -4
                GMKtag = "p"
            Case -3
                GMKtag = "n"
            Case -2
                GMKtag = "u"
            Case -1
                GMKtag = "m"
            Case 0
                GMKtag = " "
            Case 1
                GMKtag = "k"
            Case 2
                GMKtag = "M"
            Case 3
                GMKtag = "G"
        End Select
        ' GMKint is reused as the loop counter here, which works only because the prefix tag was
        ' already chosen above.
        For GMKint = 1 To j
            GMKf = GMKf + "#"
        Next GMKint
        ' Example: X = 1234.5 with j = 1 scales to 1.2345 with tag k, and the format ###.# gives
        ' 1.2, so GMK is 1.2k before padding.
        Dim GMK As String = Format(X, GMKf) + GMKtag
        ' Right alignment adds leading spaces up to k. A string that is already k characters or
        ' longer is returned as is and never trimmed.
        If Center = False Then
            For GMKint = Len(GMK) + 1 To k
                GMK = " " + GMK
            Next GMKint
        Else
            ' Centring adds one space on each side (k - length) \ 2 times, then one more in front
            ' if the string is still short. Example: length 4 and k = 9 gives two spaces on each
            ' side (length 8), then a leading space, for 3 before and 2 after.
            If CInt((k - Len(GMK)) / 2) <> 0 Then
                For GMKint = 1 To (k - Len(GMK)) \ 2
                    GMK = " " + GMK + " "
                Next GMKint
            End If
            If Len(GMK) < k Then GMK = " " + GMK
        End If
        Return GMK
    End Function

    ''' <summary>
    ''' Parses a number with an optional one-letter SI suffix. It sets KMGerr True when the
    ''' character scan or the parse fails, and then returns 0. Example: " 4.7 k" loses its spaces
    ''' and returns 4700 with KMGerr False.
    ''' </summary>
    Friend Function KMG(ByVal Su As String, Optional ByRef KMGerr As Boolean = False) As Double
        Dim ChkTrue As Boolean = True
        Dim ChkFalse As Boolean = False
        Dim ptc As Boolean = True   ''すべて文字列が0-9ならtrue->FALSE
        Dim pd As Boolean = False     '.が入力されたらTRUE
        Dim Val_G As Double
        Dim pd2 As Boolean = False
        KMG = 0                        '0
        Su = SPdel(Su)                  'スペース削除
        ' Empty or all-space input becomes "0", which parses to 0 and is reported as valid.
        If Su = "" Then Su = "0"

        ' The scan can only clear ptc. A suffix letter is allowed only as the last character of a
        ' longer string, a sign only first, and at most one decimal point, so "1.2.3" and "5x"
        ' both fail.
        For i = 1 To Len(Su)
            Select Case Mid(Su, i, 1)
                Case "0" To "9"
                    ptc = ptc And ChkTrue
                Case "p", "n", "u", "m", "k", "g", "t", "P", "N", "U", "K", "M", "G", "T"
                    If (i = Len(Su) And Len(Su) > 1) Then
                        ptc = ptc And ChkTrue
                    Else
                        ptc = ptc And ChkFalse
                    End If
                Case "+", "-"
                    If i = 1 And Len(Su) > 1 Then
                        ptc = ptc And ChkTrue
                    Else
                        ptc = ptc And ChkFalse
                    End If
                Case "."
                    If pd = False And Len(Su) > 1 Then
                        ptc = ptc And ChkTrue
                        pd = pd Or ChkTrue
                    Else
                        ptc = ptc And ChkFalse
                        pd = pd Or ChkFalse
                    End If
                Case Else
                    ptc = ptc And ChkFalse
            End Select
        Next i
        If ptc Then
            ' Only the last character decides the scale; the text before it must still parse as a
            ' Double.
            Select Case Right(Su, 1)
                Case "p", "P"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 0.000000000001
                        pd2 = True
                    End If

                Case "n", "N"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 0.000000001
                        pd2 = True
                    End If

                Case "u", "U"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 0.000001
                        pd2 = True
                    End If
                ' m and M are listed in separate cases: m multiplies by 10^-3 and M by 10^6.
                Case "m"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 0.001
                        pd2 = True
                    End If
                Case "k", "K"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 1000
                        pd2 = True
                    End If
                Case "M"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 1000000
                        pd2 = True
                    End If
                Case "G", "g"
                    If Double.TryParse(Left(Su, Len(Su) - 1), Val_G) Then
                        KMG = Val_G * 1000000000
                        pd2 = True
                    End If
                Case "0" To "9"
                    'すべて数字だった場合?
                    If Double.TryParse(Su, Val_G) Then
                        KMG = Val_G
                        pd2 = True
                    End If

                ' Reached when the text ends in a decimal point or a suffix letter with no case of
                ' its own. The whole string is parsed as it stands, so "5." still yields 5.
                Case Else
                    'ミスした場合の回復
                    If Double.TryParse(Su, Val_G) Then
                        KMG = Val_G
                        pd2 = True
                    End If
            End Select
        End If

        ' The result counts as valid only when the scan passed and one of the TryParse calls
        ' succeeded.
        KMGerr = Not (ptc And pd2)
        Return KMG
    End Function

    ''' <summary>
    ''' Divides natural logarithms, so Log10(1000) is 3 up to rounding. As with Math.Log, zero gives
    ''' negative infinity and negative input gives NaN.
    ''' </summary>
    Friend Function Log10(ByVal X As Double) As Double
        Log10 = (Math.Log(X)) / (Math.Log(10))
        Return Log10
    End Function

    ''' <summary>
    ''' Removes only the plain space character; tabs and other whitespace stay.
    ''' </summary>
    Friend Function SPdel(ByVal st As String) As String
        Dim sb As String = ""   ''文字列変換用
        Dim sbm As String = ""  ''文字列変換用
        For i = 1 To Len(st)
            sb = Mid(st, i, 1)
            If sb <> " " Then
                sbm = sbm + sb
            End If
        Next
        SPdel = sbm
        Return SPdel
    End Function

    '文字列をセンタリングする。
    Friend Function CentStr(ByVal St As String, ByVal i As Short) As String
        ' f is the length the text must reach after right padding. CInt rounds halves to even, so
        ' the odd leftover space can fall on either side. Example: "abc" with i = 8 gives f = 5,
        ' so 2 spaces after and 3 before; with i = 10, 3.5 rounds to 4, giving 4 spaces after and
        ' 3 before.
        Dim f As Short = CInt((i - St.Length) / 2) + St.Length  '中央値を求める。
        Dim sb1 As New System.Text.StringBuilder   '文字列作成用
        Dim sb2 As New System.Text.StringBuilder   '文字列作成用

        sb1.Append(St) '文字列をセット

        Do Until sb1.Length >= f     '指定された値より長くなるまでスペースを追加
            sb1.Append(" ")
        Loop

        ' When St is already longer than i, f is below its length and both padding loops do
        ' nothing, so the text comes back untrimmed.
        For k As Short = 1 To i - sb1.Length  'スペースの残りを前に追加
            sb2.Append(" ")
        Next
        sb2.Append(sb1)         '先頭にスペースをプラス
        CentStr = sb2.ToString  '返り値
        Return CentStr          '返り値
    End Function

    '右詰め
    Friend Function RightStr(ByVal St As String, ByVal i As Short) As String
        ' Text longer than i keeps its first i characters, and shorter text gets f leading spaces.
        ' Example: with i = 4, "ab" gains two leading spaces and "abcdef" becomes abcd.
        Dim f As Short = i - St.Length
        Dim sb1 As New System.Text.StringBuilder   '文字列作成用

        If f < 0 Then       '指定された値より短いならカット
            sb1.Append(Left(St, i))
        ElseIf f > 0 Then
            sb1.Append(" "c, f)
            sb1.Append(St)     '先頭にスペースをプラス
        Else
            sb1.Append(St)
        End If

        RightStr = sb1.ToString  '返り値
        Return RightStr          '返り値
    End Function


    '左詰め
    Friend Function LeftStr(ByVal St As String, ByVal i As Short) As String
        ' Mirrors RightStr: the cut also keeps the first i characters, but padding goes after the
        ' text, so "ab" with i = 4 becomes ab followed by two spaces.
        Dim f As Short = i - St.Length
        Dim sb1 As New System.Text.StringBuilder   '文字列作成用

        If f < 0 Then       '指定された値より短いならカット
            sb1.Append(Left(St, i))
        ElseIf f > 0 Then
            sb1.Append(St)
            sb1.Append(" "c, f)
        Else
            sb1.Append(St)
        End If

        LeftStr = sb1.ToString  '返り値
        Return LeftStr           '返り値
    End Function

    '**********************************************************************************
    '       変数範囲をチェック 範囲外の場合false 範囲内の場合trueを返す
    '**********************************************************************************
    Friend Function ValChk(ByVal Val As Integer, ByVal min As Integer, ByVal max As Integer) As Boolean
        ' Both bounds are inclusive: ValChk(5, 1, 5) is True and ValChk(6, 1, 5) is False.
        If Val < min Then
            ValChk = False
        ElseIf Val > max Then
            ValChk = False
        Else
            ValChk = True
        End If
        Return ValChk
    End Function

    '**********************************************************************************
    '       パラメータをチェック 範囲外の場合false 範囲内の場合trueを返す
    '**********************************************************************************
    Friend Function ValChk(ByVal Val As Double, ByVal min As Double, ByVal max As Double) As Boolean
        If Val < min Then
            ValChk = False
        ElseIf Val > max Then
            ValChk = False
        Else
            ValChk = True
        End If
        Return ValChk
    End Function

    ''' <summary>
    ''' Only the lower bound is checked, inclusively; there is no upper limit.
    ''' </summary>
    Friend Function ValChk(ByVal Val As Double, ByVal min As Double) As Boolean
        If Val < min Then
            ValChk = False
        Else
            ValChk = True
        End If
        Return ValChk
    End Function

    ''' <summary>
    ''' Returns False only for a value exactly equal to zero, negative zero included; any nonzero
    ''' value such as 1E-300 passes.
    ''' </summary>
    Friend Function ValChk(ByVal Val As Double) As Boolean
        If Val = 0 Then
            ValChk = False
        Else
            ValChk = True
        End If
        Return ValChk
    End Function
End Class
#End Region

#Region "UTL2"
''' <summary>
''' Frequency-to-wave conversions built on c/f; with c in m/s, a frequency in hertz gives lengths in
''' metres.
''' </summary>
Public Class UTL2
    '波数計算
    Friend Function beta(ByVal f As Double, ByVal Ep As Double) As Double
        ' Equals ko(f) times the square root of Ep. With f = 0, Lamda becomes infinite and the
        ' result is 0.
        beta = 2 * MathConst.Pie / Lamda(f) * Math.Sqrt(Ep)
        Return beta
    End Function


    ''' <summary>
    ''' Uses MathConst.Pie rather than Math.PI, so it pairs with DegtoRad, though results differ
    ''' slightly from Math.PI-based conversions.
    ''' </summary>
    Friend Function RadtoDeg(ByVal Rad As Double) As Double
        RadtoDeg = Rad * 180 / MathConst.Pie
        Return RadtoDeg
    End Function

    '波数k0を求める
    Friend Function ko(ByVal f As Double) As Double
        ' Computes 2π/λ, which reduces to 2πf/c; beta scales this by the square root of Ep.
        ko = 2 * MathConst.Pie / Lamda(f)
        Return ko
    End Function

    '波長計算
    Friend Function Lamda(ByVal f As Double) As Double
        ' The literal equals MathConst.c. Example: f = 299792458 gives 1, and f = 1E8 gives about
        ' 2.998.
        Lamda = (2.99792458 * 10 ^ 8) / (f)  'c/f
        Return Lamda
    End Function

    Friend Function Lamda2(ByVal f As Double) As Double
        ' Ep is not a parameter here; it is read from a name outside this class at call time, so
        ' the result follows whatever value that name holds then.
        Lamda2 = Lamda(f) / Math.Sqrt(Ep)     'c/f
        Return Lamda2
    End Function

    '計算用角周波数
    Friend Function Omega(ByVal f As Double) As Double
        ' Example: f = 50 gives about 314.159.
        Omega = 2 * MathConst.Pie * f
        Return Omega
    End Function

    Friend Function DegtoRad(ByVal Deg As Double) As Double
        ' DegtoRad(180) returns MathConst.Pie, undoing RadtoDeg with the same rounded pi.
        DegtoRad = Deg * MathConst.Pie / 180
        Return DegtoRad
    End Function
End Class
#End Region

#Region "定数定義 数学定数"
'数学定数
Class MathConst
    ''' <summary>
    ''' Pi is rounded to 11 decimals. c can be a Const because 10 ^ 8 is a constant expression of
    ''' type Double.
    ''' </summary>
    Friend Const Pie As Double = 3.14159265359
    Friend Const c As Double = 2.99792458 * (10 ^ 8)  ' m/s  (299 792 458；恒『真空中の光速』)
End Class
#End Region
