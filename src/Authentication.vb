''' <summary>
''' Keeps a 4×4 grid of key characters in shared fields and checks it against two built-in key
''' strings. GenRefKey must run first, because it fills RefKey with the character position that each
''' cell reads. GenAuthentKey then spreads a 16-character code across AuthentKey through those
''' positions, and CompKey tests every cell. The encode and decode routines turn the grid into
''' integers scaled by a code from GenShuffleCode, and back again.
''' </summary>
Class Authentication

    Friend Shared Authenticated As Boolean = False
    Friend Shared AuthentKey(3, 3) As String
    Friend Shared RefKey(3, 3) As Integer
    ''' <summary>
    ''' AuthentTs starts earlier than RefAuthentTs, so ChkTimeStamp returns False until AuthentTs is
    ''' given a later value.
    ''' </summary>
    Friend Shared AuthentTs As DateTime = DateTime.Parse("2020/01/01")
    Friend Shared RefAuthentTs As DateTime = DateTime.Parse("2021/8/15")
    Friend Shared DefaultKey As String
    Friend Shared DefaultKey2 As String


    Public Sub SetDefaultkey()

        DefaultKey = "PLACEHOLDER_KEY1"
        DefaultKey2 = "PLACEHOLDER_KEY2"
    End Sub


    Public Sub PurgeDefaultkey()

        DefaultKey = ""

    End Sub


    Friend Sub ClrAuthentKey()

        Dim ix1, ix2 As Integer
        For ix2 = 0 To 3
            For ix1 = 0 To 3
                AuthentKey(ix2, ix1) = ""
            Next
        Next

    End Sub


    Friend Sub GenRefKey()

        ' Each value from 0 to 15 appears once, so every Substring index stays inside a
        ' 16-character string.
        RefKey(0, 0) = 11
        RefKey(0, 1) = 5
        RefKey(0, 2) = 15
        RefKey(0, 3) = 1
        RefKey(1, 0) = 2
        RefKey(1, 1) = 12
        RefKey(1, 2) = 9
        RefKey(1, 3) = 4
        RefKey(2, 0) = 7
        RefKey(2, 1) = 0
        RefKey(2, 2) = 13
        RefKey(2, 3) = 8
        RefKey(3, 0) = 10
        RefKey(3, 1) = 14
        RefKey(3, 2) = 6
        RefKey(3, 3) = 3

    End Sub


    Friend Function CompKey() As Boolean

        Dim chkok As Boolean = True
        Dim chkng As Boolean = False
        ' Starts True and is ANDed with False on any mismatch, so one bad cell makes the whole
        ' result False.
        Dim authkey As Boolean = True

        ' A cell passes if it equals the character at its RefKey position in either DefaultKey or
        ' DefaultKey2.
        SetDefaultkey()
        For ix2 As Integer = 0 To 3
            For ix1 As Integer = 0 To 3
                If AuthentKey(ix2, ix1) = DefaultKey.Substring(RefKey(ix2, ix1), 1) Then
                    authkey = authkey And chkok
                ElseIf AuthentKey(ix2, ix1) = DefaultKey2.Substring(RefKey(ix2, ix1), 1) Then
                    authkey = authkey And chkok
                Else
                    authkey = authkey And chkng
                End If
            Next
        Next
        PurgeDefaultkey()

        Return authkey

    End Function


    Friend Function GenAuthentKey(KeyCode As String) As Boolean

        Dim Flg As Boolean

        ' A code of any other length is rejected before AuthentKey is touched, so the earlier grid
        ' contents stay in place.
        If KeyCode.Length <> 16 Then
            Return False
        Else
            Flg = True
            For ix2 As Integer = 0 To 3
                For ix1 As Integer = 0 To 3
                    ' For example, cell (1,0) takes the KeyCode character at index 2, since
                    ' RefKey(1,0) is 2.
                    AuthentKey(ix2, ix1) = KeyCode.Substring(RefKey(ix2, ix1), 1)
                Next
            Next
            Return Flg
        End If

    End Function

    Friend Function GenShuffleCode() As Integer

        Dim ix As Random
        Dim K As Integer

        ix = New Random
        ' Random.Next(999) yields 0 through 998, so K can be zero.
        K = ix.Next(999)
        Return K

    End Function

    Friend Sub EncodeSaveAuthentKey(IntAuthentKey As Integer(,), K As Integer)

        Dim W As Char

        For ix2 As Integer = 0 To 3
            For ix1 As Integer = 0 To 3
                W = CChar(AuthentKey(ix2, ix1))
                ' With 'A' (65) and K = 7, the cell stores 455.
                IntAuthentKey(ix2, ix1) = Asc(W) * K
            Next
        Next

    End Sub


    Friend Sub DecodelodeAuthentKey(intAuthentKey As Integer(,), K As Integer)

        Dim W As Integer

        For ix2 As Integer = 0 To 3
            For ix1 As Integer = 0 To 3
                W = intAuthentKey(ix2, ix1)
                If K = 0 Then
                    AuthentKey(ix2, ix1) = " "
                Else
                    ' 455 / 7 gives 65 and restores 'A'; CInt rounds any inexact quotient.
                    AuthentKey(ix2, ix1) = Chr(CInt(W / K))
                End If
            Next
        Next

    End Sub


    Friend Function ChkTimeStamp() As Boolean

        If AuthentTs < RefAuthentTs Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
