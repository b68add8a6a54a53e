Namespace BriviRen
''' <summary>
''' One counter of a style: what it measures (Type), how it is drawn (speed, text, font) and where
''' (the base area on the base image, the source area on its image group's images).
''' </summary>
<Serializable()> _
Public Class clsCounterInfoItem

    ''' <summary>How the base area of one counter lies against another's.</summary>
    Public Enum OverlapType
        None = 0
        Overlap
        Include
    End Enum

    ''' <summary>How fast the drawn value follows the measured one.</summary>
    Public Enum DrawSpeedType
        DIRECT = 0
        SPEED1
        SPEED2
        SPEED3
        SPEED4
        SPEED5
    End Enum

    ''' <summary>How the maximum of a user counter is found.</summary>
    Public Enum MaxValueFlag
        FIXED = 0
        MAXFIXED
        FLEXIBLE
    End Enum

    ''' <summary>
    ''' What a counter measures. Bits 4-7 are the category (clsCommon.CategoryToName), bits 0-3 the
    ''' item within it; the mask bits mark a single digit (COLUMNn), a text counter (TEXT), a date
    ''' and a clock (TIME, the highest bit, so every clock type is at or above TIME_MASK).
    ''' </summary>
    Public Enum CounterType
        COLUMN1_MASK = &H100
        COLUMN2_MASK = &H200
        COLUMN3_MASK = &H400
        TEXT_MASK = &H1000
        DATE_MASK = &H2000
        TIME_MASK = &H4000

        CPU_NOW = &H1
        CPU_AVE = &H2
        CPU_NOW_C1 = CPU_NOW Or COLUMN1_MASK
        CPU_NOW_C2 = CPU_NOW Or COLUMN2_MASK
        CPU_NOW_C3 = CPU_NOW Or COLUMN3_MASK
        CPU_AVE_C1 = CPU_AVE Or COLUMN1_MASK
        CPU_AVE_C2 = CPU_AVE Or COLUMN2_MASK
        CPU_AVE_C3 = CPU_AVE Or COLUMN3_MASK
        TEXT_CPU_NOW = CPU_NOW Or TEXT_MASK
        TEXT_CPU_AVE = CPU_AVE Or TEXT_MASK

        MEM_NOW = &H11
        MEM_NOW_C1 = MEM_NOW Or COLUMN1_MASK
        MEM_NOW_C2 = MEM_NOW Or COLUMN2_MASK
        MEM_NOW_C3 = MEM_NOW Or COLUMN3_MASK
        TEXT_MEM_NOW = MEM_NOW Or TEXT_MASK
        TEXT_MEM_VALUE = &H12 Or TEXT_MASK
        TEXT_MEM_MAX = &H13 Or TEXT_MASK

        DISK_NOW = &H21
        DISK_AVE = &H22
        DISKRD_NOW = &H23
        DISKWR_NOW = &H24
        DISK_NOW_C1 = DISK_NOW Or COLUMN1_MASK
        DISK_NOW_C2 = DISK_NOW Or COLUMN2_MASK
        DISK_NOW_C3 = DISK_NOW Or COLUMN3_MASK
        DISK_AVE_C1 = DISK_AVE Or COLUMN1_MASK
        DISK_AVE_C2 = DISK_AVE Or COLUMN2_MASK
        DISK_AVE_C3 = DISK_AVE Or COLUMN3_MASK
        DISKRD_NOW_C1 = DISKRD_NOW Or COLUMN1_MASK
        DISKRD_NOW_C2 = DISKRD_NOW Or COLUMN2_MASK
        DISKRD_NOW_C3 = DISKRD_NOW Or COLUMN3_MASK
        DISKWR_NOW_C1 = DISKWR_NOW Or COLUMN1_MASK
        DISKWR_NOW_C2 = DISKWR_NOW Or COLUMN2_MASK
        DISKWR_NOW_C3 = DISKWR_NOW Or COLUMN3_MASK
        TEXT_DISK_NOW = DISK_NOW Or TEXT_MASK
        TEXT_DISK_AVE = DISK_AVE Or TEXT_MASK
        TEXT_DISKRD_NOW = DISKRD_NOW Or TEXT_MASK
        TEXT_DISKWR_NOW = DISKWR_NOW Or TEXT_MASK

        NETWK_LAN1_RCVVALUE = &H31
        NETWK_LAN1_RCVAVE = &H32
        NETWK_LAN1_SNDVALUE = &H33
        NETWK_LAN1_SNDAVE = &H34
        NETWK_LAN2_RCVVALUE = &H35
        NETWK_LAN2_RCVAVE = &H36
        NETWK_LAN2_SNDVALUE = &H37
        NETWK_LAN2_SNDAVE = &H38
        TEXT_LAN1_RCVVALUE = NETWK_LAN1_RCVVALUE Or TEXT_MASK
        TEXT_LAN1_RCVAVE = NETWK_LAN1_RCVAVE Or TEXT_MASK
        TEXT_LAN1_SNDVALUE = NETWK_LAN1_SNDVALUE Or TEXT_MASK
        TEXT_LAN1_SNDAVE = NETWK_LAN1_SNDAVE Or TEXT_MASK
        TEXT_LAN2_RCVVALUE = NETWK_LAN2_RCVVALUE Or TEXT_MASK
        TEXT_LAN2_RCVAVE = NETWK_LAN2_RCVAVE Or TEXT_MASK
        TEXT_LAN2_SNDVALUE = NETWK_LAN2_SNDVALUE Or TEXT_MASK
        TEXT_LAN2_SNDAVE = NETWK_LAN2_SNDAVE Or TEXT_MASK
        TEXT_LAN1_RCVMAX = &H39 Or TEXT_MASK
        TEXT_LAN1_SNDMAX = &H3A Or TEXT_MASK
        TEXT_LAN2_RCVMAX = &H3B Or TEXT_MASK
        TEXT_LAN2_SNDMAX = &H3C Or TEXT_MASK

        BATTERY_NOW = &H41
        BATTERY_NOW_C1 = BATTERY_NOW Or COLUMN1_MASK
        BATTERY_NOW_C2 = BATTERY_NOW Or COLUMN2_MASK
        BATTERY_NOW_C3 = BATTERY_NOW Or COLUMN3_MASK
        TEXT_BATTERY_NOW = BATTERY_NOW Or TEXT_MASK

        DATE_YEAR_YY = &H51 Or DATE_MASK
        DATE_MONTH_MM = &H52 Or DATE_MASK
        DATE_DAY_DD = &H53 Or DATE_MASK
        DATE_WEEK = &H54 Or DATE_MASK
        DATE_YEAR_C1 = DATE_YEAR_YY Or COLUMN1_MASK
        DATE_YEAR_C2 = DATE_YEAR_YY Or COLUMN2_MASK
        DATE_MONTH_C1 = DATE_MONTH_MM Or COLUMN1_MASK
        DATE_MONTH_C2 = DATE_MONTH_MM Or COLUMN2_MASK
        DATE_DAY_C1 = DATE_DAY_DD Or COLUMN1_MASK
        DATE_DAY_C2 = DATE_DAY_DD Or COLUMN2_MASK
        TEXT_DATE_YY = DATE_YEAR_YY Or TEXT_MASK
        TEXT_MONTH = DATE_MONTH_MM Or TEXT_MASK
        TEXT_DAY = DATE_DAY_DD Or TEXT_MASK
        TEXT_WEEK = DATE_WEEK Or TEXT_MASK
        TEXT_DATE_YYYY = &H55 Or DATE_MASK Or TEXT_MASK

        TIME_HOUR12 = &H61 Or TIME_MASK
        TIME_HOUR24 = &H62 Or TIME_MASK
        TIME_MINUTE = &H63 Or TIME_MASK
        TIME_SECOND = &H64 Or TIME_MASK
        TIME_HOUR_C1 = TIME_HOUR24 Or COLUMN1_MASK
        TIME_HOUR_C2 = TIME_HOUR24 Or COLUMN2_MASK
        TIME_MINUTE_C1 = TIME_MINUTE Or COLUMN1_MASK
        TIME_MINUTE_C2 = TIME_MINUTE Or COLUMN2_MASK
        TIME_SECOND_C1 = TIME_SECOND Or COLUMN1_MASK
        TIME_SECOND_C2 = TIME_SECOND Or COLUMN2_MASK
        TEXT_HOUR12 = TIME_HOUR12 Or TEXT_MASK
        TEXT_HOUR24 = TIME_HOUR24 Or TEXT_MASK
        TEXT_MINUTE = TIME_MINUTE Or TEXT_MASK
        TEXT_SECOND = TIME_SECOND Or TEXT_MASK
        TEXT_AMPM = &H65 Or TIME_MASK Or TEXT_MASK

        USER_NOW = &H71
        USER_AVE = &H72
        TEXT_USER_NOW = USER_NOW Or TEXT_MASK
        TEXT_USER_AVE = USER_AVE Or TEXT_MASK

        TEXT_FIXED = &H81 Or TEXT_MASK
    End Enum

    Public Property CounterName As String = ""
    Public Property UseFlag As Boolean = True
    Public Property Type As CounterType = CounterType.CPU_NOW
    Public Property DrwaSpeed As DrawSpeedType = DrawSpeedType.DIRECT
    Public Property ImageGroupId As Integer = 0
    Public Property ImageCount As Integer = 0
    Public Property ClipBaseRect As Rectangle = Rectangle.Empty
    Public Property ClipBasePoints As New List(Of Point)
    Public Property ClipSourceRect As Rectangle = Rectangle.Empty
    Public Property ClipSourcePoints As New List(Of Point)
    Public Property Text As String = ""
    Public Property TextFont As Font = New Font(FontFamily.GenericSansSerif, 9.0!)
    Public Property FontColor As Color = Color.Black
    Public Property ZeroSuppress As Boolean = False
    Public Property UserCounter As String = ""
    Public Property UserCounterMaxValueFlag As MaxValueFlag = MaxValueFlag.FIXED
    Public Property UserCounterMaxValue As Double = 100.0
    Private m_lstCounterOverlap As New List(Of OverlapType)

    ''' <summary>The category of Type, bits 4-7 of its value.</summary>
    Public ReadOnly Property Category() As Integer
        Get
            Return (Type And &HF0) >> 4
        End Get
    End Property

    ''' <summary>
    ''' Entry n tells how this counter's base area lies against counter n's. The setter keeps a
    ''' copy, since the caller clears and refills one list for every counter.
    ''' </summary>
    Public Property CounterOverlap() As List(Of OverlapType)
        Get
            Return m_lstCounterOverlap
        End Get
        Set(ByVal value As List(Of OverlapType))
            m_lstCounterOverlap = New List(Of OverlapType)(value)
        End Set
    End Property

    ''' <summary>A copy whose lists can be edited without touching this counter.</summary>
    Public Function Copy() As clsCounterInfoItem
        Dim objCopy As clsCounterInfoItem = CType(Me.MemberwiseClone, clsCounterInfoItem)
        objCopy.ClipBasePoints = New List(Of Point)(ClipBasePoints)
        objCopy.ClipSourcePoints = New List(Of Point)(ClipSourcePoints)
        objCopy.CounterOverlap = m_lstCounterOverlap
        Return objCopy
    End Function

End Class
End Namespace
