' Keeps a list of previously entered values for each of four name fields, plus the last chosen
' country and city. The public Add sends non-empty text to one list chosen by HistoryTypes. The
' private Add keeps each list sorted and free of duplicates. GetHistory returns an array copy of
' one list.
Option Strict On

Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup

    Public Class InputHistoryEntity
        Public Sub New()
        End Sub

        <XmlArrayItem("UserName")>
        Public Property UserNameLog As New List(Of String)

        <XmlArrayItem("EndUserName")>
        Public Property EndUserNameLog As New List(Of String)

        <XmlArrayItem("InstalledTraderName")>
        Public Property InstalledTraderNameLog As New List(Of String)

        <XmlArrayItem("PersonInChargeName")>
        Public Property PersonInChargeNameLog As New List(Of String)

        Public Property LastCountry As String
        Public Property LastCity As String

        ''' <summary>
        ''' Null or empty text is dropped, and a type with no matching case is ignored without
        ''' error.
        ''' </summary>
        Public Sub Add(type As HistoryTypes, text As String)
            If Not String.IsNullOrEmpty(text) Then
                Select Case type
                    Case HistoryTypes.UserName
                        Add(text, _UserNameLog)

                    Case HistoryTypes.EndUserName
                        Add(text, _EndUserNameLog)

                    Case HistoryTypes.InstalledTraderName
                        Add(text, _InstalledTraderNameLog)

                    Case HistoryTypes.PersonInChargeName
                        Add(text, _PersonInChargeNameLog)
                End Select

            End If
        End Sub

        ''' <summary>
        ''' Contains uses ordinal equality, so entries that differ only in case are both kept.
        ''' Sorting after each insert keeps the list in current-culture order.
        ''' </summary>
        Private Sub Add(text As String, list As List(Of String))
            If Not list.Contains(text) Then
                list.Add(text)
                list.Sort()
            End If
        End Sub

        Public Function GetHistory(type As HistoryTypes) As String()
            Select Case type
                Case HistoryTypes.UserName
                    Return _UserNameLog.ToArray

                Case HistoryTypes.EndUserName
                    Return _EndUserNameLog.ToArray

                Case HistoryTypes.InstalledTraderName
                    Return _InstalledTraderNameLog.ToArray

                Case HistoryTypes.PersonInChargeName
                    Return _PersonInChargeNameLog.ToArray

            End Select
            ' Reached only for a type not handled above, so callers can receive Nothing.
            Return Nothing
        End Function
    End Class
End Namespace
