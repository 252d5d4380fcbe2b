Imports System.Reflection
Imports System.Windows.Forms
Imports VALRIVIA.Framework.Util

''' <summary>
''' Builds the program's forms as Startup does and reaches their controls.
''' </summary>
Friend Module TestForms

    ''' <summary>Reads the startup data the way Startup.Main does and hands it to the form.</summary>
    Friend Function Prepare(Of T As {BaseWindow, New})() As T
        Dim settings As New Manager.SettingManager(AppUtils.GetAppSetting("Settings"))
        settings.Read()
        Dim constants As New Manager.ConstantManager(AppUtils.GetAppSetting("Constant"))
        constants.Read()
        Dim coefficients As New Manager.CoefficientCorrectManager(AppUtils.GetAppSetting("CoefficientCorrect"))
        coefficients.Read()
        Dim form As New T()
        form.ApplicationSetting = settings.ApplicationSetting
        form.CountryInformationCollection = CType(New Manager.CountryInformationManager(AppUtils.GetAppSetting("CountryInformation")).Read(), Entity.CalculationGroup.CountryInformationCollection)
        form.Constants = constants.GetConstants(True)
        form.CoefficientCorrects = coefficients.GetCoefficientCorrects(True)
        Return form
    End Function

    ''' <summary>A control or field of a form by its name.</summary>
    Friend Function Member(Of T)(owner As Object, name As String) As T
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(owner, Nothing), T)
        Return CType(owner.GetType().GetField(name, flags).GetValue(owner), T)
    End Function

    ''' <summary>Calls a private method of a form.</summary>
    Friend Function Invoke(owner As Object, name As String, ParamArray args As Object()) As Object
        Return owner.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(owner, args)
    End Function

End Module
