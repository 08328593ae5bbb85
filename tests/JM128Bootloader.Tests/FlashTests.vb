''' <summary>
''' The jobs that talk to the board, run on the stand-in under stubs/ as the window runs them.
''' </summary>
Public Class FlashTests

    ''' <summary>
    ''' Sixteen bytes from 1 to 16, none of them 0xFF, so a region programmed with them never passes
    ''' a blank check.
    ''' </summary>
    Private Shared ReadOnly Data() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16}

    ''' <summary>
    ''' The status is compared verbatim, so the tab before Done and the closing line break must
    ''' match exactly what the window writes for one Erase run.
    ''' </summary>
    Private Const Erased As String = "Erasing ... 0x1FC00 to 0x1FFFF" & vbTab & "Done" & vbNewLine
    Private Const FoundBlank As String = "Blank checking ... 0x1FFC0" & vbTab & "Done" & vbNewLine
    ''' <summary>
    ''' Programming and verifying one record at 0x1000 each add one line in this order, as Auto and
    ''' Execute both expect.
    ''' </summary>
    Private Const ProgrammedAndVerified As String = "Programming ... 0x1000" & vbTab & "Done" & vbNewLine &
                                                    "Verifying ... 0x1000" & vbTab & "Done" & vbNewLine

    ''' <summary>
    ''' Choosing an entry in comboLastfile writes this line first, so a test that selects through
    ''' OpenWithFile expects it at the head of the status.
    ''' </summary>
    Private Shared Function Selected(ByVal form As Bootloader) As String
        Return "File Selected: [" & form.comboLastfile.Text & "]" & vbNewLine
    End Function

    ''' <summary>Opens the window with an S19 file of the given records chosen from the recent list.</summary>
    Private Shared Function OpenWithFile(ByVal ParamArray records() As String) As Bootloader
        Dim form As Bootloader = OpenForm(WriteS19(records))
        ' The new file is the only entry in the recent list, so index 0 picks it and writes the
        ' Selected line.
        form.comboLastfile.SelectedIndex = 0
        Return form
    End Function

    Private Shared Function Status(ByVal form As Bootloader) As String
        Return form.rtextboxStatus.Text
    End Function

    <Fact>
    Public Sub TheOpenTimerConnectsTheBoardAndTheCheckKeepsItGreen()
        ' Both flags are cleared so that the wait inside OpenForm ends on a connection made by
        ' this form, not on a flag left set by an earlier test.
        bJM128_Working = False
        bootloader_working = False
        Dim form As Bootloader = OpenForm()

        Assert.True(IsGreen(form.picUSB.Image))
        Assert.False(form.Timer_openUSB.Enabled)
        Assert.Equal(64, sWinusb_ep1.MaximumPacketSize)
        ' 1200 ms gives Timer_chkJM128 time to tick after the open timer has stopped, and the
        ' light must still be green afterwards.
        Pump(1200)
        Assert.True(form.Timer_chkJM128.Enabled)
        Assert.True(IsGreen(form.picUSB.Image))
        form.Close()
    End Sub

    <Fact>
    Public Sub EraseFillsItsLightsAndShowsOk()
        Dim form As Bootloader = OpenForm()

        ' PerformClick runs the whole erase before it returns, so the status can be read on the
        ' next line.
        form.btnErase.PerformClick()

        Assert.Equal(Erased, Status(form))
        Assert.True(IsGreen(form.picEraseSt.Image))
        Assert.All({form.picErase_1, form.picErase_2, form.picErase_3, form.picErase_4, form.picErase_5, form.picErase_6, form.picErase_7}, Sub(light) Assert.True(light.Visible))

        ' A block whose status polls answer busy three times is sent again, to the same block.
        Dim shown As New List(Of String)
        ' Every intermediate status text is kept, so overwritten lines can still be counted: two
        ' texts ending with the 0x1000 block line mean one first send and one resend.
        AddHandler form.rtextboxStatus.TextChanged, Sub() shown.Add(Status(form))
        ' The next three status polls answer busy.
        stand_in_answer_busy(3)
        form.btnErase.PerformClick()
        Assert.EndsWith(Erased, Status(form))
        Assert.Equal(2, shown.Where(Function(text) text.EndsWith("Erasing ... 0x1000 to 0x13FF")).Count())
        form.Close()
    End Sub

    <Fact>
    Public Sub BlankCheckIsDoneOnErasedFlashAndErrorWhereDataWasProgrammed()
        ' Far past the first block, so the status of every block must be read.
        Dim form As Bootloader = OpenWithFile(S3(&H1F000, Data))
        ' Erasing first means the blank check starts from erased flash, whatever earlier tests
        ' programmed.
        form.btnErase.PerformClick()

        form.btnBlank.PerformClick()
        Assert.EndsWith(FoundBlank, Status(form))

        form.btnProgram.PerformClick()
        form.btnBlank.PerformClick()
        ' Once the record at 0x1F000 is programmed, the same blank check has to end in Error.
        Assert.EndsWith(vbTab & "Error" & vbNewLine, Status(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub ProgramWritesTheFileAndVerifyFindsItOrTheDifference()
        ' The two files differ only in the last record's data, so verifying the second file
        ' against flash programmed from the first fails there. The S0 and S7 lines around the
        ' records still let Program reach 0x1FFF0.
        Dim programmed As String = WriteS19("S00600004844521B", S3(&H1000, Data), S3(&H1FFF0, Data), "S70500000000FA")
        Dim other As String = WriteS19(S3(&H1000, Data), S3(&H1FFF0, 9, 9, 9))
        Dim form As Bootloader = OpenForm(programmed, other)
        form.btnErase.PerformClick()
        ' Index 0 is the first path given to OpenForm, the file to program.
        form.comboLastfile.SelectedIndex = 0

        form.btnProgram.PerformClick()
        Assert.EndsWith("Programming ... 0x1FFF0" & vbTab & "Done" & vbNewLine, Status(form))
        form.btnVerify.PerformClick()
        Assert.EndsWith("Verifying ... 0x1FFF0" & vbTab & "Done" & vbNewLine, Status(form))

        form.comboLastfile.SelectedIndex = 1
        form.btnVerify.PerformClick()
        Assert.EndsWith(vbTab & "Error" & vbNewLine, Status(form))

        ' A record whose status polls answer busy three times is sent again to its own address,
        ' and the records after it are still checked.
        form.comboLastfile.SelectedIndex = 0
        stand_in_answer_busy(3)
        form.btnVerify.PerformClick()
        ' Ending with Done at 0x1FFF0 shows that the verify went on past the resent record to the
        ' last one.
        Assert.EndsWith("Verifying ... 0x1FFF0" & vbTab & "Done" & vbNewLine, Status(form))
        form.comboLastfile.SelectedIndex = 1
        stand_in_answer_busy(3)
        form.btnVerify.PerformClick()
        Assert.EndsWith(vbTab & "Error" & vbNewLine, Status(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub WithNoFileChosenTheStepsAskForOneAndExecuteForACommand()
        Dim form As Bootloader = OpenForm()

        ' With no file chosen, each button opens exactly one window, which Answering closes so
        ' that PerformClick can return.
        For Each button As Button In {form.btnProgram, form.btnVerify, form.btnAuto, form.btnExecute}
            form.rtextboxStatus.Clear()
            Assert.Single(Answering(AddressOf button.PerformClick))
            Assert.EndsWith("No .S19 file selected", Status(form))
        Next

        ' These three toggles are the steps Execute runs by default, so clicking each once leaves
        ' no step selected.
        For Each toggle As Button In {form.chkBtnErase, form.chkBtnProgram, form.chkBtnVerify}
            toggle.PerformClick()
        Next
        form.rtextboxStatus.Clear()
        Assert.Single(Answering(AddressOf form.btnExecute.PerformClick))
        ' Equal rather than EndsWith: with no step selected, Execute asks for a command and writes
        ' nothing about the missing file.
        Assert.Equal("Please select some command.", Status(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub AutoErasesChecksProgramsAndVerifies()
        Dim form As Bootloader = OpenWithFile(S3(&H1000, Data))

        form.btnAuto.PerformClick()

        ' Auto runs all four steps in a fixed order, the blank check between erase and program
        ' included.
        Assert.Equal(Selected(form) & Erased & FoundBlank & ProgrammedAndVerified, Status(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub ExecuteRunsTheSelectedSteps()
        Dim form As Bootloader = OpenWithFile(S3(&H1000, Data))

        form.btnExecute.PerformClick()
        ' The default selection leaves out the blank check.
        Assert.Equal(Selected(form) & Erased & ProgrammedAndVerified, Status(form))

        ' With Blank check alone selected, only that step runs, and it finds the data programmed.
        For Each toggle As Button In {form.chkBtnErase, form.chkBtnBlank, form.chkBtnProgram, form.chkBtnVerify}
            ' Each click flips one toggle, so Erase, Program and Verify go off and Blank goes on.
            toggle.PerformClick()
        Next
        form.btnExecute.PerformClick()
        ' The flash still holds the record that was just programmed at 0x1000, so the lone blank
        ' check ends in Error.
        Assert.Equal(Selected(form) & "Blank checking ... 0x1000" & vbTab & "Error" & vbNewLine, Status(form))

        form.Close()
    End Sub

    <Fact>
    Public Sub OnlyS3RecordsInsideTheFlashAreSent()
        ' Sent, these would land at 0x10100 (bit 16 of 0x30100), at 0x1000 (the tail of 0x0FF8)
        ' and at 0x1F000 (an S2 record read as S3).
        Dim form As Bootloader = OpenWithFile(S3(&H30100, Data), S3(&HFF8, Data), "S2140001F000" & String.Concat(Enumerable.Repeat("11", 16)) & "00")
        form.btnErase.PerformClick()

        form.btnProgram.PerformClick()
        form.btnBlank.PerformClick()

        ' Done here shows that Program wrote none of the three records.
        Assert.EndsWith(FoundBlank, Status(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub AnAddressWithALowWordFrom8000LandsThere()
        ' At 0x7FF0 this is 16 bytes of 0xFF followed by Data at 0x8000. Verifying it passes only
        ' if the first file put Data at 0x8000 and left 0x7FF0 to 0x7FFF erased.
        Dim blankThenData(31) As Byte
        For i As Integer = 0 To 15
            blankThenData(i) = &HFF
            blankThenData(16 + i) = Data(i)
        Next
        Dim form As Bootloader = OpenForm(WriteS19(S3(&H8000, Data)), WriteS19(S3(&H7FF0, blankThenData)))
        form.btnErase.PerformClick()
        form.comboLastfile.SelectedIndex = 0
        form.btnProgram.PerformClick()

        form.comboLastfile.SelectedIndex = 1
        form.btnVerify.PerformClick()

        Assert.EndsWith("Verifying ... 0x7FF0" & vbTab & "Done" & vbNewLine, Status(form))
        form.Close()
    End Sub

End Class
