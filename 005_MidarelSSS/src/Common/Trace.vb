' Formats an exception's time, source hash, source, failing method, message and stack trace into
' one text block. The block is sent both to System.Diagnostics.Trace and to a single shared
' LogWriter named after the product. The private constructor and shared instance mean all callers
' write through the same LogWriter.
Imports VALRIVIA.Framework.Trace
Imports VALRIVIA.Framework.Common
Imports System.Text

Namespace Common
    ''' <summary>
    '''エラー記録用クラス
    ''' </summary>
    Public NotInheritable Class Trace
        Private Shared ReadOnly _Instance As LogWriter = New LogWriter

        Private Sub New()
        End Sub

        Public Shared Function GetInstance() As LogWriter
            Return _Instance
        End Function

        ''' <summary>
        '''エラー情報をログに記録する
        ''' </summary>
        ''' <param name="ex">例外オブジェクト</param>
        Public Shared Sub Write(ex As Exception)
            Dim log As StringBuilder = New StringBuilder
            ' VB strings have no escapes, so \n here is two literal characters, which the Replace
            ' below turns into CrLf.
            log.AppendFormat("[{0}]\n", Now())
            log.AppendFormat("(HashCode)  0x{0:X}\n", ex.Source.GetHashCode)
            log.AppendFormat("(Source)    {0}\n", ex.Source)
            log.AppendFormat("(Name)      {0}\n", ex.TargetSite.Name)
            log.AppendFormat("(Exception) {0}\n", ex.Message)
            log.AppendFormat("(StackTrace)\n{0}\n", ex.StackTrace)

            '改行記号の変換
            log = log.Replace("\n", vbCrLf)

            '単純なメッセージID／メッセージテキストの出力の場合
            System.Diagnostics.Trace.WriteLine(log.ToString)

            With Trace.GetInstance()
                .Name = My.Application.Info.ProductName
                .Write(log.ToString)
            End With
        End Sub
    End Class

End Namespace
