Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Drives the real Form1 through its controls, as a person does; modal dialogs are answered
' from a Timer that ticks inside their modal loop.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1
    ''' <summary>
    ''' Each test gets its own random temporary folder: the constructor creates it and Dispose
    ''' deletes it with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly csvPath As String = Path.Combine(folder, "map.csv")
    ''' <summary>
    ''' The tests expect the converted output next to the CSV, with the same base name.
    ''' </summary>
    Private ReadOnly binPath As String = Path.Combine(folder, "map.bin")

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Showing the form creates its controls and puts it in Application.OpenForms, which Answer
        ' relies on to tell the main window apart from dialogs.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ' Runs the action, answering each dialog it opens with the next answer (Nothing: just
    ' accept it); returns the text each dialog showed.
    Private Function Answer(action As Action, ParamArray answers() As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim answered As Form = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' The most recently opened form is taken as the dialog; the main form and the
                ' dialog already answered are skipped, because the timer can tick again before
                ' that dialog closes.
                Dim dialog = Application.OpenForms(Application.OpenForms.Count - 1)
                If dialog Is form OrElse dialog Is answered Then Return
                answered = dialog
                ' Message boxes that keep their text in a private msgbox_text field report that
                ' text; other dialogs report their caption.
                Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                shown.Add(If(message Is Nothing, dialog.Text, message.GetValue(dialog)))
                ' The answers array must have an entry for every dialog the action opens, since it
                ' is indexed by how many dialogs have been seen so far.
                If answers(shown.Count - 1) IsNot Nothing Then dialog.ActiveControl.Text = answers(shown.Count - 1)
                ' Accepting ends the dialog's modal loop, so the blocked action can carry on.
                dialog.AcceptButton.PerformClick()
            End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Disposing stops the timer so that dialogs opened later are not answered.
            timer.Dispose()
        End Try
        Return shown
    End Function

    Private Function ConvertMap(csv As String) As List(Of String)
        File.WriteAllText(csvPath, csv)
        ' The first dialog is given the CSV path and the second, the result message, is only
        ' accepted, so item 1 of the result is the message text.
        Return Answer(AddressOf CType(form.Controls("Button1"), Button).PerformClick, csvPath, Nothing)
    End Function

    Private Sub Click(name As String)
        ' Labels and check boxes have no public PerformClick, so OnClick is invoked through
        ' reflection to raise their Click handling as a mouse click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form.Controls(name), {EventArgs.Empty})
    End Sub

    Private Sub TypeOffset(text As String)
        Answer(Sub() Click("Label2"), text)
    End Sub

    <Fact>
    Public Sub ProgramStartsAndShowsItsWindow()
        Dim program = Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CSV2Bin.exe") & """")
        Try
            ' WaitForExit returning False means the program was still running after 4 seconds, so
            ' it did not fail at startup.
            Assert.False(program.WaitForExit(4000))
        Finally
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ConvertsTo8Bits()
        Dim shown = ConvertMap("1,2,3" & vbCrLf & "4,5,255" & vbCrLf)
        Assert.Equal(New Byte() {1, 2, 3, 4, 5, 255}, File.ReadAllBytes(binPath))
        Assert.Equal("Tamanho do mapa: X= 3 Y= 2", form.Controls("Label1").Text)
        Assert.Equal("Conversão Realizada com sucesso!!!", shown(1))
        ' This input has no trailing line break and is shorter, so it also checks that the
        ' earlier, longer file is fully replaced.
        ConvertMap("1,2" & vbCrLf & "3,4")
        Assert.Equal(New Byte() {1, 2, 3, 4}, File.ReadAllBytes(binPath))
        Assert.Equal("Tamanho do mapa: X= 2 Y= 2", form.Controls("Label1").Text)
    End Sub

    <Fact>
    Public Sub ConvertsTo16BitsHighByteFirst()
        Click("CheckBox2")
        ConvertMap("1,2,3" & vbCrLf & "300,5,4660" & vbCrLf)
        ' 300 is 0x012C, giving bytes 1 and 44, and 4660 is 0x1234, giving 0x12 then 0x34.
        Assert.Equal(New Byte() {0, 1, 0, 2, 0, 3, 1, 44, 0, 5, &H12, &H34}, File.ReadAllBytes(binPath))
        ' The old output is deleted so that its absence afterwards shows the failed conversion
        ' wrote nothing.
        File.Delete(binPath)
        TypeOffset("10")
        ' 65530 plus the offset of 10 is 65540, beyond 65535.
        Assert.StartsWith("Um elemento da Matriz excede", ConvertMap("65530" & vbCrLf)(1))
        Assert.False(File.Exists(binPath))
    End Sub

    <Fact>
    Public Sub OffsetIsAddedAndOnlyWholeNumbersAreTaken()
        TypeOffset("10")
        For Each rejected In {"1.5", "1,5", "abc", "-5", "1e3"}
            ' Each of these entries is expected to leave the offset at 10.
            TypeOffset(rejected)
        Next
        Assert.Equal("offset: 10", form.Controls("Label2").Text)
        ConvertMap("1,2" & vbCrLf)
        ' Each value is 10 higher: 1 becomes 11 and 2 becomes 12.
        Assert.Equal(New Byte() {11, 12}, File.ReadAllBytes(binPath))
    End Sub

    <Fact>
    Public Sub BitWidthBoxesActAsAPair()
        Dim eight = CType(form.Controls("CheckBox1"), CheckBox)
        Dim sixteen = CType(form.Controls("CheckBox2"), CheckBox)
        ' Clicking a box that is already checked must keep it checked.
        For Each clicked In {sixteen, sixteen, eight, eight}
            Click(clicked.Name)
            Assert.True(clicked.Checked)
            Assert.False(If(clicked Is eight, sixteen, eight).Checked)
        Next
    End Sub

    <Fact>
    Public Sub ValueAbove255WithOffsetStops8BitConversion()
        TypeOffset("10")
        ' 250 plus 10 is 260, which is above 255.
        Dim shown = ConvertMap("250,1" & vbCrLf)
        Assert.StartsWith("Um elemento da Matriz excede", shown(1))
        ' 70000 is out of range for 8 bits even without the offset.
        Assert.StartsWith("Um elemento da Matriz excede", ConvertMap("70000" & vbCrLf)(1))
        Assert.False(File.Exists(binPath))
    End Sub
End Class
