Imports System.Collections.Specialized

''' <summary>
''' The template editor (テンプレート設定) and its name box.
''' </summary>
Public Class TemplateTests

    <Fact>
    Public Sub TemplateEditorChangesTheTemplateFile()
        Fresh()
        WriteTemplates("A", "facebook", "a", "B", "facebook", "b", "X", "blog", "x")
        ' Each edit box is answered with the next name in the queue; when its OK button stays
        ' disabled it is cancelled, which is how the final name, X, already used by the blog
        ' template, is expected to add nothing.
        Dim names As New Queue(Of String)({"C", "A2", "Z", "D", "X"})
        Using editor As New frmTemplate, dialogs As New Dialogs
            dialogs.OnForm = Sub(form)
                                 Dim box As frmEditBox = DirectCast(form, frmEditBox)
                                 box.txtInput.Text = names.Dequeue()
                                 Click(box, If(box.btnOK.Enabled, "btnOK_Click", "btnCancel_Click"))
                             End Sub
            editor.Items = New NameValueCollection
            editor.ServiceName = "facebook"
            editor.Show()

            Click(editor, "btnNew_Click")
            Assert.Equal({"A", "B", "X", "C"}, TemplateNames())
            ' A copy of the first template is made and then renamed; it keeps A's body and ends up
            ' at the end of the file as Z.
            editor.lstTemplateName.SelectedIndex = 0
            Click(editor, "btnSetCopy_Click")
            Click(editor, "btnSetChenge_Click")
            Assert.Equal({"A", "B", "X", "C", "Z"}, TemplateNames())
            Assert.Equal("a", XMLData.TempReader()(4).Tempcontent)

            ' Up moves the renamed template above C and Down moves A below B, while the blog
            ' template X keeps its place in the file.
            Click(editor, "btnUp_Click")
            editor.lstTemplateName.SelectedIndex = 0
            Click(editor, "btnDown_Click")
            Assert.Equal({"B", "A", "X", "Z", "C"}, TemplateNames())

            editor.lstTemplateName.SelectedIndex = 0
            editor.txtHonbun.Text = "新しい本文"
            Click(editor, "btnSave_Click")
            ' Saving at index 0 writes the new body into B, now first; the list holds only
            ' facebook templates, so index 2 is Z, and the Yes answer confirms its deletion.
            dialogs.Answer = DialogResult.Yes
            editor.lstTemplateName.SelectedIndex = 2
            Click(editor, "btnDel_Click")
            Assert.Equal({"B", "A", "X", "C"}, TemplateNames())
            Assert.Equal("新しい本文", XMLData.TempReader()(0).Tempcontent)

            Dim store As String = IO.File.ReadAllText(Folder & "snsTemplate.xml")
            ' Removing the closing tag leaves the file unreadable, so the next new template is
            ' expected to fail with its own box, after which the file is restored.
            IO.File.WriteAllText(Folder & "snsTemplate.xml", store.Replace("</ArrayOfXMLTemplate>", ""))
            Click(editor, "btnNew_Click")
            Assert.Equal({"作成完了", "保存完了", "削除確認", "新規作成失敗"}, dialogs.Titles)
            IO.File.WriteAllText(Folder & "snsTemplate.xml", store)

            ' Restarted on the blog service, the editor is expected to leave the file unchanged on
            ' a new template, since the name X is already taken there.
            editor.ServiceName = "blog"
            CallPrivate(editor, "startUp")
            Click(editor, "btnNew_Click")
        End Using
        Assert.Equal({"B", "A", "X", "C"}, TemplateNames())
    End Sub

    <Fact>
    Public Sub NameBoxRefusesAnEmptyOrUsedName()
        Using box As New frmEditBox
            ' A name from banStrSet keeps OK disabled and shows the warning text, and an empty
            ' name also keeps OK disabled.
            box.banStrSet = {"物件紹介"}
            box.lblWarningSet = "同じ設定名があります。"
            box.Show()
            Assert.False(box.btnOK.Enabled)

            box.txtInput.Text = "物件紹介"
            Assert.False(box.btnOK.Enabled)
            Assert.True(box.lblWarning.Visible)
            Assert.Equal("同じ設定名があります。", box.lblWarning.Text)

            box.txtInput.Text = "内覧会"
            Assert.True(box.btnOK.Enabled)
            Assert.False(box.lblWarning.Visible)

            box.txtInput.Text = ""
            Assert.False(box.btnOK.Enabled)

            ' Characters in banCharSet are removed from the text as it is typed.
            box.banCharSet = {"/"c}
            box.txtInput.Text = "内覧/会"
            Assert.Equal("内覧会", box.txtInput.Text)
        End Using
    End Sub

End Class
