Imports System.IO
Imports Xunit

''' <summary>The single folder, and the copies between it and the listed files' folders.</summary>
Public Class CopyTests
    Inherits FormTest

    <Fact>
    Public Sub BrowseSetsTheSingleFolderName()
        Dim form = OpenForm()

        ' Button6 opens a folder dialog, and Click answers it with Work, which should then show in
        ' TextBox1.
        Click(form.Button6, Work)

        Assert.Equal(Work, form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub ListedFilesAreCopiedIntoTheSingleFolder()
        MakeFile("x\a.dxf", "a")
        MakeFile("y\b.dxf", "b")
        Dim target = Path.Combine(Work, "single")
        Directory.CreateDirectory(target)
        Dim form = OpenForm()
        ' Button3 lists the dialog's folder with the default kind DXF選択, taking both files from
        ' their subfolders.
        Click(form.Button3, Work)
        form.TextBox1.Text = target

        Click(form.Button1)

        Assert.Equal({"a", "b"}, {File.ReadAllText(Path.Combine(target, "a.dxf")), File.ReadAllText(Path.Combine(target, "b.dxf"))})
        ' Label3 shows copied count, then "/", then listed count, here 2 of 2.
        Assert.Equal("2件/2", form.Label3.Text)
        Assert.Equal({"終了しました"}, Messages)
    End Sub

    <Fact>
    Public Sub AnEmptySingleFolderNameIsRefused()
        Dim form = OpenForm()
        form.CLB1.Items.Add(Item(MakeFile("a.dxf")))
        ' A name of only a space counts as empty, so nothing is copied, the work folder keeps just
        ' a.dxf, and Label3 stays blank.
        form.TextBox1.Text = " "

        Click(form.Button1)

        Assert.Equal({"単一フォルダー名を入力ください"}, Messages)
        Assert.Equal({Path.Combine(Work, "a.dxf")}, Directory.GetFiles(Work))
        Assert.Equal("", form.Label3.Text)
    End Sub

    <Fact>
    Public Sub TheLongestNameOfTheChosenKindIsCopiedBackUnderTheItemsBaseName()
        ' Both DXF names start with the item's base name A-1, and the longer one is chosen; the
        ' PDF is passed over because ComboBox2 picks DXF複写.
        Dim drawing = MakeFile("src\A-1.dwg")
        MakeFile("single\A-1.dxf", "short")
        MakeFile("single\A-1_rev2.dxf", "longest")
        MakeFile("single\A-1_rev2_long.pdf", "other kind")
        Dim form = OpenForm()
        form.CLB1.Items.Add(Item(drawing))
        form.TextBox1.Text = Path.Combine(Work, "single")
        form.ComboBox2.Text = "DXF複写"

        Click(form.Button4)

        ' The copy goes beside the drawing, named with the base name and the upper-case extension.
        Assert.Equal("longest", File.ReadAllText(Path.Combine(Work, "src", "A-1.DXF")))
        Assert.Equal("1件/1", form.Label3.Text)
        Assert.Equal({"正常に終了しました"}, Messages)
    End Sub

    <Fact>
    Public Sub OneItemWithoutAMatchStopsEveryCopy()
        Dim found = MakeFile("src\A-1.dwg")
        Dim missing = MakeFile("src\C-3.dwg")
        MakeFile("single\A-1.pdf")
        Dim form = OpenForm()
        form.CLB1.Items.Add(Item(found))
        form.CLB1.Items.Add(Item(missing))
        form.TextBox1.Text = Path.Combine(Work, "single")

        Click(form.Button4)

        ' One unmatched item means no file is copied back at all, not even A-1's PDF, so src still
        ' holds only the two drawings.
        Assert.Equal({"C-3がない", "異常で終了しました"}, Messages)
        Assert.Equal({found, missing}, Directory.GetFiles(Path.Combine(Work, "src")).OrderBy(Function(s) s))
    End Sub

End Class
