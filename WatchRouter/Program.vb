Imports System.IO
Imports System.Threading
Imports FileRouter.Lib

''' <summary>
''' ルーター（マネージャーがルーティングごとに起動する。引数は設定ファイル(.trs)のパス）
''' </summary>
Module Program

    ''' <summary>
    ''' args(0) must be the settings path. The log takes its base name, so "x.trs" writes log "x".
    ''' </summary>
    Sub Main(ByVal args As String())
        Dim setting As ToCommonSetting = CType(ToBaseSetting.LoadFromBinaryFile(args(0)), ToCommonSetting)
        RouterLog.Open(Path.GetFileNameWithoutExtension(args(0)))
        Dim r As New Router(setting)

        setting.PrintParam()
        RouterLog.Write(RouterLogLevel.Info, setting.Name & " のルーターを開始しました。")
        r.Watch()

        ' 監視中はバックアップ時刻を待つ
        Dim lastSync As DateTime = DateTime.MinValue
        While True
            Thread.Sleep(10000)
            ' Truncates the time to the whole minute. The 10-second loop sees each minute several
            ' times, and lastSync limits Backup to once per matching minute.
            Dim nowMin As New DateTime((Now.Ticks \ TimeSpan.TicksPerMinute) * TimeSpan.TicksPerMinute)
            If nowMin > lastSync AndAlso setting.IsSyncTime(nowMin) Then
                lastSync = nowMin
                r.Backup()
            End If
        End While
    End Sub

End Module
