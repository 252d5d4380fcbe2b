Partial Class SelectionDevice
    Inherits Midarel.SSS.BaseWindow

    Friend WithEvents shtCoolingRunTime As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents lblOutdoorTemperatureMaxUnit As System.Windows.Forms.Label
    Friend WithEvents lblOutdoorTemperatureMax As System.Windows.Forms.Label
    Friend WithEvents lblOutdoorTemperatureMinUnit As System.Windows.Forms.Label
    Friend WithEvents lblOutdoorTemperatureMin As System.Windows.Forms.Label
    Friend WithEvents lblOutdoorTemperature As System.Windows.Forms.Label
    Friend WithEvents lblThermoOffTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lblThermoOffTemperature As System.Windows.Forms.Label
    Friend WithEvents lblRequiredCapacityUnit As System.Windows.Forms.Label
    Friend WithEvents lblRequiredCapacity As System.Windows.Forms.Label
    Friend WithEvents chkUseCooling As System.Windows.Forms.CheckBox
    Friend WithEvents dtpCoolPeriodEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCoolPeriodBetween As System.Windows.Forms.Label
    Friend WithEvents dtpCoolPeriodStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCoolingRunTime As System.Windows.Forms.Label
    Friend WithEvents lblCoolingPeriod As System.Windows.Forms.Label
    Friend WithEvents dtpHeatPeriodEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHeatPeriodBetween As System.Windows.Forms.Label
    Friend WithEvents dtpHeatPeriodStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboCity As System.Windows.Forms.ComboBox
    Friend WithEvents cboCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblHeatingRunTime As System.Windows.Forms.Label
    Friend WithEvents lblHeatingPeriod As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents chkYear As System.Windows.Forms.CheckBox
    Friend WithEvents tctSystem As Steema.TeeChart.TChart
    Friend WithEvents chkNightSetBack As System.Windows.Forms.CheckBox
    Friend WithEvents dtpHeatPeriodEnd2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHeatPeriodBetween2 As System.Windows.Forms.Label
    Friend WithEvents dtpHeatPeriodStart2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblOtherUnit As System.Windows.Forms.Label
    Friend WithEvents lblSystemLine2 As System.Windows.Forms.Label
    Friend WithEvents lblSystemLine1 As System.Windows.Forms.Label
    Friend WithEvents tpgSystemImage As System.Windows.Forms.TabPage
    Friend WithEvents metSystem As BTIS.MetaDraw.MetaDraw
    Friend WithEvents shtInputFunction As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents shtLocalSupplyDevice As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents cboHotWaterCylinder As System.Windows.Forms.ComboBox
    Friend WithEvents lblHotWaterCylinder As System.Windows.Forms.Label
    Friend WithEvents tctAutoCurve As Steema.TeeChart.TChart
    Friend WithEvents btnExtendedGraph As System.Windows.Forms.Button
    Friend WithEvents lblHeatingPeriodP2 As System.Windows.Forms.Label
    Friend WithEvents lblHeatingPeriodP1 As System.Windows.Forms.Label
    Friend WithEvents lblHeatingSetTempUnit As System.Windows.Forms.Label
    Friend WithEvents nudHeatingSetTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHeatingSetTemp As System.Windows.Forms.Label
    Friend WithEvents chkUseAutoCurve As System.Windows.Forms.CheckBox
    Friend WithEvents lblCoolingPeriodP1 As System.Windows.Forms.Label
    Friend WithEvents lblCoolingSetTempUnit As System.Windows.Forms.Label
    Friend WithEvents nudCoolingSetTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCoolingSetTemp As System.Windows.Forms.Label

End Class
