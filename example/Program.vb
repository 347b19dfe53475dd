''' <summary>
''' mclsYKaikei の呼び出し例: 予約会計 SEQ 100 の履歴を追加、読込、変更、削除する。
''' </summary>
Module Program

    ''' <summary>
    ''' Runs one SEQ through its whole life against a fresh SQLite file: create tables, insert two
    ''' revisions by shifting, read, update, mark deleted, list, delete. Each result is printed
    ''' rather than checked, so a failing step does not stop the run.
    ''' </summary>
    Sub Main()

        Dim objYKaikei As New clsYKaikei.mclsYKaikei
        Dim intMax As Integer
        Dim dtbTable As New DataTable

        ' 実行ごとに新しい SQLite ファイル (カレントフォルダ)
        IO.File.Delete("ykaikei.db")
        objYKaikei.mcnnMate.ConnectionString = "Data Source=ykaikei.db"
        objYKaikei.mcnnMate.Open()
        ' The table script is read from beside the executable and run as one write; its True or
        ' False is printed and the run goes on either way.
        Console.WriteLine("create tables: " & objYKaikei.FncSQL_Write_Exec(IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "YKaikei.sql"))))

        ' The key fields are set before the two clears and still hold afterwards (the SEQ check
        ' and log use them), so the amounts set below are the only non-empty data fields.
        objYKaikei.gintKAISYA = 1
        objYKaikei.glngSEQ = 100
        objYKaikei.gintTENPO = 3
        objYKaikei.gintTNMTNO = 7
        objYKaikei.gstrPGMID = "example"
        objYKaikei.SubClear_Main()
        objYKaikei.SubClear_Sub()
        objYKaikei.gudtMainData.intSyo1_KIN = 12000
        objYKaikei.gudtMainData.strKai_Tekiyou = "O'Hara 様"
        objYKaikei.gudtSubData.intSou_Uri_kin = 50000

        ' This prints False on the fresh file, because no revision of SEQ 100 exists yet.
        Console.WriteLine("FncYkai_SEQ_Check: " & objYKaikei.FncYkai_SEQ_Check())
        ' Each MoveInsert writes the current data at SUBNO 1 and moves existing revisions up one.
        ' After the second call, the 15000 data is SUBNO 1, the 12000 data is SUBNO 2, and the
        ' maximum printed is 2.
        Console.WriteLine("Fun1TR_MoveInsert_syori: " & objYKaikei.Fun1TR_MoveInsert_syori())
        objYKaikei.gudtMainData.intSyo1_KIN = 15000
        objYKaikei.gudtMainData.strKai_Tekiyou = "変更後"
        objYKaikei.gudtSubData.intSou_Uri_kin = 60000
        Console.WriteLine("Fun1TR_MoveInsert_syori: " & objYKaikei.Fun1TR_MoveInsert_syori())
        Console.WriteLine("FncSeq_MaxSubNo_Get_Syori: " & objYKaikei.FncSeq_MaxSubNo_Get_Syori(intMax) & ", max SUBNO " & intMax)

        For intSubNo As Integer = 1 To 2
            objYKaikei.gintSUBNO = intSubNo
            Call SubRead_Print(objYKaikei)
        Next

        ' After the loop, the data holds what was read for SUBNO 2 (12000, "O'Hara 様", 50000).
        ' Only Syo1_KIN is changed to 13000, and the update writes all of it back to SUBNO 2.
        objYKaikei.gintSUBNO = 2
        objYKaikei.gudtMainData.intSyo1_KIN = 13000
        Console.WriteLine("FncYKaikei_Seq_Update_Syori SUBNO 2: " & objYKaikei.FncYKaikei_Seq_Update_Syori())
        Call SubRead_Print(objYKaikei)

        ' Setting the delete date makes the next read of SUBNO 2 print False, while the SUBNO
        ' check still prints True because the row remains.
        Console.WriteLine("FncSubNo_DelDate_Syori SUBNO 2: " & objYKaikei.FncSubNo_DelDate_Syori())
        Call SubRead_Print(objYKaikei)
        Console.WriteLine("FncYkai_SUBNo_Check SUBNO 2: " & objYKaikei.FncYkai_SUBNo_Check())

        ' Listing the header table directly still shows SUBNO 2, now with its DELDATE filled.
        Console.WriteLine("FncSQL_Read_EXEC_DT: " & objYKaikei.FncSQL_Read_EXEC_DT("SELECT SUBNO, DELDATE FROM YKaiMain ORDER BY SUBNO", dtbTable))
        For Each dtrRow As DataRow In dtbTable.Rows
            Console.WriteLine("  SUBNO " & dtrRow("SUBNO").ToString() & ", DELDATE " & dtrRow("DELDATE").ToString())
        Next

        ' The physical delete of SUBNO 2 comes first, then a delete date on the whole SEQ, then
        ' deletion of the SEQ, so the final SEQ check prints False.
        Console.WriteLine("FncSubNo_Delete_Syori SUBNO 2: " & objYKaikei.FncSubNo_Delete_Syori())
        Console.WriteLine("FncSeq_DelDate_Syori: " & objYKaikei.FncSeq_DelDate_Syori())
        Console.WriteLine("FncSeq_Delete_Syori: " & objYKaikei.FncSeq_Delete_Syori())
        Console.WriteLine("FncYkai_SEQ_Check: " & objYKaikei.FncYkai_SEQ_Check())

        objYKaikei.mcnnMate.Close()

    End Sub

    ''' <summary>
    ''' Prints the fields the read filled in: TENPO and both data structures. A read that returns
    ''' False prints only the SUBNO.
    ''' </summary>
    Private Sub SubRead_Print(ByVal objYKaikei As clsYKaikei.mclsYKaikei)

        If objYKaikei.FncYKaikei_Seq_Read_Syori() = True Then
            Console.WriteLine("FncYKaikei_Seq_Read_Syori SUBNO " & objYKaikei.gintSUBNO & ": True, TENPO " & objYKaikei.gintTENPO &
                              ", Syo1_KIN " & objYKaikei.gudtMainData.intSyo1_KIN & ", Kai_Tekiyou " & objYKaikei.gudtMainData.strKai_Tekiyou &
                              ", Sou_Uri_kin " & objYKaikei.gudtSubData.intSou_Uri_kin)
        Else
            Console.WriteLine("FncYKaikei_Seq_Read_Syori SUBNO " & objYKaikei.gintSUBNO & ": False")
        End If

    End Sub

End Module
