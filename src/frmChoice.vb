' Lists the Facebook pages the signed-in user administers, using frmFbMain.token, and returns the
' chosen page's ID through frmFbMain.targetId. On load, an FQL query fills the list view. Each
' row's picture is downloaded into the image list, and its page ID is stored in idStr at the same
' index as the list item. The button and a double-click both pass the selection back and then
' close the form.
Imports System.Net
Imports System.IO

Public Class frmChoice

    ''' <summary>
    ''' Holds page IDs parallel to lsvFPage items, and stays Nothing when the query returns no rows.
    ''' </summary>
    Public idStr() As String

    Private Sub frmChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call fPageRoad()

    End Sub

    Private Sub fPageRoad()

        Dim _query = "SELECT name,pic_square,fan_count,type,page_id FROM page WHERE page_id IN(SELECT page_id FROM page_admin WHERE uid=me())"
        Dim _fb As Facebook.FacebookClient = New Facebook.FacebookClient(frmFbMain.token)

        Dim _value = Nothing

        Try
            ' Row fields follow the SELECT order: 0 name, 1 pic_square, 2 fan_count, 3 type, 4
            ' page_id.
            _value = CType(_fb.Query(_query), IList(Of Object))

            lsvFPage.Items.Clear()

            Dim width As Integer = 50
            Dim height As Integer = 50
            imlFPage.ImageSize = New System.Drawing.Size(width, height)
            lsvFPage.LargeImageList = imlFPage

            Dim strImg As String = String.Empty

            ' A failed picture download jumps to the general handler, which keeps the rows already
            ' added and drops the rest.
            For idx As Integer = 0 To _value.Count - 1
                strImg = _value(idx)(1).ToString
                Dim myWc As New WebClient()
                Dim imgStream As Stream = myWc.OpenRead(strImg)
                Dim bmp As Image = Image.FromStream(imgStream)
                imlFPage.Images.Add(bmp)

                ' The array grows by one per row, so idStr(idx) matches list item idx and image
                ' idx.
                ReDim Preserve idStr(idx)
                idStr(idx) = _value(idx)(4).ToString

                lsvFPage.Items.Add(_value(idx)(0).ToString, idx)
                lsvFPage.Items(idx).ToolTipText = _value(idx)(0) & vbNewLine & "いいね！：" & _value(idx)(2) & vbNewLine & "PageType：" & _value(idx)(3)
                bmp.Dispose()
                imgStream.Close()
                myWc.Dispose()
            Next

        Catch e As Facebook.FacebookApiException
            MsgBox("エラーが発生しました。" & vbNewLine & e.Message, MsgBoxStyle.Exclamation, "エラー")
        Catch e As Exception
            MsgBox("エラーが発生しました。" & vbNewLine & e.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub

    Private Sub btnChoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoice.Click

        Call ChoiceItem()

    End Sub

    Private Sub lsvFPage_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvFPage.MouseDoubleClick

        Call ChoiceItem()

    End Sub


    Private Sub ChoiceItem()

        ' With nothing selected, targetId is set to empty, which the caller sees as no choice; the
        ' form closes either way.
        If lsvFPage.SelectedItems.Count = 0 Then
            frmFbMain.targetId = ""
        Else
            For idx As Integer = 0 To lsvFPage.Items.Count - 1
                ' Matches by position, so of pages sharing a name the selected one's ID is returned.
                If lsvFPage.SelectedItems(0).Index = idx Then
                    frmFbMain.targetId = idStr(idx)
                    Exit For
                End If
            Next
        End If

        Me.Close()

    End Sub

End Class
