' Base for file managers that keep their own data and report success. Subclasses implement
' Read(path) and Write(path) returning Boolean, and the parameterless overloads use the
' application path from Util.AppUtils.GetAppPath. Write takes no item, so the data to save lives
' in the subclass, and the protected constructor allows creation only through a subclass.
Imports VALRIVIA.Framework
Namespace Manager

    ''' <summary>
    ''' ファイル操作(XMLファイル) 汎用抽象クラス
    ''' </summary>
    Public MustInherit Class AbstractManager

        Protected Sub New()
        End Sub

        Private _FileName As String
        ''' <summary>ファイル名</summary>
        Public Property FileName() As String
            Get
                Return _FileName
            End Get
            Set(ByVal value As String)
                _FileName = value
            End Set
        End Property

#Region "Read/Write Members"
        Public Function Read() As Boolean
            Return Me.Read(Util.AppUtils.GetAppPath())
        End Function

        Public MustOverride Function Read(ByVal path As String) As Boolean

        Public Function Write() As Boolean
            Return Me.Write(Util.AppUtils.GetAppPath())
        End Function

        Public MustOverride Function Write(ByVal path As String) As Boolean
#End Region

#Region "Extension Members"

        Public Function GetFullPath() As String
            Return Me.GetFullPath(Util.AppUtils.GetAppPath())
        End Function

        Public Function GetFullPath(ByVal path As String) As String
            Return String.Format("{0}\{1}", path, _FileName)
        End Function
#End Region

    End Class

End Namespace
