''' <summary>
''' mclsYKaikei を呼び出し元と同じ手順で使う: 接続を開き、公開フィールドを設定し、メソッドを呼ぶ。
''' 各テストは src/YKaikei.sql から作った新しいメモリ上の SQLite データベースで動く。
''' </summary>
Public Class mclsYKaikeiTests

    ''' <summary>
    ''' Each call opens its own in-memory database, which lives only as long as this connection, so
    ''' no test sees another's rows. The same keys as the example are then set and both data
    ''' structures cleared.
    ''' </summary>
    Private Function FncNew_YKaikei() As mclsYKaikei

        FncNew_YKaikei = New mclsYKaikei
        FncNew_YKaikei.mcnnMate.ConnectionString = "Data Source=:memory:"
        FncNew_YKaikei.mcnnMate.Open()
        Assert.True(FncNew_YKaikei.FncSQL_Write_Exec(IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "YKaikei.sql"))))

        FncNew_YKaikei.gintKAISYA = 1
        FncNew_YKaikei.glngSEQ = 100
        FncNew_YKaikei.gintTENPO = 3
        FncNew_YKaikei.gintTNMTNO = 7
        FncNew_YKaikei.gstrPGMID = "TEST"
        FncNew_YKaikei.SubClear_Main()
        FncNew_YKaikei.SubClear_Sub()

    End Function

    ''' <summary>
    ''' The log is shared by all tests and runs and is only ever appended to. Callers take its
    ''' length before acting and inspect only the text after that point; a missing file counts as
    ''' empty.
    ''' </summary>
    Private Function FncLog_Text() As String

        Dim strPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "clsCommDB.log")

        FncLog_Text = If(IO.File.Exists(strPath), IO.File.ReadAllText(strPath), "")

    End Function

    ''' <summary>
    ''' Returns the table's SUBNO values in ascending order joined by commas, for example "1,3"
    ''' after the middle of three revisions is deleted; an empty table gives "".
    ''' </summary>
    Private Function FncSubNo_List(ByVal objYKaikei As mclsYKaikei, ByVal strTable As String) As String

        Dim dtbTable As New DataTable

        Assert.True(objYKaikei.FncSQL_Read_EXEC_DT("SELECT SUBNO FROM " & strTable & " ORDER BY SUBNO", dtbTable))
        FncSubNo_List = String.Join(",", dtbTable.Rows.Cast(Of DataRow).Select(Function(dtrRow) dtrRow("SUBNO").ToString()))

    End Function

    ''' <summary>
    ''' The checks test only whether the SEQ, or the SEQ plus SUBNO, exists. After SUBNO 1 is
    ''' inserted, switching to SUBNO 2 or SEQ 101 makes them False again.
    ''' </summary>
    <Fact>
    Public Sub SeqCheck_And_SubNoCheck_FalseOnEmptyTables_TrueOnceTheRevisionIsThere()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        objYKaikei.gintSUBNO = 1
        Assert.False(objYKaikei.FncYkai_SEQ_Check())
        Assert.False(objYKaikei.FncYkai_SUBNo_Check())

        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        Assert.True(objYKaikei.FncYkai_SEQ_Check())
        Assert.True(objYKaikei.FncYkai_SUBNo_Check())

        objYKaikei.gintSUBNO = 2
        Assert.False(objYKaikei.FncYkai_SUBNo_Check())
        objYKaikei.glngSEQ = 101
        Assert.False(objYKaikei.FncYkai_SEQ_Check())

    End Sub

    ''' <summary>
    ''' Covers an Integer, a Long beyond Integer range (3000000000), text with an apostrophe and
    ''' non-ASCII characters, a flag and detail fields. TENPO is zeroed and the structures cleared
    ''' before the read, so each passing assert proves the value came back from the database.
    ''' </summary>
    <Fact>
    Public Sub Insert_ThenRead_EachKindOfFieldComesBack()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        objYKaikei.gintSUBNO = 1
        objYKaikei.gudtMainData.intSyo1_KIN = 12000
        objYKaikei.gudtMainData.lngKai_Kopu_No = 3000000000L
        objYKaikei.gudtMainData.strKai_Tekiyou = "O'Hara 様"
        objYKaikei.gudtMainData.intTA6_FLG = 1
        objYKaikei.gudtSubData.intTSou_Nin_Sou = 777
        objYKaikei.gudtSubData.strTeki12 = "摘要'2"
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())

        objYKaikei.gintTENPO = 0
        objYKaikei.SubClear_Main()
        objYKaikei.SubClear_Sub()
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())

        Assert.Equal(3, objYKaikei.gintTENPO)
        Assert.Equal(12000, objYKaikei.gudtMainData.intSyo1_KIN)
        Assert.Equal(3000000000L, objYKaikei.gudtMainData.lngKai_Kopu_No)
        Assert.Equal("O'Hara 様", objYKaikei.gudtMainData.strKai_Tekiyou)
        Assert.Equal(1, objYKaikei.gudtMainData.intTA6_FLG)
        Assert.Equal(777, objYKaikei.gudtSubData.intTSou_Nin_Sou)
        Assert.Equal("摘要'2", objYKaikei.gudtSubData.strTeki12)

    End Sub

    ''' <summary>
    ''' The first call stores 100/1000 at SUBNO 1; the second moves it to SUBNO 2 and stores
    ''' 200/2000 at SUBNO 1, so the maximum is 2.
    ''' </summary>
    <Fact>
    Public Sub MoveInsert_Twice_PutsTheNewestAtSubNo1_AndTheOlderAtSubNo2()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()
        Dim intMax As Integer

        objYKaikei.gudtMainData.intSyo1_KIN = 100
        objYKaikei.gudtSubData.intSou_Uri_kin = 1000
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        objYKaikei.gudtMainData.intSyo1_KIN = 200
        objYKaikei.gudtSubData.intSou_Uri_kin = 2000
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())

        Assert.True(objYKaikei.FncSeq_MaxSubNo_Get_Syori(intMax))
        Assert.Equal(2, intMax)

        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Assert.Equal(200, objYKaikei.gudtMainData.intSyo1_KIN)
        Assert.Equal(2000, objYKaikei.gudtSubData.intSou_Uri_kin)

        objYKaikei.gintSUBNO = 2
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Assert.Equal(100, objYKaikei.gudtMainData.intSyo1_KIN)
        Assert.Equal(1000, objYKaikei.gudtSubData.intSou_Uri_kin)

    End Sub

    ''' <summary>
    ''' The update changes TENPO to 5 in the header, which the read returns, but the detail row
    ''' keeps the 3 it was inserted with.
    ''' </summary>
    <Fact>
    Public Sub Update_ChangedValuesReadBack_AndTheDetailRowKeepsItsTenpo()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()
        Dim dtbTable As New DataTable

        objYKaikei.gintSUBNO = 1
        objYKaikei.gudtMainData.intSyo1_KIN = 100
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())

        objYKaikei.gintTENPO = 5
        objYKaikei.gudtMainData.intSyo1_KIN = 150
        objYKaikei.gudtMainData.strKai_Tekiyou = "変更'後"
        objYKaikei.gudtSubData.intSei_Sou = 9000
        Assert.True(objYKaikei.FncYKaikei_Seq_Update_Syori())

        objYKaikei.SubClear_Main()
        objYKaikei.SubClear_Sub()
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Assert.Equal(5, objYKaikei.gintTENPO)
        Assert.Equal(150, objYKaikei.gudtMainData.intSyo1_KIN)
        Assert.Equal("変更'後", objYKaikei.gudtMainData.strKai_Tekiyou)
        Assert.Equal(9000, objYKaikei.gudtSubData.intSei_Sou)

        Assert.True(objYKaikei.FncSQL_Read_EXEC_DT("SELECT TENPO FROM YKaiSub", dtbTable))
        ' SQLite returns integer columns as Int64, so the expected value must be the Long 3L; an
        ' Integer 3 would not be equal.
        Assert.Equal(3L, dtbTable.Rows(0)("TENPO"))

    End Sub

    ''' <summary>
    ''' Two shifts give SUBNO 1 and 2. After SUBNO 1 gets a delete date, its read is False but its
    ''' SUBNO check is True, so the check ignores the delete date while the read does not. SUBNO 2
    ''' still reads.
    ''' </summary>
    <Fact>
    Public Sub SubNoDelDate_HidesThatRevisionOnly()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())

        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncSubNo_DelDate_Syori())
        Assert.False(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Assert.True(objYKaikei.FncYkai_SUBNo_Check())

        objYKaikei.gintSUBNO = 2
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())

    End Sub

    ''' <summary>
    ''' Deleting the middle of three revisions does not renumber the rest: the gap stays in both
    ''' tables and the maximum is still 3.
    ''' </summary>
    <Fact>
    Public Sub SubNoDelete_RemovesTheRevisionFromBothTables_AndLeavesTheMaximum()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()
        Dim intMax As Integer

        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())

        objYKaikei.gintSUBNO = 2
        Assert.True(objYKaikei.FncSubNo_Delete_Syori())

        Assert.Equal("1,3", FncSubNo_List(objYKaikei, "YKaiMain"))
        Assert.Equal("1,3", FncSubNo_List(objYKaikei, "YKaiSub"))
        Assert.True(objYKaikei.FncSeq_MaxSubNo_Get_Syori(intMax))
        Assert.Equal(3, intMax)

    End Sub

    ''' <summary>
    ''' A delete date on the SEQ hides every revision from the read, yet the SEQ check stays True.
    ''' Only the physical delete makes the check False and empties the detail table too.
    ''' </summary>
    <Fact>
    Public Sub SeqDelDate_ThenSeqDelete_NoRevisionReads_AndTheSeqIsGoneOnlyAfterTheDelete()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())

        Assert.True(objYKaikei.FncSeq_DelDate_Syori())
        For intSubNo As Integer = 1 To 2
            objYKaikei.gintSUBNO = intSubNo
            Assert.False(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Next
        Assert.True(objYKaikei.FncYkai_SEQ_Check())

        Assert.True(objYKaikei.FncSeq_Delete_Syori())
        Assert.False(objYKaikei.FncYkai_SEQ_Check())
        Assert.Equal("", FncSubNo_List(objYKaikei, "YKaiSub"))

    End Sub

    <Fact>
    Public Sub ReadExecDT_And_WriteExec_RunTheCallersSql()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        Assert.Equal("1", FncSubNo_List(objYKaikei, "YKaiMain"))

        Assert.True(objYKaikei.FncSQL_Write_Exec("DELETE FROM YKaiSub"))
        Assert.Equal("", FncSubNo_List(objYKaikei, "YKaiSub"))

    End Sub

    ''' <summary>
    ''' FncSQL_Write_Exec_No runs in the transaction the caller placed in mtrnOracle and returns
    ''' True before anything is final. The caller's Rollback keeps the SEQ, and only Commit removes
    ''' it.
    ''' </summary>
    <Fact>
    Public Sub WriteExecNo_InTheCallersTransaction_IsUndoneByRollback_AndKeptByCommit()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())

        objYKaikei.mtrnOracle = objYKaikei.mcnnMate.BeginTransaction()
        Assert.True(objYKaikei.FncSQL_Write_Exec_No("DELETE FROM YKaiMain"))
        objYKaikei.mtrnOracle.Rollback()
        Assert.True(objYKaikei.FncYkai_SEQ_Check())

        objYKaikei.mtrnOracle = objYKaikei.mcnnMate.BeginTransaction()
        Assert.True(objYKaikei.FncSQL_Write_Exec_No("DELETE FROM YKaiMain"))
        objYKaikei.mtrnOracle.Commit()
        Assert.False(objYKaikei.FncYkai_SEQ_Check())

    End Sub

    <Fact>
    Public Sub SubClear_SetsEveryFieldBackTo0OrEmpty()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()
        ' Each structure is boxed into a ValueType so that reflection's SetValue changes the boxed
        ' copy rather than a discarded temporary. Every String field gets "x" and every other
        ' field 9 of its own type, and the boxes are copied back. The Long assert confirms the
        ' fill took.
        Dim objMain As ValueType = objYKaikei.gudtMainData
        Dim objSub As ValueType = objYKaikei.gudtSubData

        For Each objBox As ValueType In {objMain, objSub}
            For Each fldField As Reflection.FieldInfo In objBox.GetType().GetFields()
                fldField.SetValue(objBox, Convert.ChangeType(If(fldField.FieldType Is GetType(String), "x", CObj(9)), fldField.FieldType))
            Next
        Next
        objYKaikei.gudtMainData = CType(objMain, mclsYKaikei.DataM)
        objYKaikei.gudtSubData = CType(objSub, mclsYKaikei.DataS)
        Assert.Equal(9L, objYKaikei.gudtMainData.lngKai_KopM_No)

        objYKaikei.SubClear_Main()
        objYKaikei.SubClear_Sub()

        For Each objBox As Object In {CObj(objYKaikei.gudtMainData), CObj(objYKaikei.gudtSubData)}
            For Each fldField As Reflection.FieldInfo In objBox.GetType().GetFields()
                ' Convert.ChangeType gives 0 in the field's own type, so a Long field is compared
                ' with 0L and not with an Integer 0, which Equal would reject.
                Assert.Equal(If(fldField.FieldType Is GetType(String), CObj(""), Convert.ChangeType(0, fldField.FieldType)), fldField.GetValue(objBox))
            Next
        Next

    End Sub

    <Fact>
    Public Sub CommittedWrite_LeavesItsLogLine()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()
        Dim intFrom As Integer = FncLog_Text().Length

        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())

        ' The line carries the fixed text "clsYkaikei", not gstrPGMID "TEST", plus SEQ 100, SUBNO
        ' 1 and terminal 7. With (?m) and \r?$, the pattern must match one whole line, since the
        ' log ends lines with CR LF.
        Assert.Matches("(?m)^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2} clsYkaikei,予約会計: 100,会計履歴: 1,新規登録しました。,端末番号: 7\r?$",
                       FncLog_Text().Substring(intFrom))

    End Sub

    <Fact>
    Public Sub FailedStatement_ReturnsFalse_LeavesItsErrorLine_AndChangesNothing()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()
        Dim dtbTable As New DataTable
        Dim intFrom As Integer = FncLog_Text().Length

        ' The table is given a column and a row first, so the zero-row assert shows that a failed
        ' read leaves the caller's table empty.
        dtbTable.Columns.Add("SUBNO")
        dtbTable.Rows.Add(9)
        Assert.False(objYKaikei.FncSQL_Read_EXEC_DT("SELECT SUBNO FROM NoSuchTable", dtbTable))
        Assert.Equal(0, dtbTable.Rows.Count)
        Assert.Contains("clsYkaikei,ERR,SQL: SELECT SUBNO FROM NoSuchTable", FncLog_Text().Substring(intFrom))

        Assert.False(objYKaikei.FncSQL_Write_Exec("DELETE FROM NoSuchTable"))
        Assert.Contains("clsYkaikei,ERR,SQL: DELETE FROM NoSuchTable", FncLog_Text().Substring(intFrom))

        objYKaikei.gintSUBNO = 1
        objYKaikei.gudtMainData.intSyo1_KIN = 100
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        objYKaikei.gudtMainData.intSyo1_KIN = 200
        ' A second insert at the same SEQ and SUBNO returns False and logs its INSERT, and the
        ' stored row keeps 100, not 200.
        Assert.False(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        Assert.Contains("clsYkaikei,ERR,SQL:  INSERT  INTO  YKaiMain", FncLog_Text().Substring(intFrom))
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Assert.Equal(100, objYKaikei.gudtMainData.intSyo1_KIN)

        ' テーブルの無い DB: 最初の読み込みが失敗しても例外にならず False
        Dim objNoTable As New mclsYKaikei
        Dim intMax As Integer
        objNoTable.mcnnMate.ConnectionString = "Data Source=:memory:"
        objNoTable.mcnnMate.Open()
        ' With no tables at all, every read-based call returns False instead of throwing.
        Assert.False(objNoTable.FncYkai_SEQ_Check())
        Assert.False(objNoTable.FncYkai_SUBNo_Check())
        Assert.False(objNoTable.FncSeq_MaxSubNo_Get_Syori(intMax))
        Assert.False(objNoTable.FncYKaikei_Seq_Read_Syori())

    End Sub

    <Fact>
    Public Sub Insert_WhoseDetailInsertFails_LeavesNoHeaderRow()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        ' FncSubNoMainDelete_SQL removes only the header row and leaves the detail row at SUBNO 1.
        ' On the next insert the header can go in but the detail cannot, and the False SEQ check
        ' shows the header was undone as well.
        Assert.True(objYKaikei.FncSQL_Write_Exec(objYKaikei.FncSubNoMainDelete_SQL()))

        Assert.False(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        Assert.False(objYKaikei.FncYkai_SEQ_Check())

    End Sub

    <Fact>
    Public Sub MoveInsert_WhoseShiftFailsPartWay_LeavesEverySubNoAsItWas()

        Dim objYKaikei As mclsYKaikei = FncNew_YKaikei()

        objYKaikei.gudtMainData.intSyo1_KIN = 100
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        objYKaikei.gudtMainData.intSyo1_KIN = 200
        Assert.True(objYKaikei.Fun1TR_MoveInsert_syori())
        ' YKaiSub の SUBNO 3 に明細だけ残し、SUBNO 2 → 3 の明細の移動を失敗させる
        objYKaikei.gintSUBNO = 3
        Assert.True(objYKaikei.FncYKaikei_Seq_Insert_Syori())
        Assert.True(objYKaikei.FncSQL_Write_Exec(objYKaikei.FncSubNoMainDelete_SQL()))

        objYKaikei.gudtMainData.intSyo1_KIN = 300
        ' The shift must move SUBNO 2's detail onto the orphan detail left at 3, which fails.
        ' Every move already made is undone: headers stay 1,2, details stay 1,2,3, and SUBNO 1
        ' still holds 200.
        Assert.False(objYKaikei.Fun1TR_MoveInsert_syori())

        Assert.Equal("1,2", FncSubNo_List(objYKaikei, "YKaiMain"))
        Assert.Equal("1,2,3", FncSubNo_List(objYKaikei, "YKaiSub"))
        objYKaikei.gintSUBNO = 1
        Assert.True(objYKaikei.FncYKaikei_Seq_Read_Syori())
        Assert.Equal(200, objYKaikei.gudtMainData.intSyo1_KIN)

    End Sub

End Class
