''' <summary>
''' 転送先に共通の設定（監視条件、転送条件、バックアップ設定）
''' </summary>
<Serializable()>
Public Class ToCommonSetting
    Inherits ToBaseSetting

    ''' <summary>
    ''' Set by subclass constructors, such as ToFsSetting's. Proto exposes it read-only, so the
    ''' protocol follows from the runtime type and is kept through serialization.
    ''' </summary>
    Protected _Proto As RoutingProtoType

    Public ReadOnly Property Proto() As RoutingProtoType
        Get
            Return Me._Proto
        End Get
    End Property

    Public Property Name As String
    Public Property Memo As String
    Public Property AutoStart As Boolean

    ' 監視設定
    Public Property WatchDir As String
    Public Property IsWatchSubDir As Boolean
    Public Property EnableCreateEvent As Boolean
    Public Property EnableChangeEvent As Boolean
    Public Property EnableDeleteEvent As Boolean
    Public Property EnableRenameEvent As Boolean
    Public Property SplitDeleteAndCreate As Boolean

    ' 転送条件
    Public Property ExtFilter As String
    Public Property WatchExtOnly As Boolean
    Public Property IsLimitFileSize As Boolean
    ''' <summary>
    ''' The settings form derives this from the upper-limit radio button: True means an upper limit,
    ''' False means a lower limit.
    ''' </summary>
    Public Property IsUpLimit As Boolean
    ''' <summary>制限サイズ(kByte)。-1は指定なし</summary>
    Public Property LimitSize As Long
    Public Property OnErrorStop As Boolean
    ''' <summary>
    ''' Stored as a ProcessPriorityClass value. The settings form maps its six trackbar positions
    ''' onto it.
    ''' </summary>
    Public Property RouterPriority As ProcessPriorityClass

    ' バックアップ設定
    Public Property EnableSync As Boolean
    Public Property SyncMon As Boolean
    Public Property SyncTue As Boolean
    Public Property SyncWed As Boolean
    Public Property SyncThu As Boolean
    Public Property SyncFri As Boolean
    Public Property SyncSat As Boolean
    Public Property SyncSun As Boolean
    ''' <summary>
    ''' SyncHour and SyncMin are compared exactly against dt.Hour and dt.Minute in IsSyncTime.
    ''' </summary>
    Public Property SyncHour As Integer
    Public Property SyncMin As Integer
    Public Property SyncExecInStopping As Boolean

    ''' <summary>
    ''' バックアップの実行時刻（チェックした曜日の SyncHour:SyncMin）かどうか.
    ''' </summary>
    Public Function IsSyncTime(ByVal dt As DateTime) As Boolean
        ' The array follows DayOfWeek order, with Sunday as 0 through Saturday as 6, so
        ' days(dt.DayOfWeek) picks the flag for that day.
        Dim days As Boolean() = {Me.SyncSun, Me.SyncMon, Me.SyncTue, Me.SyncWed, Me.SyncThu, Me.SyncFri, Me.SyncSat}
        ' Seconds are ignored. With SyncHour 3 and SyncMin 5 on a checked day, any dt from 3:05:00
        ' to 3:05:59 returns True, so a caller polling more often than once a minute sees True
        ' several times.
        Return Me.EnableSync AndAlso days(dt.DayOfWeek) AndAlso dt.Hour = Me.SyncHour AndAlso dt.Minute = Me.SyncMin
    End Function

    ''' <summary>
    ''' パラメータをログ出力する.
    ''' </summary>
    Public Overridable Sub PrintParam()
        ' Every line goes through RouterLog.Write, so nothing is logged unless RouterLog.Open ran
        ' first.
        RouterLog.Write(RouterLogLevel.Info, "Name            = " & Me.Name)
        RouterLog.Write(RouterLogLevel.Info, "Protocol        = " & Me.Proto.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Setting File    = " & Me.SettingFile)
        RouterLog.Write(RouterLogLevel.Info, "Watch Dir.      = " & Me.WatchDir)
        RouterLog.Write(RouterLogLevel.Info, "Watch Sub Dir.  = " & Me.IsWatchSubDir.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Events (C/U/D/R)= " & Me.EnableCreateEvent.ToString() & "/" & Me.EnableChangeEvent.ToString() & "/" & Me.EnableDeleteEvent.ToString() & "/" & Me.EnableRenameEvent.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Split Rename    = " & Me.SplitDeleteAndCreate.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Ext. Filter     = " & Me.ExtFilter & " (Only = " & Me.WatchExtOnly.ToString() & ")")
        RouterLog.Write(RouterLogLevel.Info, "Limit Size      = " & Me.IsLimitFileSize.ToString() & " " & Me.LimitSize.ToString() & "kB (Up = " & Me.IsUpLimit.ToString() & ")")
        RouterLog.Write(RouterLogLevel.Info, "On Error Stop   = " & Me.OnErrorStop.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Priority        = " & Me.RouterPriority.ToString())
        ' Minutes are padded to two digits and hours are not; hour 9 and minute 5 log as "9:05".
        RouterLog.Write(RouterLogLevel.Info, "Sync            = " & Me.EnableSync.ToString() & " " & Me.SyncHour.ToString() & ":" & Me.SyncMin.ToString("00"))
    End Sub

End Class
