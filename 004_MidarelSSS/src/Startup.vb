' Starts the application as a single instance, guarded by a mutex named after the product. While
' the splash screen is shown, it loads settings, constants, coefficient corrections, country
' information and project history. The splash then stays up for at least one second, and the
' agreement dialog runs unless the history says to skip it. Finally the main window is run with
' the loaded data. The mutex is held for the whole message loop, and every exit path closes it in
' Finally.
Imports System.Windows.Forms
Imports System.Threading

Module Startup

    ''' <summary>スプラッシュスクリーン表示時間</summary>
    Private Const SplashTime As Integer = 1000

    ''' <summary>アプリケーションのエントリーポイントです。</summary>
    Public Sub Main()
        ' 多重起動チェック用Mutex
        Dim hMutex As Mutex = Nothing
        Try
            'Mutexオブジェクトの作成
            hMutex = New Mutex(False, Application.ProductName)

            '得られなかった場合は、すでに起動していると判断する
            If Not hMutex.WaitOne(0, False) Then
                ' Another running instance already owns the mutex, so this one exits without
                ' showing anything. The Finally block still closes the handle.
                Return
            End If

            ' ストップウォッチ開始
            Dim sw As New Stopwatch
            ' The load time is measured so that the splash wait below can subtract it.
            sw.Start()

            ' スプラッシュの表示
            Dim splash As New SplashWindow()
            splash.ShowSplash(GetType(SplashWindow))

            ' 環境設定を読み込む
            Dim settingManager As New Manager.SettingManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("Settings"))
            settingManager.Read()

            ' 定数を読み込む
            Dim constantManager As New Manager.ConstantManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("Constant"))
            constantManager.Read()

            '区分係数補正を読み込む
            Dim coeffManager As New Manager.CoefficientCorrectManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("CoefficientCorrect"))
            coeffManager.Read()

            '海外出力値集計
            Dim countryInformationManager As Manager.CountryInformationManager
            Dim countryInformationCollection As Entity.CalculationGroup.CountryInformationCollection
            countryInformationManager = New Manager.CountryInformationManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("CountryInformation"))
            countryInformationCollection = CType(countryInformationManager.Read(), Entity.CalculationGroup.CountryInformationCollection)

            ' 履歴を読み込む
            Dim historyManager As New Manager.ProjectHistoryManager()
            historyManager.Read()

            ' スプラッシュ最低表示時間まで待機
            sw.Stop()
            ' If loading took 300 ms, the thread sleeps for 700 ms; if it took 1000 ms or more,
            ' there is no sleep. The Int32.MaxValue check keeps Convert.ToInt32 from overflowing.
            If Int32.MaxValue > sw.ElapsedMilliseconds AndAlso SplashTime > Convert.ToInt32(sw.ElapsedMilliseconds) Then
                Thread.Sleep(SplashTime - Convert.ToInt32(sw.ElapsedMilliseconds))
            End If

            ' スプラッシュを閉じる
            splash.CloseSplash()

            '  規約確認を行う
            If Not historyManager.HistoryList.AgreeNoDisp Then
                Using dlg As New AgreementWindow()
                    dlg.ProjectHistory = historyManager
                    ' Any result other than OK ends the application before the main window is
                    ' created.
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        Return
                    End If
                End Using
            End If

            'デバッグモード?
            Dim dbgoutput As String = VALRIVIA.Framework.Util.AppUtils.GetAppSetting("DebugOutput")
            ' TryParse writes straight into IsSecretMode, so a missing or unparsable setting
            ' leaves it False.
            Boolean.TryParse(dbgoutput, settingManager.ApplicationSetting.IsSecretMode)

            ' メインを表示
            Dim mainWindow As New MainWindow()
            mainWindow.ApplicationSetting = settingManager.ApplicationSetting
            mainWindow.CountryInformationCollection = countryInformationCollection
            mainWindow.Constants = constantManager.GetConstants(True)
            mainWindow.CoefficientCorrects = coeffManager.GetCoefficientCorrects(True)
            mainWindow.HistoryList = historyManager.HistoryList

            ' This call blocks until the main window closes.
            Application.Run(mainWindow)

            ' KeepAlive keeps the mutex reachable for the whole message loop, so the
            ' single-instance lock cannot be collected while the application runs. ReleaseMutex is
            ' reached only on a normal exit.
            GC.KeepAlive(hMutex)
            hMutex.ReleaseMutex()

        Finally
            'ミューテックスを解放
            If hMutex IsNot Nothing Then hMutex.Close()

        End Try
    End Sub

End Module
