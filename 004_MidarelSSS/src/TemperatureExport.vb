' Lets the user choose an export scope (template, all data, one country or one city) and a target
' .xls path, then runs a TemperatureController export behind a modal progress dialog. Toolbar and
' button clicks forward to the matching menu handlers, so each action has one implementation. The
' export type selection turns the country and city combo boxes on or off. CheckBeforeExport then
' reads that Enabled state to decide which fields must be filled. Initialize selects the first
' export type and loads the country list.
Option Explicit On
Option Strict On
Imports Midarel.SSS.Controller
Imports VALRIVIA.Framework.UI.Forms.Control

''' <summary>
''' 気温データエクスポートフォーム
''' </summary>
Partial Public Class TemperatureExport
    Inherits BaseWindow

#Region "メニューストリップイベント"
    Private Sub mnusubFileSelect_Click(sender As System.Object, e As System.EventArgs) Handles mnusubFileSelect.Click
        Dim filePath As String
        Try
            ' An empty or null result, for example when the dialog is cancelled, leaves the
            ' current path in the text box unchanged.
            filePath = GetSaveFileName(String.Empty, "XLS File|*.xls")
            If Not String.IsNullOrEmpty(filePath) Then
                Me.txtExportFile.Text = filePath
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubExport_Click(sender As System.Object, e As System.EventArgs) Handles mnusubExport.Click
        Dim controller As TemperatureController
        Dim max As Integer = 0

        Try
            ' Validation runs before any dialog or controller is created, so a missing field
            ' aborts with a message and nothing is exported.
            Me.CheckBeforeExport()

            Using dlg As New ProgressDialog
                dlg.Text = Me.Text
                dlg.Message = Me.MessageManager.GetMessage(MessageNoTemperatureExport.NormalMessageExport)

                controller = New TemperatureController(Me.CountryInformationCollection, Me.MessageManager)
                controller.SynchronizingObject = Me
                ' Handlers are attached before BeginExport so that no state or progress event
                ' raised by the export is missed.
                AddHandler controller.ProcessStateChanged, AddressOf dlg.ProcessStateChanged
                AddHandler controller.ProgressChanged, AddressOf dlg.ProgressChanged

                ' The progress range starts at two steps and adds one per city covered by the
                ' scope. A country with 3 cities gives 5, a single city gives 3, and a template
                ' stays at 2.
                max = 2
                With Me
                    Select Case Me.cboExportType.SelectedIndex
                        Case ExportSetting.AllData
                            max = max + Me.CountryInformationCollection.GetCityCount()
                        Case ExportSetting.Country
                            max = max + Me.CountryInformationCollection.GetCityCount(Me.cboCountry.Text)
                        Case ExportSetting.City
                            max = max + 1
                        Case ExportSetting.Template
                            'NOP
                    End Select
                End With
                dlg.MaxPercentage = max

                ' The export is started first, and ShowDialog then blocks this handler until the
                ' dialog closes. After that, Using disposes the dialog.
                controller.BeginExport(Me.cboExportType.SelectedIndex, Me.cboCountry.Text, Me.cboCity.Text, Me.txtExportFile.Text)

                dlg.ShowDialog()
            End Using

        Catch ex As ApplicationException
            ' ApplicationException carries the validation messages from CheckBeforeExport and is
            ' shown through its own path. Any other exception goes to the generic display.
            Me.ShowApplicationException(ex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubClose_Click(sender As System.Object, e As System.EventArgs) Handles mnusubClose.Click
        Me.Close()
    End Sub

    Private Sub mnusubHelp_Click(sender As System.Object, e As System.EventArgs) Handles mnusubHelp.Click
        Try
            Me.ShowSplash()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

#Region "ツールバーイベント"
    Private Sub tlsbtnFileSelect_Click(sender As System.Object, e As System.EventArgs) Handles tlsbtnFileSelect.Click
        ' The original sender and arguments are passed through unchanged.
        Me.mnusubFileSelect_Click(sender, e)
    End Sub

    Private Sub tlsbtnExport_Click(sender As System.Object, e As System.EventArgs) Handles tlsbtnExport.Click
        Me.mnusubExport_Click(sender, e)
    End Sub

    Private Sub tlsbtnClose_Click(sender As System.Object, e As System.EventArgs) Handles tlsbtnClose.Click
        Me.mnusubClose_Click(sender, e)
    End Sub

#End Region

#Region "イベント"
    Private Sub btnFileSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnFileSelect.Click
        Me.mnusubFileSelect_Click(sender, e)
    End Sub

    Private Sub cboCountry_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCountry.SelectedIndexChanged
        Try
            ' The city list is rebuilt only in City mode. In other modes it is left as it is,
            ' because the city box is disabled there.
            If Me.cboExportType.SelectedIndex = ExportSetting.City Then
                '国が変わると都市も変化。
                Me.cboCity.Items.Clear()
                ' The city names are converted to an Object array because Items.AddRange takes
                ' Object().
                Me.cboCity.Items.AddRange(CType(Me.CountryInformationCollection.GetCityNames(Me.cboCountry.Text).ToArray, Object()))
                ' A country with no cities leaves the city box empty, so CheckBeforeExport rejects
                ' the export.
                If Me.cboCity.Items.Count > 0 Then
                    Me.cboCity.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub cboExportType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboExportType.SelectedIndexChanged
        Try
            Select Case Me.cboExportType.SelectedIndex
                Case ExportSetting.Template, ExportSetting.AllData
                    Me.cboCountry.Enabled = False
                    Me.cboCity.Enabled = False
                    ' Clearing the selection stops a stale city from staying selected while the
                    ' box is disabled.
                    Me.cboCity.SelectedIndex = -1
                Case ExportSetting.Country
                    Me.cboCountry.Enabled = True
                    Me.cboCity.Enabled = False
                    Me.cboCity.SelectedIndex = -1
                Case ExportSetting.City
                    Me.cboCountry.Enabled = True
                    Me.cboCity.Enabled = True
                    ' Entering City mode fills the city list for the country already selected.
                    Me.cboCountry_SelectedIndexChanged(sender, e)
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

#Region "メソッド"
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        Me.cboCountry.Items.Clear()
        Me.cboCity.Items.Clear()

        ' Setting the index raises cboExportType_SelectedIndexChanged, which sets the enabled
        ' state of the combo boxes before the country list is filled.
        Me.cboExportType.SelectedIndex = 0
        Me.cboCountry.Items.AddRange(CType(Me.CountryInformationCollection.GetCountryNames().ToArray, Object()))
        If Me.cboCountry.Items.Count > 0 Then
            Me.cboCountry.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The checks run in this order, and only the first failure is reported. Disabled fields are
    ''' skipped, so the rules follow the current export type.
    ''' </summary>
    Private Sub CheckBeforeExport()
        If String.IsNullOrEmpty(Me.cboExportType.Text) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureExport.ErrorMessageExportType))
        End If

        If Me.cboCountry.Enabled Then
            If String.IsNullOrEmpty(Me.cboCountry.Text) Then
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureExport.ErrorMessageCountry))
            End If
        End If

        If Me.cboCity.Enabled Then
            If String.IsNullOrEmpty(Me.cboCity.Text) Then
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureExport.ErrorMessageCity))
            End If
        End If

        If Me.txtExportFile.Enabled Then
            If String.IsNullOrEmpty(Me.txtExportFile.Text) Then
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureExport.ErrorMessageExportFile))
            End If
        End If

        ' This refuses the export when no country information has been loaded into the collection.
        If Me.CountryInformationCollection.Country Is Nothing Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoTemperatureExport.ErrorMessageCountryInformationFile))
        End If
    End Sub
#End Region
End Class
