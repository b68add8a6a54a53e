Imports System.Diagnostics

Namespace BriviRen
''' <summary>
''' Helpers both programs share: message texts and the names shown for counters.
''' </summary>
Public Class clsCommon

    ''' <summary>
    ''' A message text ready to show: the literal "\n" of the texts becomes a line break and {0},
    ''' {1}, ... take args in turn. With no args the text is left as it is.
    ''' </summary>
    Public Shared Function GetMessage(ByVal strFormat As String, ByVal ParamArray args() As Object) As String
        Dim strMessage As String = strFormat.Replace("\n", vbCrLf)
        If args Is Nothing OrElse args.Length = 0 Then Return strMessage
        Return String.Format(strMessage, args)
    End Function

    ''' <summary>The name of a category (clsCounterInfoItem.Category).</summary>
    Public Shared Function CategoryToName(ByVal intCategory As Integer) As String
        Select Case intCategory
            Case 0 : Return "CPU"
            Case 1 : Return "メモリ"
            Case 2 : Return "ディスク"
            Case 3 : Return "ネットワーク"
            Case 4 : Return "バッテリー"
            Case 5 : Return "日付"
            Case 6 : Return "時刻"
            Case 7 : Return "ユーザー指定"
            Case 8 : Return "テキスト"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' The name of a counter type: what it measures, then "(文字)" for a text counter and the
    ''' digit for a single-digit counter.
    ''' </summary>
    Public Shared Function CounterTypeToName(ByVal Type As clsCounterInfoItem.CounterType) As String
        Dim strName As String = ""
        Select Case Type And &HFF
            Case &H1 : strName = "CPU使用率"
            Case &H2 : strName = "CPU使用率(平均)"
            Case &H11 : strName = "空きメモリ率"
            Case &H12 : strName = "空きメモリ量"
            Case &H13 : strName = "物理メモリ量"
            Case &H21 : strName = "ディスク使用率"
            Case &H22 : strName = "ディスク使用率(平均)"
            Case &H23 : strName = "ディスク読込率"
            Case &H24 : strName = "ディスク書込率"
            Case &H31 : strName = "LAN1受信量"
            Case &H32 : strName = "LAN1受信量(平均)"
            Case &H33 : strName = "LAN1送信量"
            Case &H34 : strName = "LAN1送信量(平均)"
            Case &H35 : strName = "LAN2受信量"
            Case &H36 : strName = "LAN2受信量(平均)"
            Case &H37 : strName = "LAN2送信量"
            Case &H38 : strName = "LAN2送信量(平均)"
            Case &H39 : strName = "LAN1受信量(最大)"
            Case &H3A : strName = "LAN1送信量(最大)"
            Case &H3B : strName = "LAN2受信量(最大)"
            Case &H3C : strName = "LAN2送信量(最大)"
            Case &H41 : strName = "バッテリー残量"
            Case &H51 : strName = "年"
            Case &H52 : strName = "月"
            Case &H53 : strName = "日"
            Case &H54 : strName = "曜日"
            Case &H55 : strName = "年(4桁)"
            Case &H61 : strName = "時(12時間)"
            Case &H62 : strName = "時(24時間)"
            Case &H63 : strName = "分"
            Case &H64 : strName = "秒"
            Case &H65 : strName = "午前午後"
            Case &H71 : strName = "ユーザーカウンタ"
            Case &H72 : strName = "ユーザーカウンタ(平均)"
            Case &H81 : strName = "固定文字"
        End Select
        If (Type And clsCounterInfoItem.CounterType.TEXT_MASK) <> 0 And Type <> clsCounterInfoItem.CounterType.TEXT_FIXED Then
            strName &= "(文字)"
        End If
        If (Type And clsCounterInfoItem.CounterType.COLUMN1_MASK) <> 0 Then strName &= " 1桁目"
        If (Type And clsCounterInfoItem.CounterType.COLUMN2_MASK) <> 0 Then strName &= " 2桁目"
        If (Type And clsCounterInfoItem.CounterType.COLUMN3_MASK) <> 0 Then strName &= " 3桁目"
        Return strName
    End Function

    ''' <summary>The name of a draw speed.</summary>
    Public Shared Function DrawSpeed2Name(ByVal DrawSpeed As clsCounterInfoItem.DrawSpeedType) As String
        Select Case DrawSpeed
            Case clsCounterInfoItem.DrawSpeedType.DIRECT : Return "直接"
            Case clsCounterInfoItem.DrawSpeedType.SPEED1 : Return "速い"
            Case clsCounterInfoItem.DrawSpeedType.SPEED2 : Return "やや速い"
            Case clsCounterInfoItem.DrawSpeedType.SPEED3 : Return "普通"
            Case clsCounterInfoItem.DrawSpeedType.SPEED4 : Return "やや遅い"
            Case clsCounterInfoItem.DrawSpeedType.SPEED5 : Return "遅い"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' A byte count in at most four characters: below 1000 as it is, above that in K, M, G or T
    ''' (1024 each) with one decimal under 10, e.g. 1536 gives "1.5K". Shorter results are padded
    ''' in front with zeros when blnZeroSuppress is set, with spaces otherwise, as DrawText pads
    ''' its numbers.
    ''' </summary>
    Public Shared Function ConvValue(ByVal lngValue As Long, ByVal blnZeroSuppress As Boolean) As String
        Dim strUnits() As String = {"", "K", "M", "G", "T"}
        Dim dblValue As Double = lngValue
        Dim intUnit As Integer = 0
        Do While dblValue >= 1000 And intUnit < strUnits.Length - 1
            dblValue = dblValue / 1024
            intUnit += 1
        Loop
        Dim strText As String
        If intUnit > 0 And dblValue < 10 Then
            strText = (Math.Floor(dblValue * 10) / 10).ToString("0.0") & strUnits(intUnit)
        Else
            strText = Math.Floor(dblValue).ToString() & strUnits(intUnit)
        End If
        Return strText.PadLeft(4, IIf(blnZeroSuppress, "0"c, " "c))
    End Function

    ''' <summary>
    ''' The instances of the "Network Interface" performance counters in name order; (0) is LAN1
    ''' and (1) LAN2, an empty name where the machine has fewer.
    ''' </summary>
    Public Shared ReadOnly Property NetworkInstances() As String()
        Get
            Dim lstNames As New List(Of String)(New PerformanceCounterCategory("Network Interface").GetInstanceNames())
            lstNames.Sort()
            Do While lstNames.Count < 2
                lstNames.Add("")
            Loop
            Return lstNames.ToArray()
        End Get
    End Property

End Class
End Namespace
