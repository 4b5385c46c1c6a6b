''' <summary>
''' Trims trailing segments from a backslash-separated path string. Each func_GetAbovePath variant
''' finds the last backslash with func_InStrRev, which reverses the string with func_StrReverse and
''' runs InStr so that the position counts from the end. It then keeps only the text to the left of
''' that backslash. The 2 and 4 variants repeat this cut on their own previous result.
''' </summary>
Module mdlSubFunc
    '************************************************************************
    '機能：與えられた PathName を １つ上の Path として返す。
    '   ：この関数の呼び出しにより　"...\Ai\Src" / "...\Ai\Obj" が取り出せる
    '
    '引数：文字列（pathname）＊取り出し元 PathName
    '
    '戻値：文字列（pathname）
    '************************************************************************
    Public Function func_GetAbovePath(ByVal szPathName As String) As String
        Dim pos As Long

        func_GetAbovePath = ""

        '---   m Path 処理   ---
        pos = func_InStrRev(1, szPathName, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath = Microsoft.VisualBasic.Left(szPathName, Len(szPathName) - pos)
        End If

    End Function

    '************************************************************************
    '機能：与えられた PathName を ２つ上の Path として返す。
    '   ：この関数の呼び出しにより　"...\Ai\Src" / "...\Ai\Obj" が取り出せる
    '
    '引数：文字列（pathname）＊取り出し元 PathName
    '
    '戻値：文字列（pathname）
    '************************************************************************
    Public Function func_GetAbovePath2(ByVal szPathName As String) As String
        Dim pos As Long

        func_GetAbovePath2 = ""
        pos = func_InStrRev(1, szPathName, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath2 = Microsoft.VisualBasic.Left(szPathName, Len(szPathName) - pos)
        End If

        ' The second cut works on the first cut's result. When it finds no backslash the earlier
        ' result is kept, so "C:\x.exe" gives "C:" rather than an empty string, and
        ' "C:\Ai\Src\x.exe" gives "C:\Ai".
        pos = func_InStrRev(1, func_GetAbovePath2, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath2 = Microsoft.VisualBasic.Left(func_GetAbovePath2, Len(func_GetAbovePath2) - pos)
        End If

    End Function

    '************************************************************************
    '機能：与えられた PathName を ４つ上の Path として返す。
    '   ：この関数の呼び出しにより　"...\Ai\Src" / "...\Ai\Obj" が取り出せる
    '
    '引数：文字列（pathname）＊取り出し元 PathName
    '
    '戻値：文字列（pathname）
    '************************************************************************
    Public Function func_GetAbovePath4(ByVal szPathName As String) As String
        Dim pos As Long

        func_GetAbovePath4 = ""
        '---   1 Path 目   ---
        pos = func_InStrRev(1, szPathName, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath4 = Microsoft.VisualBasic.Left(szPathName, Len(szPathName) - pos)
        End If
        '---   2 path 目   ---
        pos = func_InStrRev(1, func_GetAbovePath4, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath4 = Microsoft.VisualBasic.Left(func_GetAbovePath4, Len(func_GetAbovePath4) - pos)
        End If
        '---   3 path 目   ---
        pos = func_InStrRev(1, func_GetAbovePath4, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath4 = Microsoft.VisualBasic.Left(func_GetAbovePath4, Len(func_GetAbovePath4) - pos)
        End If
        '---   4 path 目   ---
        pos = func_InStrRev(1, func_GetAbovePath4, "\")
        If (Not (pos = 0)) Then
            func_GetAbovePath4 = Microsoft.VisualBasic.Left(func_GetAbovePath4, Len(func_GetAbovePath4) - pos)
        End If

    End Function

    '************************************************************************
    'InStr 関数の機能を拡張して逆方向に探すように改造したもの
    'cntrl/c+v と func_StrReverse をメモリーすること
    '************************************************************************

    '************************************************************************
    '機能:InStr 関数の機能を拡張して逆方向に探すように改造したサブファンクション
    '   :実行時間的模擬テストにより10倍の時間がかかるので
    '   :複雑な手法で逆方向に探すより　一旦文字列を反転した後
    '   :Instr関数を用い セグメントの反転後の位置を返す
    '   :実行時間的な模擬テストは  Path名の取り出しで行ない　Vb で作成した
    '   :サブルーチンの約　3倍 であった
    '引数:(lStart,szString1,szString2)(lStart,szString1,szString2)　Instr関数と同様
    '戻値:反転後の文字列での位置
    'NOTE:*********************************************************************
    Private Function func_InStrRev(ByVal lStart As Long, ByVal szString1 As String, ByVal szString2 As String, _
         Optional ByVal enumCompare As CompareMethod = CompareMethod.Binary) As Long


        '---   文字列を反転したものを Instr 関数に与える --- 
        szString2 = func_StrReverse(szString2)
        szString1 = func_StrReverse(szString1)
        func_InStrRev = InStr(lStart, szString1, szString2, enumCompare)
    End Function

    '************************************************************************
    '機能:文字列を反転する関数
    '引数:(szDest)    反転元の文字列
    '戻値:文字列      反転後の文字列
    'NOTE:*********************************************************************
    Private Function func_StrReverse(ByVal szDest As String) As String
        Dim szReverse As String
        Dim i As Long

        szReverse = ""

        ' Appends characters from last to first; an empty input skips the loop and returns an
        ' empty string.
        For i = Len(szDest) To 1 Step -1
            szReverse = szReverse & Mid(szDest, i, 1)
        Next i

        func_StrReverse = szReverse

    End Function

End Module
