' Lets the user pick the marker font, the Smith chart radius, the language, whether the -Z zone
' scales are shown, and eleven drawing colors. Load copies the current settings from
' Mr_Smith_common and Plot_Graph into the controls and into this form's working fields, and each
' Change button edits only those working copies. Only OK writes everything back, starts
' Mr_Smith.Timer2 and disposes the form; Cancel disposes it without writing anything. A scroll bar
' and a text box both edit the radius, and each updates the other through the mapping scroll value
' = MaxScroll - radius * 10.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Public Class Form_ColorSet
    ''' <summary>
    ''' Working copies of the Plot_Graph colors, each shown on one swatch panel by SetColorPanel.
    ''' They are Shared, so an edit left by Cancel stays in them until the next Load copies them
    ''' again from Plot_Graph.
    ''' </summary>
    Private Shared color21, color22, color23, color24, color31, color32, color41, color42, color43 As Color
    Private Shared color51 As Color
    ''' <summary>
    ''' Scroll positions 0..MaxScroll map to radius (MaxScroll - value) / 10, so 0 gives 2.0 and 19
    ''' gives 0.1.
    ''' </summary>
    Private Shared MaxScroll As Int32 = 20
    Private Shared color52 As Color
    ''' <summary>
    ''' Pending marker font, holding both name and size. It starts from the stored settings, is
    ''' replaced only by an accepted FontDialog, and is written back only by OK.
    ''' </summary>
    Private SelectedFontValue As New Font(Mr_Smith_common.MkrFontName, Mr_Smith_common.RefFntSize, FontStyle.Regular)
    Private Sub Form_ColorSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectedFont.Text = Mr_Smith_common.MkrFontName
        ' The sample label always uses size 9 so it fits the form; the chosen size is shown
        ' separately in SelectedSize.
        SelectedFont.Font = New Font(Mr_Smith_common.MkrFontName, 9, FontStyle.Regular)
        SelectedSize.Text = Mr_Smith_common.RefFntSize
        RadiusOfSmith.Text = Mr_Smith_common.SmithChartR.ToString
        VScrollRadius.Maximum = MaxScroll
        ' A stored radius of 0.9 gives 20 - 9 = 11, the same position RadiusOfSmith_Leave uses for
        ' text that does not parse.
        VScrollRadius.Value = MaxScroll - Mr_Smith_common.SmithChartR * 10
        If Mr_Smith_common.Sys.English = True Then
            SelectedEnglish.Checked = True
            SelectedJapanese.Checked = False
        Else
            SelectedEnglish.Checked = False
            SelectedJapanese.Checked = True
        End If
        ' Captions follow the stored language, not the radio buttons, so the radio choice takes
        ' effect in captions only once OK has stored it and the form is opened again.
        SetMsg()
        If Mr_Smith_common.DrawNegScl Then
            CheckDrawNegArea.Checked = True
        Else
            CheckDrawNegArea.Checked = False
        End If

        color21 = Plot_Graph.color21
        color22 = Plot_Graph.color22
        color23 = Plot_Graph.color23
        color24 = Plot_Graph.color24
        color31 = Plot_Graph.color31
        color32 = Plot_Graph.color32
        color41 = Plot_Graph.color41
        color42 = Plot_Graph.color42
        color43 = Plot_Graph.color43
        color51 = Plot_Graph.color51
        color52 = Plot_Graph.color52

        ' The colors must be copied before this call, because the panels read the shared fields.
        SetColorPanel()
    End Sub
    ''' <summary>
    ''' Refreshes all eleven swatches from the working fields, so every Change handler can call it
    ''' whatever the dialog result was.
    ''' </summary>
    Private Sub SetColorPanel()
        Panel_Zchart.BackColor = color21
        Panel_Ychart.BackColor = color22
        Panel_nZchart.BackColor = color23
        Panel_nYchart.BackColor = color24
        Panel_RXGBcsr.BackColor = color31
        Panel_ConjCsr.BackColor = color32
        Panel_SWRCsr.BackColor = color41
        Panel_Qcsr.BackColor = color42
        Panel_ImpCsr.BackColor = color43
        Panel_FrqLocus.BackColor = color51
        Panel_FrqMarker.BackColor = color52
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only the name and size of the chosen font are kept; its style is not stored.
        Mr_Smith_common.MkrFontName = SelectedFontValue.Name
        Mr_Smith_common.RefFntSize = SelectedFontValue.Size
        Plot_Graph.color21 = color21
        Plot_Graph.color22 = color22
        Plot_Graph.color23 = color23
        Plot_Graph.color24 = color24
        Plot_Graph.color31 = color31
        Plot_Graph.color32 = color32
        Plot_Graph.color41 = color41
        Plot_Graph.color42 = color42
        Plot_Graph.color43 = color43
        Plot_Graph.color51 = color51
        Plot_Graph.color52 = color52
        Mr_Smith_common.Sys.English = SelectedEnglish.Checked
        ' Radius clamp: "0.05" or "-1" gives 0.1, "2.5" gives 2, text that does not parse gives 0.9.
        Dim tmpRvalue As Single
        If Single.TryParse(RadiusOfSmith.Text, tmpRvalue) Then
            If tmpRvalue < 0.1 Then
                Mr_Smith_common.SmithChartR = 0.1
            ElseIf tmpRvalue > 2 Then
                Mr_Smith_common.SmithChartR = 2
            Else
                ' Inside the range, the text is parsed again as Double rather than taking the
                ' Single, so the stored value keeps the text's full precision.
                Mr_Smith_common.SmithChartR = Double.Parse(RadiusOfSmith.Text)
            End If
        Else
            Mr_Smith_common.SmithChartR = 0.9
        End If
        If CheckDrawNegArea.Checked = True Then
            Mr_Smith_common.DrawNegScl = True
        Else
            Mr_Smith_common.DrawNegScl = False
        End If

        ' Timer2 is started only after every setting above is written, so whatever it runs sees
        ' the new values.
        Mr_Smith.Timer2.Start()

        Me.Close()
        ' Dispose follows Close so each opening builds a fresh form, and Load then re-reads the
        ' settings.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Nothing is copied back, so Plot_Graph and Mr_Smith_common keep their earlier values.
    ''' </summary>
    Private Sub Cansel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cansel_Button.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub CHG_MkrFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_MkrFont.Click
        ' The dialog is local and disposed at the end. It starts from the pending font, and sizes
        ' are limited to 1..20 points.
        Dim frm As New System.Windows.Forms.FontDialog

        frm.Font = SelectedFontValue ' Font
        frm.Color = Color.Black 'Color
        frm.MaxSize = 20  'int
        frm.MinSize = 1  'int
        frm.FontMustExist = True 'bool
        frm.AllowVerticalFonts = False           'bool
        frm.ShowColor = False    'bool
        frm.ShowEffects = False 'bool
        frm.FixedPitchOnly = False   'bool
        frm.AllowVectorFonts = True  'bool

        ' On Cancel the pending font and both labels stay as they were.
        If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then
        Else
            SelectedFontValue = frm.Font
            SelectedFont.Text = frm.Font.Name
            SelectedFont.Font = New Font(frm.Font.Name, 9, FontStyle.Regular)
            SelectedSize.Text = frm.Font.Size.ToString
        End If
        frm.Dispose()
    End Sub


    ''' <summary>
    ''' The pattern here repeats in each color handler: seed the dialog with the current working
    ''' color, keep the new color only on OK, then redraw the swatches.
    ''' </summary>
    Private Sub CHG_Zchart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_Zchart.Click
        ColorDialog1.Color = color21
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color21 = ColorDialog1.Color
        End If

        SetColorPanel()
    End Sub

    Private Sub CHG_Ychart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_Ychart.Click
        ColorDialog1.Color = color22
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color22 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub
    Private Sub CHG_nZchart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_nZchart.Click
        ColorDialog1.Color = color23
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color23 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub
    Private Sub Chg_nYchart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chg_nYchart.Click
        ColorDialog1.Color = color24
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color24 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub GHG_RXGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GHG_RXGB.Click
        ColorDialog1.Color = color31
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color31 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub CHG_Conj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_Conj.Click
        ColorDialog1.Color = color32
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color32 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub CHG_SWRCsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_SWRCsr.Click
        ColorDialog1.Color = color41
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color41 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub CHG_QCsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_QCsr.Click
        ColorDialog1.Color = color42
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color42 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub CHG_ImpCsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_ImpCsr.Click
        ColorDialog1.Color = color43
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color43 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub CHG_FrqLocus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_FrqLocus.Click
        ColorDialog1.Color = color51
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color51 = ColorDialog1.Color
        End If
        SetColorPanel()
    End Sub

    Private Sub CHG_FreqMkr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHG_FreqMkr.Click
        ColorDialog1.Color = color52
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            color52 = ColorDialog1.Color
        End If
        SetColorPanel()

    End Sub

    ''' <summary>
    ''' Both branches set the same controls, so a caption or tooltip added to one method needs a
    ''' matching line in the other.
    ''' </summary>
    Private Sub SetMsg()
        If Mr_Smith_common.Sys.English Then
            SetMsgEnglish()
        Else
            SetMsgJapanese()
        End If
    End Sub
    Private Sub SetMsgEnglish()
        Me.Text = "Optional setting"
        LanguageSelection.Text = "Language"
        SelectedJapanese.Text = "Japanese"
        SelectedEnglish.Text = "English"
        FontsSelection.Text = "Font of Marker's number"
        CHG_MkrFont.Text = "Change"

        ChartSize.Text = "Diameter of Smith chart"
        XSCREEN.Text = "x plotting area"
        CheckDrawNegArea.Text = "Show scales of -Z zone"

        ColorsSelection.Text = "Colors"
        Label1.Text = "Impedance chart (positive zone)"
        Label11.Text = "Impedance chart (negative zone)"
        Label2.Text = "Admitance chart (positive zone)"
        ' The tab characters around this caption and a few Japanese ones are part of the displayed
        ' text, so they belong to the layout.
        Label12.Text = vbTab + "Admitance chart (negative zone)" + vbTab
        Label3.Text = "Additional lines"
        Label4.Text = "Conjugate points"
        Label5.Text = "SWR scales"
        Label6.Text = "Q scales"
        Label8.Text = "Imported scales"
        Label7.Text = "Frequency locus"
        Label9.Text = "unselected frq. Markers"
        CHG_Zchart.Text = "Change"
        CHG_Ychart.Text = "Change"
        CHG_nZchart.Text = "Change"
        Chg_nYchart.Text = "Change"
        GHG_RXGB.Text = "Change"
        CHG_Conj.Text = "Change"
        CHG_SWRCsr.Text = "Change"
        CHG_QCsr.Text = "Change"
        CHG_ImpCsr.Text = "Change"
        CHG_FrqLocus.Text = "Change"
        CHG_FreqMkr.Text = "Change"

        OK_Button.Text = "OK"
        Cansel_Button.Text = "Cancel"
        ' The Japanese-notation tooltip is bilingual here, and so is the English one in
        ' SetMsgJapanese. That way a user can find the way back whichever language is active.
        ToolTip1.SetToolTip(SelectedJapanese, "Change to Japanese notations(日本語表示に変更します)")
        ToolTip1.SetToolTip(SelectedEnglish, "Change to English notations")
        ToolTip1.SetToolTip(CHG_MkrFont, "Select the font of the characters displayed on the Smith chart")
        ToolTip1.SetToolTip(CHG_Zchart, "Select the color of the impedance chart")
        ToolTip1.SetToolTip(CHG_Ychart, "Select the color of the admittance chart")
        ToolTip1.SetToolTip(GHG_RXGB, "Select the color of additional lines(Const R,G,X,B,SWR)")
        ToolTip1.SetToolTip(CHG_Conj, "Select the color of the markers of conjugate point")
        ToolTip1.SetToolTip(CHG_SWRCsr, "Select the color of SWR scales")
        ToolTip1.SetToolTip(CHG_QCsr, "Select the color of Q scales")
        ToolTip1.SetToolTip(CHG_ImpCsr, "Select the color of imported markers")
        ToolTip1.SetToolTip(CHG_FrqLocus, "Select the color of frequency sweep locus")
        ToolTip1.SetToolTip(CHG_FreqMkr, "Select the collor of markers of unselected frequency")
        ToolTip1.SetToolTip(OK_Button, "Return with changes")
        ToolTip1.SetToolTip(Cansel_Button, "Return without reflecting changes")
    End Sub
    Private Sub SetMsgJapanese()
        Me.Text = "オプション設定"
        LanguageSelection.Text = "言語の選択"
        SelectedJapanese.Text = "日本語"
        SelectedEnglish.Text = "English"
        FontsSelection.Text = "マーカ番号の表示サイズとフォント"
        CHG_MkrFont.Text = "変更"
        ChartSize.Text = "スミスチャートの大きさ"
        XSCREEN.Text = "× 表示領域" + vbTab
        CheckDrawNegArea.Text = "負性抵抗領域の表示"

        ColorsSelection.Text = "表示色の選択"
        Label1.Text = "インピーダンスチャート"
        Label11.Text = "インピーダンスチャート(-Z領域）"
        Label2.Text = "アドミッタンスチャート"
        Label12.Text = "アドミッタンスチャート（-Y領域）"
        Label3.Text = "補助線"
        Label4.Text = "複素共役点表示"
        Label5.Text = "SWR目盛"
        Label6.Text = "Q目盛" + vbTab
        Label8.Text = "インポートされた目盛"
        Label7.Text = "周波数軌跡"
        Label9.Text = "非選択周波数のマーカ"
        CHG_Zchart.Text = "変更"
        CHG_Ychart.Text = "変更"
        CHG_nZchart.Text = "変更"
        Chg_nYchart.Text = "変更"
        GHG_RXGB.Text = "変更"
        CHG_Conj.Text = "変更"
        CHG_SWRCsr.Text = "変更"
        CHG_QCsr.Text = "変更"
        CHG_ImpCsr.Text = "変更"
        CHG_FrqLocus.Text = "変更"
        CHG_FreqMkr.Text = "変更"


        OK_Button.Text = "OK"
        ' The Cancel caption uses half-width katakana, unlike the full-width text elsewhere.
        Cansel_Button.Text = "ｷｬﾝｾﾙ"

        ToolTip1.SetToolTip(SelectedJapanese, "日本語表示に変更します")
        ToolTip1.SetToolTip(SelectedEnglish, "英語表示に変更します(Change to English notations)")
        ToolTip1.SetToolTip(CHG_MkrFont, "チャート上に表示される文字の大きさとフォントを変更します")
        ToolTip1.SetToolTip(CHG_Zchart, "インピーダンスチャートの表示色を変更します")
        ToolTip1.SetToolTip(CHG_Ychart, "アドミッタンスチャートの表示色を変更します")
        ToolTip1.SetToolTip(GHG_RXGB, "補助線(定R,定G,定X,定B,定SWR)の表示色を変更します")
        ToolTip1.SetToolTip(CHG_Conj, "複素共役マーカ（周波数軌跡）の表示色を変更します")
        ToolTip1.SetToolTip(CHG_SWRCsr, "定SWR円(目盛）の表示色を変更する")
        ToolTip1.SetToolTip(CHG_QCsr, "定Q円(目盛）の表示色を変更します")
        ToolTip1.SetToolTip(CHG_ImpCsr, "ファイルからインポートしたカーソルの表示色を変更します")
        ToolTip1.SetToolTip(CHG_FrqLocus, "周波数トレース軌跡の表示色を変更します")
        ToolTip1.SetToolTip(CHG_FreqMkr, "周波数トレースのマーカ（代表周波数以外）の表示色を変更します")
        ToolTip1.SetToolTip(OK_Button, "変更を反映して戻ります")
        ToolTip1.SetToolTip(Cansel_Button, "変更をキャンセルして戻ります")
    End Sub

    ''' <summary>
    ''' The radius is derived from the position: value 11 gives (20 - 11) / 10 = 0.9, and value 0
    ''' gives 2.
    ''' </summary>
    Private Sub VScrollRadius_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollRadius.Scroll
        Dim rValue As Single = ((MaxScroll - VScrollRadius.Value) / 10)
        ' Only value 20 gives less than 0.1. It yields 0, so the thumb is moved back to 19 and the
        ' text shows 0.1, the smallest radius.
        If rValue < 0.1 Then
            VScrollRadius.Value = 19
            rValue = 0.1
        End If

        RadiusOfSmith.Text = rValue.ToString
    End Sub

    ''' <summary>
    ''' The typed radius is mapped back to a scroll position when focus leaves, and the text is
    ''' corrected only at the two ends.
    ''' </summary>
    Private Sub RadiusOfSmith_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadiusOfSmith.Leave
        Dim tmpRvalue As Single
        Dim result As Boolean
        Dim ScrollValue As Int32
        result = Single.TryParse(RadiusOfSmith.Text, tmpRvalue)
        If result Then
            ' Any negative entry is treated as too small and takes the 0.1 branch below.
            If tmpRvalue < 0 Then
                ScrollValue = 20
            Else
                ' With Option Strict Off, the Single result is rounded implicitly to Int32. For
                ' example, 1.2 gives 8, and 2.5 gives -5, which falls into the upper-limit branch.
                ScrollValue = MaxScroll - tmpRvalue * 10
            End If
        Else
            ' Unparsable text gives position 11, the position for 0.9, which is the same default
            ' OK stores for such text. The text itself is left unchanged.
            ScrollValue = 11
        End If
        ' Both limits beep and rewrite the text, so what OK later parses matches the thumb: 0.1 at
        ' position 19, or 2 at position 0.
        If ScrollValue >= MaxScroll Then
            Beep()
            RadiusOfSmith.Text = "0.1"
            VScrollRadius.Value = 19
        ElseIf ScrollValue < 0 Then
            Beep()
            RadiusOfSmith.Text = "2"
            VScrollRadius.Value = 0
        Else
            ' In range, only the thumb moves, and the typed text is kept as entered; for example,
            ' 1.23 stays while the thumb goes to 8.
            VScrollRadius.Value = ScrollValue
        End If

    End Sub
End Class
