Imports System.Reflection
Imports zalvizo.My

''' <summary>
''' 默认过滤 (the default rules of Fm_data) and 蓝球预测项, on the sample draws of zalvizo.mdb
''' (rows 0 to 69 = 2024001 to 2024070, row 70 the pending 2024071). A rule gives 1 when the draw
''' breaks it, else 0.
''' </summary>
Public Class FmDataRuleTests
    Private Const R69 As String = "04 05 18 19 20 33" '2024070
    Private Const R68 As String = "10 12 16 20 29 30"
    Private Const R67 As String = "01 03 15 18 27 28"
    Private Const R66 As String = "02 06 09 11 14 30"
    Private Const R65 As String = "05 12 14 20 23 30"

    Private Shared Function Rule(ByVal f As zalvizo.Fm_data, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(zalvizo.Fm_data).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Function

    <Fact>
    Public Sub TheDefaultFilterViewShowsEachRuleOfTheLastFiftyDraws()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim v = UiThread.View(f, "默认过滤")
                         Assert.Equal("出尾", v.Columns(5).HeaderText)
                         Assert.Equal("总错项", v.Columns(18).HeaderText)
                         'rows 20 to 69, then the pending draw
                         Assert.Equal("2024021", v.Rows(0).Cells(0).Value)
                         Assert.Equal("2024071", v.Rows(50).Cells(0).Value)
                         Assert.Equal("?", v.Rows(50).Cells(9).Value)
                         '2024070: 出尾 shares 尾 0 and 9 with 2024069 (pass); no slot 尾 of it is in
                         'the same slot of the three draws before (定尾 breaks); 冷号 1, 1, 1 three
                         'draws running (遗漏 breaks)
                         Assert.Equal(R69, v.Rows(49).Cells(1).Value)
                         Assert.Equal("0", v.Rows(49).Cells(5).Value)
                         Assert.Equal("1", v.Rows(49).Cells(7).Value)
                         Assert.Equal("1", v.Rows(49).Cells(9).Value)
                         '2024065: 33 in slot 6 as in 2024064, which matched 2024063 once too
                         Assert.Equal("1", v.Rows(44).Cells(8).Value)
                         '最大连对 takes the runs still open at 2024070: 范围 7 (from 2024064), 螺旋 16
                         Assert.Equal("  7", v.Rows(56).Cells(2).Value)
                         Assert.Equal(" 16", v.Rows(56).Cells(16).Value)
                     End Sub)
    End Sub

    ''' <summary>With no pending draw, the last row is 2024070 and its rules are counted too.</summary>
    <Fact>
    Public Sub TheDefaultFilterCountsTheLastDrawWhenNoneIsPending()
        UiThread.Run(Sub()
                         UiThread.StartProgram()
                         Dim tb = MyProject.Forms.Fm_start.ZalvizoDataSet.tb
                         tb.Rows.RemoveAt(tb.Rows.Count - 1)
                         MyProject.Forms.Fm_main.Tsb_data.PerformClick()
                         UiThread.Pump(100)
                         Dim v = UiThread.View(MyProject.Forms.Fm_data, "默认过滤")
                         '范围 holds in 30 of the 50 draws, 2024070 among them
                         Assert.Equal("统计期数", v.Rows(50).Cells(0).Value)
                         Assert.Equal(30, v.Rows(51).Cells(2).Value)
                         Assert.Equal("60%", v.Rows(52).Cells(2).Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ChuHaoAndYiLouFlagRepeatsAndColdNumbers()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         '2024069: 1 重号, 3 of the last three draws' numbers; 冷号 1, 1, 0
                         Assert.Equal({0, 0}, CType(Rule(f, "F_DefaultCuHao", 67, 66, 68, R68, R67, R66, R65), Integer()))
                         'the same draw twice: 6 重号
                         Assert.Equal({1, 0}, CType(Rule(f, "F_DefaultCuHao", 67, 66, 68, R68, R68, R66, R65), Integer()))
                         '2024070: 冷号 (not in the ten draws above) 1, 1, 1 three draws running
                         Assert.Equal({0, 1}, CType(Rule(f, "F_DefaultCuHao", 68, 67, 69, R69, R68, R67, R66), Integer()))
                         'the first row: no draw before it, all six cold
                         Assert.Equal({1, 1}, CType(Rule(f, "F_DefaultCuHao", 0, 0, 0, "02 05 10 11 12 25", "", "", ""), Integer()))
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheWeiRulesCountSharedUnitsDigits()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         '出尾: 尾 0 and 9 shared; none shared
                         Assert.Equal(0, Rule(f, "F_DefaultCuWei", R69, R68))
                         Assert.Equal(1, Rule(f, "F_DefaultCuWei", "01 02 11 12 21 22", "03 04 13 14 23 24"))
                         '定尾: slots 2, 4, 6 of 2024069 keep a 尾 of the same slot; 2024070 none
                         Assert.Equal(0, Rule(f, "F_DefaultDingWei", R68, R67, R66, R65))
                         Assert.Equal(1, Rule(f, "F_DefaultDingWei", R69, R68, R67, R66))
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheSlotRulesCompareSlotBySlot()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         '定位: 04, 05, 19, 20 within their slot's range of the three draws before
                         Assert.Equal(0, Rule(f, "F_DefaultDingW", R69, R68, R67, R66))
                         'all six in range
                         Assert.Equal(1, Rule(f, "F_DefaultDingW", R68, R68, R67, R66))
                         '匹配: none; one (31) after a draw with none; three (10, 12, 29)
                         Assert.Equal(0, Rule(f, "F_DefaultPipei", 69, R69, R68))
                         Assert.Equal(0, Rule(f, "F_DefaultPipei", 62, "01 02 15 17 18 31", "11 15 20 26 29 31"))
                         Assert.Equal(1, Rule(f, "F_DefaultPipei", 69, "10 12 17 21 29 31", R68))
                     End Sub)
    End Sub

    <Fact>
    Public Sub YuShuAndXingTaiFlagLopsidedOrRepeatedShapes()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         '余数 222 as before: one fault only; 5-1-0: a missing and a crowded remainder
                         Assert.Equal(0, Rule(f, "F_DefaultYuShu", R69, R68))
                         Assert.Equal(1, Rule(f, "F_DefaultYuShu", "01 03 06 09 12 15", R68))
                         '形态: 010101/001111 after 000010/000111; 奇偶 101010 twice
                         Assert.Equal(0, Rule(f, "F_DefaultXingTai", R69, R68))
                         Assert.Equal(1, Rule(f, "F_DefaultXingTai", "01 04 17 20 23 30", "03 06 19 22 25 28"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub WeiJiaAndWeiJianFlagTwoRepeatedValues()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         '位加 (开奖合, 首尾合, 3/4位合): 9, 7, 7 against 7, 0, 6 and 2, 9, 3
                         Assert.Equal(0, Rule(f, "F_DefaultHeW", R69, R68, R67))
                         '6, 2, 9 against 8, 2, 9: two repeats
                         Assert.Equal(1, Rule(f, "F_DefaultHeW", "02 05 07 12 20 30", "01 03 08 11 14 21", R67))
                         '位减 (3/4位差, 跨度, 1/6尾差): 1, 29, 1 against 4, 20, 0; 4, 27, 3 twice
                         Assert.Equal(0, Rule(f, "F_DefaultCa", R69, R68))
                         Assert.Equal(1, Rule(f, "F_DefaultCa", "03 08 10 14 20 30", "05 07 11 15 22 32"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub TheBluePredictionViewKillsBluesFromThePreviousOne()
        UiThread.Run(Sub()
                         Dim f = UiThread.OpenData()
                         Dim v = UiThread.View(f, "蓝球预测项")
                         Assert.Equal("杀蓝码", v.Columns(2).HeaderText)
                         '2024063 after blue 06: 06 and 11 killed, and 06 came
                         Assert.Equal("06", v.Rows(42).Cells(1).Value)
                         Assert.Equal("06 11", v.Rows(42).Cells(2).Value)
                         Assert.Equal("×", v.Rows(42).Cells(3).Value)
                         '2024070 after blue 09: 07 came
                         Assert.Equal("02 09 15", v.Rows(49).Cells(2).Value)
                         Assert.Equal("√", v.Rows(49).Cells(3).Value)
                         Assert.Equal(8, v.Rows(49).Cells(4).Value.ToString.Length)
                         'the pending draw: kills after blue 07, checks "?"
                         Assert.Equal("2024071", v.Rows(50).Cells(0).Value)
                         Assert.Equal("?", v.Rows(50).Cells(5).Value)
                         Assert.Equal("统计期数", v.Rows(51).Cells(0).Value)
                     End Sub)
    End Sub
End Class
