' Holds one CoefficientCorrectCollection in memory and moves it to and from a file: Read replaces
' the collection from disk, and Write saves it. A path whose GetFullPath result ends in .xml, in
' any case, is stored as plain XML through XmlFileSerializer. Any other path is stored as the same
' XML encrypted by RijndaelManager, with one fixed key string passed to both Encrypt and Decrypt,
' so a file has to be read through the branch it was written with. GetCoefficientCorrects returns
' that same collection instance, and can first sort its three nested levels in place.
Imports Midarel.SSS.Entity.CalculationGroup
Imports VALRIVIA.Framework.Serialization

Namespace Manager

    ''' <summary>
    ''' 係数補正管理クラス
    ''' </summary>
    Public Class CoefficientCorrectManager

        Inherits AbstractManager

#Region "変数"
        ''' <summary> 係数補正コレクション </summary>
        Private _CoefficientCorrects As CoefficientCorrectCollection

#End Region 'プライベート変数

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' Chains to the file-name constructor with an empty name, so a manager built this way
            ' still starts with an empty, non-null collection.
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
            ' Starting with an empty collection lets GetCoefficientCorrects and Write work before
            ' any Read.
            _CoefficientCorrects = New CoefficientCorrectCollection
        End Sub

#End Region 'コンストラクタ

#Region "プロパティ"

        ''' <summary>
        ''' 係数補正コレクション
        ''' </summary>
        ''' <value>係数補正コレクション</value>
        ''' <returns>係数補正コレクション</returns>
        Public Property CoefficientCorrects() As CoefficientCorrectCollection
            Get
                Return _CoefficientCorrects
            End Get
            Set(ByVal value As CoefficientCorrectCollection)
                ' Accepts Nothing as it is; only Read replaces a Nothing with an empty collection.
                _CoefficientCorrects = value
            End Set
        End Property

#End Region 'プロパティ

#Region "メソッド"

        ''' <summary>
        ''' 係数補正をファイルから読み込みます
        ''' </summary>
        ''' <param name="path">係数補正ファイルパス</param>
        ''' <returns>読み込み成功：True 読込み失敗：False</returns>
        Public Overrides Function Read(ByVal path As String) As Boolean
            '定数ファイルがXMLの時はXmlシリアライザ
            If GetFullPath(path).EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim serializer As New XmlFileSerializer(Of CoefficientCorrectCollection)
                Me.CoefficientCorrects = serializer.Deserialize(GetFullPath(path))

            Else
                ' Encrypted branch: FileMode.Open requires the file to exist, so a missing file
                ' raises an exception out of Read rather than a False result.
                Using fileStream As IO.FileStream = New IO.FileStream(GetFullPath(path), IO.FileMode.Open)
                    Using ms As IO.MemoryStream = New IO.MemoryStream
                        'もしくは、ファイル長さがKB範囲以内ならば、一度で配列にコピーし、ストリームを閉じます
                        Dim buffer As Byte() = New Byte(CInt(fileStream.Length - 1)) {}
                        ' The buffer is sized from the file length, so the whole encrypted file is
                        ' handed to Decrypt as one array.
                        fileStream.Read(buffer, 0, buffer.Length)
                        Dim rc As New VALRIVIA.Framework.Security.Cryptography.RijndaelManager
                        ' Decrypt writes the recovered bytes into ms, and the key string here has
                        ' to equal the one Write passes to Encrypt.
                        rc.Decrypt(ms, buffer, "ENCRYPTION_PASSWORD_PLACEHOLDER")

                        ' A new stream over ms's bytes starts at position 0, whatever position
                        ' Decrypt left ms at, so the deserializer reads from the first byte.
                        Using memoryStream As IO.MemoryStream = New IO.MemoryStream(ms.ToArray)
                            Dim serializer As New XmlFileSerializer(Of CoefficientCorrectCollection)
                            Me.CoefficientCorrects = serializer.Deserialize(memoryStream)
                        End Using
                    End Using
                End Using
            End If
            ' If either branch's deserializer gives Nothing, an empty collection replaces it, so
            ' callers never see Nothing right after Read.
            If Me.CoefficientCorrects Is Nothing Then
                Me.CoefficientCorrects = New CoefficientCorrectCollection
            End If

            ' Read only ever returns True; failures in opening, decryption or deserialization
            ' reach the caller as exceptions.
            Return True
        End Function

        ''' <summary>
        ''' 定数をファイルに書き込みます
        ''' </summary>
        ''' <returns>書込み成功：True 書込み失敗：False</returns>
        Public Overrides Function Write(ByVal path As String) As Boolean
            '定数ファイルがXMLの時はXmlシリアライザ
            If GetFullPath(path).EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim serializer As New XmlFileSerializer(Of CoefficientCorrectCollection)
                ' The plain branch serializes straight to the file, with no memory stream or
                ' encryption step.
                serializer.Serialize(GetFullPath(path), Me.CoefficientCorrects)

            Else
                ' FileMode.Create creates the file or truncates an existing one, so a shorter
                ' payload leaves no old bytes behind.
                Using fileStream As IO.FileStream = New IO.FileStream(GetFullPath(path), IO.FileMode.Create)
                    Using memoryStream As IO.MemoryStream = New IO.MemoryStream
                        Dim serializer As New XmlFileSerializer(Of CoefficientCorrectCollection)
                        ' The collection is serialized to memory first so that the whole XML can
                        ' be encrypted as one byte array.
                        serializer.Serialize(memoryStream, Me.CoefficientCorrects)

                        Dim rc As New VALRIVIA.Framework.Security.Cryptography.RijndaelManager
                        ' Encrypt writes the cipher bytes into fileStream; Read can recover them
                        ' only with the same key string.
                        rc.Encrypt(fileStream, memoryStream.ToArray, "ENCRYPTION_PASSWORD_PLACEHOLDER")
                    End Using
                End Using
            End If
            Return True
        End Function

        ''' <summary>
        ''' 係数補正コレクションをXMLで書き込みます
        ''' </summary>
        ''' <returns>係数補正コレクション</returns>
        Private Function ReturnXml() As Boolean
            Dim serializer As New XmlFileSerializer(Of CoefficientCorrectCollection)
            ' Writes to GetFullPath's result with .xml appended; for example, a result ending in
            ' coef.dat gives coef.dat.xml, and the file at the first name is left untouched.
            serializer.Serialize(String.Format("{0}.xml", GetFullPath), Me.CoefficientCorrects)
            Return True
        End Function

        ''' <summary>
        ''' 係数補正コレクションを取得します
        ''' </summary>
        ''' <returns>係数補正コレクション</returns>
        Public Function GetCoefficientCorrects(ByVal sorted As Boolean) As CoefficientCorrectCollection
            'ソート
            If sorted = True Then
                ' Sorting is done in place on the held collection using the element types' own
                ' comparison, so the order carries into later Write calls and into every holder of
                ' this instance.
                Me._CoefficientCorrects.CoefficientCorrects.Sort()
                For Each c As CoefficientCorrect In Me._CoefficientCorrects.CoefficientCorrects
                    'ソート
                    c.CoefficientCorrectCapacitys.Sort()
                    ' Each capacity entry's Corrects list is sorted as well, so all three nesting
                    ' levels come back ordered.
                    For Each c2 As CoefficientCorrectCapacity In c.CoefficientCorrectCapacitys
                        'ソート
                        c2.Corrects.Sort()
                    Next
                Next
            End If
            ' Returns the held instance, not a copy, so a caller's edits change what Write saves.
            Return _CoefficientCorrects
        End Function

#End Region 'メソッド

    End Class

End Namespace
