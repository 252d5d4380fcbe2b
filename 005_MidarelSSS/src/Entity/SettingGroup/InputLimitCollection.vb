' Holds input limit entries as a list and returns the first entry whose control name matches
' exactly (invariant-culture, case-sensitive), or Nothing.
Option Explicit On
Option Infer Off
Option Strict On

Namespace Entity.SettingGroup

	''' <summary>
	''' input limit collection
	''' </summary>
	Public Class InputLimitCollection
		Inherits List(Of InputLimitEntity)

		Public Sub New()
			MyBase.New
		End Sub

		Public Function GetInputLimitEntity(ByVal controlName As String) As InputLimitEntity
			For Each res As InputLimitEntity In Me
				If res.Control.Equals(controlName, StringComparison.InvariantCulture) Then
					Return res
				End If
			Next
			Return Nothing
		End Function

	End Class

End Namespace
