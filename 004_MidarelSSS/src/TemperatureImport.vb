' Imports temperature data for a chosen country and city from an .xls file. Menu items, toolbar
' buttons and the file button all route into the same shared handlers. An import first checks the
' three inputs and then creates a TemperatureController. The controller's state and progress
' events are wired to a modal progress dialog before the import starts. Afterwards the form
' reloads its combo lists, keeping the previous choices.
Imports Midarel.SSS.Library.Imports
Imports Midarel.SSS.Library

''' <summary>
''' 気温データインポート フォームです。
''' </summary>
''' <remarks></remarks>
Public Class TemperatureImport
    Inherits BaseWindow

    ''' <summary>
    ''' ファイル指定メニューのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubFileSelect.Click

        Try

            ' The initial path is empty and only .xls files are offered. An empty result means the
            ' user cancelled, so the text box keeps its earlier path.
            Dim fileName As String = MyBase.GetOpenFileName(String.Empty, "XLS File|*.xls")

            If Not String.IsNullOrEmpty(fileName) Then
                Me.txtImportFile.Text = fileName
            End If

        Catch ex As Exception
            ' Errors are shown to the user here and go no further, so a failing dialog cannot
            ' close the form.
            MyBase.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' インポート実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubImport.Click

        Try

            ' This throws an ApplicationException at the first empty input. The catch below then
            ' shows the message, and no dialog or controller is ever created.
            CheckBeforeImport()

            Using dialog As ProgressDialog = New ProgressDialog()

                dialog.Text = Me.Text
                dialog.Message = Me.MessageManager.GetMessage(MessageNoTemperatureImport.NormalMessageImport)

                ' The controller receives the form's shared country collection and message
                ' manager, so its lists and messages match what this form uses.
                Dim temperatureController As Controller.TemperatureController = New Controller.TemperatureController(CountryInformationCollection, Me.MessageManager)

                ' Both event handlers are attached before BeginImport, so reports raised once the
                ' import starts reach the dialog.
                AddHandler temperatureController.ProcessStateChanged, New VALRIVIA.Framework.UI.Forms.Control.ProcessStateChangedEventHandler(AddressOf dialog.ProcessStateChanged)
                AddHandler temperatureController.ProgressChanged, New VALRIVIA.Framework.UI.Forms.Control.ProgressChangedEventHandler(AddressOf dialog.ProgressChanged)
                ' The form is set as the synchronizing object before the import begins, so it is
                ' already in place for every event the import raises.
                temperatureController.SynchronizingObject = Me

                ' インポード実行
                dialog.MaxPercentage = 5
                ' The combo text is passed as it stands, so a name typed by the user that is not
                ' in the lists is sent unchanged. ShowDialog then blocks until the dialog closes,
                ' and only after that are the lists reloaded.
                temperatureController.BeginImport(Me.cboCountry.Text, Me.cboCity.Text, Me.txtImportFile.Text)

                ' 処理状況ダイアログ表示
                dialog.ShowDialog()

                ' 画面再読込
                Me.Initialize()

            End Using

        Catch appEx As ApplicationException
            ' This catch must stay above the general one, because VB uses the first matching
            ' Catch. Validation messages go to ShowApplicationException, and anything else goes to
            ' ShowException.
            Me.ShowApplicationException(appEx)
        Catch ex As Exception
            MyBase.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 終了メニューのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' バージョンダイアログ表示処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubHelp.Click
        Try
            ' ShowSplash serves here as the version dialog.
            Me.ShowSplash()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル選択ボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlsbtnFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsbtnFileSelect.Click
        ' The toolbar button reuses the menu handler, so both paths behave identically.
        Me.mnusubFileSelect_Click(sender, e)
    End Sub

    ''' <summary>
    ''' インポートボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlsbtnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsbtnImport.Click
        Me.mnusubImport_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 終了ボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tlsbtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsbtnClose.Click
        Me.mnusubClose_Click(sender, e)
    End Sub

    ''' <summary>
    ''' テキスト変更時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCountry.TextChanged, cboCity.TextChanged
        Try

            ' Import is enabled only while both combos hold text. The file path is not checked
            ' here; CheckBeforeImport checks it when the import runs.
            If String.IsNullOrEmpty(Me.cboCountry.Text) OrElse _
                String.IsNullOrEmpty(Me.cboCity.Text) Then
                Me.mnusubImport.Enabled = False
                Me.tlsbtnImport.Enabled = False
            Else
                Me.mnusubImport.Enabled = True
                Me.tlsbtnImport.Enabled = True
            End If

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル選択ボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileSelect.Click
        ' The file button shares the menu handler, like the toolbar button does.
        Me.mnusubFileSelect_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 画面初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        ' The base initialization runs first, before the lists are rebuilt from
        ' CountryInformationCollection.
        MyBase.Initialize()

        ' The current text is saved before the lists are cleared, so the user's choice survives
        ' the rebuild.
        Dim selectedCountryName As String = Me.cboCountry.Text
        Dim selectedCityName As String = Me.cboCity.Text

        Me.cboCountry.Items.Clear()
        Me.cboCity.Items.Clear()

        Me.cboCountry.Items.AddRange(Me.CountryInformationCollection.GetCountryNames().ToArray)
        ' The city list holds every city of every country and is not filtered by the selected
        ' country.
        Me.cboCity.Items.AddRange(Me.CountryInformationCollection.GetAllCityNames().ToArray)

        If Me.cboCountry.Items.Count > 0 Then
            ' An empty saved text selects the first item, as on the first load. Otherwise the
            ' saved text is restored, even if that name is no longer in the list.
            If String.IsNullOrEmpty(selectedCountryName) Then
                Me.cboCountry.SelectedIndex = 0
            Else
                Me.cboCountry.Text = selectedCountryName
            End If
        End If

        If Me.cboCity.Items.Count > 0 Then
            If String.IsNullOrEmpty(selectedCityName) Then
                Me.cboCity.SelectedIndex = 0
            Else
                Me.cboCity.Text = selectedCityName
            End If
        End If
    End Sub

    ''' <summary>
    ''' インポート前処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckBeforeImport()

        ' The checks run in order: country, then city, then file. Only the first failure is
        ' reported, using its message from MessageManager.
        If String.IsNullOrEmpty(Me.cboCountry.Text) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureImport.ErrorMessageCountry))
        End If

        If String.IsNullOrEmpty(Me.cboCity.Text) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureImport.ErrorMessageCity))
        End If

        If String.IsNullOrEmpty(Me.txtImportFile.Text) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureImport.ErrorMessageImportFile))
        End If

    End Sub
End Class
