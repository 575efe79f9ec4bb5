' Keeps a list of SNS templates in snsTemplate.xml under frmFbMain.DirName. NewTempWriter reads
' the current array through TempReader, appends one entry with empty content, and hands the whole
' array to TempWriter, which recreates the file. All three methods build the same path from
' frmFbMain.DirName, so the reader and writer always target one file.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' A plain record of public fields; the XMLData methods below neither read nor write it.
''' </summary>
Public Class XMLDatafb
    Public GUID As Guid 'ID
    Public SettingName As String '設定名
    Public CompName As String '端末名
    Public UserName As String 'ユーザー名
    Public Right As Boolean '権限があるかないか
    Public token As String
End Class

Public Class XMLData
    ''' <summary>
    ''' Read once, when the class is first used, and kept for the life of the process.
    ''' </summary>
    Private Shared machineName As String = System.Environment.MachineName 'ローカルマシン名
    Private Shared userName As String = System.Environment.UserName 'ユーザー名
    ''' <summary>
    ''' テンプレート登録 これだけ外部から呼べばOKの設計
    ''' </summary>
    ''' <param name="ServName">任意の名前（SNSを示す文字列）必須</param>
    ''' <param name="SettingName">テンプレートを区別する（SNS上に登録する名前を兼ねる。デフォルト値は"新しい設定"</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Shared Function NewTempWriter(ByVal ServName As String, _
                                  Optional ByVal SettingName As String = "新しい設定") As Boolean
        ' A missing file and one that fails to deserialize both read as Nothing. Only a missing
        ' file is started as a one-item list; one that is there but can't be read is kept.
        Dim clist() As XMLTemplate = TempReader()
        Try
            If clist Is Nothing And System.IO.File.Exists(frmFbMain.DirName & "snsTemplate.xml") Then
                Return False
            ElseIf clist Is Nothing Then
                ReDim clist(0)
                clist(0) = New XMLTemplate
                clist(0).SettingName = SettingName
                clist(0).ServiceName = ServName
                clist(0).Tempcontent = ""
            Else
                ' Grows the array by one while keeping its items: three items (indexes 0 to 2)
                ' become four, and the new slot is index 3, which is Length - 1.
                ReDim Preserve clist(clist.Length)
                clist(clist.Length - 1) = New XMLTemplate
                clist(clist.Length - 1).SettingName = SettingName
                clist(clist.Length - 1).ServiceName = ServName
                clist(clist.Length - 1).Tempcontent = ""
            End If
            ' The whole array is written back, so every earlier template is saved again together
            ' with the new one.
            If TempWriter(clist) = False Then
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            If clist IsNot Nothing Then clist = Nothing
        End Try
        Return True
    End Function
    ''' <summary>
    ''' テンプレート書き込み 直接使われることなし
    ''' </summary>
    ''' <param name="cls">XMLTemplateクラスの配列</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>対象の配列の要素数が増えていることが前提</remarks>
    Shared Function TempWriter(ByRef cls As XMLTemplate()) As Boolean
        ' Stays False when cls is Nothing or when any exception is swallowed below.
        Dim returnb As Boolean = False
        Try
            If cls IsNot Nothing Then
                Dim x As New System.Xml.Serialization.XmlSerializer(GetType(XMLTemplate()))
                ' FileMode.Create truncates an existing file, so afterwards it holds only the
                ' array passed in.
                Dim s As New FileStream(frmFbMain.DirName & "snsTemplate.xml", FileMode.Create)
                x.Serialize(s, cls)
                s.Close()
                ' Because cls is ByRef, this clears the caller's variable once the write has
                ' succeeded.
                cls = Nothing
                returnb = True
            End If
        Catch ex As IOException
        Catch ex As Exception
        End Try
        Return returnb
    End Function
    ''' <summary>
    ''' テンプレート定義XMLから読み込む
    ''' </summary>
    ''' <returns>XMLTemplate[]</returns>
    Shared Function TempReader() As XMLTemplate()
        ' Serializes the same array type as TempWriter, so the root element it expects matches
        ' what was written.
        Dim srl As New XmlSerializer(GetType(XMLTemplate()))
        Dim list() As XMLTemplate
        Try
            If System.IO.File.Exists(frmFbMain.DirName & "snsTemplate.xml") Then
                ' If the file disappears between the Exists check and this open, the outer Catch
                ' returns Nothing.
                Dim fs As New System.IO.FileStream(frmFbMain.DirName & "snsTemplate.xml", System.IO.FileMode.Open)
                Try
                    list = CType(srl.Deserialize(fs), XMLTemplate())
                    Return list
                Catch ex As Exception
                    Return Nothing
                Finally
                    ' Closes the stream both after a good read and after a failed deserialize.
                    fs.Close()
                End Try
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
