''' <summary>
''' Codes shared by the marker, file, clipboard and scale code. Each value is the one that the
''' same code stores beside it or compares it with.
''' </summary>
Module Mr_Smith_CWT

    ' Marker.Tp: how a marker is typed in and shown (mkZ, mkY, mkS, mkG, mkW).
    Friend Enum Smith
        Impedance = Mr_Smith_common.mkZ
        Admitance = Mr_Smith_common.mkY
        XYPlane = Mr_Smith_common.mkS
        GammaPlane = Mr_Smith_common.mkG
        SWR = Mr_Smith_common.mkW
    End Enum

    ' Sys.ChartType (chZ, chY, chI).
    Friend Enum SmthChart
        ChartZ = Mr_Smith_common.chZ
        CharY = Mr_Smith_common.chY
        ChartI = Mr_Smith_common.chI
    End Enum

    ' Format codes of the marker and scale files: 0 the calculation file (LoadMkrSmt mode 0),
    ' 2 Mag/Phase, 3 Re+Im; any other code reads R+jX.
    Friend Enum MkrType
        CSV_MRSMITH_MRK = 0
        AdmIdx = Mr_Smith_common.mkS
        ADMIT = Mr_Smith_common.mkG
    End Enum

    ' MkrSetSts.Command with no command pending.
    Friend Enum Cmd
        Non = 0
    End Enum

    ' CsrRec().Operation: an empty record, and a scale imported from a file.
    Friend Enum Operation
        NOP = Mr_Smith_common.opNew
        LdCsr = Mr_Smith_common.CsrIpt
    End Enum

    ' ParamRotate.Mode of an element read from a file or the clipboard.
    Friend Enum ROT
        SZ_Tp = Mr_Smith_common.opSerialIM
        PI_Tp = Mr_Smith_common.opPararelIM
    End Enum

    ' Clipboard check: SMTfmt keeps the current sweep, VNAfmt takes the pasted one.
    ' File columns: ZTz R+jX, CTy Mag/Phase, RTx Re+Im (the Marker.Tp codes).
    Friend Enum GUI
        SMTfmt = 0
        VNAfmt = 1
        ZTz = Mr_Smith_common.mkZ
        CTy = Mr_Smith_common.mkS
        RTx = Mr_Smith_common.mkG
    End Enum

    ' A cursor that needs its table in the calculation file.
    Friend Enum MkrMthd
        NULL = Mr_Smith_common.CsrIpt
    End Enum

    ' Format chosen in Form_FileTypeDialog (the Marker.Tp codes).
    Friend Enum ImportMrPmType
        RjX = Mr_Smith_common.mkZ
        MagPhs = Mr_Smith_common.mkS
        ReIm = Mr_Smith_common.mkG
    End Enum

    ' OptMenu.Mode of SetSWR: the SWR scale and the Q scale.
    Friend Const CONST_CURRENT As Integer = Mr_Smith_common.CsrSWR
    Friend Const CONST_VOLTAGE As Integer = Mr_Smith_common.CsrQ

    ''' <summary>
    ''' True when two frequencies agree within 0.001 percent, the tolerance the calculation file
    ''' check uses.
    ''' </summary>
    Friend Function Chk_equal_data(ByVal Value As Double, ByVal Reference As Double) As Boolean
        Dim ratio As Double = Value / Reference
        Return ratio <= 1.00001 And ratio >= 0.99999
    End Function

End Module
