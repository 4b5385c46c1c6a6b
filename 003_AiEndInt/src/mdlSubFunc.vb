''' <summary>
''' Trims trailing segments from a backslash-separated path. Each func_GetAbovePath variant asks
''' func_InStrRev for the last backslash and keeps everything before it, doing so once, twice or
''' four times in a row. func_InStrRev finds that position by reversing both strings with
''' func_StrReverse and searching forward with InStr.
''' </summary>
Module mdlSubFunc

    Public Function func_GetAbovePath(ByVal szPathName As String) As String
        Dim lCntr As Long
        func_GetAbovePath = ""

        '*** get above path
        lCntr = func_InStrRev(1, szPathName, "\")
        If lCntr <> 0 Then
            ' lCntr counts from the right end, so Len minus lCntr is the length left of the
            ' backslash. For "C:\a\b.exe" the reversed text has "\" at position 6, and 10 - 6 = 4
            ' gives "C:\a". With no backslash the result stays empty.
            func_GetAbovePath = Left(szPathName, Len(szPathName) - lCntr)
        End If

    End Function

    Public Function func_GetAbovePath2(ByVal szPathName As String) As String
        Dim lCntr As Long
        func_GetAbovePath2 = ""

        '*** get above path
        lCntr = func_InStrRev(1, szPathName, "\")
        If lCntr Then
            func_GetAbovePath2 = Left(szPathName, Len(szPathName) - lCntr)
        End If

        '*** get above path
        lCntr = func_InStrRev(1, func_GetAbovePath2, "\")
        ' When a step finds no backslash, the previous value stands: "C:\a" becomes "C:", and a
        ' further step leaves "C:" unchanged. If lCntr Then treats any nonzero Long as True.
        If lCntr Then
            func_GetAbovePath2 = Left(func_GetAbovePath2, Len(func_GetAbovePath2) - lCntr)
        End If

    End Function

    Public Function func_GetAbovePath4(ByVal szPathName As String) As String
        Dim lCntr As Long
        func_GetAbovePath4 = ""

        '*** get above2 path
        lCntr = func_InStrRev(1, szPathName, "\")
        If lCntr Then
            func_GetAbovePath4 = Left(szPathName, Len(szPathName) - lCntr)
        End If

        '*** get above2 path
        lCntr = func_InStrRev(1, func_GetAbovePath4, "\")
        If lCntr Then
            func_GetAbovePath4 = Left(func_GetAbovePath4, Len(func_GetAbovePath4) - lCntr)
        End If

        '*** get above2 path
        lCntr = func_InStrRev(1, func_GetAbovePath4, "\")
        If lCntr Then
            func_GetAbovePath4 = Left(func_GetAbovePath4, Len(func_GetAbovePath4) - lCntr)
        End If

        '*** get above path
        lCntr = func_InStrRev(1, func_GetAbovePath4, "\")
        If lCntr Then
            func_GetAbovePath4 = Left(func_GetAbovePath4, Len(func_GetAbovePath4) - lCntr)
        End If

    End Function

    Private Function func_InStrRev(ByVal lStart As Long, ByVal szString1 As String, ByVal szString2 As String, Optional ByVal enumCompare As CompareMethod = vbBinaryCompare) As Long
        '--------------------------------------------------------------------------
        '	機能	：後ろから探す InStr() 関数
        '	パラメータ	：lStart		；開始位置()
        '				：szString1		；文字列()
        '				：szString2		；探す文字列()
        '				：enumCompare	；比較(省略可)
        '	戻り値		：検索開始位置から右の位置が返ります
        '				：一致する文字列がない場合、戻り値は０
        '--------------------------------------------------------------------------
        '*** 文字列を逆転
        szString2 = func_StrReverse(szString2)
        ' Both strings are reversed so that a multi-character search text still matches. As a
        ' result, lStart and the returned position both count from the end of szString1, and an
        ' empty szString2 makes InStr return lStart.
        szString1 = func_StrReverse(szString1)
        '*** 後ろから検索(逆転した文字列で前から検索)
        func_InStrRev = InStr(lStart, szString1, szString2, enumCompare)
    End Function

    Private Function func_StrReverse(ByVal szDest As String) As String
        '--------------------------------------------------------------------------
        '	機能	：文字列を逆転する
        '	パラメータ	：szDest		；文字列
        '	戻り値		：逆転した文字列が返ります
        '--------------------------------------------------------------------------
        Dim lCntr As Long
        ' Appends characters from last to first, giving "" for an empty input; each append builds
        ' a new string.
        func_StrReverse = ""
        For lCntr = Len(szDest) To 1 Step -1
            func_StrReverse = func_StrReverse & Mid(szDest, lCntr, 1)
        Next
    End Function

End Module
