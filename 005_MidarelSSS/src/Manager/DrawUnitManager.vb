' Loads and saves the collection of drawing parts as XML and keeps the last loaded collection for
' callers through DrawUnits. The constructor takes the file name from the "DrawUnit" application
' setting. Read and Write pass the given path through the base class's GetFullPath and serialize
' the whole collection with XmlFileSerializer.
Imports System.Xml.Serialization
Imports VALRIVIA.Framework.Serialization
Imports VALRIVIA.Framework.Util

Namespace Manager

    Public Class DrawUnitManager : Inherits AbstractManager

        Private _drawUnits As New Entity.ProjectGroup.DrawUnitCollection


        Public Sub New()
            MyBase.New()
            Me._drawUnits = New Entity.ProjectGroup.DrawUnitCollection
            MyBase.FileName = AppUtils.GetAppSetting("DrawUnit")
        End Sub


        ''' <summary>
        ''' 描画部品読込(String型)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Public ReadOnly Property DrawUnits() As Entity.ProjectGroup.DrawUnitCollection
            Get
                Return Me._drawUnits
            End Get
        End Property

        ''' <summary>
        ''' 描画部品リストの読込
        ''' </summary>
        ''' <param name="path">パス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Overrides Function Read(ByVal path As String) As Boolean
            Dim ser As New XmlFileSerializer(Of Entity.ProjectGroup.DrawUnitCollection)

            ' Read replaces the held collection outright, so a failed load leaves DrawUnits
            ' returning Nothing, not the previous data.
            Me._drawUnits = ser.Deserialize(Me.GetFullPath(path))
            If (Me._drawUnits Is Nothing) Then
                Return False
            End If
            Return True
        End Function

        Public Overloads Overrides Function Write(ByVal path As String) As Boolean
            Dim ser As New XmlFileSerializer(Of Entity.ProjectGroup.DrawUnitCollection)

            ser.Serialize(Me.GetFullPath(path), Me._drawUnits)
            ' The result is True whenever Serialize returns without throwing; there is no False
            ' path.
            Return True
        End Function

    End Class

End Namespace
