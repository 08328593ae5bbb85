''' <summary>
''' What the tests share: the form opened as the program opens it, the message pump it runs on,
''' S19 files written for a test, and answers to the program's modal windows.
''' </summary>
Module Board

    Public ReadOnly Folder As String = Path.GetDirectoryName(GetType(Bootloader).Assembly.Location)

    ''' <summary>The stand-in's test switch: its next status polls answer busy.</summary>
    Declare Sub stand_in_answer_busy Lib "FSLwinusb.dll" (ByVal polls As Integer)

    ''' <summary>Runs the form's timers and events for the given time, or until done is true.</summary>
    Public Sub Pump(ByVal milliseconds As Integer, Optional ByVal done As Func(Of Boolean) = Nothing)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until And (done Is Nothing OrElse Not done())
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>Writes Lof10.txt with the given paths, then opens the window and waits for the board.</summary>
    Public Function OpenForm(ByVal ParamArray recentFiles() As String) As Bootloader
        File.WriteAllLines(Path.Combine(Folder, "Lof10.txt"), recentFiles)
        Dim form As New Bootloader()
        form.Show()
        Pump(3000, Function() bJM128_Working)
        Return form
    End Function

    ''' <summary>Writes an S19 file of the given records and returns its path.</summary>
    Public Function WriteS19(ByVal ParamArray records() As String) As String
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".s19")
        File.WriteAllLines(name, records)
        Return name
    End Function

    ''' <summary>An S3 record: count, 32-bit address, data and checksum.</summary>
    Public Function S3(ByVal address As Integer, ByVal ParamArray data() As Byte) As String
        Dim bytes As New List(Of Byte) From {CByte(data.Length + 5), CByte(address >> 24 And &HFF), CByte(address >> 16 And &HFF), CByte(address >> 8 And &HFF), CByte(address And &HFF)}
        bytes.AddRange(data)
        Dim sum As Integer = 0
        For Each b As Byte In bytes
            sum += b
        Next
        bytes.Add(CByte(Not sum And &HFF))
        Return "S3" & BitConverter.ToString(bytes.ToArray()).Replace("-", "")
    End Function

    ''' <summary>
    ''' Answers each modal window that opens while action runs: a message box is closed, the open
    ''' dialog gets fileName and Open. Returns the titles of the windows answered.
    ''' </summary>
    Public Function Answering(ByVal action As Action, Optional ByVal fileName As String = Nothing) As List(Of String)
        Dim titles As New List(Of String)
        Dim answered As New List(Of Form)
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each window As Form In Application.OpenForms
                                       If TypeOf window Is Bootloader OrElse answered.Contains(window) Then Continue For
                                       answered.Add(window)
                                       titles.Add(window.Text)
                                       Dim boxes = window.Controls.OfType(Of ComboBox)()
                                       If fileName Is Nothing OrElse Not boxes.Any() Then
                                           window.Close()
                                       Else
                                           Dim filter As ComboBox = boxes.First(Function(c) c.Text.Contains("*.s19"))
                                           titles.Add(filter.Text)
                                           boxes.First(Function(c) c IsNot filter And c.GetType() Is GetType(ComboBox)).Text = fileName
                                           window.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                       End If
                                       Exit For
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return titles
    End Function

    Public Function IsGreen(ByVal picture As Image) As Boolean
        Dim pixel As Color = CType(picture, Bitmap).GetPixel(picture.Width \ 2, picture.Height \ 2)
        Return pixel.G > 128 And pixel.R < 100
    End Function

End Module
