Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The forms share one settings file and one message loop: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: Application Data in a temporary folder, with no settings file at the start of
''' a test, a temporary work folder of the test's own, and the dialogs that a click opens answered.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Shared ReadOnly IniPath As String
    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "dxfdwgpdf-" & Guid.NewGuid().ToString("N"))
    ''' <summary>Texts of the message boxes shown, in order.</summary>
    Protected ReadOnly Messages As New List(Of String)

    Shared Sub New()
        Dim config As String = Path.Combine(Path.GetTempPath(), "dxfdwgpdf-config-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(config)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config)
        IniPath = Path.Combine(config, "DXFDWGPDF.INI")
    End Sub

    Sub New()
        File.Delete(IniPath)
        Directory.CreateDirectory(Work)
    End Sub

    ''' <summary>The main window as the program makes it: My.Forms' default instance, shown.</summary>
    Protected Function OpenForm() As Global.DXFDWGPDF.DXFDWGPDF
        Dim form As Global.DXFDWGPDF.DXFDWGPDF = Global.DXFDWGPDF.My.MyProject.Forms.DXFDWGPDF
        form.Show()
        Return form
    End Function

    ''' <summary>Makes the file (and its folder, "\" between names) in Work with the given text.</summary>
    Protected Function MakeFile(name As String, Optional text As String = "") As String
        Dim full As String = Path.Combine(Work, name.Replace("\"c, Path.DirectorySeparatorChar))
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        File.WriteAllText(full, text)
        Return full
    End Function

    ''' <summary>The list item of a file, in the layout the form writes: name, two tabs, folder.</summary>
    Protected Function Item(full As String) As String
        Return Path.GetFileName(full) & vbTab & vbTab & Path.GetDirectoryName(full)
    End Function

    ''' <summary>
    ''' Clicks the button while a timer answers each dialog it opens: a file or folder dialog gets
    ''' the answer and is accepted, a message box is recorded in Messages and closed.
    ''' </summary>
    Protected Sub Click(button As Button, Optional answer As String = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub() AnswerDialogs(answer)
        timer.Start()
        Try
            button.PerformClick()
        Finally
            timer.Dispose()
        End Try
    End Sub

    Private Sub AnswerDialogs(answer As String)
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim dialog As Object = Field(open.GetType(), open, "owner")
            If open.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(Field(open.GetType(), open, "msgbox_text")))
                open.DialogResult = DialogResult.OK
            ElseIf TypeOf dialog Is FolderBrowserDialog Then
                dialog.SelectedPath = answer
                CType(Field(GetType(FolderBrowserDialog), dialog, "okButton"), Button).PerformClick()
            ElseIf TypeOf dialog Is FileDialog Then
                CType(Field(GetType(FileDialog), dialog, "fileNameComboBox"), ComboBox).Text = answer
                CType(Field(GetType(FileDialog), dialog, "openSaveButton"), Button).PerformClick()
            End If
        Next
    End Sub

    Private Shared Function Field(type As Type, target As Object, name As String) As Object
        Dim info As FieldInfo = type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(info Is Nothing, Nothing, info.GetValue(target))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            open.Close()
        Next
        Directory.Delete(Work, True)
    End Sub

End Class
