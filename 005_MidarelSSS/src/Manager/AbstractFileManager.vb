' Base for classes that read and write one named file. Subclasses supply Read(path) and
' Write(item, path), and the parameterless overloads pass the application path from
' Util.AppUtils.GetAppPath. GetFullPath joins a folder and FileName with a backslash, so folder
' data and FileName a.xml give data\a.xml.
Imports VALRIVIA.Framework
Namespace Manager

    ''' <summary>
    ''' ファイル保持 抽象クラス
    ''' </summary>
    Public MustInherit Class AbstractFileManager

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets FileName through the property; the parameterless constructor leaves it Nothing, and
        ''' GetFullPath then ends in a bare backslash.
        ''' </summary>
        Public Sub New(ByVal fileName As String)
            MyClass.FileName = fileName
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
        Public Function Read() As Object
            Return Me.Read(Util.AppUtils.GetAppPath())
        End Function

        Public MustOverride Function Read(ByVal path As String) As Object

        Public Sub Write(ByVal item As Object)
            Me.Write(item, Util.AppUtils.GetAppPath())
        End Sub

        Public MustOverride Sub Write(ByVal item As Object, ByVal path As String)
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
