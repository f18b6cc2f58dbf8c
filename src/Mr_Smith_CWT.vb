''' <summary>
''' The clipboard check's sweep codes and the frequency comparison of the file and clipboard
''' imports.
''' </summary>
Module Mr_Smith_CWT

    ' Clipboard check: SMTfmt keeps the current sweep, VNAfmt takes the pasted one.
    Friend Enum ClipboardFormat
        SMTfmt = 0
        VNAfmt = 1
    End Enum

    ''' <summary>
    ''' True when two frequencies agree within 0.001 percent, the tolerance the calculation file
    ''' check uses.
    ''' </summary>
    Friend Function Chk_equal_data(ByVal Value As Double, ByVal Reference As Double) As Boolean
        Dim ratio As Double = Value / Reference
        Return ratio <= 1.00001 And ratio >= 0.99999
    End Function

End Module
