''' <summary>
''' Reads a Shift_JIS startup file whole, deletes it, and returns its lines paired as key then
''' value. Any exception returns the collection as built so far, which is empty unless the failure
''' comes during pairing.
''' </summary>
Public Class clsDataCreate

    Public Overloads Shared Function StartUp(ByVal FilePath As String) As Specialized.NameValueCollection

        Dim nvcData As New Specialized.NameValueCollection

        Try
            '起動用データー作成
            Dim objStreamReader As New IO.StreamReader(FilePath, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim sLineData As String
            sLineData = objStreamReader.ReadToEnd
            Call objStreamReader.Close()

            '起動用データーを削除
            IO.File.Delete(FilePath)

            'デリミタで分割
            Dim aryLineData As String() = DelimiterDel(sLineData)
            nvcData.Clear()
            ' Lines pair as key then value; 5 lines give 2 pairs and the last is dropped.
            For I As Integer = 2 To aryLineData.Length
                If I Mod 2 = 0 Then
                    'キー,値()
                    nvcData.Add(aryLineData(I - 2), aryLineData(I - 1))
                End If
            Next
            Return nvcData
        Catch ex As Exception
            Return nvcData
        End Try

    End Function

    Private Shared Function DelimiterDel(ByVal cont As String) As String()
        ' Only CR LF splits lines, so a file with bare LF line breaks becomes one element and
        ' produces no pairs.
        Return Split(cont, vbNewLine)
    End Function

End Class
