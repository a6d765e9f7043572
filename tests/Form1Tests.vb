' Each job of Form1, on the 1-Wire stand-in with its EEPROM file in a folder of the test's own.
' The form's own timer ticks while a test lets it run; the simulated cell discharges by the clock.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh random folder and
    ''' EEPROM file.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly eepromFile As String = IO.Path.Combine(folder, "eeprom.bin")
    Private shown As Form1

    Public Sub New()
        IO.Directory.CreateDirectory(folder)
        ' AccessProvider.GetAdapter finds an adapter only while this variable names a file. The
        ' variable is process-wide, so it is set again for every test after one clears it.
        Environment.SetEnvironmentVariable("DS2751_EEPROM", eepromFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        shown?.Dispose()
        IO.Directory.Delete(folder, True)
    End Sub

    Private Sub Start()
        ' Only one Form1 from this test stays open, so Answer can tell dialogs apart from it by
        ' reference.
        shown?.Dispose()
        shown = New Form1()
        shown.Show()
    End Sub

    Private Function Field(name As String) As Control
        Return shown.Controls(name)
    End Function

    Private Function Value(name As String) As Decimal
        Return DirectCast(Field(name), NumericUpDown).Value
    End Function

    Private Sub Click(name As String)
        DirectCast(Field(name), Button).PerformClick()
    End Sub

    ' Lets the program run, its timer ticking once a second, until done or the time is up.
    Private Sub Run(seconds As Double, Optional done As Func(Of Boolean) = Nothing)
        Dim ends = Now.AddSeconds(seconds)
        ' The loop ends when the time runs out or done returns True, checked every 20 ms. DoEvents
        ' lets the form's timer tick on this thread, so Run(1.2) gives one tick of a one-second
        ' timer.
        Do While Now < ends AndAlso Not (done IsNot Nothing AndAlso done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' Answers the next dialog that the program opens with the named button: types the text into
    ' its editable combo box, if given, and presses the button. The timer stops once it has.
    Private Function Answer(button As String, Optional text As String = Nothing) As Timer
        ' A Windows Forms timer ticks only while messages are pumped, so a modal dialog's own loop
        ' drives it. That is why Answer must be set up before the click that opens the dialog and
        ' blocks.
        Dim typist As New Timer With {.Interval = 200}
        AddHandler typist.Tick, Sub()
                                    ' The search covers every open form except the main one,
                                    ' depth-first, for the first button whose caption matches
                                    ' exactly.
                                    Dim pressed = Application.OpenForms.Cast(Of Form).Where(Function(open) open IsNot shown).SelectMany(AddressOf Descendants).OfType(Of Button).FirstOrDefault(Function(part) part.Text = button)
                                    If pressed Is Nothing Then Return
                                    ' Disposing also stops the timer, so Enabled turns False once
                                    ' a button was found, which the last save test relies on.
                                    typist.Dispose()
                                    If text IsNot Nothing Then Descendants(pressed.FindForm()).OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = text
                                    pressed.PerformClick()
                                End Sub
        typist.Start()
        Return typist
    End Function

    Private Shared Function Descendants(parent As Control) As IEnumerable(Of Control)
        ' Each child comes before its own descendants, so the whole tree is walked in pre-order.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(child) Descendants(child).Prepend(child))
    End Function

    Private Function Points(series As String) As Integer
        Return DirectCast(Field("Chart1"), DataVisualization.Charting.Chart).Series(series).Points.Count
    End Function

    ''' <summary>
    ''' In the expected values the first two bytes are whole ohms and hundredths (25, 50 gives
    ''' 25.5). The next two bytes are hundreds and the rest (9, 50 gives 950). An empty file gives
    ''' 25 and 800.
    ''' </summary>
    <Theory>
    <InlineData(New Byte() {}, 25, 800)>
    <InlineData(New Byte() {25, 50, 9, 50}, 25.5, 950)>
    Public Sub StartShowsTheAdapterTheMonitorAndTheStoredValues(eeprom As Byte(), senseResistor As Decimal, emptyCell As Decimal)
        IO.File.WriteAllBytes(eepromFile, eeprom)
        Start()
        Assert.Equal("Adapter: {DS9490} Port: USB1", DirectCast(Field("StatusStrip1"), StatusStrip).Items("ToolStripStatusLabel2").Text)
        ' The ROM shown has family 51, the DS2751's, and not the adapter's own ID chip, which the
        ' stub lists first.
        Assert.Matches("^51(-[0-9A-F]{2}){7}$", Field("ResultsTextBox").Text)
        Assert.True(Field("StartButton").Visible)
        Assert.Equal(senseResistor, Value("NumericUpDown"))
        Assert.Equal(emptyCell, Value("VoltageEmpty2"))
    End Sub

    <Fact>
    Public Sub WithoutAdapterStartShowsTheErrorAndNoStartButton()
        Environment.SetEnvironmentVariable("DS2751_EEPROM", Nothing)
        Start()
        Assert.StartsWith("Error:", Field("ResultsTextBox").Text)
        Assert.False(Field("StartButton").Visible)
    End Sub

    <Fact>
    Public Sub IdleTickShowsTheUnloadedCell()
        Start()
        Run(1.2)
        ' With the FETs off and nothing drawn, the cell sits at 1.4 V. CInt(1.4 / 0.00488) is 287
        ' steps, and 287 × 0.00488 is 1.40056, shown as 1.401.
        Assert.Equal("1.401", Field("VoltageD").Text)
        Assert.Equal("0.000", Field("CurrentD").Text)
        Assert.Equal("0.00", Field("ACRD").Text)
        Assert.Equal("", Field("VoltageDL").Text)
    End Sub

    <Fact>
    Public Sub StartMeasurementClearsTheChargeAndTheChart()
        Start()
        Click("StartButton")
        Run(2.2)
        Click("StopButton")
        Run(1.2)
        ' At about 0.659 A, 2.2 s draws about 0.40 mAh, which is one whole 0.25 mAh ACR count, so
        ' 0.25 is shown.
        Assert.NotEqual("0.00", Field("ACRD").Text)
        Click("StartButton")
        Assert.Equal(0, Points("Series1") + Points("Series2"))
        Assert.True(Field("Chart1").Visible And Field("Time").Visible And Field("StopButton").Visible)
        Assert.False(Field("StartButton").Visible)
        Run(1.2)
        ' A restart rewrites the ACR and moves acrStartMah. Another 1.2 s draws only about 0.22
        ' mAh, under one count, so Int gives 0.
        Assert.Equal("0.00", Field("ACRD").Text)
    End Sub

    ' The second case stands for a test that has run for more samples than the first arrays hold.
    <Theory>
    <InlineData(1L)>
    <InlineData(100001L)>
    Public Sub MeasuringLogsEachTickAndStopsWhenTheCellIsEmpty(sample As Long)
        Start()
        ' The loaded voltage starts at 1.332 V and falls about 0.02 V a second, so it passes 1300
        ' mV in roughly 1.6 s, within the 2 to 5 samples asserted.
        DirectCast(Field("VoltageEmpty2"), NumericUpDown).Value = 1300
        Click("StartButton")
        GetType(Form1).GetField("I", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(shown, sample)
        Run(1.2)
        ' The current word is CInt(0.6588 × 512 × 25) = 8433, and 8433 / 12800 is 0.6588, shown as
        ' 0.659.
        Assert.Equal({"1.401", "1.332", "0.659", "0.00", "00:00:01"}, {"VoltageD", "VoltageDL", "CurrentD", "ACRD", "Time"}.Select(Function(name) Field(name).Text))
        ' Four lines are the three lines that are not samples plus the one sample that the single
        ' tick added.
        Assert.Equal(4, shown.logdata.Split({vbNewLine}, StringSplitOptions.None).Length)
        ' This answers the message box that the empty cell brings up.
        Answer("OK")
        Run(10, Function() Field("SaveButton").Visible)
        Assert.False(shown.Measure)
        Assert.False(Field("StopButton").Visible)
        Dim samples = shown.logdata.Split({vbNewLine}, StringSplitOptions.None).Length - 3
        Assert.InRange(samples, 2, 5)
        Assert.Equal(samples, Points("Series1"))
        Assert.Equal(samples, Points("Series2"))
    End Sub

    <Fact>
    Public Sub StopMeasurementStopsAndOffersToSave()
        Start()
        Click("StartButton")
        ' The stop comes straight after the start, with no tick in between.
        Click("StopButton")
        Assert.False(shown.Measure)
        Assert.True(Field("SaveButton").Visible)
        Assert.False(Field("StopButton").Visible)
    End Sub

    <Fact>
    Public Sub SaveDataWritesTheLogNothingWhenCancelledAndTellsWhenItCannot()
        Dim saved = IO.Path.Combine(folder, "log.txt")
        Start()
        Click("StartButton")
        Run(1.2)
        Click("StopButton")
        ' A name is typed but Cancel is pressed, so no file may appear.
        Answer("Cancel", saved)
        Click("SaveButton")
        Assert.False(IO.File.Exists(saved))
        Answer("Save", saved)
        Click("SaveButton")
        Assert.Equal(shown.logdata & Environment.NewLine, IO.File.ReadAllText(saved))
        Assert.StartsWith("Date/Time of test:", shown.logdata)
        ' A 300-character file name is too long to save, so a message box with OK is expected.
        Answer("Save", IO.Path.Combine(folder, New String("x"c, 300)))
        Dim told = Answer("OK")
        Click("SaveButton")
        ' If the timer is still enabled, no OK button ever appeared. It is disposed so it cannot
        ' answer a later dialog.
        Dim unanswered = told.Enabled
        told.Dispose()
        Assert.False(unanswered, "No message tells that the data were not saved")
    End Sub

    Private Shared Function Xdotool(arguments As String) As String
        Dim command = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output = command.StandardOutput.ReadToEnd()
        command.WaitForExit()
        ' The pause gives the window time to react before the next command.
        Threading.Thread.Sleep(300)
        Return output
    End Function

    ' Exit ends the whole process, so the program runs on its own here and is used with the mouse
    ' and keyboard; a form of this process's own tells where the fields lie.
    <Fact>
    Public Sub ExitStoresTheChangedValueOnlyAndTheNextStartRecallsIt()
        Start()
        Dim sense = Field("NumericUpDown").Bounds, leave = Field("ExitButton").Bounds
        shown.Dispose()
        Application.DoEvents()
        Dim program = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplication1.exe") & """") With {.UseShellExecute = False})
        Dim window = Xdotool("search --sync --onlyvisible --name AAcellChar.NET").Split(vbLf)(0)
        Xdotool($"mousemove --window {window} {sense.Left + 10} {sense.Top + sense.Height \ 2} click 1")
        ' Five presses take 25 to 25.05, one hundredth each.
        Xdotool("key Up Up Up Up Up")
        Xdotool($"mousemove --window {window} {leave.Left + leave.Width \ 2} {leave.Top + leave.Height \ 2} click 1")
        Assert.True(program.WaitForExit(20000))
        ' The stub's Copy writes all 32 bytes. The bytes 0, 0 show that the empty-cell value, 800,
        ' which would be 8, 0, was not copied.
        Assert.Equal(New Byte() {25, 5, 0, 0}, IO.File.ReadAllBytes(eepromFile).Take(4))
        Start()
        Assert.Equal(25.05D, Value("NumericUpDown"))
    End Sub
End Class
