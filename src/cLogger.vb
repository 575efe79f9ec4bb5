' Appends text lines to Shift-JIS log files and swallows every exception, so a failed write never
' reaches the caller. The three shared routines differ only in the target file and line format.
' The error log joins the prefix with the month and day and stamps each line. The debug log writes
' to the path exactly as given, unstamped. The info log appends to a fixed name after the prefix.
' Each call opens, writes and closes its own writer.
Imports System.IO
Imports System.Text

Public Class cLogger

    ''' <summary>
    ''' エラーログ
    ''' </summary>
    ''' <param name="fPath">ログの出力先パス</param>
    ''' <param name="content">出力する内容</param>
    Public Shared Sub errLog(ByRef fPath As String, ByVal content As String)
        Try
            ' fPath is joined without a separator, so it must end with one; "C:\logs\" on March 5
            ' gives "C:\logs\0305_blog.log", and with no year the same date next year appends to
            ' that file.
            Dim path As String = fPath + Now().ToString("MMdd") + "_blog.log"
            Dim sw As New StreamWriter(path, True, System.Text.Encoding.GetEncoding("shift_jis"))

            sw.Write(Now().ToString("[yyyy/MM/dd HH:mm:ss]") + " " + content + vbNewLine)
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' デバッグログ
    ''' </summary>
    ''' <param name="fPath">ログの出力先パス</param>
    ''' <param name="content">出力する内容</param>
    Public Shared Sub debugLog(ByRef fPath As String, ByVal content As String)
        Try
            ' Here fPath is the whole file name and no timestamp is added.
            Dim sw As New StreamWriter(fPath, True, System.Text.Encoding.GetEncoding("shift_jis"))

            sw.Write(content + vbNewLine)
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 情報ログ
    ''' </summary>
    ''' <param name="fPath">ログの出力先パス</param>
    ''' <param name="content">出力する内容</param>
    Public Shared Sub infoLog(ByRef fPath As String, ByVal content As String)
        Try
            ' All info lines go to one file under the prefix, which never rotates.
            Dim path As String = fPath + "facebook.log"
            Dim sw As New StreamWriter(path, True, System.Text.Encoding.GetEncoding("shift_jis"))

            sw.Write(Now().ToString("yyyy/MM/dd HH:mm:ss") + " " + content + vbNewLine)
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
