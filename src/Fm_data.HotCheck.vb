' Replays a number pick over the draw history in Dgw_d and writes the outcome into Dgw_v. For each
' period, up to seven numbers that F_JH_hot derives from earlier draws are checked against that
' period's draw, and hit, streak and distribution totals are appended below the rows. S_YC_TestHot
' rebuilds Dgw_v on every call, takes the period count from Cmb_d_q and steps Bar; the flag
' KJHSDAKW decides whether the last rows get full results. F_YCDan runs the same F_JH_Kill and
' F_JH_hot calls for three given draws and returns what the KFun helpers build from them. Option
' Compare Text makes every string = and <> here a text comparison, including token and √/× checks.
Option Compare Text

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the period from column 0 and the draw from column 1 of Dgw_d, where a draw is
    ''' space-separated two-character tokens like "01 02 03 04 05 06". The scoring window is found
    ''' by counting filled rows, not by locating them, so filled rows are expected to run from the
    ''' top.
    ''' </summary>
    Private Sub S_YC_TestHot()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim I, J, K, M, N As Integer
        Dim KF As Integer = 0
        Dim KK As Integer = 0
        Dim BT As Integer = 0
        Dim NN As Integer = 0
        Dim AZ As Integer = 0
        Dim SR As Integer = 0

        ' SR becomes the first empty row after the last draw, where a forecast row is built.
        ' Example: draws in rows 0..118 of 120 give SR = 119. If the final grid row holds a draw,
        ' SR stays 0.
        For I = Dgw_d.RowCount - 1 To 0 Step -1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                If I + 1 <= Dgw_d.RowCount - 1 Then
                    SR = I + 1
                    Exit For
                End If
            End If
        Next

        ' Col(16) holds 17 columns: period, draw, seven pick/check pairs in columns 2..15, and the
        ' count in column 16. The pair loops and the SrArr_G layout rely on this width.
        Dim Col(16) As DataGridViewTextBoxColumn
        For I = 0 To Col.Length - 1
            Col(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(I))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 115
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "红球开奖"
        For I = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(I).HeaderText = "热" & I / 2
            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(I).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dgw_v.Columns(I + 1).HeaderText = "验"
            Dgw_v.Columns(I + 1).DividerWidth = 1
            Dgw_v.Columns(I).Width = 30
            Dgw_v.Columns(I + 1).Width = 20
            Dgw_v.Columns(I + 1).DefaultCellStyle.ForeColor = Color.Red
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 100
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "个数"

        Dim ST, RPV, HQ, STR1, STR2, PHQ As String
        ST = ""
        HQ = ""
        RPV = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        STR1 = ""
        STR2 = ""
        PHQ = "01 02 03 04 05 06"
        If KJHSDAKW = 0 Then STR1 = "[注册]"
        ' Rows are located later by RowCount offsets, so header clicks must not reorder them.
        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For I = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> vbNullString Then
                K = K + 1
            End If
        Next

        ' J is how many of the latest filled periods get scored: 50 by default or for "-----", all
        ' K for "全部", otherwise the numeric value of the text.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            J = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                J = K
            Else
                J = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' Bar steps once per 100 loop passes. There are at most RowCount passes (SR + 1), so AZ
        ' never passes Int(RowCount/100); for example, 250 rows give Maximum 3 and at most 2
        ' steps.
        Bar.Maximum = CInt(Int(Dgw_d.RowCount / 100) + 1)

        ' THEHOT, DD/CC (current/longest miss run) and DDM/CCM (current/longest hit run) are
        ' indexed by pick slot 0..6. FN is indexed by the hits-per-period count KF.
        Dim THEHOT(7) As Integer
        Dim CC(7) As Integer
        Dim DD(7) As Integer
        Dim CCM(7) As Integer
        Dim DDM(7) As Integer
        Dim FN(7) As Integer

        ' The loop runs through SR inclusive so the first empty row becomes the forecast row. KK
        ' and BT both equal N+1: BT picks rows and KK paces Bar.
        For N = 0 To SR       '行循环 
            '======================================
            KK = KK + 1
            BT = BT + 1
            '========================================
            ST = "" : HQ = ""
            ' Only the last J filled periods are scored. With K = 200 and J = 50, the test holds
            ' from N = 150, and earlier rows add no Dgw_v row.
            If BT > K - J Then
                ST = Dgw_d.Rows(N).Cells(0).Value.ToString
                HQ = Dgw_d.Rows(N).Cells(1).Value.ToString

                ' Inputs come only from earlier rows: PHQ is the previous draw, and RPV joins the
                ' draws one, three and two rows back. For N up to 2, RPV keeps its prior value
                ' (the literal at first), and F_StrN is applied to it again.
                If N > 0 Then PHQ = Dgw_d.Rows(N - 1).Cells(1).Value.ToString
                If N > 2 Then
                    RPV = Dgw_d.Rows(N - 1).Cells(1).Value.ToString & Dgw_d.Rows(N - 3).Cells(1).Value.ToString & Dgw_d.Rows(N - 2).Cells(1).Value.ToString
                End If

                RPV = KFun.F_StrN(RPV)
                STR2 = F_JH_Kill(PHQ, RPV)

                Dim STR_G As String = ""
                STR_G = F_JH_hot(PHQ, RPV, STR2)    '结果

                ' Token k of STR_G goes to slot 2k (I = 1, 4, 7 map to 0, 2, 4), and its mark goes
                ' in slot 2k+1. Slots 0..13 thus line up with grid columns 2..15, and slot 14 with
                ' the count column.
                Dim SrArr_G(14) As String
                For I = 1 To STR_G.Length Step 3
                    SrArr_G((I - 1) / 3 * 2) = Mid(STR_G, I, 2)
                Next

                ' A pick is marked √ if it equals any token of HQ, otherwise ×.
                For M = 0 To SrArr_G.Length - 2 Step 2
                    Dim MMM As String = SrArr_G(M)
                    Dim MM As Integer = 0
                    ' A row with no draw yet gets no marks, so it does not count in the runs.
                    If MMM <> vbNullString And HQ <> vbNullString Then
                        For I = 1 To HQ.Length Step 3
                            If MMM = Mid(HQ, I, 2) Then MM = MM + 1
                        Next
                        If MM > 0 Then
                            SrArr_G(M + 1) = "√"
                        Else
                            SrArr_G(M + 1) = "×"
                        End If
                    End If
                Next

                ' KF counts drawn numbers found among the picks. For example, picks "03 11 20"
                ' against a draw containing 03 and 20 give KF = 2, which then indexes FN.
                KF = 0
                For I = 1 To HQ.Length Step 3
                    For M = 1 To STR_G.Length Step 3
                        If Mid(HQ, I, 2) = Mid(STR_G, M, 2) Then KF = KF + 1
                    Next
                Next

                SrArr_G(14) = KF

                ' With KJHSDAKW = 1, every window row, including the forecast row, gets full
                ' results. Otherwise only rows before SR - 4 do.
                If KJHSDAKW = 1 Then

                    Dgw_v.Rows.Add(ST, HQ)

                    ' For each slot, × closes the hit run DDM into CCM and lengthens the miss run
                    ' DD, and √ does the reverse and adds to THEHOT. Empty slots change nothing.
                    ' Example: √ √ × √ ends with CCM 2, CC 1 and THEHOT 3 after the final pass.
                    For I = 1 To SrArr_G.Length - 2 Step 2
                        Dim JK As Integer = (I + 1) / 2 - 1
                        If SrArr_G(I) = "×" Then
                            If DDM(JK) >= CCM(JK) Then CCM(JK) = DDM(JK)
                            DDM(JK) = 0
                            DD(JK) = DD(JK) + 1
                        ElseIf SrArr_G(I) = "√" Then
                            If DD(JK) >= CC(JK) Then CC(JK) = DD(JK)
                            DD(JK) = 0
                            DDM(JK) = DDM(JK) + 1
                            If HQ <> vbNullString Then
                                THEHOT(JK) = THEHOT(JK) + 1
                            End If
                        End If
                    Next

                    ' Only rows with a draw count toward NN and FN and show all 15 result cells.
                    ' The forecast row shows its picks with "?" in each check column.
                    If Dgw_d.Rows(N).Cells(1).Value.ToString <> vbNullString Then
                        NN = NN + 1
                        FN(KF) = FN(KF) + 1
                        For I = 2 To Dgw_v.ColumnCount - 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = SrArr_G(I - 2)
                        Next
                        If Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = 0 Or Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value > 3 Then
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.BackColor = Color.LightGray
                        End If
                    Else
                        For I = 2 To Dgw_v.ColumnCount - 2 Step 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = SrArr_G(I - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 1).Value = "?"
                        Next
                    End If

                    '============================================
                ElseIf N < SR - 4 Then            '格式为 开奖期数

                    ' Same scoring as above. With SR = 200, rows up to 195 get full results here.
                    Dgw_v.Rows.Add(ST, HQ)
                    For I = 1 To SrArr_G.Length - 2 Step 2
                        Dim JK As Integer = (I + 1) / 2 - 1
                        If SrArr_G(I) = "×" Then
                            If DDM(JK) >= CCM(JK) Then CCM(JK) = DDM(JK)
                            DDM(JK) = 0
                            DD(JK) = DD(JK) + 1
                        ElseIf SrArr_G(I) = "√" Then
                            If DD(JK) >= CC(JK) Then CC(JK) = DD(JK)
                            DD(JK) = 0
                            DDM(JK) = DDM(JK) + 1
                            THEHOT(JK) = THEHOT(JK) + 1
                        End If
                    Next

                    If Dgw_d.Rows(N).Cells(1).Value.ToString <> vbNullString Then  '执行总数统计
                        NN = NN + 1
                        FN(KF) = FN(KF) + 1
                        For I = 2 To Dgw_v.ColumnCount - 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = SrArr_G(I - 2)
                        Next
                        If Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = 0 Or Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value > 3 Then
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Style.BackColor = Color.LightGray
                        End If
                    Else
                        For I = 2 To Dgw_v.ColumnCount - 2 Step 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = SrArr_G(I - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 1).Value = "?"
                        Next
                    End If

                Else
                    ' With SR = 200, rows 196..200 land here and show STR1 in the first pick
                    ' column. STR1 is "[注册]" when KJHSDAKW = 0 and empty otherwise, and these rows
                    ' add nothing to the totals.
                    Dgw_v.Rows.Add(ST, HQ, STR1)
                End If

            End If

            ' KK also counts rows skipped before the window, so Bar moves through the unscored
            ' head of the table too.
            If KK Mod 100 = 0 Then
                AZ = AZ + 1
                Bar.Value = AZ
            End If

        Next

        ' Runs still open at the last counted draw are taken in too.
        For I = 0 To 6
            If DD(I) >= CC(I) Then CC(I) = DD(I)
            If DDM(I) >= CCM(I) Then CCM(I) = DDM(I)
        Next

        Bar.Value = 0
        Bar.Visible = False

        ' Highlights the last row the loop added, which is the row at SR whenever SR was in the
        ' window.
        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
        Next

        ' Leaves out that last row; J = 3..15 spans the pick/check pairs.
        For I = 0 To Dgw_v.RowCount - 2
            For J = 3 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(I).Cells(J).Value = "×" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Black
                    Dgw_v.Rows(I).Cells(J).Style.BackColor = Color.LightGray
                End If
            Next
        Next

        ' A label row repeating 热/验 above the summary, whose values sit under those columns.
        Dgw_v.Rows.Add()

        For I = 2 To Dgw_v.ColumnCount - 3 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 1).Style.ForeColor = Color.Blue

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = "热" & I / 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I + 1).Value = "验"

        Next

        For J = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        Dgw_v.Rows.Add("统计期数", NN)

        Dgw_v.Rows.Add("基本情况", "正确期数")
        For I = 3 To Dgw_v.ColumnCount - 2 Step 2
            ' Check column I (3, 5, ..., 15) reads slot (I-1)/2-1, that is 0..6, matching JK in
            ' the loop.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = THEHOT((I - 1) / 2 - 1)
        Next
        Dgw_v.Rows.Add("", "当前胜率")


        For I = 3 To Dgw_v.ColumnCount - 2 Step 2
            ' Hit rate over scored periods: THEHOT 30 with NN 50 prints "60%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Format(THEHOT((I - 1) / 2 - 1) / NN * 100, "0") & "%"
        Next

        Dgw_v.Rows.Add()

        Dgw_v.Rows.Add("", "最大连错")
        For I = 3 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = CC((I - 1) / 2 - 1).ToString
        Next

        Dgw_v.Rows.Add("", "最大连对")
        For I = 3 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = CCM((I - 1) / 2 - 1).ToString
        Next

        ' One line per hit count 0..6. For example, FN(2) = 12 with NN = 50 gives "2】 12   24%";
        ' FN(7) is never shown.
        Dim FN_Str(6) As String
        For I = 0 To 6
            FN_Str(I) = I.ToString & "】" & FN(I).ToString.PadLeft(3) & Format(FN(I) / NN * 100, "0").PadLeft(5) & "%"
        Next

        Dgw_v.Rows.Add()
        ' After this blank row, the last seven rows run from 统计期数 to this blank, so FN_Str(0..6)
        ' fills their count column in order.
        K = 0
        For I = Dgw_v.RowCount - 7 To Dgw_v.RowCount - 1
            K = K + 1
            Dgw_v.Rows(I).Cells(Dgw_v.ColumnCount - 1).Value = FN_Str(K - 1)
            Dgw_v.Rows(I).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Blue
        Next

        ' Colours the same seven rows; the label row above keeps Gainsboro.
        For I = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 7 Step -1
            For J = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(I).Cells(J).Style.BackColor = Color.Khaki
            Next
        Next


        ' Moving the current cell to the last row scrolls the grid to the summary.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)



    End Sub

    ''' <summary>
    ''' Combines pick results for three given draws, and STR_C from F_JH_Kill is shared by every
    ''' later helper call. If the arguments are the draws one, two and three periods back, PV
    ''' matches RPV in S_YC_TestHot.
    ''' </summary>
    Function F_YCDan(ByVal strw1 As String, ByVal strw2 As String, ByVal strw3 As String)
        Dim PV As String = "29789589785256781594576823634275682467865842971659716322456834678465128912451587589726749752567837757273739515875897267499"
        Dim STR_C As String = ""
        ' Replaces the literal assigned above, so PV depends only on the three arguments, joined
        ' as strw1, strw3, strw2.
        PV = strw1 & strw3 & strw2
        PV = KFun.F_StrN(PV)
        STR_C = F_JH_Kill(strw1, PV)
        ' DAN1 and DAN2 come from the first and second draws against the same STR_C. They are
        ' joined with a space, then passed through F_killSame with the F_JH_hot picks and through
        ' F_minNum with STR_C before being returned.
        Dim DAN1 As String = KFun.F_ssqDan(strw1, STR_C)
        Dim DAN2 As String = KFun.F_ssqDan(strw2, STR_C)
        Dim SrArr(2) As String

        SrArr(0) = F_JH_zuhe(PV, STR_C)
        SrArr(1) = F_JH_hot(strw1, PV, STR_C)
        DAN1 = DAN1 & " " & DAN2
        DAN1 = KFun.F_killSame(DAN1, SrArr(1))
        DAN1 = KFun.F_minNum(DAN1, STR_C)
        Return DAN1
    End Function


End Class
