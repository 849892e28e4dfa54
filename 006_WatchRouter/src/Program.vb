Imports System.IO
Imports System.Threading
Imports FileRouter.Lib

''' <summary>
''' ルーター（マネージャーがルーティングごとに起動する。引数は設定ファイル(.trs)のパス）
''' 第2引数 /backup のときはバックアップを1回実行して終了する.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        Dim setting As ToCommonSetting = CType(ToBaseSetting.LoadFromBinaryFile(args(0)), ToCommonSetting)
        RouterLog.Open(Path.GetFileNameWithoutExtension(args(0)))
        Dim r As New Router(setting)

        If args.Length > 1 AndAlso args(1) = "/backup" Then
            Return If(r.Backup(), 0, 1)
        End If

        setting.PrintParam()
        RouterLog.Write(RouterLogLevel.Info, setting.Name & " のルーターを開始しました。")
        r.Watch()

        ' 監視中はバックアップ時刻を待つ
        Dim lastSync As DateTime = DateTime.MinValue
        While True
            Thread.Sleep(10000)
            Dim nowMin As DateTime = Now.AddSeconds(-Now.Second)
            If nowMin > lastSync AndAlso setting.IsSyncTime(nowMin) Then
                lastSync = nowMin
                r.Backup()
            End If
        End While
    End Function

End Module
