Imports System.Collections.Specialized

''' <summary>
''' The start from @dream, the merge of handed-over settings and the error log.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartFromDreamConsumesTheDataFileAndMakesTheSettingsFolder()
        Dim store As String = Fresh()
        ' The program's files are copied into a folder of their own, since the test expects the
        ' B_SNS folder to be made next to the copied executable.
        Dim app As String = Directory.CreateDirectory(Path.Combine(Folder, "app-" & Guid.NewGuid().ToString("N"))).FullName
        For Each file In Directory.GetFiles(Path.GetDirectoryName(GetType(frmFbMain).Assembly.Location))
            IO.File.Copy(file, Path.Combine(app, Path.GetFileName(file)))
        Next
        Dim data As String = Path.Combine(Folder, "B_start.dat")
        ' The data file is written in Shift_JIS with one key line and one value line.
        IO.File.WriteAllText(data, "物件名" & vbCrLf & "メゾン渋谷" & vbCrLf, ShiftJis)

        ' The program is started under mono with the data file as its only argument; the test
        ' polls every 200 ms, for up to 60 seconds, until the data file is gone and B_SNS exists,
        ' and then kills the process.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(app, "braravik.exe") & """ """ & data & """") With {
            .UseShellExecute = False, .WorkingDirectory = Folder}
        Using program As Process = Process.Start(start)
            Dim waited As Stopwatch = Stopwatch.StartNew()
            Do While (IO.File.Exists(data) OrElse Not Directory.Exists(Path.Combine(app, "B_SNS"))) AndAlso waited.Elapsed.TotalSeconds < 60
                Threading.Thread.Sleep(200)
            Loop
            program.Kill()
        End Using

        Assert.False(IO.File.Exists(data))
        Assert.True(Directory.Exists(Path.Combine(app, "B_SNS")))
    End Sub

    <Fact>
    Public Sub DataFilePairsKeyAndValueLinesAndDropsAnOddLastLine()
        Fresh()
        Dim data As String = Folder & "B_rules.dat"
        ' Lines pair up as key then value, so the fifth line has no partner and is expected to be
        ' dropped.
        IO.File.WriteAllText(data, "物件名" & vbCrLf & "メゾン渋谷" & vbCrLf & "URL" & vbCrLf & "https://example.com/305" & vbCrLf & "余り", ShiftJis)

        Dim items As NameValueCollection = clsDataCreate.StartUp(data)

        Assert.Equal({"物件名", "URL"}, items.AllKeys)
        Assert.Equal("メゾン渋谷", items("物件名"))
        ' Reading deletes the data file, so a second StartUp on the same path is expected to
        ' return an empty collection.
        Assert.False(IO.File.Exists(data))
        Assert.Equal(0, clsDataCreate.StartUp(data).Count)
    End Sub

    <Fact>
    Public Sub MergeMovesSettingsOverAndRenamesTakenNames()
        Fresh()
        Dim target As String = Folder & "BlogSettings.xml"
        Dim source As String = Folder & "handed.xml"
        Using form As New frmFbMain
            ' The handed file is moved away, so the target does not exist; the merge is expected
            ' to carry the one setting over.
            BlogXMLWrite.XMLWriter({New XMLDatablg With {.SettingName = "店舗"}})
            IO.File.Move(target, source)
            CallPrivate(form, "MergeSettings", source, target, True)
            Assert.Equal({"店舗"}, BlogXMLWrite.XMLReader().Select(Function(s) s.SettingName))

            ' The source holds two settings named like the one already in the target; each is
            ' expected to get the next free copy suffix, (1) then (2), and the source file is
            ' removed afterwards.
            BlogXMLWrite.XMLWriter({New XMLDatablg With {.SettingName = "店舗"}, New XMLDatablg With {.SettingName = "店舗"}})
            IO.File.Move(target, source)
            BlogXMLWrite.XMLWriter({New XMLDatablg With {.SettingName = "店舗"}})
            CallPrivate(form, "MergeSettings", source, target, True)
            Assert.Equal({"店舗", "店舗コピー(1)", "店舗コピー(2)"}, BlogXMLWrite.XMLReader().Select(Function(s) s.SettingName))
            Assert.False(IO.File.Exists(source))

            ' The target is emptied while a copy of it becomes the source; the merge is expected
            ' to bring back the same three names and delete the source.
            IO.File.Copy(target, source)
            IO.File.WriteAllText(target, "")
            CallPrivate(form, "MergeSettings", source, target, True)
        End Using

        Assert.Equal({"店舗", "店舗コピー(1)", "店舗コピー(2)"}, BlogXMLWrite.XMLReader().Select(Function(s) s.SettingName))
        Assert.False(IO.File.Exists(source))
    End Sub

    <Fact>
    Public Sub MergeOfTemplatesRenamesAndDropsAnUnreadableSource()
        Fresh()
        Dim target As String = Folder & "snsTemplate.xml"
        Dim source As String = Folder & "handed.xml"
        Using form As New frmFbMain
            ' The source has one template named like the target's and one new one; the target's
            ' template is expected to stay first, followed by the source's in their order, with
            ' the clash renamed with copy suffix (1).
            WriteTemplates("物件紹介", "facebook", "新", "お知らせ", "facebook", "知")
            IO.File.Move(target, source)
            WriteTemplates("物件紹介", "facebook", "旧")
            CallPrivate(form, "MergeTemplates", source, target, True)
            Assert.Equal({"物件紹介", "物件紹介コピー(1)", "お知らせ"}, TemplateNames())
            Assert.False(IO.File.Exists(source))

            ' A source that is not a template file is expected to be deleted without changing the
            ' target.
            IO.File.WriteAllText(source, "no template here")
            CallPrivate(form, "MergeTemplates", source, target, True)
        End Using

        Assert.False(IO.File.Exists(source))
        Assert.Equal({"物件紹介", "物件紹介コピー(1)", "お知らせ"}, TemplateNames())
    End Sub

    <Fact>
    Public Sub ErrorLogAppendsADatedShiftJisLine()
        Fresh()
        ' Both calls append to one file named by month and day plus _blog.log; the second line
        ' must be a bracketed date and time followed by the message.
        cLogger.errLog(Folder, "一件目")
        cLogger.errLog(Folder, "二件目")

        Dim lines As String() = IO.File.ReadAllLines(Folder & Now.ToString("MMdd") & "_blog.log", ShiftJis)

        Assert.Equal(2, lines.Length)
        Assert.Matches("^\[\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}\] 二件目$", lines(1))
    End Sub

End Class
