' Handles marker deletion, the on/off flags for the auxiliary circles and lines, the switch
' between marker display types, and the Japanese text of the main form. Circle requests set or
' clear one Boolean in CsrStatus for a marker, chosen by an integer code, and then redraw the
' chart and refresh the menus. The display-type buttons rewrite Tp and Norm for every frequency
' point of the active marker and then rebuild the marker list. SetMsgText picks the English or
' Japanese setup from Sys.English, and the Japanese path fills menus, context menus, tooltips and
' the shared Msg strings that dialogs such as NotFindCsrMsg later read.
Imports Mr_Smith_ver4.Mr_Smith_common

Partial Class Mr_Smith
    Inherits Form

    ''' <summary>
    ''' Anchors DialogPosition to the form's bottom-right corner, with larger offsets when
    ''' maximized. For example, a normal form at (100, 50) that is 800 wide and 600 high gives x =
    ''' 100 + 800 - 200 = 700 and y = 50 + 600 - 200 = 450.
    ''' </summary>
    Private Sub SetDialogPosition()
        If MyBase.WindowState = FormWindowState.Maximized Then
            DialogPosition.max = True
            DialogPosition.x = MyBase.Location.X + MyBase.Width - 300
            DialogPosition.y = MyBase.Location.Y + MyBase.Height - 250
        Else : DialogPosition.max = False
            DialogPosition.x = MyBase.Location.X + MyBase.Width - 200
            DialogPosition.y = MyBase.Location.Y + MyBase.Height - 200
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current marker only after the user confirms, then brings the chart, list and
    ''' menus back in line with the reduced marker set.
    ''' </summary>
    Private Sub EraseMarkerMain()
        Dim PMkrErase As New Mr_Smith_Marker
        ' A fresh Mr_Smith_common instance is used only to call InitMainMenuEnable.
        Dim PMkrMain As New Mr_Smith_common()
        ' Any answer other than Ok leaves everything untouched, including MkrSave.
        If EraseMarkMsg() = MsgBoxResult.Ok Then
            ' DialogPosition is refreshed before DeleteMarker runs, so anything that reads it
            ' during deletion sees the form's current geometry.
            SetDialogPosition()
            PMkrErase.DeleteMarker()
            RedrawMainWindow()
            RenewalMarkerList()
            ' Menu enable state is first reset by InitMainMenuEnable and then recomputed by
            ' EnableMainMenu and EnableContextMenu, in that order.
            PMkrMain.InitMainMenuEnable()
            EnableMainMenu()
            EnableContextMenu()
            ' Cleared after a successful delete so the saved state no longer matches the data.
            MkrSave = False
        End If
    End Sub


    ''' <summary>
    ''' Turns on one auxiliary drawing flag for the active marker and returns False for an unknown
    ''' code.
    ''' </summary>
    Private Function CircleMain(ByVal CircleMode As Integer) As Boolean
        Dim Ret As Boolean = True
        ' Codes are 1 R, 2 G, 3 X, 4 B, 5 SWR and 7 conjugate point; the same codes are used by
        ' EraseCircleMain. Any other value, 6 included, beeps and returns False.
        Select Case CircleMode
            Case 1
                CsrStatus(ActiveMarker).CsrConstR = True
            Case 2
                CsrStatus(ActiveMarker).CsrConstG = True
            Case 3
                CsrStatus(ActiveMarker).CsrConstX = True
            Case 4
                CsrStatus(ActiveMarker).CsrConstB = True
            Case 5
                CsrStatus(ActiveMarker).CsrSWR = True
            Case 7
                CsrStatus(ActiveMarker).CsrConj = True
            Case Else
                Beep()
                Ret = False
        End Select
        ' The redraw and the menu refresh run even when the code was rejected.
        RedrawMainWindow()
        EnableMainMenu()
        Return Ret
    End Function

    ''' <summary>
    ''' Mirror of CircleMain: Op selects the same flag by the same codes, but it is cleared, and on
    ''' marker Mk rather than on ActiveMarker.
    ''' </summary>
    Private Function EraseCircleMain(ByVal Mk As Integer, ByVal Op As Integer) As Boolean
        Dim Ret As Boolean = True
        Select Case Op
            Case 1
                CsrStatus(Mk).CsrConstR = False
            Case 2
                CsrStatus(Mk).CsrConstG = False
            Case 3
                CsrStatus(Mk).CsrConstX = False
            Case 4
                CsrStatus(Mk).CsrConstB = False
            Case 5
                CsrStatus(Mk).CsrSWR = False
            Case 7
                CsrStatus(Mk).CsrConj = False
            Case Else
                Beep()
                Ret = False
        End Select
        RedrawMainWindow()
        EnableMainMenu()
        Return Ret
    End Function

    ''' <summary>
    ''' Returns True as soon as any CsrRec entry from index 0 up to LastCursor has Operation equal
    ''' to OP. For example, with LastCursor = 2 and only CsrRec(1).Operation = OP, it checks 0, then
    ''' matches at 1 and stops with CNT = 2.
    ''' </summary>
    Private Function CircleEraseEnableCheck(ByVal OP As Integer) As Boolean
        Dim CNT As Integer = 0
        CircleEraseEnableCheck = False
        ' The test sits at the bottom, so CsrRec(0) is checked before LastCursor is looked at. The
        ' result variable doubles as the loop's stop flag.
        Do
            If (CsrRec(CNT).Operation = OP) Then
                CircleEraseEnableCheck = True
            End If
            CNT = CNT + 1
        Loop Until (CircleEraseEnableCheck Or CNT > LastCursor)
    End Function

    ''' <summary>
    ''' Shows the Msg.NotFindCsr text with the form caption as title, so SetMsgText must have run
    ''' first for the text to be set.
    ''' </summary>
    Private Function NotFindCsrMsg() As MsgBoxResult
        Beep()
        Return MsgBox(Msg.NotFindCsr, MsgBoxStyle.Critical, MyBase.Text)
    End Function

    ''' <summary>
    ''' Rewrites the display settings of the active marker across all Sys.Point frequency points.
    ''' Mkr is indexed as (point, marker).
    ''' </summary>
    Private Sub ChangeMkrTp(ByVal NewTp As Integer, ByVal NewNorm As Boolean)
        Dim MKCNT As Integer = ActiveMarker
        For CNT As Integer = 0 To Sys.Point - 1
            ' 255 means keep the current Tp and change only Norm; SelectNormarize_Click uses this.
            If NewTp <> 255 Then Mkr(CNT, MKCNT).Tp = NewTp
            Mkr(CNT, MKCNT).Norm = NewNorm
        Next
    End Sub

    ''' <summary>
    ''' The Tp codes passed by the buttons are 0 for Z, 1 for Y, 2 or 3 for G depending on
    ''' SelectReIm, and 4 for S. Each handler carries over the current normalize check state.
    ''' </summary>
    Private Sub SelectZmarker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectZmarker.Click
        ChangeMkrTp(0, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectYmarker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectYmarker.Click
        ChangeMkrTp(1, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectGmarker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectGmarker.Click
        Dim ReImIsEnable As Boolean = True
        ' Matching the Boolean Checked against True works as an If: checked gives Tp 3 and
        ' unchecked gives Tp 2.
        Select Case SelectReIm.Checked
            Case ReImIsEnable
                ChangeMkrTp(3, SelectNormarize.Checked)
            Case Else
                ChangeMkrTp(2, SelectNormarize.Checked)
        End Select
        RenewalMarkerList()
    End Sub

    Private Sub SelectSmarker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectSmarker.Click
        ChangeMkrTp(4, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectNormarize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectNormarize.Click
        ChangeMkrTp(255, SelectNormarize.Checked)
        RenewalMarkerList()
    End Sub

    Private Sub SelectReIm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectReIm.Click
        Dim ReImIsEnable As Boolean = True
        ' The Re/Im option only changes Tp while the G display is selected. Otherwise the click
        ' changes no marker data and the list is not rebuilt.
        If SelectGmarker.Checked Then
            Select Case SelectReIm.Checked
                Case ReImIsEnable
                    ChangeMkrTp(3, SelectNormarize.Checked)
                Case Else
                    ChangeMkrTp(2, SelectNormarize.Checked)
            End Select
            RenewalMarkerList()
        End If
    End Sub

    ''' <summary>
    ''' Either branch must run before any Msg text is shown, because the message boxes read these
    ''' fields.
    ''' </summary>
    Private Sub SetMsgText()
        If Sys.English Then SetEnglishMsg() Else SetJapaneseMsg()
    End Sub

    ''' <summary>
    ''' Fills the Japanese captions. Several items, such as the transmission-line and circle
    ''' entries, keep English captions in this mode too.
    ''' </summary>
    Private Sub SetJapaneseMsg()
        '***********************日本語メニュー表示****************************
        M_program.Text = "ファイル(&F)"
        All_Clear.Text = "新規"
        OpenToolStripMenuItem.Text = "開く"
        LoadMkrListFromFile.Text = "計算ファイル…" 'LoadMkr
        SaveMkrForFile.Text = "上書き保存…" 'SaceMkr 2016.3.20追加
        SaveMkrForFileAsNewName.Text = "名前をつけて保存…" 'SaceMkr 2016.3.20追加
        PageSetup.Text = "印刷設定…" 'Print
        PrintPreview.Text = "印刷プレビュー…"
        HardCopy.Text = "印刷…"
        Open_Mkr.Text = "マーカファイル"
        InportMagPhase.Text = "Mag/Phase…"
        InportReIm.Text = "Re+Im…"
        InportZ.Text = "R+jX…"
        All_End.Text = "終了"
        M_marker.Text = "マーカ(&M)"
        Pset_Z.Text = "R+jX…"
        Pset_Y.Text = "G+jB…"
        Pset_S11.Text = "反射係数…"
        ImportMkrToolStripMenuItem.Text = "インポート"
        FromFileToolStripMenuItem2.Text = "ファイルから"
        FromClipBoadToolStripMenuItem.Text = "クリップボードから"
        MkrPasteRjX.Text = "R+jX"
        MkrPasteGjB.Text = "G+jB"
        MkrPasteReIm.Text = "Re+Im"
        MkrPasteMagPhs.Text = "Mag/Phase"
        CopyMarkerToolStripMenuItem.Text = "コピー"
        MkrPasteMrSmith.Text = "貼り付け"
        EraseMarker.Text = "削除"
        Edit_Marker.Text = "編集…"
        M_Rotate.Text = "回転(&C)"
        SerialElement.Text = "直列素子"
        Rotate_SX.Text = "X…"
        Rotate_SC.Text = "直列 C…"
        Rotate_SL.Text = "直列 L…"
        Rotate_SR.Text = "直列 R…"
        SFromClipBoardToolStripMenuItem.Text = "直列インポートZ"
        SFromFileToolStripMenuItem.Text = "ファイルから読込み…"
        SFromClipBoardToolStripMenuItem.Text = "クリップボードから貼付け"
        SYToolStripMenuItem.Text = "直列 Y…"
        PararelElement.Text = "並列素子"
        Rotate_PX.Text = "B…"
        Rotare_PC.Text = "並列 C…"
        Rotate_PL.Text = "並列 L…"
        Rotate_PR.Text = "並列 R…"
        PFromClipBoardToolStripMenuItem1.Text = "並列インポートZ"
        PFromFileToolStripMenuItem1.Text = "ファイルから読込み…"
        PFromClipBoardToolStripMenuItem1.Text = "クリップボードから貼付け"
        PZToolStripMenuItem1.Text = "並列 Z…"
        Rotate_Line.Text = "Transmission Line"
        Rotate_Line_M.Text = "by physical length [m]…"
        Rotate_Line_W.Text = "by wave length [λ]…"
        Rotate_Line_P.Text = "by phase [deg]…"
        M_Circle.Text = "補助線(&L)"
        CircleConstR.Text = "Constant R"
        CircleConstG.Text = "Constant G"
        CircleConstX.Text = "Constant X"
        CircleConstB.Text = "Constant B"
        ConjugatePoint.Text = "Conjugate Point"
        CircleConstSWR.Text = "Constant SWR"
        EraseCarsor.Text = "Erase Line"
        EraseCircleR.Text = "Constant R"
        EraseCircleG.Text = "Constant G"
        EraseCircleX.Text = "Constant X"
        EraseCircleB.Text = "Constant B"
        EraseConj.Text = "Conjugate Point"
        EraseCircleSWR.Text = "Constant SWR"
        M_option.Text = "チャート･スケール(&S)"
        Z_chart.Text = "インピーダンスチャート"
        Y_chart.Text = "アドミッタンスチャート"
        I_chart.Text = "イミッタンスチャート"
        SWRcursor.Text = "SWR目盛"
        DrawSWRCircle.Text = "追加…"
        EraseSWRCircle.Text = "削除…"
        ' The tab characters here and in the context-menu captions below are part of the caption
        ' text itself.
        Qcursor.Text = vbTab & "Q目盛"
        DrawQcursor.Text = "追加…"
        EraseQcursor.Text = "削除…"
        S_Imported.Text = "インポートされた目盛"
        MagPhaseToolStripMenuItem.Text = "Mag/Phase…"
        ReImToolStripMenuItem.Text = "Re+Im…"
        RjXToolStripMenuItem.Text = "R+jX…"
        EraseImportCsr.Text = "削除…"
        M_tool.Text = "ツール(&T)"
        CopyChart.Text = "コピー"
        Chart2ClipBoard.Text = "チャート"
        MarkersTable2ClipBoard.Text = "マーカ"
        AllMarkers2ClipBoard.Text = "全てのマーカ"
        ActiveMarker2Clipboard.Text = "選択されたマーカ"
        OperationCoads2ClipBoard.Text = "接続履歴"
        CalculatingConditionToolStripMenuItem.Text = "計算条件設定…"
        FontAndColorsToolStripMenuItem.Text = "オプション設定…"
        DefoultSettingToolStripMenuItem.Text = "デフォルト設定"
        Me.HelpMenu.Text = "ヘルプ(&H)"
        Help_Mr_Smith.Text = "ヘルプ"
        Info_Ver.Text = "バージョン情報"
        AuthenticationToolStripMenuItem.Text = "認証コード入力…"

        ' From here the same command set is captioned again for the context-menu items, which are
        ' separate controls from the main menu items above.
        ConnectToolStripMenuItem1.Text = "回転(&C)"
        SeriesElementToolStripMenuItem.Text = "直列素子"
        XToolStripMenuItem1.Text = "X…"
        SeriesCToolStripMenuItem.Text = "直列 C…"
        SeriesLToolStripMenuItem.Text = "直列 L…"
        SeriesRToolStripMenuItem.Text = "直列 R…"
        FromFileToolStripMenuItem3.Text = "ファイルから読込み…"
        FromClipBoardToolStripMenuItem2.Text = "クリップボードから貼付け"
        SeriesYToolStripMenuItem.Text = "直列 Y…"

        ParallelElementToolStripMenuItem1.Text = "並列素子"
        BToolStripMenuItem1.Text = "B…"
        ParallelCToolStripMenuItem.Text = "並列 C…"
        ParallelLToolStripMenuItem.Text = "並列 L…"
        ParallelRToolStripMenuItem.Text = "並列 R…"
        FromFileToolStripMenuItem4.Text = "ファイルから読込み…"
        FromClipBoardToolStripMenuItem3.Text = "クリップボードから貼付け"
        ParallelZToolStripMenuItem.Text = "並列 Z…"

        TransmissionLineToolStripMenuItem.Text = "Transmission Line"
        ByPhysicalLengthmToolStripMenuItem1.Text = "by physical length [m]…"
        ByWaveLengthλToolStripMenuItem1.Text = "by wave length [λ]…"
        ByPhasedegToolStripMenuItem1.Text = "by phase [deg]…"

        CopyChartToolStripMenuItem.Text = "チャートをコピー"
        PasteNewMarkerToolStripMenuItem.Text = "マーカを貼り付け"

        ChangeChartToolStripMenuItem.Text = "チャートの変更"
        ImpedanceChartToolStripMenuItem.Text = "インピーダンスチャート"
        AdmittanceChartToolStripMenuItem.Text = "アドミッタンスチャート"
        ImmitanceChartToolStripMenuItem.Text = "イミッタンスチャート"

        ScaleToolStripMenuItem.Text = "スケール"
        SWRScaleToolStripMenuItem.Text = "SWR目盛"
        SWRDrawToolStripMenuItem.Text = "追加…"
        SWREraseToolStripMenuItem.Text = "削除…"
        QScaleToolStripMenuItem.Text = "Q目盛"
        QDrawToolStripMenuItem.Text = "追加…"
        QEraseToolStripMenuItem.Text = "削除…"
        ImportedScaleToolStripMenuItem.Text = "インポートされた目盛"
        MagPhaseToolStripMenuItem1.Text = "追加(Mag/Phase)…"
        ReImToolStripMenuItem1.Text = "追加(Re+Im)…"
        RjXToolStripMenuItem1.Text = "追加(R+jX)…"
        ImportedScaleDeleteToolStripMenuItem.Text = "削除…"

        ZoomToolStripMenuItem.Text = "ズーム"
        UpToolStripMenuItem.Text = "拡大"
        DnToolStripMenuItem.Text = "縮小"
        FullPictureToolStripMenuItem.Text = "ウィンドウに合わせる"

        ConnectToolStripMenuItem.Text = "回転"
        SeriseElementToolStripMenuItem.Text = "直列素子"
        XToolStripMenuItem.Text = "X…"
        CToolStripMenuItem.Text = "直列 C…"
        LToolStripMenuItem.Text = "直列 L…"
        RToolStripMenuItem.Text = "直列 R…"
        YToolStripMenuItem.Text = "直列 Y…"
        FromFileToolStripMenuItem.Text = "ファイルから読込み･･･"
        FromClipBoardToolStripMenuItem.Text = "クリップボードから貼り付け"

        ParallelElementToolStripMenuItem.Text = "並列素子"
        BToolStripMenuItem.Text = "B…"
        CToolStripMenuItem1.Text = "並列 C…"
        LToolStripMenuItem1.Text = "並列 L…"
        RToolStripMenuItem1.Text = "並列 R…"
        ZToolStripMenuItem.Text = "並列 Z…"
        FromFileToolStripMenuItem1.Text = "ファイルから読込み･･･"
        FromClipBoardToolStripMenuItem1.Text = "クリップボードから貼り付け"

        TransmitionLineToolStripMenuItem.Text = "Transmission Line"
        ByPhysicalLengthmToolStripMenuItem.Text = "by physical length [m]…"
        ByWaveLengthλToolStripMenuItem.Text = vbTab & "by wave length [λ]…" & vbTab
        ByPhasedegToolStripMenuItem.Text = vbTab & "by phase [deg]…" & vbTab

        CopyToolStripMenuItem.Text = vbTab & "コピー" & vbTab
        AllMarkersToolStripMenuItem.Text = vbTab & "全てのマーカ" & vbTab
        ActiveMarkerToolStripMenuItem.Text = vbTab & "選択されたマーカ" & vbTab
        OperationCodesToolStripMenuItem.Text = vbTab & "接続履歴" & vbTab
        DeleteToolStripMenuItem.Text = vbTab & "削除" & vbTab
        EditToolStripMenuItem.Text = vbTab & "編集…" & vbTab

        ' Tooltips are attached through ToolTip1 to the marker-panel controls handled earlier in
        ' this class.
        ToolTip1.SetToolTip(Me.frequency, "軌跡を表示する周波数を選択します")
        ToolTip1.SetToolTip(Me.ChangeCondition, "計算周波数とZoを変更します")
        ToolTip1.SetToolTip(Me.MarkerList, "操作するマーカを選択します")
        ToolTip1.SetToolTip(Me.SelectZmarker, "選択されたマーカをR+jXで表示します")
        ToolTip1.SetToolTip(Me.SelectYmarker, "選択されたマーカをG+jBで表示します")
        ToolTip1.SetToolTip(Me.SelectNormarize, "Zo(Yo)で正規化表示に切り替えます")
        ToolTip1.SetToolTip(Me.SelectGmarker, "選択されたマーカを反射係数（dB∠θ）で表示します")
        ToolTip1.SetToolTip(Me.SelectSmarker, "選択されたマーカを反射係数（VSWR∠θ）で表示します")
        ToolTip1.SetToolTip(Me.SelectReIm, "反射係数表示をRe+jIm表示に切り替えます")
        '******************************end*************************************
        '***********************共通メッセージ***********************************
        Msg.TitleNew = "新規"
        Msg.CloseDialogTitle = "Mr.Smithの終了" 'クローズ時の確認ダイアログのタイトル
        Msg.EraseMarkDialogMsg1 = "マーカNo" 'マーカ消去時の確認ダイアログのメッセージ
        Msg.EraseMarkDialogMsg2 = "を消去します。"
        Msg.PrinterErr = "プリンタのエラーです。"
        Msg.PerrMsg = "プリンタを確認してください。"
        Msg.DskErrMSG1 = "計算データを開く"
        Msg.DskErrMSG2 = "ファイルアクセスに失敗しました"
        Msg.SaveChkMsg1 = "現在の計算は保存されていません"
        Msg.SaveChkMsg2 = "保存しますか？"
        Msg.SaveAsTitle = "名前を付けて現在の計算結果を保存"
        ' A file-dialog filter made of description|pattern pairs joined by '|'. The order of the
        ' five entries sets each entry's filter index.
        Msg.SaveAsFilter = "Mr.Smith Ver4データファイル(*.smt)|*.smt|" +
            "Mr.Smith Ver3データファイル(*.smt)|*.smt|" +
            "Re+jImテキストファイル(*.txt)|*.txt|" +
            "R+jXテキストファイル(*.csv)|*.csv|" +
            "全てのファイル(*.*)|*.*"
        Msg.DskErrMSG3 = "計算結果を保存"
        Msg.LoadMkrCsvMsg1 = "マーカデータのインポート"
        Msg.LoadMkrCsvMsg2 = "マーカデータのインポートは周波数ポイントの変更を伴うため、これまでの計算を破棄します"
        Msg.LoadMkrTitle = "マーカデータのインポート"
        Msg.DskErrMSG4 = "マーカデータのインポート"
        Msg.ImportCsrTitle = "ユーザ定義カーソルのインポート"
        Msg.FilterTxt = "カンマ区切りテキストファイル|*.csv;*.txt|全てのファイル(*.*)|*.*"
        Msg.DskErrMSG5 = "ユーザ定義カーソルのインポート"
        Msg.DskErrMSG6 = "これ以上、カーソルを追加することはできません"
        Msg.DskErrMSG7 = "ユーザ定義カーソルのインポート"
        Msg.SaveChkClear = "クリア" 'クリア時のダイアログタイトル
        Msg.SaveChkOpnCalData = "計算データファイルを開く" '計算データ読込み時のダイアログメッセージ
        Msg.OpnCalDataTitle = "計算データの読み込み" '計算データ読込み時のダイアログタイトル
        Msg.OpnFrqTableTitle = "周波数データの読み込み" '周波数データの読み込み時のタイトルメッセージ
        Msg.OpnCalDataFilter = "Mr.Smithデータファイル(*.smt)|*.smt|" _
              + "csvファイル(*.csv)|*.csv|" _
              + "全てのファイル(*.*)|*.*"

        ' A single message built by concatenating four literals, since the assignment must stay
        ' one expression.
        Msg.EditMkrDialogMsg = "このメニューはマーカ設定時の入力ミスを修正するための機能です。" +
        "回転メニューでインピーダンス変換操作を行った後に本メニューでマーカの値を変更しても" +
        "計算結果には反映されません。また回転メニューで生成されたマーカの値を編集することも" +
        "可能ですが計算結果の整合性はなくなります。"
        Msg.EditMkrDialogTitle = "Mr.Smith"
        Msg.RotateSX = "Connecting series X"
        Msg.RotateSC = "Connecting series C"
        Msg.RotateSL = "Connecting series L"
        Msg.RotateSR = "Connecting series R"
        Msg.RotatePX = "Connecting Parallel X"
        Msg.RotatePC = "Connecting Parallel C"
        Msg.RotatePL = "Connecting Parallel L"
        Msg.RotatePR = "Connecting parallel R"
        Msg.RotateZ = "Connecting parallel Z"
        Msg.RotateY = "Connecting series Y"
        Msg.RotateLine = "Connecting Transmission line"
        Msg.DefaultSetting = "デフォルトの設定に戻します"
        Msg.CanNotChangeZo = "計算中に線路インピーダンスを変更する事は出来ません。"
        Msg.NotFindCsr = "指定された目盛は既に削除されています"
        Msg.LoadMkrErrMsg1 = "このファイルを読むことはできません"
        Msg.LoadMkrErrMsg2 = "周波数スイープの設定が計算設定と不一致です"
        Msg.LoadMkrErrMsg3 = "周波数ポイントの数が計算設定と不一致です"
        Msg.LoadMkrErrMsg4 = "スタート周波数の値が計算設定と不一致です"
        Msg.LoadMkrErrMsg5 = "ストップ周波数の値が計算設定と不一致です"
        Msg.LoadMkrErrMsg6 = "周波数の値が計算設定と異なります"
        Msg.LoadMkrErrMsg7 = "誘電率の値が計算設定と異なります"
        Msg.CripBoardErrMsg1 = "クリップボードからマーカを貼付け"
        Msg.CripBoardErrMsg2 = "クリップボードからマーカを貼り付けできません"
    End Sub

End Class
