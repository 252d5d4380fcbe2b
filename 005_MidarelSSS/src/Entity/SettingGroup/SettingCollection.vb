' Typed collection of SettingEntity that finds an entry by binary search and makes a deep copy by
' cloning each element, in order, into a new collection.
Option Strict On

Namespace Entity.SettingGroup
''' <summary>
''' 設定値を管理するコレクションクラス
''' </summary>
''' <remarks></remarks>
Public Class SettingCollection
    Inherits VALRIVIA.Framework.Collections.GenericCollection(Of SettingEntity)
    Implements ICloneable

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub
#End Region

#Region "メソッド"
    ''' <summary>
    ''' 設定情報をもとに値を取得する
    ''' </summary>
    ''' <param name="key">検索キー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSettingEntity(ByVal key As SettingEntity) As SettingEntity

        ' Binary search finds entries reliably only while the items are kept in the order
        ' SettingEntity's comparison defines. A negative index means no match and yields Nothing.
        Dim index As Integer = Me.BinarySearch(key)

        If index < 0 Then
            Return Nothing
        Else
            Return Me.Item(index)
        End If
    End Function

    ''' <summary>
    ''' クローンを作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As SettingCollection
        Return CType(CloneableClone, SettingCollection)
    End Function

    Private Function CloneableClone() As Object Implements ICloneable.Clone

        Dim msClone As New SettingCollection

        ' Each element's Clone is added in the same order, so the copy stays sorted if this
        ' collection is.
        For Each obj As SettingEntity In Me
            msClone.Add(obj.Clone)
        Next

        Return msClone

    End Function
#End Region

End Class

End Namespace
