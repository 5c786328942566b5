Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>The start, and the settings kept from one start to the next.</summary>
Public Class SettingsTests
    Inherits FormTest

    <Fact>
    Public Sub StartOpensTheMainWindowWithTheDefaultSettings()
        Dim shown As String = Nothing
        ' Main runs its own message loop and returns only once the window closes, so a timer reads
        ' the window from inside that loop and then closes it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' The timer is stopped first, so the tick runs only once.
                timer.Stop()
                Dim form = Application.OpenForms.OfType(Of Global.DXFDWGPDF.DXFDWGPDF)().Single()
                ' SetF is read without being shown, and its controls should already hold the
                ' loaded values.
                Dim setF = Global.DXFDWGPDF.My.MyProject.Forms.SetF
                shown = String.Join("|", form.Visible, form.Text, form.ComboBox1.Text, form.TextBox1.Text,
                                    form.ComboBox2.Text, form.Label3.Text, setF.TextBox1.Text, setF.TextBox2.Text,
                                    setF.TextBox3.Text, setF.TextBox4.Text, setF.CheckBox1.Checked, setF.CheckBox2.Checked)
                form.Close()
            End Sub
        timer.Start()

        Global.DXFDWGPDF.My.MyApplication.Main(New String() {})

        timer.Dispose()
        ' The defaults are DXF選択 and PDF選択, an empty single folder and Label3, SetF text boxes 1,
        ' 1, 1 and 3, and both check boxes off.
        Assert.Equal("True|DXFとDWGとPDFを複写するツール|DXF選択||PDF選択||1|1|1|3|False|False", shown)
        ' The start writes the settings file, which every test begins without.
        Assert.True(File.Exists(IniPath))
    End Sub

    <Fact>
    Public Sub SettingsChangedBeforeCloseAreShownAtTheNextStart()
        Dim form = OpenForm()
        Dim setF = Global.DXFDWGPDF.My.MyProject.Forms.SetF
        form.ComboBox1.Text = "DWG選択"
        form.TextBox1.Text = Path.Combine(Work, "単一")
        form.ComboBox2.Text = "DXF複写"
        setF.TextBox1.Text = "0"
        setF.TextBox2.Text = "2"
        setF.TextBox3.Text = "4"
        setF.TextBox4.Text = "5"
        setF.CheckBox1.Checked = True
        setF.CheckBox2.Checked = True
        ' Closing the main window is the step expected to save every value, SetF's included.
        form.Close()
        ' Clearing the SetF instance makes the next access build a new form, which has to load the
        ' saved values.
        Global.DXFDWGPDF.My.MyProject.Forms.SetF = Nothing

        form = OpenForm()
        setF = Global.DXFDWGPDF.My.MyProject.Forms.SetF

        Assert.Equal({"DWG選択", Path.Combine(Work, "単一"), "DXF複写", "0", "2", "4", "5"},
                     {form.ComboBox1.Text, form.TextBox1.Text, form.ComboBox2.Text,
                      setF.TextBox1.Text, setF.TextBox2.Text, setF.TextBox3.Text, setF.TextBox4.Text})
        Assert.True(setF.CheckBox1.Checked)
        Assert.True(setF.CheckBox2.Checked)
    End Sub

    <Fact>
    Public Sub GetIniGivesTheDefaultForAMissingFileSectionOrKey()
        Dim ini As String = Path.Combine(Work, "test.ini")
        Assert.Equal("d", Global.DXFDWGPDF.IniFile.GetIni("S", "K", "d", ini))
        ' K appears only under [Other], so S/K gives the default, and the unknown section T does
        ' too.
        File.WriteAllLines(ini, {"[Other]", "K=other", "[S]", "J=j"})

        Assert.Equal({"d", "d", "j"}, {Global.DXFDWGPDF.IniFile.GetIni("T", "K", "d", ini),
                                       Global.DXFDWGPDF.IniFile.GetIni("S", "K", "d", ini),
                                       Global.DXFDWGPDF.IniFile.GetIni("S", "J", "d", ini)})
    End Sub

    <Fact>
    Public Sub PutIniSetsItsKeyAndLeavesEveryOtherLine()
        Dim ini As String = Path.Combine(Work, "test.ini")
        ' The file has a comment line, a blank line and the same key in another section, and all
        ' of them must survive.
        File.WriteAllLines(ini, {"; note", "[S]", "K=old", "", "[Other]", "K=other"})

        Global.DXFDWGPDF.IniFile.PutIni("S", "K", "new", ini)
        ' J is new to S, so it goes after K=new and before the blank line that ends the section.
        Global.DXFDWGPDF.IniFile.PutIni("S", "J", "added", ini)
        ' Section New is not in the file, so its header and key are appended at the end.
        Global.DXFDWGPDF.IniFile.PutIni("New", "K", "v", ini)

        Assert.Equal({"; note", "[S]", "K=new", "J=added", "", "[Other]", "K=other", "[New]", "K=v"}, File.ReadAllLines(ini))
    End Sub

End Class
