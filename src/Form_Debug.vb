''' <summary>
''' Diagnostic form that appends startup state to TextBox1: the OpeningParam2 flag before and after,
''' each activation argument with its index alongside OpeningJobName, and finally JobName.
''' </summary>
Public Class Form_Debug

    Private Sub Form_Debug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Mr_Smith_common.OpeningParam2 = True Then
            TextBox1.Text = TextBox1.Text + "true" & vbCrLf
        Else
            TextBox1.Text = TextBox1.Text + "false" & vbCrLf
        End If

        Dim args() As String
        ' Skipped when ActivationArguments is Nothing; Str(i) puts a leading space before each
        ' index.
        If Not IsNothing(AppDomain.CurrentDomain.SetupInformation.ActivationArguments) Then
            args = AppDomain.CurrentDomain.SetupInformation.ActivationArguments.ActivationData
            For i As Integer = 0 To args.Length - 1
                TextBox1.Text = TextBox1.Text + Str(i) & args(i) & vbCrLf
                TextBox1.Text = TextBox1.Text + Str(i) & Mr_Smith_common.OpeningJobName & vbCrLf
            Next
        End If

        If Mr_Smith_common.OpeningParam2 = True Then
            TextBox1.Text = TextBox1.Text + "true" & vbCrLf
        Else
            TextBox1.Text = TextBox1.Text + "false" & vbCrLf
        End If
        TextBox1.Text = TextBox1.Text + Mr_Smith_common.JobName & vbCrLf
    End Sub
End Class
