Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Runs Form1 as the program does: shown, with messages pumped so that its own Timer ticks.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Message the form appends when recording ends; the second test waits for the readout to end
    ''' with it.
    ''' </summary>
    Const Done As String = "記録を終了しました"

    ''' <summary>
    ''' Pumps the message loop so the form's Timer can tick, polling every 10 ms until the condition
    ''' holds or timeoutMs passes. A timeout returns silently and leaves the failure to the asserts.
    ''' </summary>
    Private Shared Sub Pump(ByVal until As Func(Of Boolean), ByVal timeoutMs As Integer)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Do Until until() OrElse watch.ElapsedMilliseconds > timeoutMs
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function Readout(ByVal form As Form1) As String
        Return form.Controls("TextBox1").Text
    End Function

    Private Shared Function GB(ByVal text As String, ByVal label As String) As Double
        ' A line matches only if it starts with the label and a full-width colon, so a shorter
        ' label does not match a longer one. First throws if no line matches.
        Dim line = text.Split({vbCrLf}, StringSplitOptions.None).First(Function(l) l.StartsWith(label & "："))
        ' Skips the label and colon and strips "GB" before parsing, so "1.234GB" gives 1.234.
        Return Double.Parse(line.Substring(label.Length + 1).Replace("GB", ""))
    End Function

    <Fact>
    Public Sub Readout_ShowsTotalAndMinimumAverageMaximumAfterTicks()
        Using form As New Form1()
            form.Show()
            Dim ticks = 0, last = ""
            Pump(Function()
                     ' A tick is counted only when the readout text changes. Five changes or ten
                     ' seconds end the wait.
                     If Readout(form) <> last Then last = Readout(form) : ticks += 1
                     Return ticks >= 5
                 End Function, 10000)
            Dim text = Readout(form)

            Assert.Equal("ViewMem 0.01", form.Text)
            Assert.Equal(Format(My.Computer.Info.TotalPhysicalMemory / (1024 * 1024 * 1024), "0.000GB"),
                         text.Split({vbCrLf}, StringSplitOptions.None)(0).Substring("物理メモリー：".Length))
            Assert.Contains(vbCrLf & "経過時間：", text)
            Dim min = GB(text, "最小使用メモリー"), avg = GB(text, "平均使用メモリー"), max = GB(text, "最大使用メモリー")
            Dim used = GB(text, "使用メモリー")
            ' Current usage must lie within the minimum and maximum, and the average must lie
            ' between them.
            Assert.True(min <= avg AndAlso avg <= max AndAlso min <= used AndAlso used <= max, text)
            Assert.True(min < My.Computer.Info.TotalPhysicalMemory / (1024 * 1024 * 1024), text)
        End Using
    End Sub

    <Fact>
    Public Sub EndOfRecording_AppendsMessageOnceAfterAMinuteAndStops()
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Using form As New Form1()
            form.Show()
            Pump(Function() Readout(form).EndsWith(Done), 75000)
            Dim elapsed = watch.ElapsedMilliseconds
            Dim text = Readout(form)
            Assert.EndsWith(Done, text)
            ' The stopwatch started before the form was built, so elapsed time includes setup.
            Assert.True(elapsed >= 60000, "ended after " & elapsed & " ms")

            ' Pumps one more second with no exit condition, to show the readout has stopped
            ' changing.
            Pump(Function() False, 1000)
            Assert.Equal(text, Readout(form))
            ' Counts how many times the message occurs by the length removed when it is replaced.
            Assert.Equal(1, (text.Length - text.Replace(Done, "").Length) \ Done.Length)
        End Using
    End Sub
End Class
