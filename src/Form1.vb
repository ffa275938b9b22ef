''' <summary>
''' Samples used physical memory on each timer tick for the first 60 seconds after the form is
''' created. It tracks the minimum, maximum and running average in gigabytes and shows them with the
''' elapsed time in the text box. The fields hold the accumulated state between ticks. Once the
''' window passes, the tick handler appends a completion message, stops the timer and sets IsDone so
''' that later ticks do nothing.
''' </summary>
Public Class Form1
    Const RecordTime As Double = 60 * 1000 '記録する時間（ミリ秒）
    ''' <summary>
    ''' This is set when the form object is constructed, before Load enables the timer, so the
    ''' 60-second window counts from then.
    ''' </summary>
    Dim StartTime As Double = Environment.TickCount  'スタート時間（ミリ秒）
    Dim UsedMemoryMax As Double = 0  '使用物理メモリーの最大値
    ''' <summary>
    ''' The byte count is far larger than any gigabyte reading, so the first sample replaces it; for
    ''' example, 8589934592 against 3.2.
    ''' </summary>
    Dim UsedMemoryMin As Double = My.Computer.Info.TotalPhysicalMemory  '使用物理メモリーの最小値（仮に物理メモリーを入れている）
    Dim UsedMemorySum As Double = 0  '使用物理メモリーの平均用の積算
    Dim DataCounter As Integer = 0  '積算したデータの数
    Dim IsDone As Boolean = False  '記録が終わったかどうか

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ViewMem 0.01"    'タイトルバーにバージョンを表示
        Timer1.Enabled = True   '定期的に実行
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Now As Integer = Environment.TickCount  '現在の時間（ミリ秒）
        ' Bytes in use are divided by 1024³. For example, 8589934592 total minus 5153960755
        ' available gives about 3.2 GB.
        Dim UsedMemory As Double = (My.Computer.Info.TotalPhysicalMemory - My.Computer.Info.AvailablePhysicalMemory) / (1024 * 1024 * 1024)    '使用物理メモリーの容量[GB]
        If Not IsDone Then
            If Now < StartTime + RecordTime Then
                '最大・最小の記録
                If UsedMemory < UsedMemoryMin Then
                    UsedMemoryMin = UsedMemory
                End If
                If UsedMemory > UsedMemoryMax Then
                    UsedMemoryMax = UsedMemory
                End If
                UsedMemorySum += UsedMemory
                DataCounter += 1
                ' Elapsed milliseconds such as 12345 display as 00:00:12.3450000.
                Dim TimeSpan As New TimeSpan(0, 0, 0, 0, CInt(Now - StartTime))
                ' DataCounter was incremented just above, so the average never divides by zero.
                TextBox1.Text = _
                    "物理メモリー：" & Format(My.Computer.Info.TotalPhysicalMemory / (1024 * 1024 * 1024), "0.000GB") & vbCrLf _
                    & "使用メモリー：" & Format(UsedMemory, "0.000GB") & vbCrLf _
                    & "最小使用メモリー：" & Format(UsedMemoryMin, "0.000GB") & vbCrLf _
                    & "最大使用メモリー：" & Format(UsedMemoryMax, "0.000GB") & vbCrLf _
                    & "平均使用メモリー：" & Format(UsedMemorySum / DataCounter, "0.000GB") & vbCrLf _
                    & "経過時間：" & TimeSpan.ToString()
            Else
                ' This runs on the first tick past the window, and appending keeps the final
                ' statistics visible.
                TextBox1.Text &= vbCrLf & "記録を終了しました"
                Timer1.Enabled = False
                IsDone = True
            End If
        End If
    End Sub
End Class
