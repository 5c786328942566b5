Imports System.IO
Imports Xunit

''' <summary>The list of drawings, built from a folder or a text file, saved and pruned.</summary>
Public Class ListTests
    Inherits FormTest

    <Fact>
    Public Sub FolderFilterAddsTheKindThatComboBox1NamesWithSubfolders()
        Dim dxf = MakeFile("a.dxf")
        Dim deepDxf = MakeFile("sub\c.DXF")
        Dim dwg = MakeFile("b.dwg")
        MakeFile("d.txt")
        Dim form = OpenForm()

        ' ComboBox1 picks the extension; matching ignores case, as c.DXF shows, and takes
        ' subfolders in, while d.txt is left out.
        form.ComboBox1.Text = "DXF選択"
        Click(form.Button3, Work)
        ' The list is sorted before comparing, so the order of the folder search does not matter.
        Assert.Equal({Item(dxf), Item(deepDxf)}, form.CLB1.Items.Cast(Of String)().OrderBy(Function(s) s))
        ' Label1 counts the items in the list.
        Assert.Equal("選択データ 2 枚", form.Label1.Text)

        ' Button3 adds to whatever is already listed, so the list is emptied before the DWG pass.
        form.CLB1.Items.Clear()
        form.ComboBox1.Text = "DWG選択"
        Click(form.Button3, Work)
        Assert.Equal({Item(dwg)}, form.CLB1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub TextFileAddsEachLineAsAnItem()
        Dim first = Path.Combine(Work, "x", "a.dwg")
        Dim second = Path.Combine(Work, "y", "b.dxf")
        ' Each line is a full path, and the final line break adds no third item.
        Dim list = MakeFile("list.txt", first & vbCrLf & second & vbCrLf)
        Dim form = OpenForm()

        ' The listed paths are never created, so items are built from the text alone.
        Click(form.Button9, list)

        Assert.Equal({Item(first), Item(second)}, form.CLB1.Items.Cast(Of String)())
        Assert.Equal("選択データ 2 枚", form.Label1.Text)
    End Sub

    <Fact>
    Public Sub SavedListHoldsTheFullPathsAndReadsBack()
        MakeFile("a.dxf")
        Dim saved = Path.Combine(Work, "saved.txt")
        Dim form = OpenForm()
        Click(form.Button3, Work)
        Dim items = form.CLB1.Items.Cast(Of String)().ToArray()

        Click(form.Button5, saved)

        ' Saving reports the saved file's path as its only message.
        Assert.Equal({saved}, Messages)
        ' Each line is folder, backslash and name, written in Shift JIS, the encoding IniFile also
        ' uses.
        Assert.Equal({Work & "\a.dxf"}, File.ReadAllLines(saved, System.Text.Encoding.GetEncoding("shift_jis")))
        ' The list is cleared before reloading, so the matching items can only have come from the
        ' saved file.
        form.Button2.PerformClick()
        Click(form.Button9, saved)
        Assert.Equal(items, form.CLB1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub CheckedItemsAreRemovedAndTheOthersStay()
        Dim form = OpenForm()
        form.CLB1.Items.AddRange({"a.dxf", "b.dxf", "c.dxf", "d.dxf"})
        ' Items 0, 2 and 3 are checked, so only b.dxf, at index 1, should remain even though
        ' indexes shift as items are removed.
        form.CLB1.SetItemChecked(0, True)
        form.CLB1.SetItemChecked(2, True)
        form.CLB1.SetItemChecked(3, True)

        form.Button7.PerformClick()

        Assert.Equal({"b.dxf"}, form.CLB1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheList()
        Dim form = OpenForm()
        form.CLB1.Items.AddRange({"a.dxf", "b.dxf"})

        form.Button2.PerformClick()

        Assert.Empty(form.CLB1.Items)
    End Sub

End Class
