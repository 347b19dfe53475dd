Imports Oracle.DataAccess.Client
Imports clsCommDB

''' <summary>
''' One instance carries all of its state in fields: the key values and data structures that callers
''' set, plus one command, one reader and one transaction reused by every database method. Calls on
''' one instance therefore run one after another. Each query method closes mdrdMate before it
''' returns, so no reader stays open between calls, and a new query method added here should keep
''' that rule.
''' </summary>
Public Class mclsYKaikei

    '***************************************
    '***	クラス定数
    Private Const C_PGMID As String = "clsYkaikei"
    '***アクセス元情報
    Public mcnnMate As New Oracle.DataAccess.Client.OracleConnection
    ''' <summary>
    ''' Holds whichever transaction was begun last. The write methods assign it with
    ''' BeginTransaction, and FncSQL_Write_Exec_No attaches whatever is stored here to its command,
    ''' so the order of calls decides which transaction a statement joins and which one a later
    ''' Commit ends.
    ''' </summary>
    Public mtrnOracle As OracleTransaction        'トランザクション
    ''' <summary>
    ''' Used in this class only to write log lines: a message after each successful paired write,
    ''' and the failing SQL text when a query or statement throws.
    ''' </summary>
    Public mobjcommDB As New mclsCommDB

    'メインデータ構造体
    Public gudtMainData As DataM
    ''' <summary>
    ''' Together with gudtMainData, holds the column values of one revision. The read methods fill
    ''' both structures from YKaiMain and YKaiSub, and the insert and update builders copy them into
    ''' SQL text. Both are Structures, so assigning one to another variable copies the values rather
    ''' than sharing them.
    ''' </summary>
    Public gudtSubData As DataS
    ''' <summary>
    ''' Appears in the WHERE clause of every SELECT, UPDATE and DELETE built here and as the first
    ''' value of both INSERTs, so it must be set before any call.
    ''' </summary>
    Public gintKAISYA As Integer
    ''' <summary>
    ''' Identifies the record whose revisions are handled and is declared Long, unlike the other key
    ''' fields. With gintKAISYA alone it selects all revisions, as in the SEQ-wide stamp and delete
    ''' and in the maximum-SUBNO query.
    ''' </summary>
    Public glngSEQ As Long
    ''' <summary>
    ''' Revision number within a SEQ. The single-revision read, update, check, stamp and delete
    ''' methods filter on it. Fun1TR_MoveInsert_syori overwrites it with 1 before inserting, so
    ''' after that call it points at the newly inserted pair.
    ''' </summary>
    Public gintSUBNO As Integer
    ''' <summary>
    ''' Filled from YKaiMain by FncYKaikei_Seq_Read_Main and written to TENPO by both INSERT
    ''' builders. Only the YKaiMain update sets TENPO; the YKaiSub update leaves the stored value as
    ''' it is.
    ''' </summary>
    Public gintTENPO As Integer
    ''' <summary>
    ''' Declared Long despite its prefix. Written into TNMTNO by the inserts, updates and move
    ''' statements and printed in every success log line; the DELDATE stamps and the DELETEs leave
    ''' TNMTNO untouched.
    ''' </summary>
    Public gintTNMTNO As Long
    ''' <summary>
    ''' Written into the PGMID column. The UPDATE and move builders call .Trim on it, so it must be
    ''' set before an update or a move, because calling Trim on Nothing throws. The INSERT builders
    ''' write it untrimmed, so leading or trailing spaces survive only on inserted rows.
    ''' </summary>
    Public gstrPGMID As String
    '＊＊＊メイン

    '***基本変数
    Private mstrSQL As String              'SQL分
    ''' <summary>
    ''' Assigned by FncSQL_Read_Exec and left open for the calling method to Read and then Close.
    ''' FncSQL_Read_EXEC_DT also assigns it but closes it itself.
    ''' </summary>
    Private mdrdMate As OracleDataReader         'データセットリーダー
    ''' <summary>
    ''' Reused by every query and write here. Each use overwrites CommandText and Connection, and
    ''' the write methods also set Transaction.
    ''' </summary>
    Private mcmdMate As New OracleCommand    'コマンドオブジェクト

    ''' <summary>
    ''' True only while Fun1TR_MoveInsert_syori runs. FncYKaikei_Seq_Insert_Syori checks it and
    ''' skips its own BeginTransaction and Commit, so the renumbering updates and the two new
    ''' inserts commit together or not at all.
    ''' </summary>
    Private blnMoveInsert As Boolean = False


    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細HISTORY MATEからMOVE処理
    '
    ' 機能説明  : TR追加処理… TR用のヘッダ明細ﾃｰﾌﾞﾙへの登録
    '             メインテーブルのSUBNO(インクリメント値)更新処理も兼ねる
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------'
    Public Function Fun1TR_MoveInsert_syori() As Boolean

        Dim intI As Integer
        Dim intMax As Integer = 0

        ' The function name also holds the result. Each later step reads it back, so one False
        ' stops the rest of the sequence.
        Fun1TR_MoveInsert_syori = True

        'トランザクション開始
        blnMoveInsert = True

        ' Reads the highest SUBNO for KAISYA/SEQ. That query has no DELDATE filter, so
        ' soft-deleted revisions count too. If it returns False, intMax keeps its starting 0, no
        ' transaction is opened, no rows move and nothing is inserted.
        Fun1TR_MoveInsert_syori = FncSeq_MaxSubNo_Get_Syori(intMax)

        ' Begun only after the maximum has been read. From here on, the move statements and both
        ' inserts join this transaction through FncSQL_Write_Exec_No and commit or roll back as
        ' one unit.
        If Fun1TR_MoveInsert_syori = True Then mtrnOracle = mcnnMate.BeginTransaction

        '１ＴＲ－MOVE処理（更新）
        For intI = intMax To 1 Step -1
             ' Counting down keeps each target SUBNO free when a row moves into it. With revisions
             ' 1, 2 and 3 the loop moves 3 to 4, then 2 to 3, then 1 to 2, and SUBNO 1 is left
             ' free for the new pair. Counting up would first set 1 to 2 while 2 still exists, and
             ' the next step would then move both rows together.
             If Fnc1TR_Move_Syori(intI) = False Then
                ' When a move fails, FncSQL_Write_Exec_No has already rolled back the whole
                ' transaction, including earlier moves, so the loop stops here and the insert
                ' below is skipped.
                Fun1TR_MoveInsert_syori = False
                Exit For
            End If
        Next

        ' True here only when the maximum was read and every move statement succeeded, or when
        ' none ran because intMax was 0.
        If Fun1TR_MoveInsert_syori = True Then

            ' The new pair always becomes revision 1, and each older revision ends one number
            ' higher. The caller's earlier gintSUBNO is overwritten, and both log lines written
            ' after this report 1.
            gintSUBNO = 1

            '１ＴＲ「メイン＆補助」 追加
            If FncYKaikei_Seq_Insert_Syori() = True Then
                'コミット
                mtrnOracle.Commit()

                ' ログ出力
                Call Sub1TR_MoveInsert_Log_Write()

            Else
                ' Nothing is committed on this path. The statement that failed was already rolled
                ' back inside FncSQL_Write_Exec_No, and that rollback also undid the moves made
                ' above.
                Fun1TR_MoveInsert_syori = False
            End If
        End If

        ' Cleared so that later calls to FncYKaikei_Seq_Insert_Syori open and commit their own
        ' transaction again. While the flag stays True, that method neither begins nor commits
        ' anything.
        blnMoveInsert = False
    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : MATE用 １ＴＲ MOVE処理
    ' 機能説明  : １ＴＲ MOVE処理 明細テーブル
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Private Function Fnc1TR_Move_Syori(ByVal intI As Integer) As Boolean

        ' Moves revision intI to intI + 1 in both tables, using the transaction that the caller
        ' has already begun.
        Fnc1TR_Move_Syori = True

        ' The YKaiMain statement runs first, and the YKaiSub statement runs only if the first one
        ' succeeded. Because FncSQL_Write_Exec_No rolls back on any failure, a failure leaves
        ' neither table moved.
        If FncSQL_Write_Exec_No(Fnc1TR_Move_Syori_Main(intI)) = True Then

            If FncSQL_Write_Exec_No(Fnc1TR_Move_Syori_Sub(intI)) = False Then
                Fnc1TR_Move_Syori = False
            End If

        Else
            Fnc1TR_Move_Syori = False
        End If

    End Function


    '------------------------------------------------------------------------------------
    ' 機能      : １ＴＲ MOVE処理 メインテーブル
    ' 機能説明  : １ＴＲ MOVE処理 メインテーブル
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Private Function Fnc1TR_Move_Syori_Main(ByVal intI As Integer) As String

        ' Builds the UPDATE that renumbers one YKaiMain row. KAISYA, SEQ and both SUBNO values are
        ' numbers and are written unquoted; PGMID is the only quoted string in the statement.
        Fnc1TR_Move_Syori_Main = ""


        Fnc1TR_Move_Syori_Main &= " UPDATE YKAIMain SET " & vbCrLf
        ' Each date and time value is formatted from Now as digits only, yyyyMMdd for the date
        ' columns and HHmmss for KOSTIME, and written without quotes, so those columns receive
        ' plain numbers.
        Fnc1TR_Move_Syori_Main &= "  HENDATE = " & Format(Now, "yyyyMMdd")
        Fnc1TR_Move_Syori_Main &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        Fnc1TR_Move_Syori_Main &= " ,KOSTIME = " & Format(Now, "HHmmss")
        ' In Visual Basic + binds tighter than &, so for intI = 2 this appends 3 rather than 21,
        ' and the statement becomes SET SUBNO = 3 WHERE SUBNO = 2.
        Fnc1TR_Move_Syori_Main &= " ,SUBNO   = " & intI + 1
        Fnc1TR_Move_Syori_Main &= " ,TNMTNO = " & gintTNMTNO
        ' Single quotes inside the trimmed program id are doubled so the literal stays one SQL
        ' string; a value of it's is sent as 'it''s'.
        Fnc1TR_Move_Syori_Main &= " ,PGMID  = '" & Replace(gstrPGMID.Trim, "'", "''") & "'" & vbCrLf

        Fnc1TR_Move_Syori_Main &= "  WHERE "
        Fnc1TR_Move_Syori_Main &= "  KAISYA    = " & gintKAISYA
        Fnc1TR_Move_Syori_Main &= "  AND SEQ   = " & glngSEQ & vbCrLf
        ' The WHERE clause has no DELDATE condition, so soft-deleted revisions are renumbered
        ' along with the rest and keep their DELDATE.
        Fnc1TR_Move_Syori_Main &= "  AND SUBNO = " & intI

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : １ＴＲ MOVE処理 サブテーブル
    ' 機能説明  : １ＴＲ MOVE処理 サブテーブル
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Private Function Fnc1TR_Move_Syori_Sub(ByVal intI As Integer) As String

        Fnc1TR_Move_Syori_Sub = ""

        ' Performs the same renumbering on YkaiSub, with the same SET values and WHERE keys as the
        ' YKaiMain statement, so the two tables keep matching SUBNO values row for row.
        Fnc1TR_Move_Syori_Sub &= " UPDATE YkaiSub SET " & vbCrLf
        Fnc1TR_Move_Syori_Sub &= "  HENDATE = " & Format(Now, "yyyyMMdd")
        Fnc1TR_Move_Syori_Sub &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        Fnc1TR_Move_Syori_Sub &= " ,KOSTIME = " & Format(Now, "HHmmss")
        Fnc1TR_Move_Syori_Sub &= " ,SUBNO   = " & intI + 1
        Fnc1TR_Move_Syori_Sub &= " ,TNMTNO = " & gintTNMTNO
        Fnc1TR_Move_Syori_Sub &= " ,PGMID  = '" & Replace(gstrPGMID.Trim, "'", "''") & "'" & vbCrLf

        Fnc1TR_Move_Syori_Sub &= "  WHERE "
        Fnc1TR_Move_Syori_Sub &= "  KAISYA    = " & gintKAISYA
        Fnc1TR_Move_Syori_Sub &= "  AND SEQ   = " & glngSEQ & vbCrLf
        Fnc1TR_Move_Syori_Sub &= "  AND SUBNO = " & intI

    End Function


    '------------------------------------------------------------------------------------
    ' 機能      : １ＴＲ MOVE処理 サブＮＯログ
    ' 機能説明  : 
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub Sub1TR_MoveInsert_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約: " & Format(glngSEQ, "0") & ",履歴番号: " & Format(gintSUBNO, "0") & ",１ＴＲ挿入しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub

    ''' <summary>
    ''' Sets every field of gudtMainData to 0 and the text field to an empty string.
    ''' FncYKaikei_Seq_Read_Main calls it only after a row has been fetched. gintTENPO lives outside
    ''' the structure and is not reset here.
    ''' </summary>
    Public Sub SubClear_Main()

        gudtMainData.intSyo1_CD = 0
        gudtMainData.intSyo1_NIN = 0
        gudtMainData.intSyo1_TAN = 0
        gudtMainData.intSyo1_KIN = 0
        gudtMainData.intSyo2_CD = 0
        gudtMainData.intSyo2_NIN = 0
        gudtMainData.intSyo2_TAN = 0
        gudtMainData.intSyo2_KIN = 0
        gudtMainData.intSyo3_CD = 0
        gudtMainData.intSyo3_NIN = 0
        gudtMainData.intSyo3_TAN = 0
        gudtMainData.intSyo3_KIN = 0
        gudtMainData.intSyo4_CD = 0
        gudtMainData.intSyo4_NIN = 0
        gudtMainData.intSyo4_TAN = 0
        gudtMainData.intSyo4_KIN = 0
        gudtMainData.intSyo5_CD = 0
        gudtMainData.intSyo5_NIN = 0
        gudtMainData.intSyo5_TAN = 0
        gudtMainData.intSyo5_KIN = 0
        gudtMainData.intSyo6_CD = 0
        gudtMainData.intSyo6_NIN = 0
        gudtMainData.intSyo6_TAN = 0
        gudtMainData.intSyo6_KIN = 0
        gudtMainData.intInn1_CD = 0
        gudtMainData.intInn1_NIN = 0
        gudtMainData.intInn1_TAN = 0
        gudtMainData.intInn1_KIN = 0
        gudtMainData.intInn2_CD = 0
        gudtMainData.intInn2_NIN = 0
        gudtMainData.intInn2_TAN = 0
        gudtMainData.intInn2_KIN = 0
        gudtMainData.intInn3_CD = 0
        gudtMainData.intInn3_NIN = 0
        gudtMainData.intInn3_TAN = 0
        gudtMainData.intInn3_KIN = 0
        gudtMainData.intInn4_CD = 0
        gudtMainData.intInn4_NIN = 0
        gudtMainData.intInn4_TAN = 0
        gudtMainData.intInn4_KIN = 0
        gudtMainData.intInn5_CD = 0
        gudtMainData.intInn5_NIN = 0
        gudtMainData.intInn5_TAN = 0
        gudtMainData.intInn5_KIN = 0
        gudtMainData.intInn6_CD = 0
        gudtMainData.intInn6_NIN = 0
        gudtMainData.intInn6_TAN = 0
        gudtMainData.intInn6_KIN = 0
        gudtMainData.intTui1_CD = 0
        gudtMainData.intTui1_NIN = 0
        gudtMainData.intTui1_TAN = 0
        gudtMainData.intTui1_KIN = 0
        gudtMainData.intTui2_CD = 0
        gudtMainData.intTui2_NIN = 0
        gudtMainData.intTui2_TAN = 0
        gudtMainData.intTui2_KIN = 0
        gudtMainData.intTui3_CD = 0
        gudtMainData.intTui3_NIN = 0
        gudtMainData.intTui3_TAN = 0
        gudtMainData.intTui3_KIN = 0
        gudtMainData.intTui4_CD = 0
        gudtMainData.intTui4_NIN = 0
        gudtMainData.intTui4_TAN = 0
        gudtMainData.intTui4_KIN = 0
        gudtMainData.intTui5_CD = 0
        gudtMainData.intTui5_NIN = 0
        gudtMainData.intTui5_TAN = 0
        gudtMainData.intTui5_KIN = 0
        gudtMainData.intTui6_CD = 0
        gudtMainData.intTui6_NIN = 0
        gudtMainData.intTui6_TAN = 0
        gudtMainData.intTui6_KIN = 0
        gudtMainData.intTa1_CD = 0
        gudtMainData.intTa1_NIN = 0
        gudtMainData.intTa1_TAN = 0
        gudtMainData.intTa1_KIN = 0
        gudtMainData.intTa2_CD = 0
        gudtMainData.intTa2_NIN = 0
        gudtMainData.intTa2_TAN = 0
        gudtMainData.intTa2_KIN = 0
        gudtMainData.intTa3_CD = 0
        gudtMainData.intTa3_NIN = 0
        gudtMainData.intTa3_TAN = 0
        gudtMainData.intTa3_KIN = 0
        gudtMainData.intTa4_CD = 0
        gudtMainData.intTa4_NIN = 0
        gudtMainData.intTa4_TAN = 0
        gudtMainData.intTa4_KIN = 0
        gudtMainData.intTa5_CD = 0
        gudtMainData.intTa5_NIN = 0
        gudtMainData.intTa5_TAN = 0
        gudtMainData.intTa5_KIN = 0
        gudtMainData.intTa6_CD = 0
        gudtMainData.intTa6_NIN = 0
        gudtMainData.intTa6_TAN = 0
        gudtMainData.intTa6_KIN = 0
        gudtMainData.intKai_Gen = 0
        gudtMainData.intKai_Kopu = 0
        gudtMainData.lngKai_Kopu_No = 0
        gudtMainData.intKai_KopM = 0
        gudtMainData.lngKai_KopM_No = 0
        gudtMainData.intKai_Urikake = 0
        gudtMainData.intKai_Bau = 0
        gudtMainData.intKai_Gozitu = 0
        gudtMainData.intKai_Gozitu_FR = 0
        gudtMainData.strKai_Tekiyou = ""
        gudtMainData.intTANTO = 0
        gudtMainData.intTEGAI = 0
        gudtMainData.intSYO1_FLG = 0
        gudtMainData.intSYO2_FLG = 0
        gudtMainData.intSYO3_FLG = 0
        gudtMainData.intSYO4_FLG = 0
        gudtMainData.intSYO5_FLG = 0
        gudtMainData.intSYO6_FLG = 0
        gudtMainData.intINN1_FLG = 0
        gudtMainData.intINN2_FLG = 0
        gudtMainData.intINN3_FLG = 0
        gudtMainData.intINN4_FLG = 0
        gudtMainData.intINN5_FLG = 0
        gudtMainData.intINN6_FLG = 0
        gudtMainData.intTUI1_FLG = 0
        gudtMainData.intTUI2_FLG = 0
        gudtMainData.intTUI3_FLG = 0
        gudtMainData.intTUI4_FLG = 0
        gudtMainData.intTUI5_FLG = 0
        gudtMainData.intTUI6_FLG = 0
        gudtMainData.intTA1_FLG = 0
        gudtMainData.intTA2_FLG = 0
        gudtMainData.intTA3_FLG = 0
        gudtMainData.intTA4_FLG = 0
        gudtMainData.intTA5_FLG = 0
        gudtMainData.intTA6_FLG = 0

    End Sub


    ''' <summary>
    ''' Sets every field of gudtSubData to 0 and its two text fields to empty strings.
    ''' FncYKaikei_Seq_Read_Sub calls it only after a row has been fetched, so a failed read leaves
    ''' the previous values in place.
    ''' </summary>
    Public Sub SubClear_Sub()


        gudtSubData.intSou_Uri_kin = 0
        gudtSubData.intSou_Uri_Ritu = 0
        gudtSubData.intSou_Uri_Tesu = 0
        gudtSubData.intSou_Uri_Gen = 0
        gudtSubData.intSou_Uri_Stmp = 0
        gudtSubData.intSou_Uri_Sou = 0
        gudtSubData.intSou_Nin_kin = 0
        gudtSubData.intSou_Nin_Ritu = 0
        gudtSubData.intSou_Nin_Tesu = 0
        gudtSubData.intSou_Nin_Gen = 0
        gudtSubData.intSou_Nin_Stmp = 0
        gudtSubData.intSou_Nin_Sou = 0
        gudtSubData.intSou_Bus_kin = 0
        gudtSubData.intSou_Bus_Ritu = 0
        gudtSubData.intSou_Bus_Tesu = 0
        gudtSubData.intSou_Bus_Gen = 0
        gudtSubData.intSou_Bus_Stmp = 0
        gudtSubData.intSou_Bus_Sou = 0
        gudtSubData.intSyo_Syo_kin = 0
        gudtSubData.intSyo_Syo_Ritu = 0
        gudtSubData.intSyo_Syo_Tesu = 0
        gudtSubData.intSyo_Syo_Gen = 0
        gudtSubData.intSyo_Syo_Stmp = 0
        gudtSubData.intSyo_Syo_Sou = 0
        gudtSubData.intSyo_Inn_kin = 0
        gudtSubData.intSyo_Inn_Ritu = 0
        gudtSubData.intSyo_Inn_Tesu = 0
        gudtSubData.intSyo_Inn_Gen = 0
        gudtSubData.intSyo_Inn_Stmp = 0
        gudtSubData.intSyo_Inn_Sou = 0
        gudtSubData.intSyo_Tui_kin = 0
        gudtSubData.intSyo_Tui_Ritu = 0
        gudtSubData.intSyo_Tui_Tesu = 0
        gudtSubData.intSyo_Tui_Gen = 0
        gudtSubData.intSyo_Tui_Stmp = 0
        gudtSubData.intSyo_Tui_Sou = 0
        gudtSubData.intSyo_Nin_kin = 0
        gudtSubData.intSyo_Nin_Ritu = 0
        gudtSubData.intSyo_Nin_Tesu = 0
        gudtSubData.intSyo_Nin_Gen = 0
        gudtSubData.intSyo_Nin_Stmp = 0
        gudtSubData.intSyo_Nin_Sou = 0
        gudtSubData.intTA_Uri1_kin = 0
        gudtSubData.intTA_Uri1_Ritu = 0
        gudtSubData.intTA_Uri1_Tesu = 0
        gudtSubData.intTA_Uri1_Gen = 0
        gudtSubData.intTA_Uri1_Stmp = 0
        gudtSubData.intTA_Uri1_Sou = 0
        gudtSubData.intTA_Uri2_kin = 0
        gudtSubData.intTA_Uri2_Ritu = 0
        gudtSubData.intTA_Uri2_Tesu = 0
        gudtSubData.intTA_Uri2_Gen = 0
        gudtSubData.intTA_Uri2_Stmp = 0
        gudtSubData.intTA_Uri2_Sou = 0
        gudtSubData.intTA_Uri3_kin = 0
        gudtSubData.intTA_Uri3_Ritu = 0
        gudtSubData.intTA_Uri3_Tesu = 0
        gudtSubData.intTA_Uri3_Gen = 0
        gudtSubData.intTA_Uri3_Stmp = 0
        gudtSubData.intTA_Uri3_Sou = 0
        gudtSubData.intSei_Tesu = 0
        gudtSubData.intSei_Gen = 0
        gudtSubData.intSei_Stmp = 0
        gudtSubData.intSei_Sou = 0
        gudtSubData.strTeki11 = ""
        gudtSubData.intTSou_Uri_kin = 0
        gudtSubData.intTSou_Uri_Ritu = 0
        gudtSubData.intTSou_Uri_Tesu = 0
        gudtSubData.intTSou_Uri_Gen = 0
        gudtSubData.intTSou_Uri_Stmp = 0
        gudtSubData.intTSou_Uri_Sou = 0
        gudtSubData.intTSou_Nin_kin = 0
        gudtSubData.intTSou_Nin_Ritu = 0
        gudtSubData.intTSou_Nin_Tesu = 0
        gudtSubData.intTSou_Nin_Gen = 0
        gudtSubData.intTSou_Nin_Stmp = 0
        gudtSubData.intTSou_Nin_Sou = 0
        gudtSubData.strTeki12 = ""

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : ＳＥＱ番号最大サブＮＯ取得
    ' 機能説明  : 
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSeq_MaxSubNo_Get_Syori(ByRef intMax As Integer) As Boolean

        Dim strSQL As String, intRead As Integer

        ' Starts as success, and only a failed query turns it False. A SEQ with no rows is not a
        ' failure and yields a maximum of 0.
        FncSeq_MaxSubNo_Get_Syori = True
        strSQL = ""

        strSQL = " SELECT " & vbCrLf
        ' MAX over no rows is NULL, and NVL turns it into 0. An aggregate without GROUP BY always
        ' returns exactly one row, so FncSQL_Read_Exec reports 1 unless the query throws.
        strSQL &= "  NVL(MAX(SUBNO), 0) AS MAX "
        strSQL &= " FROM YkaiMain "
        strSQL &= " WHERE  KAISYA = " & gintKAISYA & vbCrLf
        strSQL &= "   AND     SEQ = " & glngSEQ

        intRead = FncSQL_Read_Exec(strSQL)

        ' With this aggregate query a result of 0 cannot occur, so the Else branch is reached only
        ' for -1, after an exception.
        If intRead = 1 Then
            With mdrdMate
                If .Read = True Then
                    ' Only the first row is read. For a SEQ whose rows hold SUBNO 1, 2 and 4,
                    ' intMax becomes 4; for a SEQ with no rows it becomes 0, and the move loop in
                    ' Fun1TR_MoveInsert_syori then runs no steps. CInt throws if the stored
                    ' maximum exceeds the Integer range.
                    intMax = CInt(.Item("MAX"))
                End If
            End With
        Else
            ' Reached only when the query threw. intMax then keeps whatever value the caller
            ' passed in.
            FncSeq_MaxSubNo_Get_Syori = False
        End If

        ''リーダークローズ
        If Not mdrdMate Is Nothing Then mdrdMate.Close()

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : DBデータ検索処理
    '
    ' 機能説明  : パラメータ渡し(SQL文)の結果を返す
    '
    ' 返り値    : -1 --- 異常終了
    '             0 --- 該当データなし
    '             1 --- 該DBデータあり
    '------------------------------------------------------------------------------------
    Private Function FncSQL_Read_Exec(ByVal strSQL As String) As Integer

        Dim exERR As Exception                              '例外が発生した時の処理

        ''初期化

        FncSQL_Read_Exec = 0

        ' Returns 1 when the result has at least one row, 0 when it has none, and -1 when
        ' preparing or running the query throws. In the first two cases mdrdMate is left open for
        ' the caller to Read and Close. If ExecuteReader throws, mdrdMate keeps whatever reader it
        ' held before.
        Try
            ''-------------------------------
            ''SQLコマンド設定
            With mcmdMate
                ' CommandType is not set here, so the command keeps its last setting; both write
                ' methods set it to Text.
                .CommandText = strSQL                        'SQL文発行宣言
                .Connection = mcnnMate
            End With

            ''SQL文実行
            ''SELECT時はDBデータセットプロパティに
            ''Insert,Update,Delete時は0が返される
            mdrdMate = mcmdMate.ExecuteReader

            ''データセットにデータが読み込まれていればTrue
            If mdrdMate.HasRows = True Then
                ' HasRows only reports whether rows exist. The caller still has to call Read to
                ' position the reader on the first row before using Item.
                FncSQL_Read_Exec = 1
                Exit Try
            Else
                ' Even with no rows the reader stays open. Every caller shown here closes it after
                ' checking the result.
                FncSQL_Read_Exec = 0
            End If
            Exit Try

        Catch exERR
            ' Only the SQL text is passed to the error log. The exception is not rethrown, so the
            ' caller sees just the -1 result.
            mobjcommDB.psbログ出力ERR(C_PGMID, strSQL, Nothing)

            FncSQL_Read_Exec = -1
        End Try

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : DBデータ検索処理ＤＴ用
    '
    ' 機能説明  : パラメータ渡し(SQL文)の結果を返す
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSQL_Read_EXEC_DT(ByVal strSQL As String, ByRef dtbTable As DataTable) As Boolean

        Dim exERR As Exception                              '例外が発生した時の処理

        ''初期化

        FncSQL_Read_EXEC_DT = True
        ' Clear runs before the Try, so if dtbTable is Nothing the exception reaches the caller
        ' instead of producing False. On success the table holds only the rows of this query.
        dtbTable.Clear()

        Try
            ''-------------------------------
            ''SQLコマンド設定
            With mcmdMate
                ' Uses the same command setup as FncSQL_Read_Exec. The difference is that this
                ' path loads the whole result into a DataTable and closes the reader itself,
                ' instead of handing an open reader to the caller.
                .CommandText = strSQL                        'SQL文発行宣言
                .Connection = mcnnMate
            End With

            ''SQL文実行
            ''SELECT時はDBデータセットプロパティに
            ''Insert,Update,Delete時は0が返される
            mdrdMate = mcmdMate.ExecuteReader


            ' Load consumes the whole result set. With OverwriteChanges, incoming values replace
            ' the values of any row with the same primary key and the loaded rows are marked
            ' Unchanged; after the Clear above, this matters only within one result.
            dtbTable.Load(mdrdMate, LoadOption.OverwriteChanges)

        Catch exERR
            mobjcommDB.psbログ出力ERR(C_PGMID, strSQL, Nothing)

            FncSQL_Read_EXEC_DT = False
        End Try

        ''リーダークローズ
        If Not mdrdMate Is Nothing Then mdrdMate.Close()

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ＳＱＬ実行処理
    '
    ' 機能説明  : パラメータ渡し(SQL文)の実行処理
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSQL_Write_Exec(ByVal strSQL As String) As Boolean

        Dim exERR As Exception                              '例外が発生した時の処理

        ' A True result needs BeginTransaction, ExecuteNonQuery and Commit to succeed. A statement
        ' that affects zero rows still counts as success.
        FncSQL_Write_Exec = True

        ' Opens a new transaction for a single statement and commits it immediately, independent
        ' of the ...Syori methods. BeginTransaction is called outside the Try, so if it throws,
        ' the exception reaches the caller instead of producing False. The new transaction
        ' replaces whatever mtrnOracle held.
        mtrnOracle = mcnnMate.BeginTransaction

        ''-------------------------------
        Try
            ''SQLコマンド設定
            With mcmdMate
                .CommandType = CommandType.Text
                .CommandText = strSQL                        'SQL文発行宣言
                .Connection = mcnnMate
            End With

            ''トランザクションオブジェクトの設
            mcmdMate.Transaction = mtrnOracle

            ''SQL文実行
            mcmdMate.ExecuteNonQuery()

            ''コミット
            mtrnOracle.Commit()

        Catch exERR
            ''ロールバック
            mtrnOracle.Rollback()

            ' The rollback runs first, then the statement text is logged, and the function returns
            ' False without rethrowing.
            mobjcommDB.psbログ出力ERR_LOG(C_PGMID, strSQL, Nothing)
            FncSQL_Write_Exec = False
        End Try
    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ＳＱＬ実行処理 コミットなし
    '
    ' 機能説明  : パラメータ渡し(SQL文)の実行処理
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSQL_Write_Exec_No(ByVal strSQL As String) As Boolean

        Dim exERR As Exception                              '例外が発生した時の処理

        ' Runs one statement inside the caller's already open transaction and does not commit; the
        ' caller commits after its last statement. mtrnOracle must have been begun before this
        ' call.
        FncSQL_Write_Exec_No = True

        ''-------------------------------
        Try
            ''SQLコマンド設定
            With mcmdMate
                .CommandType = CommandType.Text
                .CommandText = strSQL                        'SQL文発行宣言
                .Connection = mcnnMate
            End With

            ''トランザクションオブジェクトの設定
            mcmdMate.Transaction = mtrnOracle

            ''SQL文実行
            mcmdMate.ExecuteNonQuery()

            'コミットはしない

        Catch exERR
            ''ロールバック
            mtrnOracle.Rollback()

            ' This rollback ends the caller's whole transaction, including statements that ran
            ' before this one. After a False result the caller must not commit and has nothing
            ' left to roll back, which is why every caller here simply returns False.
            mobjcommDB.psbログ出力ERR_LOG(C_PGMID, strSQL, Nothing)
            FncSQL_Write_Exec_No = False
        End Try
    End Function


    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細HISTORY ＹＫａｉメインにSEQ番号が登録されているかチェックを行う
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncYkai_SEQ_Check() As Boolean

        Dim strSQL As String, intRead As Integer

        ' True means at least one YKaiMain row exists for the KAISYA and SEQ pair, soft-deleted
        ' rows included, because there is no DELDATE condition. COUNT(*) always returns exactly
        ' one row, so False comes only from a count of zero or from a query that threw.
        FncYkai_SEQ_Check = True
        strSQL = ""

        strSQL = " SELECT "
        strSQL &= "  　COUNT(*) AS COUNT "
        strSQL &= " FROM YKAIMAIN "
        strSQL &= " WHERE KAISYA = " & gintKAISYA
        strSQL &= "   AND    SEQ = " & glngSEQ   '予約番号

        intRead = FncSQL_Read_Exec(strSQL)

        If intRead = 1 Then
            With mdrdMate
                If .Read = True Then
                    ' A count of 0 is the only result that turns a successful query into False;
                    ' for a count of 3 the function stays True.
                    If CInt(.Item("COUNT")) = 0 Then
                        FncYkai_SEQ_Check = False
                    End If

                End If
            End With
        Else
            ' Reached only when the query threw, since COUNT(*) always produces one row.
            FncYkai_SEQ_Check = False
        End If

        ''リーダークローズ
        If Not mdrdMate Is Nothing Then mdrdMate.Close()

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細HISTORY ＹＫａｉメインにSUB番号が登録されているかチェックを行う
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncYkai_SUBNo_Check() As Boolean

        Dim strSQL As String, intRead As Integer

        ' Performs the same test as FncYkai_SEQ_Check, narrowed to gintSUBNO. There is still no
        ' DELDATE condition, so a soft-deleted revision counts as present, and True says the SUBNO
        ' is taken in YKaiMain whether or not it can still be read.
        FncYkai_SUBNo_Check = True
        strSQL = ""

        strSQL = " SELECT "
        strSQL &= "  　COUNT(*) AS COUNT "
        strSQL &= " FROM YKAIMAIN "
        strSQL &= " WHERE KAISYA = " & gintKAISYA
        strSQL &= "   AND    SEQ = " & glngSEQ   '予約番号
        strSQL &= "   AND  SUBNO = " & gintSUBNO '履歴番号

        intRead = FncSQL_Read_Exec(strSQL)

        If intRead = 1 Then
            With mdrdMate
                If .Read = True Then
                    If CInt(.Item("COUNT")) = 0 Then
                        FncYkai_SUBNo_Check = False
                    End If

                End If

            End With
        Else
            FncYkai_SUBNo_Check = False
        End If

        ''リーダークローズ
        If Not mdrdMate Is Nothing Then mdrdMate.Close()

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細HISTORY ＹＫａｉメイン＆サブに削除日をセットする
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------

    Public Function FncSeq_DelDate_Syori() As Boolean

        ' Soft-deletes every revision of the SEQ in both tables within one transaction. The
        ' YKaiSub statement runs only after the YKaiMain statement has succeeded, and the two
        ' commit together.
        FncSeq_DelDate_Syori = True

        ' Replaces mtrnOracle with a new transaction; any earlier transaction held there is
        ' neither committed nor rolled back by this call.
        mtrnOracle = mcnnMate.BeginTransaction

        ' YKaiMain goes first. If that statement throws, FncSQL_Write_Exec_No rolls back and the
        ' YKaiSub statement is never built.
        If FncSQL_Write_Exec_No(FncSeqMainDelDate_SQL()) = True Then

            If FncSQL_Write_Exec_No(FncSeqSubDelDate_SQL()) = True Then

                'コミット
                mtrnOracle.Commit()

                ' Written only after the commit returns. The log line also contains a date freshly
                ' formatted from Now.
                Call SubSeqDelDate_Log_Write()
            Else
                FncSeq_DelDate_Syori = False
            End If

        Else
            FncSeq_DelDate_Syori = False
        End If

    End Function
    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　メイン削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSeqMainDelDate_SQL() As String
        ' Stamps DELDATE with today's yyyyMMdd number on every YKaiMain row of the SEQ, whatever
        ' its SUBNO. The read queries require DELDATE = 0, so these rows are no longer read, but
        ' the maximum-SUBNO query and both check methods still see them. HENDATE, TNMTNO and PGMID
        ' keep their old values.
        FncSeqMainDelDate_SQL = ""

        FncSeqMainDelDate_SQL &= " UPDATE YKaiMain SET " & vbCrLf
        FncSeqMainDelDate_SQL &= "  DELDATE = " & Format(Now, "yyyyMMdd")
        FncSeqMainDelDate_SQL &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        FncSeqMainDelDate_SQL &= " ,KOSTIME = " & Format(Now, "HHmmss") & vbCrLf
        FncSeqMainDelDate_SQL &= " WHERE "
        FncSeqMainDelDate_SQL &= "  KAISYA = " & gintKAISYA
        FncSeqMainDelDate_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　サブ削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSeqSubDelDate_SQL() As String
        ' Puts the same stamp on the YkaiSub rows of the SEQ, so both halves of each pair are
        ' hidden from the two read methods, which each require DELDATE = 0.
        FncSeqSubDelDate_SQL = ""

        FncSeqSubDelDate_SQL &= " UPDATE YKaiSub  SET " & vbCrLf
        FncSeqSubDelDate_SQL &= "  DELDATE = " & Format(Now, "yyyyMMdd")
        FncSeqSubDelDate_SQL &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        FncSeqSubDelDate_SQL &= " ,KOSTIME = " & Format(Now, "HHmmss") & vbCrLf
        FncSeqSubDelDate_SQL &= " WHERE "
        FncSeqSubDelDate_SQL &= "  KAISYA = " & gintKAISYA
        FncSeqSubDelDate_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　削除ログ
    '
    ' 機能説明  :
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub SubSeqDelDate_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約会計: " & Format(glngSEQ, "0") & ",削除(DELATE = " & Format(Now, "yyyyMMdd") & ")しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　メイン＆サブ削除処理
    '
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSeq_Delete_Syori() As Boolean

        ' Physically removes every revision of the SEQ from both tables, YKaiMain first, and
        ' commits only when both DELETEs succeed. After that the maximum-SUBNO query returns 0 for
        ' this SEQ, and both check methods return False.
        FncSeq_Delete_Syori = True

        ' A new transaction is begun here and shared by both DELETE statements.
        mtrnOracle = mcnnMate.BeginTransaction

        If FncSQL_Write_Exec_No(FncSeqMainDelete_SQL()) = True Then

            If FncSQL_Write_Exec_No(FncSeqSubDelete_SQL()) = True Then

                'コミット
                mtrnOracle.Commit()

                ' Written only after the commit returns.
                Call SubSeqDelete_Log_Write()
            Else
                FncSeq_Delete_Syori = False
            End If

        Else
            FncSeq_Delete_Syori = False
        End If

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　メイン削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSeqMainDelete_SQL() As String
        FncSeqMainDelete_SQL = ""

        ' There is no SUBNO or DELDATE condition, so the rows of all revisions are removed,
        ' soft-deleted ones included.
        FncSeqMainDelete_SQL &= " DELETE FROM YKaiMain " & vbCrLf
        FncSeqMainDelete_SQL &= " WHERE "
        FncSeqMainDelete_SQL &= "  KAISYA = " & gintKAISYA
        FncSeqMainDelete_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　サブ削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSeqSubDelete_SQL() As String
        ' Deletes the YkaiSub rows with the same keys as the YKaiMain DELETE, so after the commit
        ' neither table keeps rows for this SEQ.
        FncSeqSubDelete_SQL = ""

        FncSeqSubDelete_SQL &= " DELETE FROM YKaiSub " & vbCrLf
        FncSeqSubDelete_SQL &= " WHERE "
        FncSeqSubDelete_SQL &= "  KAISYA = " & gintKAISYA
        FncSeqSubDelete_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　削除ログ
    '
    ' 機能説明  :
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub SubSeqDelete_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約会計: " & Format(glngSEQ, "0") & ",削除しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細HISTORY 新規予約 ＹKAiメイン&サブ挿入処理
    ' 機能説明  : ＹKAiメイン&サブテーブルへ新規予約登録処理
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Insert_Syori() As Boolean

        ' Inserts revision gintSUBNO into both tables from gintTENPO, gudtMainData and
        ' gudtSubData. It does not check whether that SUBNO already exists; FncYkai_SUBNo_Check
        ' reports that for YKaiMain.
        FncYKaikei_Seq_Insert_Syori = True

        ' Inside Fun1TR_MoveInsert_syori the transaction is already open and holds the
        ' renumbering, so no second transaction is begun here.
        If blnMoveInsert = False Then
            ' トランザクションオブジェクトの生成 
            mtrnOracle = mcnnMate.BeginTransaction
        End If

        ' The YKaiMain row goes first. If its INSERT throws, FncSQL_Write_Exec_No rolls back the
        ' transaction, which in move mode also undoes all renumbering done so far.
        If FncSQL_Write_Exec_No(FncYKaikei_Seq_Insert_Main()) = True Then

            If FncSQL_Write_Exec_No(FncYKaikei_Seq_Insert_Sub()) = True Then

                'コミット
                If blnMoveInsert = False Then
                    ' In move mode the commit is likewise left to Fun1TR_MoveInsert_syori, so the
                    ' inserts and the moves become visible together.
                    mtrnOracle.Commit()
                End If

                ' Written once both inserts have succeeded. In move mode this happens before
                ' Fun1TR_MoveInsert_syori commits and writes its own log line.
                Call SubSubNO_Insert_Log_Write()
            Else
                FncYKaikei_Seq_Insert_Syori = False
            End If
        Else
            FncYKaikei_Seq_Insert_Syori = False
        End If

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 新規予約メイン挿入SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Insert_Main() As String

        ' Builds the YKaiMain INSERT. The column list and the VALUES list are separate runs of
        ' concatenation and must stay in the same order and length, so adding a column means
        ' adding it to both lists at the same position.
        FncYKaikei_Seq_Insert_Main = ""


        FncYKaikei_Seq_Insert_Main &= " INSERT  INTO  YKaiMain ( " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "  KAISYA "
        FncYKaikei_Seq_Insert_Main &= " ,TENPO  "
        FncYKaikei_Seq_Insert_Main &= " ,SEQ    " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,SUBNO  "
        FncYKaikei_Seq_Insert_Main &= " ,Syo1_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Syo1_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo1_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo1_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Syo2_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Syo2_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo2_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo2_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Syo3_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Syo3_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo3_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo3_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Syo4_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Syo4_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo4_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo4_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Syo5_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Syo5_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo5_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo5_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Syo6_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Syo6_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo6_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Syo6_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Inn1_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Inn1_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn1_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn1_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Inn2_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Inn2_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn2_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn2_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Inn3_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Inn3_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn3_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn3_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Inn4_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Inn4_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn4_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn4_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Inn5_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Inn5_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn5_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn5_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Inn6_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Inn6_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn6_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Inn6_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Tui1_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Tui1_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui1_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui1_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Tui2_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Tui2_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui2_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui2_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Tui3_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Tui3_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui3_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui3_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Tui4_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Tui4_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui4_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui4_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Tui5_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Tui5_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui5_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui5_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Tui6_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Tui6_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui6_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Tui6_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Ta1_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Ta1_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta1_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta1_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Ta2_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Ta2_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta2_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta2_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Ta3_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Ta3_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta3_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta3_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Ta4_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Ta4_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta4_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta4_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Ta5_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Ta5_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta5_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta5_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Ta6_CD "
        FncYKaikei_Seq_Insert_Main &= " ,Ta6_NIN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta6_TAN "
        FncYKaikei_Seq_Insert_Main &= " ,Ta6_KIN " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Gen "
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Kopu "
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Kopu_No "
        FncYKaikei_Seq_Insert_Main &= " ,Kai_KopM "
        FncYKaikei_Seq_Insert_Main &= " ,Kai_KopM_No "
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Urikake " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Bau "
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Gozitu " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Gozitu_FR " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,Kai_Tekiyou " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,TANTO "
        FncYKaikei_Seq_Insert_Main &= " ,TEGAI "
        FncYKaikei_Seq_Insert_Main &= " ,SYO1_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,SYO2_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,SYO3_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,SYO4_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,SYO5_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,SYO6_FLG " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,INN1_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,INN2_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,INN3_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,INN4_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,INN5_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,INN6_FLG " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,TUI1_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TUI2_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TUI3_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TUI4_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TUI5_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TUI6_FLG " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,TA1_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TA2_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TA3_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TA4_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TA5_FLG "
        FncYKaikei_Seq_Insert_Main &= " ,TA6_FLG " & vbCrLf
        FncYKaikei_Seq_Insert_Main &= " ,SETDATE "
        FncYKaikei_Seq_Insert_Main &= " ,HENDATE "
        FncYKaikei_Seq_Insert_Main &= " ,DELDATE "
        FncYKaikei_Seq_Insert_Main &= " ,KOSDATE "
        FncYKaikei_Seq_Insert_Main &= " ,KOSTIME "
        FncYKaikei_Seq_Insert_Main &= " ,TNMTNO  "
        FncYKaikei_Seq_Insert_Main &= " ,PGMID " & vbCrLf
        ' Values start here in column order: the four keys, then each group's CD, NIN, TAN and
        ' KIN, then the Kai_ fields, TANTO, TEGAI, the flags and finally the bookkeeping columns.
        FncYKaikei_Seq_Insert_Main &= " ) VALUES ( " & vbCrLf
        ' KAISYA, TENPO, SEQ and SUBNO are concatenated as bare numbers.
        FncYKaikei_Seq_Insert_Main &= "  " & gintKAISYA
        FncYKaikei_Seq_Insert_Main &= " ," & gintTENPO
        FncYKaikei_Seq_Insert_Main &= " ," & glngSEQ
        ' gintSUBNO goes in as given: Fun1TR_MoveInsert_syori sets it to 1, and other callers
        ' choose it themselves.
        FncYKaikei_Seq_Insert_Main &= " ," & gintSUBNO
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo1_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo1_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo1_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo1_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo2_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo2_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo2_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo2_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo3_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo3_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo3_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo3_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo4_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo4_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo4_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo4_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo5_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo5_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo5_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo5_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo6_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo6_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo6_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSyo6_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn1_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn1_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn1_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn1_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn2_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn2_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn2_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn2_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn3_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn3_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn3_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn3_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn4_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn4_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn4_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn4_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn5_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn5_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn5_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn5_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn6_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn6_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn6_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intInn6_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui1_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui1_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui1_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui1_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui2_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui2_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui2_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui2_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui3_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui3_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui3_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui3_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui4_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui4_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui4_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui4_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui5_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui5_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui5_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui5_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui6_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui6_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui6_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTui6_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa1_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa1_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa1_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa1_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa2_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa2_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa2_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa2_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa3_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa3_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa3_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa3_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa4_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa4_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa4_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa4_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa5_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa5_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa5_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa5_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa6_CD
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa6_NIN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa6_TAN
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTa6_KIN & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_Gen
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_Kopu
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.lngKai_Kopu_No
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_KopM
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.lngKai_KopM_No
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_Urikake & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_Bau
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_Gozitu & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intKai_Gozitu_FR & vbCrLf
        ' The only text value in the YKaiMain row. It is quoted, and any single quote inside is
        ' doubled, so a note reading it's is sent as 'it''s'.
        FncYKaikei_Seq_Insert_Main &= ",'" & Replace(gudtMainData.strKai_Tekiyou, "'", "''") & "'" & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTANTO
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTEGAI
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSYO1_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSYO2_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSYO3_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSYO4_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSYO5_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intSYO6_FLG & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intINN1_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intINN2_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intINN3_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intINN4_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intINN5_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intINN6_FLG & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTUI1_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTUI2_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTUI3_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTUI4_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTUI5_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTUI6_FLG & vbCrLf
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTA1_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTA2_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTA3_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTA4_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTA5_FLG
        FncYKaikei_Seq_Insert_Main &= "," & gudtMainData.intTA6_FLG & vbCrLf
        ' SETDATE receives today's date as a yyyyMMdd number; no update or stamp in this class
        ' changes it later.
        FncYKaikei_Seq_Insert_Main &= " ," & Format(Now, "yyyyMMdd")
        ' HENDATE starts at 0 and is set only by the update and move statements.
        FncYKaikei_Seq_Insert_Main &= " ,0 "
        ' A DELDATE of 0 marks the row as live, which is the value the read queries require.
        FncYKaikei_Seq_Insert_Main &= " ,0 "
        FncYKaikei_Seq_Insert_Main &= " ," & Format(Now, "yyyyMMdd")
        FncYKaikei_Seq_Insert_Main &= " ," & Format(Now, "HHmmss")
        ' KOSDATE and KOSTIME come from Now at build time, followed by gintTNMTNO and the quoted
        ' gstrPGMID.
        FncYKaikei_Seq_Insert_Main &= " ," & gintTNMTNO
        ' Unlike in the UPDATE builders, the program id is not trimmed here.
        FncYKaikei_Seq_Insert_Main &= " ,'" & Replace(gstrPGMID, "'", "''") & "'"
        FncYKaikei_Seq_Insert_Main &= " ) " & vbCrLf
    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 新規予約サブ挿入SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Insert_Sub() As String

        ' Builds the YkaiSub INSERT from the same key fields as the YKaiMain one, so the two rows
        ' pair up by KAISYA, SEQ and SUBNO. As there, the column list and the VALUES list must
        ' change together.
        FncYKaikei_Seq_Insert_Sub = ""

        FncYKaikei_Seq_Insert_Sub &= " INSERT  INTO YKaiSub ( " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= "  KAISYA "
        FncYKaikei_Seq_Insert_Sub &= " ,TENPO  "
        FncYKaikei_Seq_Insert_Sub &= " ,SEQ    " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,SUBNO  "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Uri_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Uri_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Uri_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Uri_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Uri_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Uri_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Nin_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Nin_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Nin_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Nin_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Nin_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Nin_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Bus_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Bus_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Bus_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Bus_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Bus_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Sou_Bus_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Syo_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Syo_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Syo_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Syo_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Syo_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Syo_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Inn_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Inn_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Inn_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Inn_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Inn_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Inn_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Tui_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Tui_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Tui_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Tui_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Tui_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Tui_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Nin_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Nin_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Nin_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Nin_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Nin_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Syo_Nin_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri1_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri1_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri1_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri1_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri1_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri1_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri2_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri2_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri2_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri2_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri2_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri2_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri3_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri3_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri3_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri3_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri3_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,TA_Uri3_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Sei_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,Sei_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,Sei_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,Sei_Sou "
        FncYKaikei_Seq_Insert_Sub &= " ,Teki11  " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Uri_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Uri_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Uri_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Uri_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Uri_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Uri_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Nin_kin "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Nin_Ritu "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Nin_Tesu "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Nin_Gen "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Nin_Stmp "
        FncYKaikei_Seq_Insert_Sub &= " ,TSou_Nin_Sou " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,Teki12 "
        FncYKaikei_Seq_Insert_Sub &= " ,SETDATE "
        FncYKaikei_Seq_Insert_Sub &= " ,HENDATE "
        FncYKaikei_Seq_Insert_Sub &= " ,DELDATE "
        FncYKaikei_Seq_Insert_Sub &= " ,KOSDATE "
        FncYKaikei_Seq_Insert_Sub &= " ,KOSTIME "
        FncYKaikei_Seq_Insert_Sub &= " ,TNMTNO  "
        FncYKaikei_Seq_Insert_Sub &= " ,PGMID " & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ) VALUES ( " & vbCrLf
        ' The keys come from the same fields as the YKaiMain insert, so two rows built in one call
        ' share KAISYA, TENPO, SEQ and SUBNO.
        FncYKaikei_Seq_Insert_Sub &= "  " & gintKAISYA
        FncYKaikei_Seq_Insert_Sub &= " ," & gintTENPO
        FncYKaikei_Seq_Insert_Sub &= " ," & glngSEQ & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gintSUBNO
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Uri_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Uri_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Uri_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Uri_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Uri_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Uri_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Nin_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Nin_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Nin_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Nin_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Nin_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Nin_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Bus_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Bus_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Bus_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Bus_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Bus_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSou_Bus_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Syo_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Syo_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Syo_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Syo_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Syo_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Syo_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Inn_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Inn_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Inn_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Inn_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Inn_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Inn_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Tui_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Tui_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Tui_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Tui_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Tui_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Tui_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Nin_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Nin_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Nin_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Nin_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Nin_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSyo_Nin_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri1_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri1_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri1_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri1_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri1_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri1_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri2_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri2_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri2_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri2_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri2_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri2_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri3_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri3_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri3_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri3_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri3_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTA_Uri3_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSei_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSei_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSei_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intSei_Sou & vbCrLf
        ' Teki11 and Teki12 are the two quoted text values in this row, and each has its single
        ' quotes doubled.
        FncYKaikei_Seq_Insert_Sub &= " ,'" & Replace(gudtSubData.strTeki11, "'", "''") & "'"
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Uri_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Uri_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Uri_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Uri_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Uri_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Uri_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Nin_kin
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Nin_Ritu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Nin_Tesu
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Nin_Gen
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Nin_Stmp
        FncYKaikei_Seq_Insert_Sub &= " ," & gudtSubData.intTSou_Nin_Sou & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ,'" & Replace(gudtSubData.strTeki12, "'", "''") & "'"
        ' SETDATE is formatted separately from the YKaiMain value but uses the same yyyyMMdd
        ' format.
        FncYKaikei_Seq_Insert_Sub &= " ," & Format(Now, "yyyyMMdd")
        ' HENDATE 0 and then DELDATE 0 give the same starting state as the YKaiMain row, so the
        ' new pair is visible to both read methods.
        FncYKaikei_Seq_Insert_Sub &= " ,0 "
        FncYKaikei_Seq_Insert_Sub &= " ,0 "
        FncYKaikei_Seq_Insert_Sub &= " ," & Format(Now, "yyyyMMdd")
        FncYKaikei_Seq_Insert_Sub &= " ," & Format(Now, "HHmmss")
        FncYKaikei_Seq_Insert_Sub &= " ," & gintTNMTNO
        FncYKaikei_Seq_Insert_Sub &= " ,'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf
        FncYKaikei_Seq_Insert_Sub &= " ) " & vbCrLf
    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 新規にSub番号追加のログ出力を行う
    ' 機能説明  :
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub SubSubNO_Insert_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約会計: " & Format(glngSEQ, "0") & ",会計履歴: " & Format(gintSUBNO, "0") & ",新規登録しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 明細履歴取得処理
    ' 機能説明  : ＳＥＱＮＯを条件に明細データを読み込む
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Read_Syori() As Boolean

        ' Loads one live revision, chosen by gintKAISYA, glngSEQ and gintSUBNO, into gintTENPO,
        ' gudtMainData and gudtSubData. True means rows with DELDATE = 0 were found in both
        ' tables.
        FncYKaikei_Seq_Read_Syori = True

        ''ヘッダ (本体)
        If FncYKaikei_Seq_Read_Main() = True Then
            ''ヘッダ (追加)
            If FncYKaikei_Seq_Read_Sub() = True Then
                ''読み込み出来れば
            Else
                ' YKaiMain was already loaded at this point, so after this False the structures
                ' hold the new main values together with old sub values.
                FncYKaikei_Seq_Read_Syori = False
            End If
        Else
            ' The YKaiSub read is skipped when the YKaiMain read fails, and both structures keep
            ' their previous contents.
            FncYKaikei_Seq_Read_Syori = False
        End If

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 明細読み込み処理
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Private Function FncYKaikei_Seq_Read_Main() As Boolean

        Dim strSQL As String, intRead As Integer

        FncYKaikei_Seq_Read_Main = True
        strSQL = ""

        strSQL = " SELECT " & vbCrLf
        ' NVL maps every NULL to 0, or to a single space for the text column, so the CInt and CStr
        ' calls below never receive DBNull, which they cannot convert.
        strSQL &= "  NVL( TENPO         ,0  ) AS TENPO      "
        strSQL &= " ,NVL( Syo1_CD       ,0  ) AS Syo1_CD     "
        strSQL &= " ,NVL( Syo1_NIN      ,0  ) AS Syo1_NIN    "
        strSQL &= " ,NVL( Syo1_TAN      ,0  ) AS Syo1_TAN    "
        strSQL &= " ,NVL( Syo1_KIN      ,0  ) AS Syo1_KIN    " & vbCrLf
        strSQL &= " ,NVL( Syo2_CD       ,0  ) AS Syo2_CD     "
        strSQL &= " ,NVL( Syo2_NIN      ,0  ) AS Syo2_NIN    "
        strSQL &= " ,NVL( Syo2_TAN      ,0  ) AS Syo2_TAN    "
        strSQL &= " ,NVL( Syo2_KIN      ,0  ) AS Syo2_KIN    " & vbCrLf
        strSQL &= " ,NVL( Syo3_CD       ,0  ) AS Syo3_CD     "
        strSQL &= " ,NVL( Syo3_NIN      ,0  ) AS Syo3_NIN    "
        strSQL &= " ,NVL( Syo3_TAN      ,0  ) AS Syo3_TAN    "
        strSQL &= " ,NVL( Syo3_KIN      ,0  ) AS Syo3_KIN    " & vbCrLf
        strSQL &= " ,NVL( Syo4_CD       ,0  ) AS Syo4_CD     "
        strSQL &= " ,NVL( Syo4_NIN      ,0  ) AS Syo4_NIN    "
        strSQL &= " ,NVL( Syo4_TAN      ,0  ) AS Syo4_TAN    "
        strSQL &= " ,NVL( Syo4_KIN      ,0  ) AS Syo4_KIN    " & vbCrLf
        strSQL &= " ,NVL( Syo5_CD       ,0  ) AS Syo5_CD     "
        strSQL &= " ,NVL( Syo5_NIN      ,0  ) AS Syo5_NIN    "
        strSQL &= " ,NVL( Syo5_TAN      ,0  ) AS Syo5_TAN    "
        strSQL &= " ,NVL( Syo5_KIN      ,0  ) AS Syo5_KIN    " & vbCrLf
        strSQL &= " ,NVL( Syo6_CD       ,0  ) AS Syo6_CD     "
        strSQL &= " ,NVL( Syo6_NIN      ,0  ) AS Syo6_NIN    "
        strSQL &= " ,NVL( Syo6_TAN      ,0  ) AS Syo6_TAN    "
        strSQL &= " ,NVL( Syo6_KIN      ,0  ) AS Syo6_KIN    " & vbCrLf
        strSQL &= " ,NVL( Inn1_CD       ,0  ) AS Inn1_CD     "
        strSQL &= " ,NVL( Inn1_NIN      ,0  ) AS Inn1_NIN    "
        strSQL &= " ,NVL( Inn1_TAN      ,0  ) AS Inn1_TAN    "
        strSQL &= " ,NVL( Inn1_KIN      ,0  ) AS Inn1_KIN    " & vbCrLf
        strSQL &= " ,NVL( Inn2_CD       ,0  ) AS Inn2_CD     "
        strSQL &= " ,NVL( Inn2_NIN      ,0  ) AS Inn2_NIN    "
        strSQL &= " ,NVL( Inn2_TAN      ,0  ) AS Inn2_TAN    "
        strSQL &= " ,NVL( Inn2_KIN      ,0  ) AS Inn2_KIN    " & vbCrLf
        strSQL &= " ,NVL( Inn3_CD       ,0  ) AS Inn3_CD     "
        strSQL &= " ,NVL( Inn3_NIN      ,0  ) AS Inn3_NIN    "
        strSQL &= " ,NVL( Inn3_TAN      ,0  ) AS Inn3_TAN    "
        strSQL &= " ,NVL( Inn3_KIN      ,0  ) AS Inn3_KIN    " & vbCrLf
        strSQL &= " ,NVL( Inn4_CD       ,0  ) AS Inn4_CD     "
        strSQL &= " ,NVL( Inn4_NIN      ,0  ) AS Inn4_NIN    "
        strSQL &= " ,NVL( Inn4_TAN      ,0  ) AS Inn4_TAN    "
        strSQL &= " ,NVL( Inn4_KIN      ,0  ) AS Inn4_KIN    " & vbCrLf
        strSQL &= " ,NVL( Inn5_CD       ,0  ) AS Inn5_CD     "
        strSQL &= " ,NVL( Inn5_NIN      ,0  ) AS Inn5_NIN    "
        strSQL &= " ,NVL( Inn5_TAN      ,0  ) AS Inn5_TAN    "
        strSQL &= " ,NVL( Inn5_KIN      ,0  ) AS Inn5_KIN    " & vbCrLf
        strSQL &= " ,NVL( Inn6_CD       ,0  ) AS Inn6_CD     "
        strSQL &= " ,NVL( Inn6_NIN      ,0  ) AS Inn6_NIN    "
        strSQL &= " ,NVL( Inn6_TAN      ,0  ) AS Inn6_TAN    "
        strSQL &= " ,NVL( Inn6_KIN      ,0  ) AS Inn6_KIN    " & vbCrLf
        strSQL &= " ,NVL( Tui1_CD       ,0  ) AS Tui1_CD     "
        strSQL &= " ,NVL( Tui1_NIN      ,0  ) AS Tui1_NIN    "
        strSQL &= " ,NVL( Tui1_TAN      ,0  ) AS Tui1_TAN    "
        strSQL &= " ,NVL( Tui1_KIN      ,0  ) AS Tui1_KIN    " & vbCrLf
        strSQL &= " ,NVL( Tui2_CD       ,0  ) AS Tui2_CD     "
        strSQL &= " ,NVL( Tui2_NIN      ,0  ) AS Tui2_NIN    "
        strSQL &= " ,NVL( Tui2_TAN      ,0  ) AS Tui2_TAN    "
        strSQL &= " ,NVL( Tui2_KIN      ,0  ) AS Tui2_KIN    " & vbCrLf
        strSQL &= " ,NVL( Tui3_CD       ,0  ) AS Tui3_CD     "
        strSQL &= " ,NVL( Tui3_NIN      ,0  ) AS Tui3_NIN    "
        strSQL &= " ,NVL( Tui3_TAN      ,0  ) AS Tui3_TAN    "
        strSQL &= " ,NVL( Tui3_KIN      ,0  ) AS Tui3_KIN    " & vbCrLf
        strSQL &= " ,NVL( Tui4_CD       ,0  ) AS Tui4_CD     "
        strSQL &= " ,NVL( Tui4_NIN      ,0  ) AS Tui4_NIN    "
        strSQL &= " ,NVL( Tui4_TAN      ,0  ) AS Tui4_TAN    "
        strSQL &= " ,NVL( Tui4_KIN      ,0  ) AS Tui4_KIN    " & vbCrLf
        strSQL &= " ,NVL( Tui5_CD       ,0  ) AS Tui5_CD     "
        strSQL &= " ,NVL( Tui5_NIN      ,0  ) AS Tui5_NIN    "
        strSQL &= " ,NVL( Tui5_TAN      ,0  ) AS Tui5_TAN    "
        strSQL &= " ,NVL( Tui5_KIN      ,0  ) AS Tui5_KIN    " & vbCrLf
        strSQL &= " ,NVL( Tui6_CD       ,0  ) AS Tui6_CD     "
        strSQL &= " ,NVL( Tui6_NIN      ,0  ) AS Tui6_NIN    "
        strSQL &= " ,NVL( Tui6_TAN      ,0  ) AS Tui6_TAN    "
        strSQL &= " ,NVL( Tui6_KIN      ,0  ) AS Tui6_KIN    " & vbCrLf
        strSQL &= " ,NVL( Ta1_CD        ,0  ) AS Ta1_CD      "
        strSQL &= " ,NVL( Ta1_NIN       ,0  ) AS Ta1_NIN     "
        strSQL &= " ,NVL( Ta1_TAN       ,0  ) AS Ta1_TAN     "
        strSQL &= " ,NVL( Ta1_KIN       ,0  ) AS Ta1_KIN     " & vbCrLf
        strSQL &= " ,NVL( Ta2_CD        ,0  ) AS Ta2_CD      "
        strSQL &= " ,NVL( Ta2_NIN       ,0  ) AS Ta2_NIN     "
        strSQL &= " ,NVL( Ta2_TAN       ,0  ) AS Ta2_TAN     "
        strSQL &= " ,NVL( Ta2_KIN       ,0  ) AS Ta2_KIN     " & vbCrLf
        strSQL &= " ,NVL( Ta3_CD        ,0  ) AS Ta3_CD      "
        strSQL &= " ,NVL( Ta3_NIN       ,0  ) AS Ta3_NIN     "
        strSQL &= " ,NVL( Ta3_TAN       ,0  ) AS Ta3_TAN     "
        strSQL &= " ,NVL( Ta3_KIN       ,0  ) AS Ta3_KIN     " & vbCrLf
        strSQL &= " ,NVL( Ta4_CD        ,0  ) AS Ta4_CD      "
        strSQL &= " ,NVL( Ta4_NIN       ,0  ) AS Ta4_NIN     "
        strSQL &= " ,NVL( Ta4_TAN       ,0  ) AS Ta4_TAN     "
        strSQL &= " ,NVL( Ta4_KIN       ,0  ) AS Ta4_KIN     " & vbCrLf
        strSQL &= " ,NVL( Ta5_CD        ,0  ) AS Ta5_CD      "
        strSQL &= " ,NVL( Ta5_NIN       ,0  ) AS Ta5_NIN     "
        strSQL &= " ,NVL( Ta5_TAN       ,0  ) AS Ta5_TAN     "
        strSQL &= " ,NVL( Ta5_KIN       ,0  ) AS Ta5_KIN     " & vbCrLf
        strSQL &= " ,NVL( Ta6_CD        ,0  ) AS Ta6_CD      "
        strSQL &= " ,NVL( Ta6_NIN       ,0  ) AS Ta6_NIN     "
        strSQL &= " ,NVL( Ta6_TAN       ,0  ) AS Ta6_TAN     "
        strSQL &= " ,NVL( Ta6_KIN       ,0  ) AS Ta6_KIN     " & vbCrLf
        strSQL &= " ,NVL( Kai_Gen       ,0  ) AS Kai_Gen     "
        strSQL &= " ,NVL( Kai_Kopu      ,0  ) AS Kai_Kopu    "
        strSQL &= " ,NVL( Kai_Kopu_No   ,0  ) AS Kai_Kopu_No "
        strSQL &= " ,NVL( Kai_KopM     ,0  ) AS Kai_KopM   " & vbCrLf
        strSQL &= " ,NVL( Kai_KopM_No  ,0  ) AS Kai_KopM_No"
        strSQL &= " ,NVL( Kai_Urikake   ,0  ) AS Kai_Urikake "
        strSQL &= " ,NVL( Kai_Bau       ,0  ) AS Kai_Bau     "
        strSQL &= " ,NVL( Kai_Gozitu   ,0  ) AS Kai_Gozitu "
        strSQL &= " ,NVL( Kai_Gozitu_FR,0  ) AS Kai_Gozitu_FR "
        strSQL &= " ,NVL( Kai_Tekiyou   ,' ') AS Kai_Tekiyou " & vbCrLf
        strSQL &= " ,NVL( TANTO         ,0  ) AS TANTO       "
        strSQL &= " ,NVL( TEGAI         ,0  ) AS TEGAI       "
        strSQL &= " ,NVL( SYO1_FLG       ,0   ) AS SYO1_FLG       "
        strSQL &= " ,NVL( SYO2_FLG       ,0   ) AS SYO2_FLG       "
        strSQL &= " ,NVL( SYO3_FLG       ,0   ) AS SYO3_FLG       "
        strSQL &= " ,NVL( SYO4_FLG       ,0   ) AS SYO4_FLG       "
        strSQL &= " ,NVL( SYO5_FLG       ,0   ) AS SYO5_FLG       "
        strSQL &= " ,NVL( SYO6_FLG       ,0   ) AS SYO6_FLG       " & vbCrLf
        strSQL &= " ,NVL( INN1_FLG       ,0   ) AS INN1_FLG       "
        strSQL &= " ,NVL( INN2_FLG       ,0   ) AS INN2_FLG       "
        strSQL &= " ,NVL( INN3_FLG       ,0   ) AS INN3_FLG       "
        strSQL &= " ,NVL( INN4_FLG       ,0   ) AS INN4_FLG       "
        strSQL &= " ,NVL( INN5_FLG       ,0   ) AS INN5_FLG       "
        strSQL &= " ,NVL( INN6_FLG       ,0   ) AS INN6_FLG       " & vbCrLf
        strSQL &= " ,NVL( TUI1_FLG       ,0   ) AS TUI1_FLG       "
        strSQL &= " ,NVL( TUI2_FLG       ,0   ) AS TUI2_FLG       "
        strSQL &= " ,NVL( TUI3_FLG       ,0   ) AS TUI3_FLG       "
        strSQL &= " ,NVL( TUI4_FLG       ,0   ) AS TUI4_FLG       "
        strSQL &= " ,NVL( TUI5_FLG       ,0   ) AS TUI5_FLG       "
        strSQL &= " ,NVL( TUI6_FLG       ,0   ) AS TUI6_FLG       " & vbCrLf
        strSQL &= " ,NVL( TA1_FLG       ,0   ) AS TA1_FLG       "
        strSQL &= " ,NVL( TA2_FLG       ,0   ) AS TA2_FLG       "
        strSQL &= " ,NVL( TA3_FLG       ,0   ) AS TA3_FLG       "
        strSQL &= " ,NVL( TA4_FLG       ,0   ) AS TA4_FLG       "
        strSQL &= " ,NVL( TA5_FLG       ,0   ) AS TA5_FLG       "
        strSQL &= " ,NVL( TA6_FLG       ,0   ) AS TA6_FLG       " & vbCrLf
        strSQL &= " FROM YKaiMain "
        strSQL &= " WHERE  KAISYA = " & gintKAISYA & vbCrLf
        strSQL &= "   AND     SEQ = " & glngSEQ
        strSQL &= "   AND  SUBNO = " & gintSUBNO      '履歴番号
        ' Only live rows are returned, so a soft-deleted revision reads as not found and the
        ' function returns False.
        strSQL &= "   AND DELDATE = 0 "
        ' The reader stays open on the shared command until the Close at the end of this function.
        intRead = FncSQL_Read_Exec(strSQL)

        If intRead = 1 Then
            With mdrdMate
                ' Only the first row is used; any further rows with the same keys are ignored.
                If .Read = True Then

                    ' The structure is cleared only once a row is in hand, so a failed read leaves
                    ' the previous values untouched.
                    Call SubClear_Main()

                    ' TENPO is stored in gintTENPO, outside gudtMainData. CInt throws
                    ' OverflowException for a value outside the Integer range, and since this code
                    ' runs outside any Try, that exception reaches the caller and the reader is
                    ' left open.
                    gintTENPO = CInt(.Item("TENPO"))
                    gudtMainData.intSyo1_CD = CInt(.Item("Syo1_CD"))
                    gudtMainData.intSyo1_NIN = CInt(.Item("Syo1_NIN"))
                    gudtMainData.intSyo1_TAN = CInt(.Item("Syo1_TAN"))
                    gudtMainData.intSyo1_KIN = CInt(.Item("Syo1_KIN"))
                    gudtMainData.intSyo2_CD = CInt(.Item("Syo2_CD"))
                    gudtMainData.intSyo2_NIN = CInt(.Item("Syo2_NIN"))
                    gudtMainData.intSyo2_TAN = CInt(.Item("Syo2_TAN"))
                    gudtMainData.intSyo2_KIN = CInt(.Item("Syo2_KIN"))
                    gudtMainData.intSyo3_CD = CInt(.Item("Syo3_CD"))
                    gudtMainData.intSyo3_NIN = CInt(.Item("Syo3_NIN"))
                    gudtMainData.intSyo3_TAN = CInt(.Item("Syo3_TAN"))
                    gudtMainData.intSyo3_KIN = CInt(.Item("Syo3_KIN"))
                    gudtMainData.intSyo4_CD = CInt(.Item("Syo4_CD"))
                    gudtMainData.intSyo4_NIN = CInt(.Item("Syo4_NIN"))
                    gudtMainData.intSyo4_TAN = CInt(.Item("Syo4_TAN"))
                    gudtMainData.intSyo4_KIN = CInt(.Item("Syo4_KIN"))
                    gudtMainData.intSyo5_CD = CInt(.Item("Syo5_CD"))
                    gudtMainData.intSyo5_NIN = CInt(.Item("Syo5_NIN"))
                    gudtMainData.intSyo5_TAN = CInt(.Item("Syo5_TAN"))
                    gudtMainData.intSyo5_KIN = CInt(.Item("Syo5_KIN"))
                    gudtMainData.intSyo6_CD = CInt(.Item("Syo6_CD"))
                    gudtMainData.intSyo6_NIN = CInt(.Item("Syo6_NIN"))
                    gudtMainData.intSyo6_TAN = CInt(.Item("Syo6_TAN"))
                    gudtMainData.intSyo6_KIN = CInt(.Item("Syo6_KIN"))
                    gudtMainData.intInn1_CD = CInt(.Item("Inn1_CD"))
                    gudtMainData.intInn1_NIN = CInt(.Item("Inn1_NIN"))
                    gudtMainData.intInn1_TAN = CInt(.Item("Inn1_TAN"))
                    gudtMainData.intInn1_KIN = CInt(.Item("Inn1_KIN"))
                    gudtMainData.intInn2_CD = CInt(.Item("Inn2_CD"))
                    gudtMainData.intInn2_NIN = CInt(.Item("Inn2_NIN"))
                    gudtMainData.intInn2_TAN = CInt(.Item("Inn2_TAN"))
                    gudtMainData.intInn2_KIN = CInt(.Item("Inn2_KIN"))
                    gudtMainData.intInn3_CD = CInt(.Item("Inn3_CD"))
                    gudtMainData.intInn3_NIN = CInt(.Item("Inn3_NIN"))
                    gudtMainData.intInn3_TAN = CInt(.Item("Inn3_TAN"))
                    gudtMainData.intInn3_KIN = CInt(.Item("Inn3_KIN"))
                    gudtMainData.intInn4_CD = CInt(.Item("Inn4_CD"))
                    gudtMainData.intInn4_NIN = CInt(.Item("Inn4_NIN"))
                    gudtMainData.intInn4_TAN = CInt(.Item("Inn4_TAN"))
                    gudtMainData.intInn4_KIN = CInt(.Item("Inn4_KIN"))
                    gudtMainData.intInn5_CD = CInt(.Item("Inn5_CD"))
                    gudtMainData.intInn5_NIN = CInt(.Item("Inn5_NIN"))
                    gudtMainData.intInn5_TAN = CInt(.Item("Inn5_TAN"))
                    gudtMainData.intInn5_KIN = CInt(.Item("Inn5_KIN"))
                    gudtMainData.intInn6_CD = CInt(.Item("Inn6_CD"))
                    gudtMainData.intInn6_NIN = CInt(.Item("Inn6_NIN"))
                    gudtMainData.intInn6_TAN = CInt(.Item("Inn6_TAN"))
                    gudtMainData.intInn6_KIN = CInt(.Item("Inn6_KIN"))
                    gudtMainData.intTui1_CD = CInt(.Item("Tui1_CD"))
                    gudtMainData.intTui1_NIN = CInt(.Item("Tui1_NIN"))
                    gudtMainData.intTui1_TAN = CInt(.Item("Tui1_TAN"))
                    gudtMainData.intTui1_KIN = CInt(.Item("Tui1_KIN"))
                    gudtMainData.intTui2_CD = CInt(.Item("Tui2_CD"))
                    gudtMainData.intTui2_NIN = CInt(.Item("Tui2_NIN"))
                    gudtMainData.intTui2_TAN = CInt(.Item("Tui2_TAN"))
                    gudtMainData.intTui2_KIN = CInt(.Item("Tui2_KIN"))
                    gudtMainData.intTui3_CD = CInt(.Item("Tui3_CD"))
                    gudtMainData.intTui3_NIN = CInt(.Item("Tui3_NIN"))
                    gudtMainData.intTui3_TAN = CInt(.Item("Tui3_TAN"))
                    gudtMainData.intTui3_KIN = CInt(.Item("Tui3_KIN"))
                    gudtMainData.intTui4_CD = CInt(.Item("Tui4_CD"))
                    gudtMainData.intTui4_NIN = CInt(.Item("Tui4_NIN"))
                    gudtMainData.intTui4_TAN = CInt(.Item("Tui4_TAN"))
                    gudtMainData.intTui4_KIN = CInt(.Item("Tui4_KIN"))
                    gudtMainData.intTui5_CD = CInt(.Item("Tui5_CD"))
                    gudtMainData.intTui5_NIN = CInt(.Item("Tui5_NIN"))
                    gudtMainData.intTui5_TAN = CInt(.Item("Tui5_TAN"))
                    gudtMainData.intTui5_KIN = CInt(.Item("Tui5_KIN"))
                    gudtMainData.intTui6_CD = CInt(.Item("Tui6_CD"))
                    gudtMainData.intTui6_NIN = CInt(.Item("Tui6_NIN"))
                    gudtMainData.intTui6_TAN = CInt(.Item("Tui6_TAN"))
                    gudtMainData.intTui6_KIN = CInt(.Item("Tui6_KIN"))
                    gudtMainData.intTa1_CD = CInt(.Item("Ta1_CD"))
                    gudtMainData.intTa1_NIN = CInt(.Item("Ta1_NIN"))
                    gudtMainData.intTa1_TAN = CInt(.Item("Ta1_TAN"))
                    gudtMainData.intTa1_KIN = CInt(.Item("Ta1_KIN"))
                    gudtMainData.intTa2_CD = CInt(.Item("Ta2_CD"))
                    gudtMainData.intTa2_NIN = CInt(.Item("Ta2_NIN"))
                    gudtMainData.intTa2_TAN = CInt(.Item("Ta2_TAN"))
                    gudtMainData.intTa2_KIN = CInt(.Item("Ta2_KIN"))
                    gudtMainData.intTa3_CD = CInt(.Item("Ta3_CD"))
                    gudtMainData.intTa3_NIN = CInt(.Item("Ta3_NIN"))
                    gudtMainData.intTa3_TAN = CInt(.Item("Ta3_TAN"))
                    gudtMainData.intTa3_KIN = CInt(.Item("Ta3_KIN"))
                    gudtMainData.intTa4_CD = CInt(.Item("Ta4_CD"))
                    gudtMainData.intTa4_NIN = CInt(.Item("Ta4_NIN"))
                    gudtMainData.intTa4_TAN = CInt(.Item("Ta4_TAN"))
                    gudtMainData.intTa4_KIN = CInt(.Item("Ta4_KIN"))
                    gudtMainData.intTa5_CD = CInt(.Item("Ta5_CD"))
                    gudtMainData.intTa5_NIN = CInt(.Item("Ta5_NIN"))
                    gudtMainData.intTa5_TAN = CInt(.Item("Ta5_TAN"))
                    gudtMainData.intTa5_KIN = CInt(.Item("Ta5_KIN"))
                    gudtMainData.intTa6_CD = CInt(.Item("Ta6_CD"))
                    gudtMainData.intTa6_NIN = CInt(.Item("Ta6_NIN"))
                    gudtMainData.intTa6_TAN = CInt(.Item("Ta6_TAN"))
                    gudtMainData.intTa6_KIN = CInt(.Item("Ta6_KIN"))
                    gudtMainData.intKai_Gen = CInt(.Item("Kai_Gen"))
                    gudtMainData.intKai_Kopu = CInt(.Item("Kai_Kopu"))
                    ' The two _No columns are converted with CLng into Long fields; the other
                    ' numbers use CInt.
                    gudtMainData.lngKai_Kopu_No = CLng(.Item("Kai_Kopu_No"))
                    gudtMainData.intKai_KopM = CInt(.Item("Kai_KopM"))
                    gudtMainData.lngKai_KopM_No = CLng(.Item("Kai_KopM_No"))
                    gudtMainData.intKai_Urikake = CInt(.Item("Kai_Urikake"))
                    gudtMainData.intKai_Bau = CInt(.Item("Kai_Bau"))
                    gudtMainData.intKai_Gozitu = CInt(.Item("Kai_Gozitu"))
                    gudtMainData.intKai_Gozitu_FR = CInt(.Item("Kai_Gozitu_FR"))
                    ' A NULL text column arrives as the single space that NVL substituted.
                    gudtMainData.strKai_Tekiyou = CStr(.Item("Kai_Tekiyou"))
                    gudtMainData.intTANTO = CInt(.Item("TANTO"))
                    gudtMainData.intTEGAI = CInt(.Item("TEGAI"))
                    gudtMainData.intSYO1_FLG = CInt(.Item("SYO1_FLG"))
                    gudtMainData.intSYO2_FLG = CInt(.Item("SYO2_FLG"))
                    gudtMainData.intSYO3_FLG = CInt(.Item("SYO3_FLG"))
                    gudtMainData.intSYO4_FLG = CInt(.Item("SYO4_FLG"))
                    gudtMainData.intSYO5_FLG = CInt(.Item("SYO5_FLG"))
                    gudtMainData.intSYO6_FLG = CInt(.Item("SYO6_FLG"))
                    gudtMainData.intINN1_FLG = CInt(.Item("INN1_FLG"))
                    gudtMainData.intINN2_FLG = CInt(.Item("INN2_FLG"))
                    gudtMainData.intINN3_FLG = CInt(.Item("INN3_FLG"))
                    gudtMainData.intINN4_FLG = CInt(.Item("INN4_FLG"))
                    gudtMainData.intINN5_FLG = CInt(.Item("INN5_FLG"))
                    gudtMainData.intINN6_FLG = CInt(.Item("INN6_FLG"))
                    gudtMainData.intTUI1_FLG = CInt(.Item("TUI1_FLG"))
                    gudtMainData.intTUI2_FLG = CInt(.Item("TUI2_FLG"))
                    gudtMainData.intTUI3_FLG = CInt(.Item("TUI3_FLG"))
                    gudtMainData.intTUI4_FLG = CInt(.Item("TUI4_FLG"))
                    gudtMainData.intTUI5_FLG = CInt(.Item("TUI5_FLG"))
                    gudtMainData.intTUI6_FLG = CInt(.Item("TUI6_FLG"))
                    gudtMainData.intTA1_FLG = CInt(.Item("TA1_FLG"))
                    gudtMainData.intTA2_FLG = CInt(.Item("TA2_FLG"))
                    gudtMainData.intTA3_FLG = CInt(.Item("TA3_FLG"))
                    gudtMainData.intTA4_FLG = CInt(.Item("TA4_FLG"))
                    gudtMainData.intTA5_FLG = CInt(.Item("TA5_FLG"))
                    gudtMainData.intTA6_FLG = CInt(.Item("TA6_FLG"))
                End If
            End With
        Else
            ' Reached both when no live row matched, where FncSQL_Read_Exec returned 0, and when
            ' the query threw, where it returned -1; the result does not tell the two apart.
            FncYKaikei_Seq_Read_Main = False
        End If

        ''リーダークローズ
        If Not mdrdMate Is Nothing Then mdrdMate.Close()

    End Function
    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 明細読み込み処理
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Private Function FncYKaikei_Seq_Read_Sub() As Boolean

        Dim strSQL As String, intRead As Integer

        FncYKaikei_Seq_Read_Sub = True
        strSQL = ""

        strSQL = " SELECT " & vbCrLf
        strSQL &= "  NVL( Sou_Uri_kin    ,0   ) AS Sou_Uri_kin   "
        strSQL &= " ,NVL( Sou_Uri_Ritu   ,0   ) AS Sou_Uri_Ritu  "
        strSQL &= " ,NVL( Sou_Uri_Tesu   ,0   ) AS Sou_Uri_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Sou_Uri_Gen    ,0   ) AS Sou_Uri_Gen   "
        strSQL &= " ,NVL( Sou_Uri_Stmp   ,0   ) AS Sou_Uri_Stmp  "
        strSQL &= " ,NVL( Sou_Uri_Sou    ,0   ) AS Sou_Uri_Sou   " & vbCrLf
        strSQL &= " ,NVL( Sou_Nin_kin    ,0   ) AS Sou_Nin_kin   "
        strSQL &= " ,NVL( Sou_Nin_Ritu   ,0   ) AS Sou_Nin_Ritu  "
        strSQL &= " ,NVL( Sou_Nin_Tesu   ,0   ) AS Sou_Nin_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Sou_Nin_Gen    ,0   ) AS Sou_Nin_Gen   "
        strSQL &= " ,NVL( Sou_Nin_Stmp   ,0   ) AS Sou_Nin_Stmp  "
        strSQL &= " ,NVL( Sou_Nin_Sou    ,0   ) AS Sou_Nin_Sou   " & vbCrLf
        strSQL &= " ,NVL( Sou_Bus_kin    ,0   ) AS Sou_Bus_kin   "
        strSQL &= " ,NVL( Sou_Bus_Ritu   ,0   ) AS Sou_Bus_Ritu  "
        strSQL &= " ,NVL( Sou_Bus_Tesu   ,0   ) AS Sou_Bus_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Sou_Bus_Gen    ,0   ) AS Sou_Bus_Gen   "
        strSQL &= " ,NVL( Sou_Bus_Stmp   ,0   ) AS Sou_Bus_Stmp  "
        strSQL &= " ,NVL( Sou_Bus_Sou    ,0   ) AS Sou_Bus_Sou   " & vbCrLf
        strSQL &= " ,NVL( Syo_Syo_kin    ,0   ) AS Syo_Syo_kin   "
        strSQL &= " ,NVL( Syo_Syo_Ritu   ,0   ) AS Syo_Syo_Ritu  "
        strSQL &= " ,NVL( Syo_Syo_Tesu   ,0   ) AS Syo_Syo_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Syo_Syo_Gen    ,0   ) AS Syo_Syo_Gen   "
        strSQL &= " ,NVL( Syo_Syo_Stmp   ,0   ) AS Syo_Syo_Stmp  "
        strSQL &= " ,NVL( Syo_Syo_Sou    ,0   ) AS Syo_Syo_Sou   " & vbCrLf
        strSQL &= " ,NVL( Syo_Inn_kin    ,0   ) AS Syo_Inn_kin   "
        strSQL &= " ,NVL( Syo_Inn_Ritu   ,0   ) AS Syo_Inn_Ritu  "
        strSQL &= " ,NVL( Syo_Inn_Tesu   ,0   ) AS Syo_Inn_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Syo_Inn_Gen    ,0   ) AS Syo_Inn_Gen   "
        strSQL &= " ,NVL( Syo_Inn_Stmp   ,0   ) AS Syo_Inn_Stmp  "
        strSQL &= " ,NVL( Syo_Inn_Sou    ,0   ) AS Syo_Inn_Sou   " & vbCrLf
        strSQL &= " ,NVL( Syo_Tui_kin    ,0   ) AS Syo_Tui_kin   "
        strSQL &= " ,NVL( Syo_Tui_Ritu   ,0   ) AS Syo_Tui_Ritu  "
        strSQL &= " ,NVL( Syo_Tui_Tesu   ,0   ) AS Syo_Tui_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Syo_Tui_Gen    ,0   ) AS Syo_Tui_Gen   "
        strSQL &= " ,NVL( Syo_Tui_Stmp   ,0   ) AS Syo_Tui_Stmp  "
        strSQL &= " ,NVL( Syo_Tui_Sou    ,0   ) AS Syo_Tui_Sou   " & vbCrLf
        strSQL &= " ,NVL( Syo_Nin_kin    ,0   ) AS Syo_Nin_kin   "
        strSQL &= " ,NVL( Syo_Nin_Ritu   ,0   ) AS Syo_Nin_Ritu  "
        strSQL &= " ,NVL( Syo_Nin_Tesu   ,0   ) AS Syo_Nin_Tesu  " & vbCrLf
        strSQL &= " ,NVL( Syo_Nin_Gen    ,0   ) AS Syo_Nin_Gen   "
        strSQL &= " ,NVL( Syo_Nin_Stmp   ,0   ) AS Syo_Nin_Stmp  "
        strSQL &= " ,NVL( Syo_Nin_Sou    ,0   ) AS Syo_Nin_Sou   " & vbCrLf
        strSQL &= " ,NVL( TA_Uri1_kin    ,0   ) AS TA_Uri1_kin   "
        strSQL &= " ,NVL( TA_Uri1_Ritu   ,0   ) AS TA_Uri1_Ritu  "
        strSQL &= " ,NVL( TA_Uri1_Tesu   ,0   ) AS TA_Uri1_Tesu  " & vbCrLf
        strSQL &= " ,NVL( TA_Uri1_Gen    ,0   ) AS TA_Uri1_Gen   "
        strSQL &= " ,NVL( TA_Uri1_Stmp   ,0   ) AS TA_Uri1_Stmp  "
        strSQL &= " ,NVL( TA_Uri1_Sou    ,0   ) AS TA_Uri1_Sou   " & vbCrLf
        strSQL &= " ,NVL( TA_Uri2_kin    ,0   ) AS TA_Uri2_kin   "
        strSQL &= " ,NVL( TA_Uri2_Ritu   ,0   ) AS TA_Uri2_Ritu  "
        strSQL &= " ,NVL( TA_Uri2_Tesu   ,0   ) AS TA_Uri2_Tesu  " & vbCrLf
        strSQL &= " ,NVL( TA_Uri2_Gen    ,0   ) AS TA_Uri2_Gen   "
        strSQL &= " ,NVL( TA_Uri2_Stmp   ,0   ) AS TA_Uri2_Stmp  "
        strSQL &= " ,NVL( TA_Uri2_Sou    ,0   ) AS TA_Uri2_Sou   " & vbCrLf
        strSQL &= " ,NVL( TA_Uri3_kin    ,0   ) AS TA_Uri3_kin   "
        strSQL &= " ,NVL( TA_Uri3_Ritu   ,0   ) AS TA_Uri3_Ritu  "
        strSQL &= " ,NVL( TA_Uri3_Tesu   ,0   ) AS TA_Uri3_Tesu  " & vbCrLf
        strSQL &= " ,NVL( TA_Uri3_Gen    ,0   ) AS TA_Uri3_Gen   "
        strSQL &= " ,NVL( TA_Uri3_Stmp   ,0   ) AS TA_Uri3_Stmp  "
        strSQL &= " ,NVL( TA_Uri3_Sou    ,0   ) AS TA_Uri3_Sou   " & vbCrLf
        strSQL &= " ,NVL( Sei_Tesu       ,0   ) AS Sei_Tesu      "
        strSQL &= " ,NVL( Sei_Gen        ,0   ) AS Sei_Gen       "
        strSQL &= " ,NVL( Sei_Stmp       ,0   ) AS Sei_Stmp      " & vbCrLf
        strSQL &= " ,NVL( Sei_Sou        ,0   ) AS Sei_Sou       "
        ' As in the YKaiMain read, Teki11 and Teki12 fall back to a single space and the numbers
        ' fall back to 0.
        strSQL &= " ,NVL( Teki11         ,' ' ) AS Teki11        "
        strSQL &= " ,NVL( TSou_Uri_kin   ,0   ) AS TSou_Uri_kin  " & vbCrLf
        strSQL &= " ,NVL( TSou_Uri_Ritu  ,0   ) AS TSou_Uri_Ritu "
        strSQL &= " ,NVL( TSou_Uri_Tesu  ,0   ) AS TSou_Uri_Tesu "
        strSQL &= " ,NVL( TSou_Uri_Gen   ,0   ) AS TSou_Uri_Gen  " & vbCrLf
        strSQL &= " ,NVL( TSou_Uri_Stmp  ,0   ) AS TSou_Uri_Stmp "
        strSQL &= " ,NVL( TSou_Uri_Sou   ,0   ) AS TSou_Uri_Sou  "
        strSQL &= " ,NVL( TSou_Nin_kin   ,0   ) AS TSou_Nin_kin  " & vbCrLf
        strSQL &= " ,NVL( TSou_Nin_Ritu  ,0   ) AS TSou_Nin_Ritu "
        strSQL &= " ,NVL( TSou_Nin_Tesu  ,0   ) AS TSou_Nin_Tesu "
        strSQL &= " ,NVL( TSou_Nin_Gen   ,0   ) AS TSou_Nin_Gen  " & vbCrLf
        strSQL &= " ,NVL( TSou_Nin_Stmp  ,0   ) AS TSou_Nin_Stmp "
        strSQL &= " ,NVL( TSou_Nin_Sou   ,0   ) AS TSou_Nin_Sou  "
        strSQL &= " ,NVL( Teki12         ,' ' ) AS Teki12        " & vbCrLf
        strSQL &= " FROM YKaiSub "
        strSQL &= " WHERE  KAISYA = " & gintKAISYA & vbCrLf
        strSQL &= "   AND     SEQ = " & glngSEQ
        strSQL &= "   AND  SUBNO = " & gintSUBNO    '履歴番号
        ' Uses the same DELDATE = 0 filter, so the YKaiSub row must also be live for the combined
        ' read to succeed.
        strSQL &= "   AND DELDATE = 0 "

        intRead = FncSQL_Read_Exec(strSQL)

        If intRead = 1 Then
            With mdrdMate
                If .Read = True Then

                    ' As in the YKaiMain read, clearing happens only after a row has been fetched.
                    Call SubClear_Sub()

                    gudtSubData.intSou_Uri_kin = CInt(.Item("Sou_Uri_kin"))
                    gudtSubData.intSou_Uri_Ritu = CInt(.Item("Sou_Uri_Ritu"))
                    gudtSubData.intSou_Uri_Tesu = CInt(.Item("Sou_Uri_Tesu"))
                    gudtSubData.intSou_Uri_Gen = CInt(.Item("Sou_Uri_Gen"))
                    gudtSubData.intSou_Uri_Stmp = CInt(.Item("Sou_Uri_Stmp"))
                    gudtSubData.intSou_Uri_Sou = CInt(.Item("Sou_Uri_Sou"))
                    gudtSubData.intSou_Nin_kin = CInt(.Item("Sou_Nin_kin"))
                    gudtSubData.intSou_Nin_Ritu = CInt(.Item("Sou_Nin_Ritu"))
                    gudtSubData.intSou_Nin_Tesu = CInt(.Item("Sou_Nin_Tesu"))
                    gudtSubData.intSou_Nin_Gen = CInt(.Item("Sou_Nin_Gen"))
                    gudtSubData.intSou_Nin_Stmp = CInt(.Item("Sou_Nin_Stmp"))
                    gudtSubData.intSou_Nin_Sou = CInt(.Item("Sou_Nin_Sou"))
                    gudtSubData.intSou_Bus_kin = CInt(.Item("Sou_Bus_kin"))
                    gudtSubData.intSou_Bus_Ritu = CInt(.Item("Sou_Bus_Ritu"))
                    gudtSubData.intSou_Bus_Tesu = CInt(.Item("Sou_Bus_Tesu"))
                    gudtSubData.intSou_Bus_Gen = CInt(.Item("Sou_Bus_Gen"))
                    gudtSubData.intSou_Bus_Stmp = CInt(.Item("Sou_Bus_Stmp"))
                    gudtSubData.intSou_Bus_Sou = CInt(.Item("Sou_Bus_Sou"))
                    gudtSubData.intSyo_Syo_kin = CInt(.Item("Syo_Syo_kin"))
                    gudtSubData.intSyo_Syo_Ritu = CInt(.Item("Syo_Syo_Ritu"))
                    gudtSubData.intSyo_Syo_Tesu = CInt(.Item("Syo_Syo_Tesu"))
                    gudtSubData.intSyo_Syo_Gen = CInt(.Item("Syo_Syo_Gen"))
                    gudtSubData.intSyo_Syo_Stmp = CInt(.Item("Syo_Syo_Stmp"))
                    gudtSubData.intSyo_Syo_Sou = CInt(.Item("Syo_Syo_Sou"))
                    gudtSubData.intSyo_Inn_kin = CInt(.Item("Syo_Inn_kin"))
                    gudtSubData.intSyo_Inn_Ritu = CInt(.Item("Syo_Inn_Ritu"))
                    gudtSubData.intSyo_Inn_Tesu = CInt(.Item("Syo_Inn_Tesu"))
                    gudtSubData.intSyo_Inn_Gen = CInt(.Item("Syo_Inn_Gen"))
                    gudtSubData.intSyo_Inn_Stmp = CInt(.Item("Syo_Inn_Stmp"))
                    gudtSubData.intSyo_Inn_Sou = CInt(.Item("Syo_Inn_Sou"))
                    gudtSubData.intSyo_Tui_kin = CInt(.Item("Syo_Tui_kin"))
                    gudtSubData.intSyo_Tui_Ritu = CInt(.Item("Syo_Tui_Ritu"))
                    gudtSubData.intSyo_Tui_Tesu = CInt(.Item("Syo_Tui_Tesu"))
                    gudtSubData.intSyo_Tui_Gen = CInt(.Item("Syo_Tui_Gen"))
                    gudtSubData.intSyo_Tui_Stmp = CInt(.Item("Syo_Tui_Stmp"))
                    gudtSubData.intSyo_Tui_Sou = CInt(.Item("Syo_Tui_Sou"))
                    gudtSubData.intSyo_Nin_kin = CInt(.Item("Syo_Nin_kin"))
                    gudtSubData.intSyo_Nin_Ritu = CInt(.Item("Syo_Nin_Ritu"))
                    gudtSubData.intSyo_Nin_Tesu = CInt(.Item("Syo_Nin_Tesu"))
                    gudtSubData.intSyo_Nin_Gen = CInt(.Item("Syo_Nin_Gen"))
                    gudtSubData.intSyo_Nin_Stmp = CInt(.Item("Syo_Nin_Stmp"))
                    gudtSubData.intSyo_Nin_Sou = CInt(.Item("Syo_Nin_Sou"))
                    gudtSubData.intTA_Uri1_kin = CInt(.Item("TA_Uri1_kin"))
                    gudtSubData.intTA_Uri1_Ritu = CInt(.Item("TA_Uri1_Ritu"))
                    gudtSubData.intTA_Uri1_Tesu = CInt(.Item("TA_Uri1_Tesu"))
                    gudtSubData.intTA_Uri1_Gen = CInt(.Item("TA_Uri1_Gen"))
                    gudtSubData.intTA_Uri1_Stmp = CInt(.Item("TA_Uri1_Stmp"))
                    gudtSubData.intTA_Uri1_Sou = CInt(.Item("TA_Uri1_Sou"))
                    gudtSubData.intTA_Uri2_kin = CInt(.Item("TA_Uri2_kin"))
                    gudtSubData.intTA_Uri2_Ritu = CInt(.Item("TA_Uri2_Ritu"))
                    gudtSubData.intTA_Uri2_Tesu = CInt(.Item("TA_Uri2_Tesu"))
                    gudtSubData.intTA_Uri2_Gen = CInt(.Item("TA_Uri2_Gen"))
                    gudtSubData.intTA_Uri2_Stmp = CInt(.Item("TA_Uri2_Stmp"))
                    gudtSubData.intTA_Uri2_Sou = CInt(.Item("TA_Uri2_Sou"))
                    gudtSubData.intTA_Uri3_kin = CInt(.Item("TA_Uri3_kin"))
                    gudtSubData.intTA_Uri3_Ritu = CInt(.Item("TA_Uri3_Ritu"))
                    gudtSubData.intTA_Uri3_Tesu = CInt(.Item("TA_Uri3_Tesu"))
                    gudtSubData.intTA_Uri3_Gen = CInt(.Item("TA_Uri3_Gen"))
                    gudtSubData.intTA_Uri3_Stmp = CInt(.Item("TA_Uri3_Stmp"))
                    gudtSubData.intTA_Uri3_Sou = CInt(.Item("TA_Uri3_Sou"))
                    gudtSubData.intSei_Tesu = CInt(.Item("Sei_Tesu"))
                    gudtSubData.intSei_Gen = CInt(.Item("Sei_Gen"))
                    gudtSubData.intSei_Stmp = CInt(.Item("Sei_Stmp"))
                    gudtSubData.intSei_Sou = CInt(.Item("Sei_Sou"))
                    ' A NULL Teki11 comes back as one space; Teki12 below behaves the same way.
                    gudtSubData.strTeki11 = CStr(.Item("Teki11"))
                    gudtSubData.intTSou_Uri_kin = CInt(.Item("TSou_Uri_kin"))
                    gudtSubData.intTSou_Uri_Ritu = CInt(.Item("TSou_Uri_Ritu"))
                    gudtSubData.intTSou_Uri_Tesu = CInt(.Item("TSou_Uri_Tesu"))
                    gudtSubData.intTSou_Uri_Gen = CInt(.Item("TSou_Uri_Gen"))
                    gudtSubData.intTSou_Uri_Stmp = CInt(.Item("TSou_Uri_Stmp"))
                    gudtSubData.intTSou_Uri_Sou = CInt(.Item("TSou_Uri_Sou"))
                    gudtSubData.intTSou_Nin_kin = CInt(.Item("TSou_Nin_kin"))
                    gudtSubData.intTSou_Nin_Ritu = CInt(.Item("TSou_Nin_Ritu"))
                    gudtSubData.intTSou_Nin_Tesu = CInt(.Item("TSou_Nin_Tesu"))
                    gudtSubData.intTSou_Nin_Gen = CInt(.Item("TSou_Nin_Gen"))
                    gudtSubData.intTSou_Nin_Stmp = CInt(.Item("TSou_Nin_Stmp"))
                    gudtSubData.intTSou_Nin_Sou = CInt(.Item("TSou_Nin_Sou"))
                    gudtSubData.strTeki12 = CStr(.Item("Teki12"))

                End If
            End With
        Else
            ' Covers both cases: no live row found and a query that failed.
            FncYKaikei_Seq_Read_Sub = False
        End If

        ''リーダークローズ
        If Not mdrdMate Is Nothing Then mdrdMate.Close()

    End Function


    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 新規予約メイン＆サブ変更登録処理
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Update_Syori() As Boolean

        ' Rewrites the stored revision gintSUBNO of the SEQ with the current gintTENPO,
        ' gudtMainData and gudtSubData in one transaction, YKaiMain first.
        FncYKaikei_Seq_Update_Syori = True

        ' トランザクションオブジェクトの生成 
        mtrnOracle = mcnnMate.BeginTransaction

        ' A statement that matches no row is not an error: the count ExecuteNonQuery returns is
        ' not checked. An unknown SUBNO therefore still commits, returns True and writes the log.
        If FncSQL_Write_Exec_No(FncYKaikei_Seq_Update_Main()) = True Then

            ' Runs only after the YKaiMain update has succeeded. If it throws,
            ' FncSQL_Write_Exec_No rolls back the YKaiMain update as well.
            If FncSQL_Write_Exec_No(FncYKaikei_Seq_Update_Sub()) = True Then

                'コミット
                mtrnOracle.Commit()

                ' Written only after the commit returns.
                Call SubSubNo_Update_Log_Write()
            Else
                FncYKaikei_Seq_Update_Syori = False
            End If
        Else
            FncYKaikei_Seq_Update_Syori = False
        End If

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ＆明細メインテーブルの登録更新
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Update_Main() As String
        ' Builds an UPDATE that overwrites every data column of one YKaiMain row. A field that was
        ' not loaded or set beforehand writes whatever the structure holds, for example 0 after
        ' SubClear_Main.
        FncYKaikei_Seq_Update_Main = ""

        FncYKaikei_Seq_Update_Main &= " UPDATE YKaiMain SET " & vbCrLf
        ' HENDATE, KOSDATE and KOSTIME are set from Now. SETDATE and DELDATE are not part of the
        ' statement, so a soft-deleted row stays soft-deleted.
        FncYKaikei_Seq_Update_Main &= "  HENDATE = " & Format(Now, "yyyyMMdd")
        FncYKaikei_Seq_Update_Main &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        FncYKaikei_Seq_Update_Main &= " ,KOSTIME = " & Format(Now, "HHmmss")
        FncYKaikei_Seq_Update_Main &= " ,TENPO  = " & gintTENPO
        FncYKaikei_Seq_Update_Main &= " ,Syo1_CD      = " & gudtMainData.intSyo1_CD
        FncYKaikei_Seq_Update_Main &= " ,Syo1_NIN     = " & gudtMainData.intSyo1_NIN
        FncYKaikei_Seq_Update_Main &= " ,Syo1_TAN     = " & gudtMainData.intSyo1_TAN
        FncYKaikei_Seq_Update_Main &= " ,Syo1_KIN     = " & gudtMainData.intSyo1_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Syo2_CD      = " & gudtMainData.intSyo2_CD
        FncYKaikei_Seq_Update_Main &= " ,Syo2_NIN     = " & gudtMainData.intSyo2_NIN
        FncYKaikei_Seq_Update_Main &= " ,Syo2_TAN     = " & gudtMainData.intSyo2_TAN
        FncYKaikei_Seq_Update_Main &= " ,Syo2_KIN     = " & gudtMainData.intSyo2_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Syo3_CD      = " & gudtMainData.intSyo3_CD
        FncYKaikei_Seq_Update_Main &= " ,Syo3_NIN     = " & gudtMainData.intSyo3_NIN
        FncYKaikei_Seq_Update_Main &= " ,Syo3_TAN     = " & gudtMainData.intSyo3_TAN
        FncYKaikei_Seq_Update_Main &= " ,Syo3_KIN     = " & gudtMainData.intSyo3_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Syo4_CD      = " & gudtMainData.intSyo4_CD
        FncYKaikei_Seq_Update_Main &= " ,Syo4_NIN     = " & gudtMainData.intSyo4_NIN
        FncYKaikei_Seq_Update_Main &= " ,Syo4_TAN     = " & gudtMainData.intSyo4_TAN
        FncYKaikei_Seq_Update_Main &= " ,Syo4_KIN     = " & gudtMainData.intSyo4_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Syo5_CD      = " & gudtMainData.intSyo5_CD
        FncYKaikei_Seq_Update_Main &= " ,Syo5_NIN     = " & gudtMainData.intSyo5_NIN
        FncYKaikei_Seq_Update_Main &= " ,Syo5_TAN     = " & gudtMainData.intSyo5_TAN
        FncYKaikei_Seq_Update_Main &= " ,Syo5_KIN     = " & gudtMainData.intSyo5_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Syo6_CD      = " & gudtMainData.intSyo6_CD
        FncYKaikei_Seq_Update_Main &= " ,Syo6_NIN     = " & gudtMainData.intSyo6_NIN
        FncYKaikei_Seq_Update_Main &= " ,Syo6_TAN     = " & gudtMainData.intSyo6_TAN
        FncYKaikei_Seq_Update_Main &= " ,Syo6_KIN     = " & gudtMainData.intSyo6_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Inn1_CD      = " & gudtMainData.intInn1_CD
        FncYKaikei_Seq_Update_Main &= " ,Inn1_NIN     = " & gudtMainData.intInn1_NIN
        FncYKaikei_Seq_Update_Main &= " ,Inn1_TAN     = " & gudtMainData.intInn1_TAN
        FncYKaikei_Seq_Update_Main &= " ,Inn1_KIN     = " & gudtMainData.intInn1_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Inn2_CD      = " & gudtMainData.intInn2_CD
        FncYKaikei_Seq_Update_Main &= " ,Inn2_NIN     = " & gudtMainData.intInn2_NIN
        FncYKaikei_Seq_Update_Main &= " ,Inn2_TAN     = " & gudtMainData.intInn2_TAN
        FncYKaikei_Seq_Update_Main &= " ,Inn2_KIN     = " & gudtMainData.intInn2_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Inn3_CD      = " & gudtMainData.intInn3_CD
        FncYKaikei_Seq_Update_Main &= " ,Inn3_NIN     = " & gudtMainData.intInn3_NIN
        FncYKaikei_Seq_Update_Main &= " ,Inn3_TAN     = " & gudtMainData.intInn3_TAN
        FncYKaikei_Seq_Update_Main &= " ,Inn3_KIN     = " & gudtMainData.intInn3_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Inn4_CD      = " & gudtMainData.intInn4_CD
        FncYKaikei_Seq_Update_Main &= " ,Inn4_NIN     = " & gudtMainData.intInn4_NIN
        FncYKaikei_Seq_Update_Main &= " ,Inn4_TAN     = " & gudtMainData.intInn4_TAN
        FncYKaikei_Seq_Update_Main &= " ,Inn4_KIN     = " & gudtMainData.intInn4_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Inn5_CD      = " & gudtMainData.intInn5_CD
        FncYKaikei_Seq_Update_Main &= " ,Inn5_NIN     = " & gudtMainData.intInn5_NIN
        FncYKaikei_Seq_Update_Main &= " ,Inn5_TAN     = " & gudtMainData.intInn5_TAN
        FncYKaikei_Seq_Update_Main &= " ,Inn5_KIN     = " & gudtMainData.intInn5_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Inn6_CD      = " & gudtMainData.intInn6_CD
        FncYKaikei_Seq_Update_Main &= " ,Inn6_NIN     = " & gudtMainData.intInn6_NIN
        FncYKaikei_Seq_Update_Main &= " ,Inn6_TAN     = " & gudtMainData.intInn6_TAN
        FncYKaikei_Seq_Update_Main &= " ,Inn6_KIN     = " & gudtMainData.intInn6_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Tui1_CD      = " & gudtMainData.intTui1_CD
        FncYKaikei_Seq_Update_Main &= " ,Tui1_NIN     = " & gudtMainData.intTui1_NIN
        FncYKaikei_Seq_Update_Main &= " ,Tui1_TAN     = " & gudtMainData.intTui1_TAN
        FncYKaikei_Seq_Update_Main &= " ,Tui1_KIN     = " & gudtMainData.intTui1_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Tui2_CD      = " & gudtMainData.intTui2_CD
        FncYKaikei_Seq_Update_Main &= " ,Tui2_NIN     = " & gudtMainData.intTui2_NIN
        FncYKaikei_Seq_Update_Main &= " ,Tui2_TAN     = " & gudtMainData.intTui2_TAN
        FncYKaikei_Seq_Update_Main &= " ,Tui2_KIN     = " & gudtMainData.intTui2_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Tui3_CD      = " & gudtMainData.intTui3_CD
        FncYKaikei_Seq_Update_Main &= " ,Tui3_NIN     = " & gudtMainData.intTui3_NIN
        FncYKaikei_Seq_Update_Main &= " ,Tui3_TAN     = " & gudtMainData.intTui3_TAN
        FncYKaikei_Seq_Update_Main &= " ,Tui3_KIN     = " & gudtMainData.intTui3_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Tui4_CD      = " & gudtMainData.intTui4_CD
        FncYKaikei_Seq_Update_Main &= " ,Tui4_NIN     = " & gudtMainData.intTui4_NIN
        FncYKaikei_Seq_Update_Main &= " ,Tui4_TAN     = " & gudtMainData.intTui4_TAN
        FncYKaikei_Seq_Update_Main &= " ,Tui4_KIN     = " & gudtMainData.intTui4_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Tui5_CD      = " & gudtMainData.intTui5_CD
        FncYKaikei_Seq_Update_Main &= " ,Tui5_NIN     = " & gudtMainData.intTui5_NIN
        FncYKaikei_Seq_Update_Main &= " ,Tui5_TAN     = " & gudtMainData.intTui5_TAN
        FncYKaikei_Seq_Update_Main &= " ,Tui5_KIN     = " & gudtMainData.intTui5_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Tui6_CD      = " & gudtMainData.intTui6_CD
        FncYKaikei_Seq_Update_Main &= " ,Tui6_NIN     = " & gudtMainData.intTui6_NIN
        FncYKaikei_Seq_Update_Main &= " ,Tui6_TAN     = " & gudtMainData.intTui6_TAN
        FncYKaikei_Seq_Update_Main &= " ,Tui6_KIN     = " & gudtMainData.intTui6_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Ta1_CD       = " & gudtMainData.intTa1_CD
        FncYKaikei_Seq_Update_Main &= " ,Ta1_NIN      = " & gudtMainData.intTa1_NIN
        FncYKaikei_Seq_Update_Main &= " ,Ta1_TAN      = " & gudtMainData.intTa1_TAN
        FncYKaikei_Seq_Update_Main &= " ,Ta1_KIN      = " & gudtMainData.intTa1_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Ta2_CD       = " & gudtMainData.intTa2_CD
        FncYKaikei_Seq_Update_Main &= " ,Ta2_NIN      = " & gudtMainData.intTa2_NIN
        FncYKaikei_Seq_Update_Main &= " ,Ta2_TAN      = " & gudtMainData.intTa2_TAN
        FncYKaikei_Seq_Update_Main &= " ,Ta2_KIN      = " & gudtMainData.intTa2_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Ta3_CD       = " & gudtMainData.intTa3_CD
        FncYKaikei_Seq_Update_Main &= " ,Ta3_NIN      = " & gudtMainData.intTa3_NIN
        FncYKaikei_Seq_Update_Main &= " ,Ta3_TAN      = " & gudtMainData.intTa3_TAN
        FncYKaikei_Seq_Update_Main &= " ,Ta3_KIN      = " & gudtMainData.intTa3_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Ta4_CD       = " & gudtMainData.intTa4_CD
        FncYKaikei_Seq_Update_Main &= " ,Ta4_NIN      = " & gudtMainData.intTa4_NIN
        FncYKaikei_Seq_Update_Main &= " ,Ta4_TAN      = " & gudtMainData.intTa4_TAN
        FncYKaikei_Seq_Update_Main &= " ,Ta4_KIN      = " & gudtMainData.intTa4_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Ta5_CD       = " & gudtMainData.intTa5_CD
        FncYKaikei_Seq_Update_Main &= " ,Ta5_NIN      = " & gudtMainData.intTa5_NIN
        FncYKaikei_Seq_Update_Main &= " ,Ta5_TAN      = " & gudtMainData.intTa5_TAN
        FncYKaikei_Seq_Update_Main &= " ,Ta5_KIN      = " & gudtMainData.intTa5_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Ta6_CD       = " & gudtMainData.intTa6_CD
        FncYKaikei_Seq_Update_Main &= " ,Ta6_NIN      = " & gudtMainData.intTa6_NIN
        FncYKaikei_Seq_Update_Main &= " ,Ta6_TAN      = " & gudtMainData.intTa6_TAN
        FncYKaikei_Seq_Update_Main &= " ,Ta6_KIN      = " & gudtMainData.intTa6_KIN & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Kai_Gen      = " & gudtMainData.intKai_Gen
        FncYKaikei_Seq_Update_Main &= " ,Kai_Kopu     = " & gudtMainData.intKai_Kopu
        FncYKaikei_Seq_Update_Main &= " ,Kai_Kopu_No  = " & gudtMainData.lngKai_Kopu_No
        FncYKaikei_Seq_Update_Main &= " ,Kai_KopM    = " & gudtMainData.intKai_KopM
        FncYKaikei_Seq_Update_Main &= " ,Kai_KopM_No = " & gudtMainData.lngKai_KopM_No
        FncYKaikei_Seq_Update_Main &= " ,Kai_Urikake  = " & gudtMainData.intKai_Urikake & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Kai_Bau      = " & gudtMainData.intKai_Bau
        FncYKaikei_Seq_Update_Main &= " ,Kai_Gozitu    = " & gudtMainData.intKai_Gozitu & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,Kai_Gozitu_FR = " & gudtMainData.intKai_Gozitu_FR & vbCrLf
        ' Single quotes in the text are doubled, as in the INSERT.
        FncYKaikei_Seq_Update_Main &= " ,Kai_Tekiyou  = '" & Replace(gudtMainData.strKai_Tekiyou, "'", "''") & "'" & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,TANTO          = " & gudtMainData.intTANTO
        FncYKaikei_Seq_Update_Main &= " ,TEGAI           = " & gudtMainData.intTEGAI
        FncYKaikei_Seq_Update_Main &= " ,SYO1_FLG     = " & gudtMainData.intSYO1_FLG
        FncYKaikei_Seq_Update_Main &= " ,SYO2_FLG     = " & gudtMainData.intSYO2_FLG
        FncYKaikei_Seq_Update_Main &= " ,SYO3_FLG     = " & gudtMainData.intSYO3_FLG
        FncYKaikei_Seq_Update_Main &= " ,SYO4_FLG     = " & gudtMainData.intSYO4_FLG
        FncYKaikei_Seq_Update_Main &= " ,SYO5_FLG     = " & gudtMainData.intSYO5_FLG
        FncYKaikei_Seq_Update_Main &= " ,SYO6_FLG     = " & gudtMainData.intSYO6_FLG & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,INN1_FLG     = " & gudtMainData.intINN1_FLG
        FncYKaikei_Seq_Update_Main &= " ,INN2_FLG     = " & gudtMainData.intINN2_FLG
        FncYKaikei_Seq_Update_Main &= " ,INN3_FLG     = " & gudtMainData.intINN3_FLG
        FncYKaikei_Seq_Update_Main &= " ,INN4_FLG     = " & gudtMainData.intINN4_FLG
        FncYKaikei_Seq_Update_Main &= " ,INN5_FLG     = " & gudtMainData.intINN5_FLG
        FncYKaikei_Seq_Update_Main &= " ,INN6_FLG     = " & gudtMainData.intINN6_FLG & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,TUI1_FLG     = " & gudtMainData.intTUI1_FLG
        FncYKaikei_Seq_Update_Main &= " ,TUI2_FLG     = " & gudtMainData.intTUI2_FLG
        FncYKaikei_Seq_Update_Main &= " ,TUI3_FLG     = " & gudtMainData.intTUI3_FLG
        FncYKaikei_Seq_Update_Main &= " ,TUI4_FLG     = " & gudtMainData.intTUI4_FLG
        FncYKaikei_Seq_Update_Main &= " ,TUI5_FLG     = " & gudtMainData.intTUI5_FLG
        FncYKaikei_Seq_Update_Main &= " ,TUI6_FLG     = " & gudtMainData.intTUI6_FLG & vbCrLf
        FncYKaikei_Seq_Update_Main &= " ,TA1_FLG     = " & gudtMainData.intTA1_FLG
        FncYKaikei_Seq_Update_Main &= " ,TA2_FLG     = " & gudtMainData.intTA2_FLG
        FncYKaikei_Seq_Update_Main &= " ,TA3_FLG     = " & gudtMainData.intTA3_FLG
        FncYKaikei_Seq_Update_Main &= " ,TA4_FLG     = " & gudtMainData.intTA4_FLG
        FncYKaikei_Seq_Update_Main &= " ,TA5_FLG     = " & gudtMainData.intTA5_FLG
        FncYKaikei_Seq_Update_Main &= " ,TA6_FLG     = " & gudtMainData.intTA6_FLG & vbCrLf
        ' TNMTNO and the trimmed PGMID are overwritten on every update.
        FncYKaikei_Seq_Update_Main &= " ,TNMTNO = " & gintTNMTNO
        FncYKaikei_Seq_Update_Main &= " ,PGMID  = '" & Replace(gstrPGMID.Trim, "'", "''") & "'" & vbCrLf

        ' Keyed by KAISYA, SEQ and SUBNO without a DELDATE condition, so the statement also
        ' rewrites a soft-deleted revision.
        FncYKaikei_Seq_Update_Main &= "  WHERE "
        FncYKaikei_Seq_Update_Main &= "  KAISYA    = " & gintKAISYA
        FncYKaikei_Seq_Update_Main &= "  AND SEQ   = " & glngSEQ
        FncYKaikei_Seq_Update_Main &= "  AND SUBNO   = " & gintSUBNO & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ＆明細サブテーブルの登録更新
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncYKaikei_Seq_Update_Sub() As String
        ' Overwrites every data column of the matching YkaiSub row from gudtSubData. TENPO is not
        ' in this statement, so a changed gintTENPO reaches only YKaiMain.
        FncYKaikei_Seq_Update_Sub = ""

        FncYKaikei_Seq_Update_Sub &= " UPDATE YKaiSub SET " & vbCrLf
        ' Sets the same bookkeeping columns as the YKaiMain update and again leaves SETDATE and
        ' DELDATE unchanged.
        FncYKaikei_Seq_Update_Sub &= "  HENDATE = " & Format(Now, "yyyyMMdd")
        FncYKaikei_Seq_Update_Sub &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        FncYKaikei_Seq_Update_Sub &= " ,KOSTIME = " & Format(Now, "HHmmss") & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Uri_kin  = " & gudtSubData.intSou_Uri_kin
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Uri_Ritu  = " & gudtSubData.intSou_Uri_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Uri_Tesu  = " & gudtSubData.intSou_Uri_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Uri_Gen  = " & gudtSubData.intSou_Uri_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Uri_Stmp  = " & gudtSubData.intSou_Uri_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Uri_Sou  = " & gudtSubData.intSou_Uri_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Nin_kin  = " & gudtSubData.intSou_Nin_kin
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Nin_Ritu  = " & gudtSubData.intSou_Nin_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Nin_Tesu  = " & gudtSubData.intSou_Nin_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Nin_Gen  = " & gudtSubData.intSou_Nin_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Nin_Stmp  = " & gudtSubData.intSou_Nin_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Nin_Sou  = " & gudtSubData.intSou_Nin_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Bus_kin  = " & gudtSubData.intSou_Bus_kin
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Bus_Ritu  = " & gudtSubData.intSou_Bus_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Bus_Tesu  = " & gudtSubData.intSou_Bus_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Bus_Gen  = " & gudtSubData.intSou_Bus_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Bus_Stmp  = " & gudtSubData.intSou_Bus_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Sou_Bus_Sou  = " & gudtSubData.intSou_Bus_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Syo_kin  = " & gudtSubData.intSyo_Syo_kin
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Syo_Ritu  = " & gudtSubData.intSyo_Syo_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Syo_Tesu  = " & gudtSubData.intSyo_Syo_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Syo_Gen  = " & gudtSubData.intSyo_Syo_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Syo_Stmp  = " & gudtSubData.intSyo_Syo_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Syo_Sou  = " & gudtSubData.intSyo_Syo_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Inn_kin  = " & gudtSubData.intSyo_Inn_kin
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Inn_Ritu  = " & gudtSubData.intSyo_Inn_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Inn_Tesu  = " & gudtSubData.intSyo_Inn_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Inn_Gen  = " & gudtSubData.intSyo_Inn_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Inn_Stmp  = " & gudtSubData.intSyo_Inn_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Inn_Sou  = " & gudtSubData.intSyo_Inn_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Tui_kin  = " & gudtSubData.intSyo_Tui_kin
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Tui_Ritu  = " & gudtSubData.intSyo_Tui_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Tui_Tesu  = " & gudtSubData.intSyo_Tui_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Tui_Gen  = " & gudtSubData.intSyo_Tui_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Tui_Stmp  = " & gudtSubData.intSyo_Tui_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Tui_Sou  = " & gudtSubData.intSyo_Tui_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Nin_kin  = " & gudtSubData.intSyo_Nin_kin
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Nin_Ritu  = " & gudtSubData.intSyo_Nin_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Nin_Tesu  = " & gudtSubData.intSyo_Nin_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Nin_Gen  = " & gudtSubData.intSyo_Nin_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Nin_Stmp  = " & gudtSubData.intSyo_Nin_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Syo_Nin_Sou  = " & gudtSubData.intSyo_Nin_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri1_kin  = " & gudtSubData.intTA_Uri1_kin
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri1_Ritu  = " & gudtSubData.intTA_Uri1_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri1_Tesu  = " & gudtSubData.intTA_Uri1_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri1_Gen  = " & gudtSubData.intTA_Uri1_Gen
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri1_Stmp  = " & gudtSubData.intTA_Uri1_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri1_Sou  = " & gudtSubData.intTA_Uri1_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri2_kin  = " & gudtSubData.intTA_Uri2_kin
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri2_Ritu  = " & gudtSubData.intTA_Uri2_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri2_Tesu  = " & gudtSubData.intTA_Uri2_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri2_Gen  = " & gudtSubData.intTA_Uri2_Gen
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri2_Stmp  = " & gudtSubData.intTA_Uri2_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri2_Sou  = " & gudtSubData.intTA_Uri2_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri3_kin  = " & gudtSubData.intTA_Uri3_kin
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri3_Ritu  = " & gudtSubData.intTA_Uri3_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri3_Tesu  = " & gudtSubData.intTA_Uri3_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri3_Gen  = " & gudtSubData.intTA_Uri3_Gen
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri3_Stmp  = " & gudtSubData.intTA_Uri3_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,TA_Uri3_Sou  = " & gudtSubData.intTA_Uri3_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Sei_Tesu  = " & gudtSubData.intSei_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,Sei_Gen  = " & gudtSubData.intSei_Gen
        FncYKaikei_Seq_Update_Sub &= " ,Sei_Stmp  = " & gudtSubData.intSei_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,Sei_Sou  = " & gudtSubData.intSei_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Teki11   = '" & Replace(gudtSubData.strTeki11, "'", "''") & "'"
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Uri_kin  = " & gudtSubData.intTSou_Uri_kin
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Uri_Ritu  = " & gudtSubData.intTSou_Uri_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Uri_Tesu  = " & gudtSubData.intTSou_Uri_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Uri_Gen  = " & gudtSubData.intTSou_Uri_Gen
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Uri_Stmp  = " & gudtSubData.intTSou_Uri_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Uri_Sou  = " & gudtSubData.intTSou_Uri_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Nin_kin  = " & gudtSubData.intTSou_Nin_kin
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Nin_Ritu  = " & gudtSubData.intTSou_Nin_Ritu
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Nin_Tesu  = " & gudtSubData.intTSou_Nin_Tesu
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Nin_Gen  = " & gudtSubData.intTSou_Nin_Gen
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Nin_Stmp  = " & gudtSubData.intTSou_Nin_Stmp
        FncYKaikei_Seq_Update_Sub &= " ,TSou_Nin_Sou  = " & gudtSubData.intTSou_Nin_Sou & vbCrLf
        FncYKaikei_Seq_Update_Sub &= " ,Teki12  = '" & Replace(gudtSubData.strTeki12, "'", "''") & "'"
        FncYKaikei_Seq_Update_Sub &= " ,TNMTNO = " & gintTNMTNO
        FncYKaikei_Seq_Update_Sub &= " ,PGMID  = '" & Replace(gstrPGMID.Trim, "'", "''") & "'" & vbCrLf
        FncYKaikei_Seq_Update_Sub &= "  WHERE "
        FncYKaikei_Seq_Update_Sub &= "  KAISYA    = " & gintKAISYA
        FncYKaikei_Seq_Update_Sub &= "  AND SEQ   = " & glngSEQ & vbCrLf
        FncYKaikei_Seq_Update_Sub &= "  AND SUBNO   = " & gintSUBNO & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 新規予約変更出力処理
    ' 機能説明  :
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub SubSubNo_Update_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約会計: " & Format(glngSEQ, "0") & ",会計履歴: " & Format(gintSUBNO, "0") & ",変更登録しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub


    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 新規予約メイン＆サブサブ番号取り消しデータに削除日を立てる
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSubNo_DelDate_Syori() As Boolean

        ' Soft-deletes only revision gintSUBNO of the SEQ in both tables in one transaction. The
        ' other revisions keep their numbers and their DELDATE.
        FncSubNo_DelDate_Syori = True

        ' A new transaction is begun here and shared by both stamping statements.
        mtrnOracle = mcnnMate.BeginTransaction

        If FncSQL_Write_Exec_No(FncSubNoMainDelDate_SQL()) = True Then

            If FncSQL_Write_Exec_No(FncSubNoSubDelDate_SQL()) = True Then

                'コミット
                mtrnOracle.Commit()

                ' Written only after the commit. The log line carries a date freshly formatted
                ' from Now.
                Call SubSubNoDelDate_Log_Write()
            Else
                FncSubNo_DelDate_Syori = False
            End If

        Else
            FncSubNo_DelDate_Syori = False
        End If

    End Function
    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　メイン削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSubNoMainDelDate_SQL() As String

        ' Sets the same stamp as FncSeqMainDelDate_SQL, limited to one revision by the SUBNO
        ' condition.
        FncSubNoMainDelDate_SQL = ""

        FncSubNoMainDelDate_SQL &= " UPDATE YKaiMain SET " & vbCrLf
        FncSubNoMainDelDate_SQL &= "  DELDATE = " & Format(Now, "yyyyMMdd")
        FncSubNoMainDelDate_SQL &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        FncSubNoMainDelDate_SQL &= " ,KOSTIME = " & Format(Now, "HHmmss") & vbCrLf
        FncSubNoMainDelDate_SQL &= " WHERE "
        FncSubNoMainDelDate_SQL &= "  KAISYA = " & gintKAISYA
        FncSubNoMainDelDate_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf
        ' With gintSUBNO = 2 and revisions 1 to 3, only revision 2 is hidden from the reads; the
        ' maximum-SUBNO query still returns 3 because it ignores DELDATE.
        FncSubNoMainDelDate_SQL &= "  AND SUBNO   = " & gintSUBNO & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　サブ削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSubNoSubDelDate_SQL() As String

        ' Puts the matching stamp on the YkaiSub row of the same revision, so the combined read
        ' rejects the pair from either side.
        FncSubNoSubDelDate_SQL = ""

        FncSubNoSubDelDate_SQL &= " UPDATE YKaiSub  SET " & vbCrLf
        FncSubNoSubDelDate_SQL &= "  DELDATE = " & Format(Now, "yyyyMMdd")
        FncSubNoSubDelDate_SQL &= " ,KOSDATE = " & Format(Now, "yyyyMMdd")
        FncSubNoSubDelDate_SQL &= " ,KOSTIME = " & Format(Now, "HHmmss") & vbCrLf
        FncSubNoSubDelDate_SQL &= " WHERE "
        FncSubNoSubDelDate_SQL &= "  KAISYA = " & gintKAISYA
        FncSubNoSubDelDate_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf
        FncSubNoSubDelDate_SQL &= "  AND SUBNO   = " & gintSUBNO & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　削除ログ
    '
    ' 機能説明  :
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub SubSubNoDelDate_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約会計: " & Format(glngSEQ, "0") & ",会計履歴: " & Format(gintSUBNO, "0") & ",削除(DELATE = " & Format(Now, "yyyyMMdd") & ")しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　メイン＆サブ削除処理
    '
    ' 機能説明  :
    '
    ' 返り値    : True  --- 正常終了
    '             False --- 異常終了
    '------------------------------------------------------------------------------------
    Public Function FncSubNo_Delete_Syori() As Boolean

        ' Physically deletes revision gintSUBNO from both tables and leaves a gap, because nothing
        ' renumbers the remaining rows. With revisions 1, 2 and 3 and revision 2 deleted, a later
        ' Fun1TR_MoveInsert_syori reads a maximum of 3, moves 3 to 4, matches nothing for 2, moves
        ' 1 to 2 and inserts 1, giving 1, 2 and 4.
        FncSubNo_Delete_Syori = True

        mtrnOracle = mcnnMate.BeginTransaction

        ' YKaiMain goes first, and YkaiSub follows only if the first DELETE did not throw. A SUBNO
        ' that matches no row is not treated as a failure.
        If FncSQL_Write_Exec_No(FncSubNoMainDelete_SQL()) = True Then

            If FncSQL_Write_Exec_No(FncSubNoSubDelete_SQL()) = True Then

                'コミット
                mtrnOracle.Commit()

                Call SubSubNoDelete_Log_Write()
            Else
                FncSubNo_Delete_Syori = False
            End If

        Else
            FncSubNo_Delete_Syori = False
        End If

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　メイン削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSubNoMainDelete_SQL() As String

        ' Removes only the YKaiMain row of revision gintSUBNO, whether that row is live or
        ' soft-deleted.
        FncSubNoMainDelete_SQL = ""

        FncSubNoMainDelete_SQL &= " DELETE FROM YKaiMain " & vbCrLf
        FncSubNoMainDelete_SQL &= " WHERE "
        FncSubNoMainDelete_SQL &= "  KAISYA = " & gintKAISYA
        FncSubNoMainDelete_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf
        FncSubNoMainDelete_SQL &= "  AND SUBNO   = " & gintSUBNO & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　サブ削除SQL
    '
    ' 機能説明  :
    '
    ' 返り値    : 文字列
    '------------------------------------------------------------------------------------
    Public Function FncSubNoSubDelete_SQL() As String

        ' Matching DELETE for the YkaiSub row of the same revision.
        FncSubNoSubDelete_SQL = ""

        FncSubNoSubDelete_SQL &= " DELETE FROM YKaiSub " & vbCrLf
        FncSubNoSubDelete_SQL &= " WHERE "
        FncSubNoSubDelete_SQL &= "  KAISYA = " & gintKAISYA
        FncSubNoSubDelete_SQL &= "  AND SEQ = " & glngSEQ & vbCrLf
        FncSubNoSubDelete_SQL &= "  AND SUBNO   = " & gintSUBNO & vbCrLf

    End Function

    '------------------------------------------------------------------------------------
    ' 機能      : ヘッダ&明細 メンテナンス履歴　削除ログ
    '
    ' 機能説明  :
    '
    ' 返り値    : なし
    '------------------------------------------------------------------------------------
    Public Sub SubSubNoDelete_Log_Write()

        ' ログ出力
        mobjcommDB.psbログ出力(C_PGMID & ",予約会計: " & Format(glngSEQ, "0") & ",会計履歴: " & Format(gintSUBNO, "0") & ",削除しました。" & ",端末番号: " & Format(gintTNMTNO, "0"))

    End Sub

    ''' <summary>
    ''' Value type for one YKaiMain row's data columns other than the keys, TENPO and the
    ''' bookkeeping columns. It holds four repeating groups of six entries, each entry a CD, NIN,
    ''' TAN and KIN value, followed by the Kai_ fields, TANTO, TEGAI and one flag per group entry.
    ''' The field order follows the column order used by the INSERT builder.
    ''' </summary>
    Public Structure DataM
        Public intSyo1_CD As Integer
        Public intSyo1_NIN As Integer
        Public intSyo1_TAN As Integer
        Public intSyo1_KIN As Integer
        Public intSyo2_CD As Integer
        Public intSyo2_NIN As Integer
        Public intSyo2_TAN As Integer
        Public intSyo2_KIN As Integer
        Public intSyo3_CD As Integer
        Public intSyo3_NIN As Integer
        Public intSyo3_TAN As Integer
        Public intSyo3_KIN As Integer
        Public intSyo4_CD As Integer
        Public intSyo4_NIN As Integer
        Public intSyo4_TAN As Integer
        Public intSyo4_KIN As Integer
        Public intSyo5_CD As Integer
        Public intSyo5_NIN As Integer
        Public intSyo5_TAN As Integer
        Public intSyo5_KIN As Integer
        Public intSyo6_CD As Integer
        Public intSyo6_NIN As Integer
        Public intSyo6_TAN As Integer
        Public intSyo6_KIN As Integer
        Public intInn1_CD As Integer
        Public intInn1_NIN As Integer
        Public intInn1_TAN As Integer
        Public intInn1_KIN As Integer
        Public intInn2_CD As Integer
        Public intInn2_NIN As Integer
        Public intInn2_TAN As Integer
        Public intInn2_KIN As Integer
        Public intInn3_CD As Integer
        Public intInn3_NIN As Integer
        Public intInn3_TAN As Integer
        Public intInn3_KIN As Integer
        Public intInn4_CD As Integer
        Public intInn4_NIN As Integer
        Public intInn4_TAN As Integer
        Public intInn4_KIN As Integer
        Public intInn5_CD As Integer
        Public intInn5_NIN As Integer
        Public intInn5_TAN As Integer
        Public intInn5_KIN As Integer
        Public intInn6_CD As Integer
        Public intInn6_NIN As Integer
        Public intInn6_TAN As Integer
        Public intInn6_KIN As Integer
        Public intTui1_CD As Integer
        Public intTui1_NIN As Integer
        Public intTui1_TAN As Integer
        Public intTui1_KIN As Integer
        Public intTui2_CD As Integer
        Public intTui2_NIN As Integer
        Public intTui2_TAN As Integer
        Public intTui2_KIN As Integer
        Public intTui3_CD As Integer
        Public intTui3_NIN As Integer
        Public intTui3_TAN As Integer
        Public intTui3_KIN As Integer
        Public intTui4_CD As Integer
        Public intTui4_NIN As Integer
        Public intTui4_TAN As Integer
        Public intTui4_KIN As Integer
        Public intTui5_CD As Integer
        Public intTui5_NIN As Integer
        Public intTui5_TAN As Integer
        Public intTui5_KIN As Integer
        Public intTui6_CD As Integer
        Public intTui6_NIN As Integer
        Public intTui6_TAN As Integer
        Public intTui6_KIN As Integer
        Public intTa1_CD As Integer
        Public intTa1_NIN As Integer
        Public intTa1_TAN As Integer
        Public intTa1_KIN As Integer
        Public intTa2_CD As Integer
        Public intTa2_NIN As Integer
        Public intTa2_TAN As Integer
        Public intTa2_KIN As Integer
        Public intTa3_CD As Integer
        Public intTa3_NIN As Integer
        Public intTa3_TAN As Integer
        Public intTa3_KIN As Integer
        Public intTa4_CD As Integer
        Public intTa4_NIN As Integer
        Public intTa4_TAN As Integer
        Public intTa4_KIN As Integer
        Public intTa5_CD As Integer
        Public intTa5_NIN As Integer
        Public intTa5_TAN As Integer
        Public intTa5_KIN As Integer
        Public intTa6_CD As Integer
        Public intTa6_NIN As Integer
        Public intTa6_TAN As Integer
        Public intTa6_KIN As Integer
        Public intKai_Gen As Integer
        Public intKai_Kopu As Integer
        ''' <summary>
        ''' Kai_Kopu_No and Kai_KopM_No are Long; every other number in the structure is Integer.
        ''' </summary>
        Public lngKai_Kopu_No As Long
        Public intKai_KopM As Integer
        Public lngKai_KopM_No As Long
        Public intKai_Urikake As Integer
        Public intKai_Bau As Integer
        Public intKai_Gozitu As Integer
        Public intKai_Gozitu_FR As Integer
        ''' <summary>
        ''' The only String in the structure. It stays Nothing until SubClear_Main or a read assigns
        ''' it.
        ''' </summary>
        Public strKai_Tekiyou As String
        Public intTANTO As Integer
        Public intTEGAI As Integer
        Public intSYO1_FLG As Integer
        Public intSYO2_FLG As Integer
        Public intSYO3_FLG As Integer
        Public intSYO4_FLG As Integer
        Public intSYO5_FLG As Integer
        Public intSYO6_FLG As Integer
        Public intINN1_FLG As Integer
        Public intINN2_FLG As Integer
        Public intINN3_FLG As Integer
        Public intINN4_FLG As Integer
        Public intINN5_FLG As Integer
        Public intINN6_FLG As Integer
        Public intTUI1_FLG As Integer
        Public intTUI2_FLG As Integer
        Public intTUI3_FLG As Integer
        Public intTUI4_FLG As Integer
        Public intTUI5_FLG As Integer
        Public intTUI6_FLG As Integer
        Public intTA1_FLG As Integer
        Public intTA2_FLG As Integer
        Public intTA3_FLG As Integer
        Public intTA4_FLG As Integer
        Public intTA5_FLG As Integer
        Public intTA6_FLG As Integer
    End Structure
    ''' <summary>
    ''' Value type for one YkaiSub row's data columns. It holds six-value groups of kin, Ritu, Tesu,
    ''' Gen, Stmp and Sou, a Sei_ group of four values, and the two text fields Teki11 and Teki12.
    ''' The field order follows the YkaiSub INSERT column order.
    ''' </summary>
    Public Structure DataS
        Public intSou_Uri_kin As Integer
        Public intSou_Uri_Ritu As Integer
        Public intSou_Uri_Tesu As Integer
        Public intSou_Uri_Gen As Integer
        Public intSou_Uri_Stmp As Integer
        Public intSou_Uri_Sou As Integer
        Public intSou_Nin_kin As Integer
        Public intSou_Nin_Ritu As Integer
        Public intSou_Nin_Tesu As Integer
        Public intSou_Nin_Gen As Integer
        Public intSou_Nin_Stmp As Integer
        Public intSou_Nin_Sou As Integer
        Public intSou_Bus_kin As Integer
        Public intSou_Bus_Ritu As Integer
        Public intSou_Bus_Tesu As Integer
        Public intSou_Bus_Gen As Integer
        Public intSou_Bus_Stmp As Integer
        Public intSou_Bus_Sou As Integer
        Public intSyo_Syo_kin As Integer
        Public intSyo_Syo_Ritu As Integer
        Public intSyo_Syo_Tesu As Integer
        Public intSyo_Syo_Gen As Integer
        Public intSyo_Syo_Stmp As Integer
        Public intSyo_Syo_Sou As Integer
        Public intSyo_Inn_kin As Integer
        Public intSyo_Inn_Ritu As Integer
        Public intSyo_Inn_Tesu As Integer
        Public intSyo_Inn_Gen As Integer
        Public intSyo_Inn_Stmp As Integer
        Public intSyo_Inn_Sou As Integer
        Public intSyo_Tui_kin As Integer
        Public intSyo_Tui_Ritu As Integer
        Public intSyo_Tui_Tesu As Integer
        Public intSyo_Tui_Gen As Integer
        Public intSyo_Tui_Stmp As Integer
        Public intSyo_Tui_Sou As Integer
        Public intSyo_Nin_kin As Integer
        Public intSyo_Nin_Ritu As Integer
        Public intSyo_Nin_Tesu As Integer
        Public intSyo_Nin_Gen As Integer
        Public intSyo_Nin_Stmp As Integer
        Public intSyo_Nin_Sou As Integer
        Public intTA_Uri1_kin As Integer
        Public intTA_Uri1_Ritu As Integer
        Public intTA_Uri1_Tesu As Integer
        Public intTA_Uri1_Gen As Integer
        Public intTA_Uri1_Stmp As Integer
        Public intTA_Uri1_Sou As Integer
        Public intTA_Uri2_kin As Integer
        Public intTA_Uri2_Ritu As Integer
        Public intTA_Uri2_Tesu As Integer
        Public intTA_Uri2_Gen As Integer
        Public intTA_Uri2_Stmp As Integer
        Public intTA_Uri2_Sou As Integer
        Public intTA_Uri3_kin As Integer
        Public intTA_Uri3_Ritu As Integer
        Public intTA_Uri3_Tesu As Integer
        Public intTA_Uri3_Gen As Integer
        Public intTA_Uri3_Stmp As Integer
        Public intTA_Uri3_Sou As Integer
        Public intSei_Tesu As Integer
        Public intSei_Gen As Integer
        Public intSei_Stmp As Integer
        Public intSei_Sou As Integer
        ''' <summary>
        ''' Teki11 sits between the Sei_ values and the TSou_ groups, and the INSERT, UPDATE and
        ''' read statements all keep it in that position.
        ''' </summary>
        Public strTeki11 As String
        Public intTSou_Uri_kin As Integer
        Public intTSou_Uri_Ritu As Integer
        Public intTSou_Uri_Tesu As Integer
        Public intTSou_Uri_Gen As Integer
        Public intTSou_Uri_Stmp As Integer
        Public intTSou_Uri_Sou As Integer
        Public intTSou_Nin_kin As Integer
        Public intTSou_Nin_Ritu As Integer
        Public intTSou_Nin_Tesu As Integer
        Public intTSou_Nin_Gen As Integer
        Public intTSou_Nin_Stmp As Integer
        Public intTSou_Nin_Sou As Integer
        Public strTeki12 As String
    End Structure

End Class
