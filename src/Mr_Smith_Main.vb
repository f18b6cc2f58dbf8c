Option Strict On

Public Class Mr_Smith_Main

    <STAThread()> Public Shared Sub main()

        Scrn.Init = False                                    ' set Screen was no created 200923

        'Open msg disable
        Sys.Title = My.Application.Info.ProductName
        Sys.Version = My.Application.Info.Version.ToString
        Sys.Time_stamp = "Aug.15.2021"

        OpeningParamMsg = False             'Default
        ' "nodata" means no job file was given.
        OpeningJobName = "nodata"
        OpeningParam2 = False               'Default

        OpeningDebugWindowEnable = False    'Default  ガウス展開の結果 非表示

        Dim Debug = New Form_Debug
        OpeningParam2 = False

        '   ↓○VB.NET対応 25/4/21
        On Error GoTo PrepareMain       'VB.NET 変更

        'VS2013--
        If Not System.AppDomain.CurrentDomain.SetupInformation.ActivationArguments Is Nothing Then
            ' Each argument is split at "=" and only the text before the first "=" is kept. With
            ' several arguments, the last one wins. Any error here jumps to PrepareMain, so the
            ' window still opens with the defaults.
            For Each keyVal In System.AppDomain.CurrentDomain.SetupInformation.ActivationArguments.ActivationData _
                             .Select(Function(arg) arg.Split("="c))
                ' Split always returns at least one element, so any argument counts.
                If keyVal.Length > 0 Then
                    OpeningJobName = keyVal(0)
                    OpeningParamMsg = True      'Default
                    OpeningParam2 = True
                End If
            Next
        End If

        'VS2013
PrepareMain:                            'VB.NET 変更
        '   ↑○VB.NET対応 25/4/21
        On Error GoTo 0                        'VB.NET 変更

        AddHandler Application.Idle, AddressOf EnableAfterDialog

        ' Blocks until the main window closes, which ends the program.
        Mr_Smith.ShowDialog()

    End Sub

    ''' <summary>
    ''' Under Mono, ShowDialog disables the open windows and enables them again only when the
    ''' dialog is closed, not when it is disposed as this program's dialogs are. Once no dialog is
    ''' open any more, the windows are enabled again.
    ''' </summary>
    Private Shared Sub EnableAfterDialog(sender As Object, e As EventArgs)
        Dim forms = Application.OpenForms.Cast(Of Form)().ToList()
        If forms.All(Function(f) Not f.Modal OrElse f Is Mr_Smith) Then
            For Each f In forms
                If Not f.Enabled Then f.Enabled = True
            Next
        End If
    End Sub

End Class
