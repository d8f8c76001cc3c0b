' Builds the media blue-ball prediction view in the Dgw_v grid from draw history and two media
' prediction lists on Fm_main. It first finds the issue selected in Fm_main.Cmb_q, with its blue
' number, and the row just before it in Fm_main.Dgw_d. It then lists each C_Med_Y entry's three
' predicted blues, checked against that earlier row's blue, and adds a summary row of the five
' most counted numbers. Only if C_Med_T has at least 8 entries does it repeat this for the
' selected issue's own blue. The 17-slot counts array is shared by both passes and is reset
' between them.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "蓝球数据预测"
    '蓝球数据预测
    Private Sub S_YC_media_blue()
        Dim J As Integer, L1 As Integer, L2 As Integer, i As Integer
        L2 = 0 : J = 0
        ' Clearing both rows and columns lets each call rebuild the grid from scratch instead of
        ' appending to the previous view.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim str1 As String = "", str2 As String = "", str As String = ""
        Dim str3 As String = "", tmpVal As String = ""
        ' Scans from the last row upward. A match at row 0 has no earlier row, so str1 and str
        ' stay empty and the loop simply ends.
        For L1 = Fm_main.Dgw_d.RowCount - 1 To 0 Step -1
            If Fm_main.Dgw_d.Rows(L1).Cells(0).Value.ToString = Fm_main.Cmb_q.Text Then
                str2 = Fm_main.Dgw_d.Rows(L1).Cells(0).Value.ToString
                str3 = Fm_main.Dgw_d.Rows(L1).Cells(2).Value.ToString '开奖蓝号
                If L1 - 1 >= 0 Then
                    str1 = Fm_main.Dgw_d.Rows(L1 - 1).Cells(0).Value.ToString
                    str = Fm_main.Dgw_d.Rows(L1 - 1).Cells(2).Value.ToString
                    Exit For
                End If
            End If
        Next
        ' "?" marks that the selected issue has no draw, which later blanks the check cells of the
        ' second pass.
        If str3 = "" Then
            str3 = "?"
        End If

        ' The array holds seven columns: the name column, then three pairs of a blue number and
        ' its check.
        Dim Col1(6) As System.Windows.Forms.DataGridViewTextBoxColumn
        For L1 = 0 To Col1.Length - 1
            Col1(L1) = New System.Windows.Forms.DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col1(L1))
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Black
        '设置最后一列　红
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "媒体名称"
        ' L1 takes the values 1, 3 and 5, so each pass styles a blue column and the check column
        ' to its right.
        For L1 = 1 To Dgw_v.ColumnCount - 1 Step 2
            J = J + 1
            Dgw_v.Columns(L1).HeaderText = "蓝" & J
            Dgw_v.Columns(L1).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(L1).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(L1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Dgw_v.Columns(L1 + 1).HeaderText = "验"
            Dgw_v.Columns(L1 + 1).DividerWidth = 1
            Dgw_v.Columns(L1).Width = 60
            Dgw_v.Columns(L1 + 1).Width = 40
            Dgw_v.Columns(L1 + 1).DefaultCellStyle.ForeColor = Color.Red
        Next

        Dgw_v.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        '设置不可排序
        For L1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(L1).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Slots 0 to 16 count how often each blue number is predicted. The array is indexed
        ' directly by the number's value.
        Dim icol_v1(16), icol_v2(16) As Integer
        For L1 = 1 To Fm_main.C_Med_Y.Count
            ' The media name is the text before the first space.
            i = Fm_main.C_Med_Y(L1).IndexOf(" ")
            Dim strArr6(5) As String
            J = 0
            ' Reads three two-character numbers from the last six characters. For "XYZ 010716"
            ' (length 10), L2 is 5, 7 and 9, giving "01", "07" and "16".
            For L2 = Fm_main.C_Med_Y(L1).length - 5 To Fm_main.C_Med_Y(L1).Length Step 2
                J = J + 1
                tmpVal = Mid(Fm_main.C_Med_Y(L1), L2, 2)
                ' The < 17 test keeps the index inside icol_v1. Option Strict Off lets the string
                ' tmpVal serve directly as the index.
                If Val(tmpVal) < 17 Then
                    icol_v1(tmpVal) += 1
                End If
                strArr6((J - 1) * 2) = tmpVal
                ' This is a string comparison, so a hit needs the same two-digit text as the draw
                ' grid's blue cell.
                If str = tmpVal Then
                    strArr6((J - 1) * 2 + 1) = "√"
                Else
                    strArr6((J - 1) * 2 + 1) = "×"
                End If
            Next
            Dgw_v.Rows.Add((L1.ToString & ". " & Mid(Fm_main.C_Med_Y(L1), 1, i)))
            ' Cells 1 to 6 take strArr6(0) to strArr6(5), alternating number and mark.
            For J = 1 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Value = strArr6(J - 1)
            Next
        Next

        ' Only check cells can hold "×", so this greys out the misses.
        For L1 = 0 To Dgw_v.RowCount - 1
            For L2 = 2 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(L1).Cells(L2).Value = "×" Then
                    Dgw_v.Rows(L1).Cells(L2).Style.ForeColor = Color.Black
                    Dgw_v.Rows(L1).Cells(L2).Style.BackColor = Color.LightGray
                End If
            Next
        Next

        tmpVal = ""
        icol_v2 = KFun.F_sortIndex(icol_v1)
        ' Takes the last five entries of the array KFun.F_sortIndex returns, from the end, each
        ' formatted as two digits.
        For L2 = icol_v2.Length - 1 To icol_v2.Length - 5 Step -1
            tmpVal &= Format((icol_v2(L2)), "00") & " "
        Next
        ' This summary row reports the earlier issue's drawn blue and the top five from the first
        ' list.
        Dgw_v.Rows.Add(("第" & str1 & "期开蓝球： " & str & vbCrLf & vbCrLf & str1 & "期媒体预测前 5 蓝：") & KFun.F_strSort_XX(Trim(tmpVal)))
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 45
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0).Style.ForeColor = Color.Blue

        For L1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' The first section is already shown when this exits, so a short C_Med_T list leaves only
        ' the earlier issue's results.
        If Fm_main.C_Med_T.Count < 8 Then
            KFun.S_MsgA(str2 & "期媒体预测数据未到！")
            Exit Sub
        End If
        ' Resets the counts so the second top-five uses C_Med_T alone.
        ReDim icol_v1(16), icol_v2(16)
        For L1 = 1 To Fm_main.C_Med_T.Count
            i = Fm_main.C_Med_T(L1).IndexOf(" ")
            Dim strArr6(5) As String
            J = 0
            For L2 = Fm_main.C_Med_T(L1).length - 5 To Fm_main.C_Med_T(L1).Length Step 2
                J = J + 1
                tmpVal = Mid(Fm_main.C_Med_T(L1), L2, 2)
                If Val(tmpVal) < 17 Then
                    icol_v1(tmpVal) += 1
                End If
                strArr6((J - 1) * 2) = tmpVal

                ' With no known draw, the check cells stay empty instead of showing a miss.
                If str3 = "?" Or str3 = "" Then
                    strArr6((J - 1) * 2 + 1) = ""
                Else
                    If str3 = tmpVal Then
                        strArr6((J - 1) * 2 + 1) = "√"
                    Else
                        strArr6((J - 1) * 2 + 1) = "×"
                    End If
                End If

            Next
            Dgw_v.Rows.Add((L1.ToString & ". " & Mid(Fm_main.C_Med_T(L1), 1, i)))
            For J = 1 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(J).Value = strArr6(J - 1)
            Next
        Next

        ' Scans every row again, including the first section, which only reapplies the same grey
        ' style there.
        For L1 = 0 To Dgw_v.RowCount - 1
            For L2 = 2 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(L1).Cells(L2).Value = "×" Then
                    Dgw_v.Rows(L1).Cells(L2).Style.ForeColor = Color.Black
                    Dgw_v.Rows(L1).Cells(L2).Style.BackColor = Color.LightGray
                End If
            Next
        Next

        tmpVal = ""
        icol_v2 = KFun.F_sortIndex(icol_v1)
        For L2 = icol_v2.Length - 1 To icol_v2.Length - 5 Step -1
            tmpVal &= Format((icol_v2(L2)), "00") & " "
        Next
        Dgw_v.Rows.Add(("第" & str2 & "期蓝球开奖： " & str3 & vbCrLf & vbCrLf & str2 & "期媒体预测前 5 蓝：") & KFun.F_strSort_XX(Trim(tmpVal)))
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 45
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0).Style.ForeColor = Color.Blue
        J = 0
        ' Overwrites cells 1, 3 and 5 with "蓝1" to "蓝3" and their neighbours with "验", so this
        ' last row repeats the column titles below the data.
        For L1 = 1 To Dgw_v.ColumnCount - 2 Step 2
            J = J + 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1 + 1).Style.ForeColor = Color.Blue
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1).Value = "蓝" & J
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1 + 1).Value = "验"
        Next

        For L1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(L1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next


    End Sub

#End Region

End Class
