' Keeps one ConstantCollection and loads or saves it in one of two formats, chosen by the
' extension of the GetFullPath result. A .xml path, in any case, is plain XML, and any other path
' is XML encrypted with RijndaelManager under one fixed key string shared by Read and Write. The
' collection is reachable only through GetConstants. That method can sort the constants, their
' capacities and each capacity's temperatures in place before it returns the same instance.
Imports Midarel.SSS.Entity.CalculationGroup
Imports VALRIVIA.Framework.Serialization

Namespace Manager

    ''' <summary>
    ''' 定数管理クラス
    ''' </summary>
    Public Class ConstantManager

        Inherits AbstractManager

#Region "プライベート変数"
        ''' <summary>
        ''' Set to an empty collection by the constructor and replaced wholesale by Read; no
        ''' empty-collection fallback follows deserialization here, so a Nothing result is kept.
        ''' </summary>
        Private _constants As ConstantCollection

#End Region 'プライベート変数

#Region "コンストラクタ"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' The empty file name still yields a non-null, empty collection through the other
            ' constructor.
            Me.New(String.Empty)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="fileName">定数ファイルパス</param>
        Public Sub New(ByVal fileName As String)
            MyBase.New()

            'コレクション作成
            Me.FileName = fileName
            _constants = New ConstantCollection
        End Sub

#End Region 'コンストラクタ

#Region "メソッド"

        ''' <summary>
        ''' 定数をファイルから読み込みます
        ''' </summary>
        ''' <returns>読み込み成功：True 読込み失敗：False</returns>
        Public Overrides Function Read(ByVal path As String) As Boolean
            '定数ファイルがXMLの時はXmlシリアライザ
            If GetFullPath(path).EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim serializer As New XmlFileSerializer(Of ConstantCollection)
                ' Replaces the held collection outright, so earlier contents, including any order
                ' set by GetConstants, are dropped.
                _constants = serializer.Deserialize(GetFullPath(path))

            Else
                ' FileMode.Open throws if the file is absent; Read does not catch this, so it
                ' never returns False.
                Using fileStream As IO.FileStream = New IO.FileStream(GetFullPath(path), IO.FileMode.Open)

                    Using ms As IO.MemoryStream = New IO.MemoryStream
                        'もしくは、ファイル長さがKB範囲以内ならば、一度で配列にコピーし、ストリームを閉じます
                        Dim buffer As Byte() = New Byte(CInt(fileStream.Length - 1)) {}
                        fileStream.Read(buffer, 0, buffer.Length)
                        Dim rc As New VALRIVIA.Framework.Security.Cryptography.RijndaelManager
                        ' Decrypt writes into ms, using the same key string that Write passes to
                        ' Encrypt.
                        rc.Decrypt(ms, buffer, "ENCRYPTION_PASSWORD_PLACEHOLDER")

                        ' Deserializing from a new stream over ms's bytes starts at position 0,
                        ' whatever position Decrypt left ms at.
                        Using memoryStream As IO.MemoryStream = New IO.MemoryStream(ms.ToArray)
                            Dim serializer As New XmlFileSerializer(Of ConstantCollection)
                            _constants = serializer.Deserialize(memoryStream)
                        End Using
                    End Using
                End Using
            End If
            Return True
        End Function

        ''' <summary>
        ''' 定数をファイルに書き込みます
        ''' </summary>
        ''' <returns>書込み成功：True 書込み失敗：False</returns>
        Public Overrides Function Write(ByVal path As String) As Boolean
            '定数ファイルがXMLの時はXmlシリアライザ
            If GetFullPath(path).EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim serializer As New XmlFileSerializer(Of ConstantCollection)
                serializer.Serialize(GetFullPath(path), _constants)

            Else
                ' FileMode.Create overwrites an existing file from its start.
                Using fileStream As IO.FileStream = New IO.FileStream(GetFullPath(path), IO.FileMode.Create)

                    Using memoryStream As IO.MemoryStream = New IO.MemoryStream
                        Dim serializer As New XmlFileSerializer(Of ConstantCollection)
                        ' The XML is built in memory first so that it can be encrypted as a single
                        ' array.
                        serializer.Serialize(memoryStream, _constants)

                        Dim rc As New VALRIVIA.Framework.Security.Cryptography.RijndaelManager
                        rc.Encrypt(fileStream, memoryStream.ToArray, "ENCRYPTION_PASSWORD_PLACEHOLDER")
                    End Using
                End Using
            End If
            Return True
        End Function

        Private Function ReturnXml() As Boolean
            Dim serializer As New XmlFileSerializer(Of ConstantCollection)
            ' Targets GetFullPath's result with .xml appended, so a result ending in name.dat
            ' gives name.dat.xml.
            serializer.Serialize(String.Format("{0}.xml", GetFullPath), _constants)
            Return True
        End Function

        ''' <summary>
        ''' 定数コレクションを取得します
        ''' </summary>
        ''' <returns>定数コレクション</returns>
        Public Function GetConstants(sorted As Boolean) As ConstantCollection

            'ソート
            If sorted = True Then
                ' Sorts in place using the element types' comparison, so the order stays for later
                ' Write calls and for anyone holding the returned instance.
                _constants.Constants.Sort()
                For Each c As ConstantEntity In _constants.Constants
                    'ソート
                    c.Capacitys.Sort()
                    For Each c2 As ConstantCapacity In c.Capacitys
                        'ソート
                        c2.ConstantTemperatures.Sort()
                    Next
                Next
            End If

            ' The held instance is returned, not a copy.
            Return _constants
        End Function

#End Region 'メソッド

    End Class

End Namespace
