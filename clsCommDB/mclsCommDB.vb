''' <summary>
''' 共通ログ出力。各行を実行フォルダの clsCommDB.log (UTF-8) に追記する。
''' </summary>
Public Class mclsCommDB

    '***************************************
    '***	クラス定数
    Private Const C_LOGFILE As String = "clsCommDB.log"

    '------------------------------------------------------------------------------------
    ' 機能      : ログ出力
    ' 機能説明  : 日時 (yyyy/MM/dd HH:mm:ss) とメッセージを1行追記する
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub psbログ出力(ByVal strMsg As String)

        ' The path is built from the application's base folder, not the current folder, so the log
        ' file sits beside the executable; the tests read it from that same place. Each call
        ' appends one line ending in CR LF, stamped with local time from Now.
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, C_LOGFILE),
                              Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & strMsg & vbCrLf, Text.Encoding.UTF8)

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : エラーログ出力 (検索)
    ' 機能説明  : プログラムID、失敗したSQL、例外があればそのメッセージを1行に出力する
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal exERR As Exception)

        ' Only CR LF pairs in the SQL become spaces, so a lone LF or CR still splits the entry
        ' over two lines. A Nothing exception gives just "id,ERR,SQL: text"; otherwise ",message"
        ' is added to the end.
        Dim strMsg As String

        ' SQLの改行は空白にして1行に収める
        strMsg = strPGMID & ",ERR,SQL: " & Replace(strSQL, vbCrLf, " ")
        If Not exERR Is Nothing Then
            strMsg &= "," & exERR.Message
        End If

        Call psbログ出力(strMsg)

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : エラーログ出力 (更新)
    ' 機能説明  : psbログ出力ERR と同じ行を出力する
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub psbログ出力ERR_LOG(ByVal strPGMID As String, ByVal strSQL As String, ByVal exERR As Exception)

        ' The update variant writes exactly the same line as the search variant, so the log cannot
        ' tell the two apart.
        Call psbログ出力ERR(strPGMID, strSQL, exERR)

    End Sub

End Class
