''' <summary>
''' mclsYKaikei を呼び出し元と同じ手順で使う: 接続を開き、公開フィールドを設定し、メソッドを呼ぶ。
''' 各テストは src/YKaikei.sql から作った新しいメモリ上の SQLite データベースで動く。
''' </summary>
Public Class mclsYKaikeiTests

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

End Class
