Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Security.Cryptography


''' <summary>
''' 個人データクラス
''' </summary>
Public Class PersonalData
    Public Id(4) As String
    Public UserName(4) As String
    Public Password(4) As String

End Class

Public Class XMLDatablg

    ''ブログ設定用情報に名前を付けるためのGUID
    Public GUID As Guid

    '' ブログ設定情報の設定名
    Public SettingName As String

    ''コンピュータ名
    Public CompName As String

    ''ユーザーネーム
    Public UserName As String

    ''権利の有無
    Public Right As Boolean

    ''アクセス許可の定義
    Public BlgPerData(6) As PersonalData




End Class

Public Class XMLTemplate
    Public SettingName As String
    Public Tempcontent As String
    Public ServiceName As String

End Class



''' <summary>
''' XMLファイルへの書き込み/読み込みクラス
''' </summary>
''' <remarks></remarks>
Public Class BlogXMLWrite

    ''ファイル名と使用上のファイルパス

    Shared filename As String = frmFbMain.DirName & "BlogSettings.xml"
    ''' <summary>
    ''' Both paths are built once, on first use of the class, by joining frmFbMain.DirName straight
    ''' to the file name, so DirName has to end with a path separator for the files to land inside
    ''' that folder.
    ''' </summary>
    Shared Tempfilename As String = frmFbMain.DirName & "snsTemplate.xml"

    ''コンピュータ名とユーザーネーム
    Private Shared machineName As String = System.Environment.MachineName
    Private Shared userName As String = System.Environment.UserName


    ''' <summary>
    ''' 書き込み処理
    ''' </summary>
    ''' <param name="cls">XMLデータ</param>
    ''' <returns>Boolean型、成功時はTrue、エラーの場合はFalseを返す</returns>
    ''' <remarks></remarks>
    Public Shared Function XMLWriter(ByVal cls() As XMLDatablg) As Boolean
        Try

            ' The extra types tell XmlSerializer about the nested PersonalData arrays inside each
            ' XMLDatablg, so it can handle them in the root array.
            Dim Contenttype(1) As Type

            Contenttype(0) = GetType(PersonalData())
            Contenttype(1) = GetType(XMLDatablg())

            Dim writer_ = New XmlSerializer(GetType(XMLDatablg()), Contenttype)
            ' FileMode.Create truncates any existing file, so each call replaces the whole
            ' settings file with exactly the array passed in.
            Dim stream As New FileStream(filename, FileMode.Create)

            writer_.Serialize(stream, cls)
            stream.Close()

            cls = Nothing

        Catch ioEx As System.IO.IOException
            ' An IOException, such as the file being locked, fails quietly with False; any other
            ' exception shows a message box first and then also returns False.
            Return False
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            Return False

        End Try
        Return True
    End Function

    ''' <summary>
    ''' 読み込み処理
    ''' </summary>
    ''' <returns>XMLDatablg配列、エラーの場合はNothingを返す</returns>
    ''' <remarks></remarks>
    Public Shared Function XMLReader(Optional ByVal filePath As String = "") As XMLDatablg()

        Try
            Dim Contenttype(1) As Type
            Dim reader_ As XmlSerializer

            Contenttype(0) = GetType(PersonalData())
            Contenttype(1) = GetType(XMLDatablg())
            ' The root type and extra types match XMLWriter, which is what lets a file written
            ' there be read back here.
            reader_ = New XmlSerializer(GetType(XMLDatablg()), Contenttype)

            ' An omitted or empty path reads the default settings file; any other path reads that
            ' file with the same serializer.
            If String.IsNullOrEmpty(filePath) Then

                ' Using closes the file when Deserialize throws too.
                Using reader As New FileStream(filename, FileMode.Open)
                    Dim cls As XMLDatablg()

                    cls = CType(reader_.Deserialize(reader), XMLDatablg())
                    reader.Close()

                    Return cls
                End Using
            Else
                ' FileMode.Open throws if the file does not exist; the outer Catch turns that into
                ' Nothing.
                Using reader As New FileStream(filePath, FileMode.Open)
                    Dim cls As XMLDatablg()

                    cls = CType(reader_.Deserialize(reader), XMLDatablg())
                    reader.Close()

                    Return cls
                End Using

            End If

        Catch ex As Exception
            ' A missing file, malformed XML or a different root element all end here, so callers
            ' must test the result for Nothing before using it.
            Return Nothing
        End Try

    End Function

    Public Shared Function TempWriter(ByVal cls() As XMLTemplate) As Boolean
        Try

            ' No extra types are needed, because XMLTemplate holds only strings.
            Dim writer_ = New XmlSerializer(GetType(XMLTemplate()))
            Dim stream As New FileStream(Tempfilename, FileMode.Create)

            writer_.Serialize(stream, cls)
            stream.Close()

            cls = Nothing

        Catch ioEx As System.IO.IOException
            Return False
        Catch ex As Exception
            ' Unlike XMLWriter, no message is shown here, so a False result is the caller's only
            ' sign of failure.
            Return False
        End Try
        Return True
    End Function


    Public Shared Function TempReader(Optional ByVal filePath As String = "") As XMLTemplate()


        ' The serializer is created outside the Try, so an exception from its constructor goes to
        ' the caller instead of becoming Nothing.
        Dim reader_ = New XmlSerializer(GetType(XMLTemplate()))

        Try
            If String.IsNullOrEmpty(filePath) Then
                ' If opening fails, the outer Catch returns Nothing; if deserializing fails, the
                ' inner Catch closes the stream first and then returns Nothing.
                Dim reader As New FileStream(Tempfilename, FileMode.Open)
                Try
                    Dim cls As XMLTemplate()
                    cls = CType(reader_.Deserialize(reader), XMLTemplate())
                    reader.Close()
                    Return cls

                Catch ex As Exception
                    reader.Close()
                    Return Nothing
                End Try

            Else
                ' This branch reads a caller-given template file and handles failures the same way
                ' as the default-path branch.
                Dim reader As New FileStream(filePath, FileMode.Open)
                Try
                    Dim cls As XMLTemplate()

                    cls = CType(reader_.Deserialize(reader), XMLTemplate())
                    reader.Close()
                    Return cls

                Catch ex As Exception
                    reader.Close()
                    Return Nothing
                End Try
            End If
        Catch
            Return Nothing
        End Try


    End Function

End Class
