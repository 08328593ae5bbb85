' Runs a Windows Forms front end that erases, blank-checks, programs and verifies JM128 flash
' through the fnWinusb_* calls, using an .s19 file picked in a dialog or from a recent-files list
' kept in Lof10.txt. Connection state is handled by two timers: Timer_openUSB keeps trying to open
' the device, and Timer_chkJM128 watches it once it is open, each handing over to the other when
' the state changes. Program and verify both run subProcesaArchivo first, which copies the S3
' records in the flash window into the txtpaso text box. fnProgramar then consumes that text one
' record at a time, sending each record and polling a status byte. Each operation-starting click
' handler checks and sets bInProcess, because the long loops call DoEvents and a second click
' could otherwise start another operation while one runs.
Imports System.IO
Imports System.Text
Public Class Bootloader
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while a multi-step sequence (subExecute or btnAuto_Click) is running, so that
    ''' subClearSt and subClearProgress leave earlier steps' icons and LEDs in place until the whole
    ''' sequence ends.
    ''' </summary>
    Private bInExecute As Boolean = False
    Dim strArrayData() As String
    ''' <summary>
    ''' Set True only after a file has been chosen through the dialog or the recent list and found
    ''' to exist. Program and verify refuse to run without it, while erase and blank check do not
    ''' need it.
    ''' </summary>
    Dim boolFileGood As Boolean
    ''' <summary>
    ''' Its FileName is the single "current file" for the whole form: subProcesaArchivo reads it,
    ''' the status and tooltip texts show it, and comboLastFiles_SelectedIndexChanged overwrites it
    ''' without opening the dialog.
    ''' </summary>
    Dim MyFileOpen As OpenFileDialog = New OpenFileDialog()
    Dim strenter As String = vbNewLine
    Dim tab As String = vbTab


    'JM128 bootloader variables
    Private bErase_Enabled As Boolean
    Private bBlankCheck_Enabled As Boolean
    Private bProgram_Enabled As Boolean
    Private bVerify_Enabled As Boolean
    Private bChecksum_Enabled As Boolean
    Private bBlankCheck_Enabled1 As Boolean
    Private bProgram_Enabled1 As Boolean
    Private bVerify_Enabled1 As Boolean
    Private bChecksum_Enabled1 As Boolean
    Private bContinue As Boolean
    Private bHelp As Boolean


    ''' <summary>
    ''' The one LED picture currently blinking. Timer_blinkProgressBar_Tick toggles whatever control
    ''' this holds, so only one LED can blink at a time.
    ''' </summary>
    Private imageBoxProgressBarActual As Control

    ''' <summary>
    ''' Holds up to ten paths read back from Lof10.txt (indices 0 to 9), matching the ten lines
    ''' subAgregarALista writes.
    ''' </summary>
    Private saLastOpenFiles(9) As String


    ''' <summary>
    ''' Number of S3 records queued in txtpaso by subProcesaArchivo, used as the denominator for
    ''' program and verify progress. fnVerifyBlankCheck overwrites it with 1984, its block count.
    ''' </summary>
    Private lineag As Integer

    ''' <summary>
    ''' Re-entrancy guard. The work loops call Application.DoEvents, so button clicks are still
    ''' dispatched while an operation runs, and each handler skips its work while this is True.
    ''' </summary>
    Private bInProcess As Boolean ' detecta si hay otro thread algun proceso en ejecucion.

    ''' <summary>
    ''' Two-byte value read back by fnChecksum, high byte first.
    ''' </summary>
    Private iChecksumMcu As Integer
    Private iOpenFileChecksum As Integer

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click


    End Sub

    ''' <summary>
    ''' Resets the per-operation flags, starts the timer that matches the current connection state,
    ''' preselects Erase, Program and Verify (Blank Check off), loads the recent-files list and
    ''' turns quick help on.
    ''' </summary>
    Private Sub Bootloader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        bBlankCheck_Enabled1 = False
        bProgram_Enabled1 = False
        bVerify_Enabled1 = False
        bChecksum_Enabled1 = False
        boolFileGood = False

        ' If either shared flag says the device is not ready, start polling to open it. Otherwise
        ' it is already open, so only start the liveness check.
        If Not (bJM128_Working) Or Not bootloader_working Then
            Timer_openUSB.Enabled = True
        Else
            Timer_chkJM128.Enabled = True

        End If

        subClearProgress()

        ' Each preselection pairs the "selected" arrow image with its flag. The chkBtn*_Click
        ' handlers rely on the image and flag staying in step.
        chkBtnErase.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
        bErase_Enabled = True
        bBlankCheck_Enabled = False

        chkBtnProgram.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
        bProgram_Enabled = True

        chkBtnVerify.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
        bVerify_Enabled = True

        subOpenLastFiles()
        bHelp = True


    End Sub

    ''' <summary>
    ''' Runs periodically while the device is believed open. On loss it swaps back to Timer_openUSB
    ''' so reconnection is attempted, and it shows the red icon.
    ''' </summary>
    Private Sub Timer_chkJM128_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_chkJM128.Tick
        bJM128_Working = fnWinusbAlive()
        If Not (bJM128_Working) Then
            Timer_openUSB.Enabled = True
            Timer_chkJM128.Enabled = False

            subJM128Disconnected()
        Else
            subJM128Connected()

        End If

    End Sub
    ''' <summary>
    ''' The previous image is disposed before loading the next one, because Image.FromFile keeps its
    ''' source file open until the image is disposed and the timers call this repeatedly.
    ''' </summary>
    Private Sub subJM128Connected()
        If Not picUSB.Image Is Nothing Then picUSB.Image.Dispose()
        picUSB.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/greenicon.jpg")

    End Sub

    Private Sub subJM128Disconnected()
        If Not picUSB.Image Is Nothing Then picUSB.Image.Dispose()
        picUSB.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/redicon.jpg")


    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Appends to, rather than replaces, the status text. Callers supply their own tab and newline
    ''' so "Programming ... " and "\tDone" end up on one line.
    ''' </summary>
    Private Sub subAddStatus(ByVal strStatus As String)
        rtextboxStatus.Text &= strStatus

    End Sub

    ''' <summary>
    ''' Rebuilds the record queue from the file on every run and then sends it with command value
    ''' 129. subVerifyMcu follows the same path with 135, so the two differ only in that value.
    ''' </summary>
    Private Sub subProgramMcu()
        subProcesaArchivo()

        ' fnProgramar returns False only when a status poll returns 255, so a record that ran out
        ' of retries still ends here as "Done".
        If fnProgramar(129) Then
            picProgramSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/ok.jpg")

            subAddStatus(tab & "Done" & strenter)

        Else
            picProgramSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/error.jpg")

            subAddStatus(tab & "Error" & strenter)
        End If


    End Sub

    ''' <summary>
    ''' Scans the selected .s19 file and keeps only S3 records whose 32-bit address lies in
    ''' 0x1000..0x1FFFF. Each kept record goes into txtpaso without its "S3" prefix, one per line,
    ''' and lineag is set to the number kept. Blank lines are skipped, and other record types are
    ''' dropped by the "S3" test.
    ''' </summary>
    Private Sub subProcesaArchivo()
        Dim itemp As Integer
        Dim itemp0 As Integer
        Dim ialto As Short
        Dim iBajo As Integer
        Dim iwBajo As Short
        Dim iupage As Integer
        Dim iLine As String
        Dim filepath As String = MyFileOpen.FileName

        ' Opened with the system default encoding and byte-order-mark detection. The reader is
        ' closed at the end, but no Try protects it if ReadLine throws.
        Dim objReader As New StreamReader(filepath, System.Text.Encoding.Default, True)

        iupage = 0
        iOpenFileChecksum = 0
        itemp = 0
        itemp0 = 0
        ialto = 0
        Dim ichecksum As Integer
        iBajo = 0
        iwBajo = 0
        ichecksum = 0

        txtpaso.Text = ""
        lineag = 0


        ' Peek returns -1 at end of stream, so this reads every line, including the last one when
        ' it has no trailing newline.
        While objReader.Peek <> -1
            iLine = objReader.ReadLine()
            If iLine <> "" Then

                ' In an S3 line, characters 1-2 are "S3", 3-4 the byte count, 5-8 the high address
                ' word and 9-12 the low word. For "S3250001F000..." this gives ialto = 0x0001 and
                ' a low word of "F000".
                ialto = Val("&h" & Mid(iLine, 5, 4))

                iwBajo = Val("&h" & Mid(iLine, 9, 4))
                iBajo = iwBajo
                ' Val on a four-digit hex literal can yield a negative 16-bit value (0xF000 comes
                ' back as -4096), so masking with 0xFFFF restores the unsigned low word (61440)
                ' before the high word is added. The example line becomes 0x1F000.
                iBajo = iBajo And &HFFFF   ' pasar a 16 bits

                iBajo = iBajo + (ialto * &H10000)

                ' Keeps S3 records inside 0x1000..0x1FFFF only, testing the record's start
                ' address. txtpaso then holds count, address, data and checksum, which is the
                ' layout fnProgramar parses.
                If Mid(iLine, 1, 2) = "S3" And (iBajo <= &H1FFFF) And (iBajo >= &H1000) Then
                    txtpaso.Text = txtpaso.Text & Mid(iLine, 3, Len(iLine)) & vbNewLine
                    lineag = lineag + 1

                End If
            End If
        End While
        objReader.Close()


    End Sub
#Region "Load File to Boot"
    ''' <summary>
    ''' Opening the dialog is blocked while an operation runs, so the selected file cannot change
    ''' under fnProgramar.
    ''' </summary>
    Private Sub btnOpenfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenfile.Click
        If Not bInProcess Then
            bInProcess = True
            subOpenFile()
            bInProcess = False

        End If
    End Sub


    ''' <summary>
    ''' Shows a single-selection .s19 dialog. On OK the file becomes the current file, is echoed to
    ''' the status box and is pushed to the front of the recent list. Any exception is shown as a
    ''' stack trace, followed by a summary message from the Finally block.
    ''' </summary>
    Private Sub subOpenFile()
        Dim errors As Boolean
        Try

            MyFileOpen.AddExtension = True
            MyFileOpen.Multiselect = False
            MyFileOpen.Filter = "S19 files (*.s19)|*.s19;"

            ' mandar llamar la funcion de file open y leer lo que este en el file open
            Dim ShowDiag As DialogResult = MyFileOpen.ShowDialog()
            If (ShowDiag = Windows.Forms.DialogResult.OK) Then
                boolFileGood = False

                ' CheckFileExists and CheckPathExists are dialog options, not results. When both
                ' are on, the dialog itself refuses to close with a missing file, so this test
                ' only gates on those settings.
                If MyFileOpen.CheckFileExists And MyFileOpen.CheckPathExists Then

                    rtextboxStatus.Text = "File Selected: [" & MyFileOpen.FileName & "]" & strenter
                    boolFileGood = True

                    subAgregarALista(MyFileOpen.FileName)
                    comboLastfile.Text = MyFileOpen.FileName
                End If

            End If
        Catch ex As AccessViolationException
            ' The AccessViolationException handler sits before the general Exception one; in the
            ' other order the general handler would catch it first and VB would flag this one as
            ' unreachable.
            MsgBox(ex.StackTrace.ToString)
            errors = True
        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
            errors = True
        Finally

            If errors Then
                MsgBox("Program executed with some errors!!!")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the recent list with SFileN first and the previous entries after it. An earlier
    ''' copy of SFileN is left blank so that it is dropped, and only the first ten non-empty entries
    ''' are kept. Example: the list [A, B, C] with B opened gives slots [B, A, "", C], so both the
    ''' combo and Lof10.txt become B, A, C.
    ''' </summary>
    Private Sub subAgregarALista(ByVal SFileN As String)
        Dim saArchivo(10) As String 'stack list
        Dim ipasos As Integer = 0
        Dim i As Integer
        ' Clears slots 0..9. Slot 10 keeps Nothing and is never written, which is how the eleventh
        ' candidate (the oldest of a full list) drops off.
        Do
            saArchivo(ipasos) = ""
            ipasos = ipasos + 1
        Loop Until (ipasos > 9)

        saArchivo(0) = SFileN 'nuevo archivo search

        ' Index i of the old list maps to slot i + 1. With ten items, the last one lands in slot
        ' 10 and is discarded.
        Dim iItemNum As Integer = comboLastfile.Items.Count - 1

        For i = 0 To iItemNum
            If comboLastfile.Items(i) = SFileN Then 'buscar archivo en cmd-files
                comboLastfile.Items(i) = "" ' si lo encuentra borra el renglon mas lo que sigue

            Else
                saArchivo(i + 1) = comboLastfile.Items(i)
            End If
        Next

        ' The combo is emptied and refilled from saArchivo, so the combo and the file always end
        ' up with the same order.
        comboLastfile.Items.Clear()

        Dim objWriter As IO.StreamWriter

        'Open the file for writting
        objWriter = New IO.StreamWriter(My.Application.Info.DirectoryPath & "/Lof10.txt")

        Try

            ipasos = 0

            ' Empty slots (cleared or duplicate) are skipped, so neither the combo nor the file
            ' receives blank lines.
            Do
                If saArchivo(ipasos) <> "" Then
                    comboLastfile.Items.Add(saArchivo(ipasos))
                    objWriter.WriteLine(saArchivo(ipasos))
                End If

                ipasos = ipasos + 1

            Loop Until ipasos > 9

            objWriter.Close()
        Finally

            If Not objWriter Is Nothing Then
                objWriter.Dispose()
            End If

        End Try

    End Sub

    Private Sub btnOpenfile_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOpenfile.MouseMove

        subPut_Help_control(btnOpenfile, "Select .S19 File", e.X, e.Y)

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        txtHelp.Visible = False
    End Sub

#End Region

#Region "Execute"
    ''' <summary>
    ''' Runs the commands ticked with the chkBtn* toggles. Erase and blank check alone may run
    ''' without a file; any selection that includes program, verify or checksum needs boolFileGood
    ''' first.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim BlankcheckOk As Boolean = False

        ' BlankcheckOk is True only when no file-based command is selected. For example, Erase
        ' plus Program with no file falls through to the "No .S19 file selected" branch.
        If (bErase_Enabled Or bBlankCheck_Enabled) And (Not bProgram_Enabled) And (Not bVerify_Enabled) And Not bChecksum_Enabled Then
            BlankcheckOk = True ' se ejecutan de forma independiente, Solo los procesos que no necesitan archivo deben correr seperados
        End If

        ' bInProcess is set for the whole sequence, so clicks that DoEvents lets through during it
        ' are ignored.
        If boolFileGood Or BlankcheckOk Then
            If Not bInProcess Then
                bInProcess = True
                subExecute()

                bInProcess = False
            End If
        ElseIf (bErase_Enabled = False) And (bBlankCheck_Enabled = False) And (bProgram_Enabled = False) And (bVerify_Enabled = False) And (bChecksum_Enabled = False) Then
            subAddStatus("Please select some command.")
            MsgBox("Please select some command")

        Else
            subAddStatus("No .S19 file selected")
            MsgBox("Please select the .S19 file to Program")

        End If

    End Sub
    ''' <summary>
    ''' Clears the LEDs, status text and result icons while bInExecute is still False (those helpers
    ''' do nothing otherwise), then runs the selected steps in the fixed order erase, blank check,
    ''' program, verify.
    ''' </summary>
    Private Sub subExecute()

        subClearProgress()
        rtextboxStatus.Clear()
        subClearSt()
        ' From here on, the clear helpers leave earlier steps' results on screen while later steps
        ' run.
        bInExecute = True

        If boolFileGood Then
            rtextboxStatus.Text = "File Selected: [" & MyFileOpen.FileName & "]" & strenter
        End If
        If bErase_Enabled Then
            subErase()
        End If
        If bBlankCheck_Enabled Then
            subBlankCheck()
        End If
        If bProgram_Enabled Then
            subProgram()
        End If
        If bVerify_Enabled Then
            subVerify()
        End If
        bInExecute = False

    End Sub
    'se limpia los bitmaps mientras no se este ejecutando en la funcion de ejecutuar
    Private Sub subClearSt()
        ' Guarded so a step inside a running sequence cannot reset icons already set by earlier
        ' steps.
        If Not bInExecute Then
            picEraseSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
            picBlankSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
            picProgramSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
            picVerifySt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")

        End If

    End Sub

    ''' <summary>
    ''' Needs the device ready (bJM128_Working). Otherwise it replaces the status text with a
    ''' message and does nothing else. On success or failure it sets the erase result icon and
    ''' restores the hand cursors.
    ''' </summary>
    Private Sub subErase()

        If Not bJM128_Working Then
            rtextboxStatus.Text = ""
            subAddStatus("The JM128 is not Connected or is Not in a Bootloader Mode.")
            Exit Sub
        End If

        ' The icon is reset to gray before work starts, so a stale result never shows during the
        ' erase.
        picEraseSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
        subDisabledButtons()
        subClearProgressErase()
        subAddStatus("Erasing ... ")
        If bDebugMode Then
            subPause(100)
        End If

        ' fnEraseMemory's result reflects the last block it handled (or is forced True in debug
        ' mode).
        If fnEraseMemory() Then
            subAddStatus(tab & "Done" & strenter)
            picEraseSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/ok.jpg")

        Else
            subAddStatus(tab & "Error while Erasing" & strenter)
            picEraseSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/error.jpg")

        End If
        subEnabledButtons()

    End Sub

    ''' <summary>
    ''' Sets bBlankCheck_Enabled1 for the duration, which makes fnVerifyBlankCheck size its progress
    ''' by 1984 blocks and drive the blank-check LED row.
    ''' </summary>
    Private Sub subBlankCheck()
        If Not bJM128_Working Then
            rtextboxStatus.Text = ""
            subAddStatus("The JM128 is not Connected or is Not in a Bootloader Mode.")
            Exit Sub
        End If
        bBlankCheck_Enabled1 = True
        subDisabledButtons()
        picBlankSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
        subClearProgressBlank()
        subAddStatus("Blank checking ... ")

        If bDebugMode Then
            subPause(200)
        End If

        ' fnVerifyBlankCheck returns False only when a status poll reads 255. The blink timer is
        ' stopped on failure so no LED keeps flashing.
        If fnVerifyBlankCheck() Then
            picBlankSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/ok.jpg")
            subAddStatus(tab & "Done" & strenter)

        Else
            Timer_blinkProgressBar.Enabled = False
            picBlankSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/error.jpg")
            subAddStatus(tab & "Error" & strenter)

        End If
        If bDebugMode Then
            subProgressBlank(100)
        End If
        subEnabledButtons()
        bBlankCheck_Enabled1 = False
    End Sub


    ''' <summary>
    ''' Program needs both the device and a selected file. bProgram_Enabled1 makes fnProgramar drive
    ''' the program LED row and, at the end, set it to 100%.
    ''' </summary>
    Private Sub subProgram()
        If Not bJM128_Working Then
            rtextboxStatus.Text = ""
            subAddStatus("The JM128 is not Connected or is Not in a Bootloader Mode.")
            Exit Sub
        End If

        ' Must be set before subProgramMcu, since fnProgramar reads it to choose which progress
        ' row to update.
        bProgram_Enabled1 = True '****
        picProgramSt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
        subDisabledButtons()

        ' Checked again here because btnProgram_Click and subExecute reach this without checking
        ' the file.
        If boolFileGood Then
            subClearProgressProgram()
            subAddStatus("Programming ... ")

            If bDebugMode Then
                subPause(500)
            End If

            subProgramMcu()


        Else

            subAddStatus("No .S19 file selected")
            MsgBox("Please select the .S19 file to Program")

        End If
        subEnabledButtons()
        bProgram_Enabled1 = False '******
    End Sub

    ''' <summary>
    ''' Same flow as subProgram, but it marks bVerify_Enabled1 and ends in subVerifyMcu, which
    ''' routes progress to the verify row.
    ''' </summary>
    Private Sub subVerify()
        If Not bJM128_Working Then
            rtextboxStatus.Text = ""
            subAddStatus("The JM128 is not Connected or is Not in a Bootloader Mode.")
            Exit Sub
        End If

        bVerify_Enabled1 = True
        picVerifySt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/gray.bmp")
        subDisabledButtons()
        If boolFileGood Then

            subClearProgressVerify()
            subAddStatus("Verifying ... ")

            If bDebugMode Then
                subPause(500)

            End If
            ' Re-reads the file and sends each record with command value 135 instead of 129.
            subVerifyMcu()


        Else

            subAddStatus("No .S19 file selected")
            MsgBox("Please select the .S19 file to Verify Compare")

        End If
        subEnabledButtons()
        bVerify_Enabled1 = False
    End Sub

    ''' <summary>
    ''' Verify rebuilds the record queue itself, because a preceding program run has already
    ''' consumed txtpaso.
    ''' </summary>
    Private Sub subVerifyMcu()

        subProcesaArchivo()

        ' A False result stops the blink timer, so the current verify LED stops flashing alongside
        ' the error icon.
        If fnProgramar(135) Then
            picVerifySt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/ok.jpg")
            subAddStatus(tab & "Done" & strenter)
        Else
            Timer_blinkProgressBar.Enabled = False
            picVerifySt.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/error.jpg")
            subAddStatus(tab & "Error" & strenter)

        End If

    End Sub

    Private Sub btnExecute_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExecute.MouseDown


    End Sub

    Private Sub btnExecute_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExecute.MouseMove

        subPut_Help_control(btnExecute, "Execute selected Commands (Erase, Blanck Check, Program, Verify, Checksum)", e.X, e.Y)

    End Sub

    ''' <summary>
    ''' Places txtHelp near the cursor by adding the mouse offset (relative to the control) to the
    ''' control's location, plus 15 and 10 pixels. Callers pass extra negative X offsets to put the
    ''' box further left of the cursor. It does nothing while bHelp is False.
    ''' </summary>
    Private Sub subPut_Help_control(ByVal control As Control, ByVal sText As String, ByVal x As Integer, ByVal y As Integer)
        Dim newCoords As Point

        If bHelp Then
            ' Example: a control at (100, 40) with the mouse at (5, 8) puts the help box at (120,
            ' 58).
            newCoords.X = control.Location.X + x + 15
            newCoords.Y = control.Location.Y + y + 10
            txtHelp.Visible = True
            txtHelp.Text = sText
            txtHelp.Location = newCoords

        End If

    End Sub
    ''' <summary>
    ''' Each toggle flips its flag and swaps the arrow image to match, and that flag is what
    ''' subExecute and btnExecute_Click read.
    ''' </summary>
    Private Sub chkBtnErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBtnErase.Click
        If bErase_Enabled = False Then
            chkBtnErase.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
            bErase_Enabled = True
        Else
            chkBtnErase.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Select.bmp")
            bErase_Enabled = False
        End If
    End Sub

    Private Sub chkBtnBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBtnBlank.Click
        If bBlankCheck_Enabled = False Then
            chkBtnBlank.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
            bBlankCheck_Enabled = True
        Else
            chkBtnBlank.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Select.bmp")
            bBlankCheck_Enabled = False
        End If
    End Sub

    Private Sub chkBtnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBtnProgram.Click
        If bProgram_Enabled = False Then
            chkBtnProgram.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
            bProgram_Enabled = True
        Else
            chkBtnProgram.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Select.bmp")
            bProgram_Enabled = False
        End If
    End Sub

    Private Sub chkBtnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBtnVerify.Click
        If bVerify_Enabled = False Then
            chkBtnVerify.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Selected.bmp")
            bVerify_Enabled = True
        Else
            chkBtnVerify.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/arrow_Select.bmp")
            bVerify_Enabled = False
        End If
    End Sub

    Private Sub chkBtnErase_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkBtnErase.MouseMove
        If bErase_Enabled Then
            subPut_Help_control(chkBtnErase, "Remove Erase Memory to Execute List", e.X, e.Y)
        Else
            subPut_Help_control(chkBtnErase, "Add Erase Memory to Execute List", e.X, e.Y)

        End If
    End Sub
    Private Sub chkBtnBlank_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkBtnBlank.MouseMove
        If bBlankCheck_Enabled Then
            subPut_Help_control(chkBtnBlank, "Remove Blank Check to Execute List", e.X, e.Y)
        Else
            subPut_Help_control(chkBtnBlank, "Add Blank Check to Execute List", e.X, e.Y)

        End If
    End Sub

    Private Sub chkBtnProgram_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkBtnProgram.MouseMove
        If bProgram_Enabled Then
            subPut_Help_control(chkBtnProgram, "Remove Program to Execute List", e.X, e.Y)
        Else
            subPut_Help_control(chkBtnProgram, "Add Program to Execute List", e.X, e.Y)

        End If
    End Sub

    Private Sub chkBtnVerify_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkBtnVerify.MouseMove
        If bVerify_Enabled Then
            subPut_Help_control(chkBtnVerify, "Remove Verify to Execute List", e.X, e.Y)
        Else
            subPut_Help_control(chkBtnVerify, "Add Verify to Execute List", e.X, e.Y)

        End If
    End Sub

#End Region

#Region "blinking Progress bar"
    ''' <summary>
    ''' Starting a blink records the control and enables the shared timer. Stopping a blink makes
    ''' the given control visible (lit steady) and disables the timer. Because there is one timer,
    ''' stopping any LED also stops whichever one was blinking.
    ''' </summary>
    Private Sub subBlinkProgress(ByRef control As Control, ByVal status As Boolean)
        If status Then
            imageBoxProgressBarActual = control
            Timer_blinkProgressBar.Enabled = True

        Else
            ' Forcing Visible = True matters because the timer may have left this LED hidden
            ' mid-blink.
            control.Visible = True
            Timer_blinkProgressBar.Enabled = False
        End If
    End Sub



    ''' <summary>
    ''' Toggles visibility on each tick. It needs imageBoxProgressBarActual to be set first, which
    ''' subBlinkProgress does before it enables this timer.
    ''' </summary>
    Private Sub Timer_blinkProgressBar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_blinkProgressBar.Tick

        If imageBoxProgressBarActual.Visible Then
            imageBoxProgressBarActual.Visible = False
        Else
            imageBoxProgressBarActual.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Waits about time_pause milliseconds without blocking the UI: it spins on DoEvents until
    ''' Timer_pause's next tick sets bContinue. Other handlers can run during the wait, so the
    ''' bInProcess guard is still needed around callers.
    ''' </summary>
    Private Sub subPause(ByVal time_pause As Integer)
        bContinue = False
        Timer_pause.Interval = time_pause
        Timer_pause.Enabled = True
        ' The timer is left enabled after it fires. Each call resets bContinue first, so a stale
        ' True cannot end a later wait early.
        While bContinue = False
            System.Windows.Forms.Application.DoEvents()
        End While
    End Sub

    Private Sub Timer_pause_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_pause.Tick
        bContinue = True
    End Sub

    ''' <summary>
    ''' Each of the four rows has seven LED pictures. These wrappers bind one row to the shared
    ''' helpers so callers only pass a percentage.
    ''' </summary>
    Private Sub subClearProgressErase()
        '**************   Clear ***************************
        subProgressClear(picErase_1, picErase_2, picErase_3, picErase_4, picErase_5, picErase_6, picErase_7)
    End Sub

    Private Sub subClearProgressBlank()
        '**************   Clear ***************************
        subProgressClear(picBlankCheck_1, picBlankCheck_2, picBlankCheck_3, picBlankCheck_4, picBlankCheck_5, picBlankCheck_6, picBlankCheck_7)
    End Sub

    Private Sub subClearProgressProgram()
        '**************   Clear ***************************
        subProgressClear(picProgram_1, picProgram_2, picProgram_3, picProgram_4, picProgram_5, picProgram_6, picProgram_7)
    End Sub

    Private Sub subClearProgressVerify()
        '**************   Clear ***************************
        subProgressClear(picVerify_1, picVerify_2, picVerify_3, picVerify_4, picVerify_5, picVerify_6, picVerify_7)
    End Sub

    ''' <summary>
    ''' The percentage maps to one of the seven LEDs in this row; see subProgressleds for the bands.
    ''' </summary>
    Private Sub subProgressErase(ByVal percent As Integer)
        subProgressleds(percent, picErase_1, picErase_2, picErase_3, picErase_4, picErase_5, picErase_6, picErase_7)
    End Sub

    Private Sub subProgressBlank(ByVal percent As Integer)
        subProgressleds(percent, picBlankCheck_1, picBlankCheck_2, picBlankCheck_3, picBlankCheck_4, picBlankCheck_5, picBlankCheck_6, picBlankCheck_7)
    End Sub

    Private Sub subProgressProgram(ByVal percent As Integer)
        subProgressleds(percent, picProgram_1, picProgram_2, picProgram_3, picProgram_4, picProgram_5, picProgram_6, picProgram_7)
    End Sub

    Private Sub subProgressVerify(ByVal percent As Integer)
        subProgressleds(percent, picVerify_1, picVerify_2, picVerify_3, picVerify_4, picVerify_5, picVerify_6, picVerify_7)
    End Sub

    ''' <summary>
    ''' Clears all four rows at once, but not during a multi-step run, so results from earlier steps
    ''' stay visible.
    ''' </summary>
    Private Sub subClearProgress()
        If Not bInExecute Then ' si esta en el proceso de ejecucion no lo borre hasta que acabe todo
            subClearProgressErase()
            subClearProgressBlank()
            subClearProgressProgram()
            subClearProgressVerify()
        End If

    End Sub
#End Region



    ''' <summary>
    ''' Loads up to ten lines from Lof10.txt into saLastOpenFiles and lists in the combo only the
    ''' paths that can still be opened for reading. Lof10.txt must already exist in the application
    ''' folder, since this reader is opened outside any Try.
    ''' </summary>
    Private Sub subOpenLastFiles()

        Dim errors As Boolean

        Dim filepath As String = My.Application.Info.DirectoryPath & "/Lof10.txt"
        Dim objReader As New StreamReader(filepath, System.Text.Encoding.Default, True)
        Dim row As Integer = 0
        ' Always runs ten times. Once the file is exhausted the remaining slots are left as they
        ' were.
        Do

            errors = False
            If objReader.Peek <> -1 Then
                saLastOpenFiles(row) = objReader.ReadLine()
                ' ReadLine already strips line endings. This trim only matters for a line that
                ' still contains a stray LF or CR, and it cuts the text at the first one.
                Dim ipos As Integer = InStr(saLastOpenFiles(row), vbLf)
                If ipos = 0 Then 'Por si es un intro distinto
                    ipos = InStr(saLastOpenFiles(row), vbCr)
                End If
                If ipos <> 0 Then
                    saLastOpenFiles(row) = Mid(saLastOpenFiles(row), 1, ipos - 1) ' borrar 
                End If

                Try

                    ' Opening and closing the file tests that it is readable. A missing or locked
                    ' path sets errors and is left out of the combo, though it stays in
                    ' saLastOpenFiles.
                    Dim objReader2 As New StreamReader(saLastOpenFiles(row), System.Text.Encoding.Default, True)
                    objReader2.Close()

                Catch ex As Exception
                    errors = True
                End Try

                If Not errors Then
                    comboLastfile.Items.Add(saLastOpenFiles(row))
                End If

            End If
            row = row + 1
        Loop Until row = 10

        objReader.Close()

    End Sub


    ''' <summary>
    ''' Sends every queued record in txtpaso with command iComando and returns once the queue is
    ''' used up. Each record gets up to three sends, and each send gets up to three status polls.
    ''' Progress goes to whichever row's *_Enabled1 flag is set, measured against lineag. A status
    ''' byte of 255 returns False at once; otherwise the result is True.
    ''' </summary>
    Private Function fnProgramar(ByVal iComando As Integer) As Boolean
        Dim datos(63) As Byte 'los primeros 6 bytes son para indice de pagina  
        Dim bres As Boolean
        Dim bflag As Boolean = False
        Dim itemp As Integer
        Dim ierase As Integer
        Dim idir As UInteger
        Dim bdirhighbit As Boolean
        Dim iaddress_lsb As Integer  'low byte de la direccion a quemar
        Dim ientero As Integer = 0
        Dim i As Integer = 0
        Dim ikk As Integer = 0
        Dim k As Integer
        Dim sdato, sdatostemp As String
        Dim paso As Integer = 0
        Dim iBytesXpag As UShort = 0
        Dim bcont As Byte = 0
        Dim bcontLevel1 As Integer = 0
        ikk = 0
        bdirhighbit = False
        ientero = 0
        ' In this mode the queue becomes a five-space placeholder with no line break, so it never
        ' shrinks. The loop then runs until the 7251-record cap below empties txtpaso.
        If bBlankCheck_Enabled1 Then
            txtpaso.Clear()
            txtpaso.Text = "     " ' para balancearse en el conteoremover la primera línea
            ierase = &H1960
            lineag = &H1C53

        End If
        i = 0 'update Checksum a demas preguntar por archivos

        sdatostemp = rtextboxStatus.Text ' ESTE TEXTO SE LO DEBE PASAR SI SE QUITA EL OTRO 
        ' Each pass removes one line (up to its LF) from the front of txtpaso, so the text box is
        ' the work queue. The Len > 2 test stops once only a trailing fragment is left.
        While Len(txtpaso.Text) > 2
            paso = InStr(txtpaso.Text, vbLf)
            sdato = ""
            If paso <> 0 Then
                sdato = Mid(txtpaso.Text, 1, paso - 1) ' borrar 
                txtpaso.Text = Mid(txtpaso.Text, paso + 1, Len(txtpaso.Text))
            End If
            ' Parses the record as stored by subProcesaArchivo: characters 1-2 are the byte count,
            ' 3-6 the high address word, 7-10 the low word, and data starts at character 11.
            iBytesXpag = Val("&h" & Mid(sdato, 1, 2))
            i = Val("&h" & Mid(sdato, 3, 4))
            iaddress_lsb = Val("&h" & Mid(sdato, 7, 4))
            itemp = iaddress_lsb
            itemp = itemp And &HFFFF   ' pasar a 16 bits
            ' Same recombination as in subProcesaArchivo. For example, high "0001" and low "F000"
            ' give 0x1F000.
            itemp = itemp + (i * &H10000)

            ' Unused positions stay 0xFF, so a short record sends padding of 0xFF beyond its data.
            For k = 0 To 63 ' definir si hay que limpiar o no
                datos(k) = &HFF
            Next

            Dim m, itemp1 As Integer
            itemp1 = 0
            Dim stemp0, stemp1, sdato2 As String
            If Not bBlankCheck_Enabled1 Then
                ' The count covers four address bytes, the data and one checksum byte, so m =
                ' 5..count-1 copies count-5 data bytes into datos(0...). For count 0x25 (37) that
                ' is 32 bytes, taken from characters 11-12 up to 73-74.
                For m = 5 To iBytesXpag - 1
                    datos(m - 5) = Val("&h" & Mid(sdato, ((m * 2) + 1), 2))
                Next
            End If

            Dim iStatusCommand As Byte = &H8F '10001111

            Dim iPagehighbit As UShort
            Dim datosRecord() As Byte = datos.Clone()

            bres = False
            bcont = 0
            ' Up to three sends per record. After each send the status request 0x8F is polled, and
            ' a reply byte of 1 counts as done. The poll reads its reply into datos(0), so each
            ' send starts again from the record's address and bytes.
            While Not bres And bcont < 3
                System.Windows.Forms.Application.DoEvents()
                If iBytesXpag < 8 Then
                    bflag = True
                End If
                ' Restarts from the parsed 32-bit address on every retry, because the byte swap
                ' below overwrites idir.
                idir = itemp ' puntero a la de 16 megas
                datos = datosRecord.Clone()
                rtextboxStatus.Text = sdatostemp & "0x" & Hex(idir)

                iPagehighbit = 0
                ' Address bit 16 is sent separately as 256 in the value argument. For 0x1F000 this
                ' is 256, and for 0x0F000 it is 0.
                If ((idir And &H10000) / 65536) = 1 Then
                    iPagehighbit = 256
                End If
                ' Swaps the two bytes of the low word: "F000" becomes "00" and "F0", so idir =
                ' 0x00 * 256 + 0xF0 = 0x00F0. The device therefore receives the low address byte
                ' in the high position.
                stemp0 = Microsoft.VisualBasic.Right("0000" & Hex(idir And &HFFFF), 4)
                sdato2 = Mid(stemp0, 3, 2)
                stemp1 = Mid(stemp0, 1, 2)
                stemp0 = sdato2 & stemp1
                idir = Val("&H" & sdato2) * 256 + Val("&H" & stemp1) ' address low byte

                Dim iLength As Integer = 0
                ' The transfer length is the data bytes only (count minus five), matching what was
                ' copied into datos.
                iLength = iBytesXpag - 5
                If fnWinusb_ControlOut(iComando, iPagehighbit, idir, iLength, datos) Then
                    ikk = 0

                    ' Polls status up to three times, pausing about 1 ms after each non-done
                    ' reply. A reply of 1 ends the polling.
                    Do While ikk < 3 And Not bres
                        System.Windows.Forms.Application.DoEvents()
                        bflag = fnWinusb_ControlIn(iStatusCommand, 0, 0, 1, datos)
                        If bDebugMode Then
                            datos(0) = 1
                        End If
                        ' In debug mode the reply byte is forced to 1 beforehand, so every poll
                        ' counts as done whatever the device returned.
                        If bflag And datos(0) = 1 Then  'equivale a completado o no 0 =>busy..so its done in this situation  10000001
                            bres = True
                            ikk = 0
                        Else
                            subPause(1)
                            bres = False
                        End If
                        ' A status of 255 abandons the whole queue at once. The rest of txtpaso is
                        ' left unsent.
                        If datos(0) = 255 Then
                            Return False
                        End If

                        ikk = ikk + 1
                    Loop
                    ' ikk is reset to 0 on success, so this reports a timeout only when all three
                    ' polls failed.
                    If ikk >= 3 Then
                        subAddStatus("Timeout.")

                    End If

                Else
                    bflag = False
                End If

                bcont = bcont + 1

                If bcont >= 2 Then
                    bflag = True

                End If

            End While
            ' Three failed sends stop the blink timer and move on to the next record without
            ' counting progress.
            If bcont >= 3 Then
                Timer_blinkProgressBar.Enabled = False ' APAGUENME ESTE IMAGEBOX

            Else
                ' Counts records that succeeded. Example: with lineag = 200, the 50th success
                ' gives Int(50 / 200 * 100) = 25%, which starts the second LED blinking.
                bcontLevel1 = bcontLevel1 + 1  ' barras de progreso

                If bDebugMode Then
                    subPause(50)

                End If

                If bBlankCheck_Enabled1 Then
                    subProgressBlank(Int((bcontLevel1 / lineag) * 100))

                End If

                If bProgram_Enabled1 Then
                    subProgressProgram(Int((bcontLevel1 / lineag) * 100))

                End If

                If bVerify_Enabled1 Then
                    subProgressVerify(Int((bcontLevel1 / lineag) * 100))

                End If

            End If
            ' Caps the placeholder loop used in blank-check mode. Emptying txtpaso and setting
            ' bres ends the outer While and lets the final-progress test below pass.
            If bcontLevel1 >= 7251 And bBlankCheck_Enabled1 Then ' esta comparacion con 7251 se realiza para prevenir de que se cicle el If por desbordamiento
                txtpaso.Text = "" 'Se termina el proceso.
                bres = True

            End If

        End While

        ' The 100% step, which turns all seven LEDs on steadily, runs only if the queue emptied
        ' and the last record succeeded.
        If Len(txtpaso.Text) < 2 And bres Then  'ya fin
            If bProgram_Enabled1 Then
                subProgressProgram(100)
            End If
            If bVerify_Enabled1 Then  'ya fin
                subProgressVerify(100)
            End If


        End If
        ' Reached after every record has been tried, including records that ran out of retries.
        Return True

    End Function

    ''' <summary>
    ''' Sends command value 131 with iModo as its value argument, then reads a two-byte reply into
    ''' iChecksumMcu, high byte first (for example 0x12 and 0x34 give 0x1234). The result is True
    ''' whenever the send succeeded, whether or not the read did.
    ''' </summary>
    Private Function fnChecksum(ByVal iModo As Integer) As Boolean
        Dim datos(7) As Byte
        Dim bres As Boolean
        Dim bresult As Boolean = False

        If fnWinusb_ControlOut(131, iModo, 0, 0, datos) Then
            bres = fnWinusb_ControlIn(&H83, 0, 0, 2, datos)

            iChecksumMcu = datos(0) * 256 + datos(1)
            bresult = True

        End If

        Return bresult

    End Function


    ''' <summary>
    ''' Erases 0x1000..0x1FFFF in 1 KB blocks: (0x20000 - 0x1000) / 0x400 = 124 blocks, the last
    ''' starting at 0x1FC00. Each block gets up to three erase sends, each followed by up to three
    ''' status polls with no pause between them. The result is the done flag of the last block
    ''' handled, forced True in debug mode.
    ''' </summary>
    Private Function fnEraseMemory() As Boolean
        Dim bok, bres As Boolean
        Dim bceros As Boolean
        Dim ierase8 As Long
        Dim idireccion As UShort  'direccion a quemar
        Dim strtowrite As String = rtextboxStatus.Text
        Dim ikk As Integer

        ' Long arithmetic keeps ierase + 1024 from overflowing past the loop end. Setting ierase
        ' to 0x1FFFF inside the body makes the next step leave the loop.
        For ierase As Long = &H1000 To &H1FFFF Step 1024
            idireccion = 0
            ' Blocks at 0x10000 and above carry 256 as the value argument, like the high-page flag
            ' in fnProgramar.
            If (ierase And &H10000) / 65536 = 1 Then
                idireccion = 256

            End If

            Dim iStatusCommand As Byte = &H8F '10001111

            Dim iEraseCommand As Byte = &H82 ' pagina buffer

            Dim datos(7) As Byte
            bres = False

            Dim icont As Integer = 0

            Dim sBye_low, stemp1, stemp0 As String

            Do While Not bres And icont < 3
                Dim paso As Boolean
                System.Windows.Forms.Application.DoEvents()
                ierase8 = ierase
                rtextboxStatus.Text = strtowrite & "0x" & Hex(ierase8) & " to 0x" & Hex(ierase8 + &H3FF)

                ' Same byte swap as fnProgramar: block 0x1400 becomes "00" and "14", which is sent
                ' as 0x0014.
                stemp0 = Microsoft.VisualBasic.Right("0000" & Hex(ierase8 And &HFFFF), 4)
                sBye_low = Mid(stemp0, 3, 2)
                stemp1 = Mid(stemp0, 1, 2)
                stemp0 = sBye_low & stemp1

                ierase8 = Val("&H" & stemp0)

                If fnWinusb_ControlOut(iEraseCommand, idireccion, ierase8, 0, datos) Then
                    ikk = 0
                    ' Unlike fnProgramar, failed polls are not separated by a pause, so three
                    ' polls can finish almost at once.
                    Do While ikk < 3 And Not bres
                        System.Windows.Forms.Application.DoEvents()

                        bok = fnWinusb_ControlIn(iStatusCommand, 0, 0, 1, datos)
                        If bDebugMode Then
                            datos(0) = 1

                        End If
                        If bok And datos(0) = 1 Then  'equivale a completado o no 0 =>busy..so its done in this situation  10000001
                            bres = True
                            ikk = 0
                        Else

                            paso = True

                        End If
                        ikk = ikk + 1
                    Loop  'se vuelve a probar tres veces

                    If ikk >= 3 Then
                        subAddStatus("Timeout en Erase")

                    End If

                End If

                icont = icont + 1
            Loop

            ' Reaching three attempts stops the blink timer, reports the error and jumps ierase to
            ' the end, so no further blocks are erased.
            If icont >= 3 Then
                txtpaso.Text = ""
                subAddStatus("Error while Erasing")
                Timer_blinkProgressBar.Enabled = False ' APAGUENME ESTE IMAGEBOX
                ierase = &H1FFFF
            Else
                ' Progress is the block start over 0x1FFFF: the first block gives Int(0x1000 /
                ' 0x1FFFF * 100) = 3%, and block 0x10000 gives 50%.
                subProgressErase(Int((ierase / &H1FFFF) * 100))

                If bDebugMode Then
                    subPause(50)

                End If
            End If

        Next
        ' Only the last handled block's bres reaches the result. After the abort path this is the
        ' failed block's status.
        If bres Then
            bceros = True

        End If
        If bDebugMode Then
            bceros = True

        End If
        Return bceros

    End Function

    ''' <summary>
    ''' Lights LEDs in 15-point bands: 1-14 blinks c1, 16-29 blinks c2 with c1 steady, and so on up
    ''' to 91-99 for c7. At 95 or more the last test runs after the c7 band and leaves all seven
    ''' steady with the timer off. Values of exactly 15, 30, 45, 60, 75 or 90, and 0, match no band
    ''' and change nothing.
    ''' </summary>
    Private Sub subProgressleds(ByVal percent As Integer, ByVal c1 As Control, ByVal c2 As Control, ByVal c3 As Control, ByVal c4 As Control, ByVal c5 As Control, ByVal c6 As Control, ByVal c7 As Control)
        ' Each band first sets the lower LEDs steady, then starts the one for this band, so the
        ' single blink timer ends up on the newest LED.
        If percent > 0 And percent < 15 Then
            subBlinkProgress(c1, True)

        End If

        If percent > 15 And percent < 30 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, True)

        End If
        If percent > 30 And percent < 45 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, False)
            subBlinkProgress(c3, True)

        End If
        If percent > 45 And percent < 60 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, False)
            subBlinkProgress(c3, False)
            subBlinkProgress(c4, True)
        End If
        If percent > 60 And percent < 75 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, False)
            subBlinkProgress(c3, False)
            subBlinkProgress(c4, False)
            subBlinkProgress(c5, True)
        End If
        If percent > 75 And percent < 90 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, False)
            subBlinkProgress(c3, False)
            subBlinkProgress(c4, False)
            subBlinkProgress(c5, False)
            subBlinkProgress(c6, True)
        End If
        If percent > 90 And percent < 100 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, False)
            subBlinkProgress(c3, False)
            subBlinkProgress(c4, False)
            subBlinkProgress(c5, False)
            subBlinkProgress(c6, False)
            subBlinkProgress(c7, True)
        End If
        ' For 95..99 this overrides the c7 blink set just above, so a row near the end shows fully
        ' lit.
        If percent >= 95 Then
            subBlinkProgress(c1, False)
            subBlinkProgress(c2, False)
            subBlinkProgress(c3, False)
            subBlinkProgress(c4, False)
            subBlinkProgress(c5, False)
            subBlinkProgress(c6, False)
            subBlinkProgress(c7, False)
        End If


    End Sub

    ''' <summary>
    ''' Hides all seven LEDs of one row. Blinking is not stopped here, so a running blink timer can
    ''' still toggle its last control.
    ''' </summary>
    Private Sub subProgressClear(ByVal c1 As Control, ByVal c2 As Control, ByVal c3 As Control, ByVal c4 As Control, ByVal c5 As Control, ByVal c6 As Control, ByVal c7 As Control)
        c1.Visible = False
        c2.Visible = False
        c3.Visible = False
        c4.Visible = False
        c5.Visible = False
        c6.Visible = False
        c7.Visible = False

    End Sub
    Private Sub checkboxBlank_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Single-step buttons clear icons and LEDs themselves, because, unlike subExecute, they do not
    ''' go through a sequence that clears first.
    ''' </summary>
    Private Sub btnErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErase.Click
        If Not bInProcess Then
            bInProcess = True
            subClearSt()
            subClearProgress()
            subErase()
            bInProcess = False
        End If

    End Sub

    Private Sub btnErase_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnErase.MouseMove
        subPut_Help_control(btnErase, "Click to Erase Memory", e.X, e.Y)

    End Sub

    Private Sub btnBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlank.Click
        If Not bInProcess Then
            bInProcess = True
            subClearSt()
            subClearProgress()
            subBlankCheck()
            bInProcess = False
        End If

    End Sub

    Private Sub btnBlank_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnBlank.MouseMove
        subPut_Help_control(btnBlank, "Click to Verify that Flash Memory is Blank", e.X, e.Y)

    End Sub

    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        If Not bInProcess Then
            bInProcess = True
            subClearProgress()
            subClearSt()
            subProgram()
            bInProcess = False
        End If

    End Sub

    Private Sub btnProgram_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnProgram.MouseMove
        subPut_Help_control(btnProgram, "Click to Download the .S19 data to the MCU", e.X, e.Y)

    End Sub

    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        If Not bInProcess Then
            bInProcess = True
            subClearProgress()
            subClearSt()
            subVerify()
            bInProcess = False
        End If

    End Sub

    Private Sub btnVerify_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnVerify.MouseMove
        subPut_Help_control(btnVerify, "Click to Verify that the .S19 data is the same that the MCU has", e.X, e.Y)

    End Sub

    ''' <summary>
    ''' Runs all four steps in order, but only when a file is selected. Setting bInExecute keeps
    ''' each step's results on screen until the run finishes.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        If boolFileGood Then
            If Not bInProcess Then
                bInProcess = True
                subClearProgress()
                subClearSt()
                ' Set after the clears, since subClearSt and subClearProgress do nothing once this
                ' is True.
                bInExecute = True
                subErase()
                subBlankCheck()
                subProgram()

                subVerify()
                bInProcess = False
                bInExecute = False
            End If
        Else
            subAddStatus("No .S19 file selected")
            MsgBox("Please select the .S19 file to Program")

        End If

    End Sub

    Private Sub btnAuto_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAuto.MouseDown

    End Sub

    Private Sub btnAuto_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAuto.MouseMove

        subPut_Help_control(btnAuto, "Click to Execute all Commands (Erase, Blank check, Program, Verify, Checksum)", e.X, e.Y)

    End Sub

    Private Sub comboLastFiles_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles comboLastfile.MouseMove
        If MyFileOpen.FileName <> "" Then
            subPut_Help_control(comboLastfile, "File Selected: [" & MyFileOpen.FileName & "]", e.X, e.Y)

        Else
            subPut_Help_control(comboLastfile, "Click to list the last 10 Files Selected", e.X, e.Y)

        End If

    End Sub


    ''' <summary>
    ''' Choosing a recent entry replaces the dialog's FileName directly. The file is accepted only
    ''' if it still exists, and boolFileGood is cleared first so a missing file cannot leave an
    ''' earlier selection marked valid.
    ''' </summary>
    Private Sub comboLastFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLastfile.SelectedIndexChanged

        If comboLastfile.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' SelectedIndex is -1 while the list is being cleared and refilled by subAgregarALista,
        ' which is why the guard above returns early.
        MyFileOpen.FileName = comboLastfile.Items(comboLastfile.SelectedIndex)
        boolFileGood = False
        If File.Exists(MyFileOpen.FileName) Then
            rtextboxStatus.Text = "File Selected: [" & MyFileOpen.FileName & "]" & strenter
            comboLastfile.Text = MyFileOpen.FileName

            boolFileGood = True

        End If
    End Sub

    ''' <summary>
    ''' Retries opening the device on each tick. On success it marks the bootloader as the active
    ''' connection, clears datalogger_working, and hands over to Timer_chkJM128.
    ''' </summary>
    Private Sub Timer_openUSB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_openUSB.Tick
        ' If another part of the program already opened the device, this only switches timers and
        ' does not open it again.
        If bootloader_working And bJM128_Working Then
            Timer_openUSB.Enabled = False
            Timer_chkJM128.Enabled = True
            subJM128Connected()
        Else
            ' fnWinusb_OpenConfig_DeviceB's result becomes the shared bJM128_Working flag, which
            ' every operation checks before touching the device.
            bJM128_Working = fnWinusb_OpenConfig_DeviceB()
            If bJM128_Working Then
                bootloader_working = True
                datalogger_working = False
                Timer_openUSB.Enabled = False
                Timer_chkJM128.Enabled = True
                subJM128Connected()

            Else
                bootloader_working = False
                subJM128Disconnected()

            End If

        End If


    End Sub

    Private Sub rtextboxStatus_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtextboxStatus.TextChanged

    End Sub

    ''' <summary>
    ''' Signals "busy" only through the cursor. The buttons stay enabled, and bInProcess is what
    ''' actually blocks new work.
    ''' </summary>
    Private Sub subDisabledButtons()

        btnErase.Cursor = System.Windows.Forms.Cursors.No
        btnBlank.Cursor = System.Windows.Forms.Cursors.No
        btnProgram.Cursor = System.Windows.Forms.Cursors.No
        btnVerify.Cursor = System.Windows.Forms.Cursors.No
        btnAuto.Cursor = System.Windows.Forms.Cursors.No
        btnExecute.Cursor = System.Windows.Forms.Cursors.No
        btnOpenfile.Cursor = System.Windows.Forms.Cursors.No

        comboLastfile.Cursor = System.Windows.Forms.Cursors.No

    End Sub

    ''' <summary>
    ''' Restores the hand cursor on every control that subDisabledButtons changed, and each
    ''' operation calls it once its work is done.
    ''' </summary>
    Private Sub subEnabledButtons()

        btnErase.Cursor = System.Windows.Forms.Cursors.Hand
        btnBlank.Cursor = System.Windows.Forms.Cursors.Hand
        btnProgram.Cursor = System.Windows.Forms.Cursors.Hand
        btnVerify.Cursor = System.Windows.Forms.Cursors.Hand
        btnAuto.Cursor = System.Windows.Forms.Cursors.Hand
        btnExecute.Cursor = System.Windows.Forms.Cursors.Hand
        btnOpenfile.Cursor = System.Windows.Forms.Cursors.Hand
        comboLastfile.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub picUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picUSB.Click

    End Sub

    Private Sub picUSB_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUSB.MouseMove


        ' The tooltip follows the connection flag, not the icon, though both are updated from the
        ' same timer ticks.
        If bJM128_Working Then
            subPut_Help_control(picUSB, "JM128 is Connected and in bootloader mode", e.X - 250, e.Y + 5)
        Else

            subPut_Help_control(picUSB, "JM128 EVB is Not Connected, not has a  Application Frmware or is not  on a Bootloader Mode", e.X - 450, e.Y + 10)

        End If

    End Sub

    ''' <summary>
    ''' Toggles quick help and its button image. While bHelp is False, subPut_Help_control shows
    ''' nothing for any control.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        If bHelp Then
            Button13.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/helpf.bmp")
            bHelp = False
        Else
            Button13.Image = image.FromFile(My.Application.Info.DirectoryPath & "/pictures/botones/helpt1.bmp")
            bHelp = True
        End If
    End Sub

    ''' <summary>
    ''' When help is off, this handler positions txtHelp itself, since subPut_Help_control would do
    ''' nothing, so this button can still say how to turn help back on.
    ''' </summary>
    Private Sub Button13_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button13.MouseMove

        If bHelp Then

            subPut_Help_control(Button13, "Controls quick Help is Enable. Click to Disable", e.X - 200, e.Y + 10)

        Else

            ' The offset is applied here the same way subPut_Help_control would apply it, but with
            ' 20 pixels down instead of 10.
            Dim newCoords As Point

            newCoords.X = e.X + Button13.Location.X - 200
            newCoords.Y = e.Y + Button13.Location.Y + 20

            txtHelp.Visible = True
            txtHelp.Text = "Controls quick Help is Disable. Click to Enable"
            txtHelp.Location = newCoords

        End If
    End Sub

    ''' <summary>
    ''' Clears the shared busy flag before closing, so the rest of the program no longer sees this
    ''' window as open.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        bWindowsBussy = False
        Me.Close()

    End Sub

    Private Sub btnClose_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles btnClose.DragEnter

    End Sub

    Private Sub btnClose_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnClose.MouseMove

        subPut_Help_control(btnClose, "Click to Close Bootloader", e.X - 150, e.Y + 10)

    End Sub

    Private Sub picEraseSt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picEraseSt.Click

    End Sub


    ''' <summary>
    ''' Blank-checks 0x1000..0x1FFFF as 1984 blocks of 64 bytes (1984 * 64 = 0x1F000). Each block
    ''' sends command 0x87, the same value (135) used for verify, with 64 bytes of 0xFF, then polls
    ''' status once. Only a status of 255 makes it return False; otherwise it returns True.
    ''' </summary>
    Private Function fnVerifyBlankCheck() As Boolean
        Dim htempaddr As Integer
        Dim i As Double
        Dim ic As Integer
        Dim bok, bres As Boolean
        Dim datos(63) As Byte
        Dim idir As Integer
        Dim bceros As Boolean = True

        ' Progress and the 7251 cap below depend on this flag, which subBlankCheck sets before
        ' calling.
        If bBlankCheck_Enabled1 Then
            idir = &H1000
            lineag = 1984 'cada bloque 64 Bytes..1984 bloques de 64bytes

        End If

        i = 0 'update Checksum a demas preguntar por archivos

        Dim sdatostemp As String = rtextboxStatus.Text
        Dim ik As Integer = 0
        Dim bcont As Byte = 0
        Dim iVal As UShort
        ' ik runs 0..1983, so the last block starts at 0x1000 + 1983 * 64 = 0x1FFC0 and ends at
        ' 0x1FFFF.
        While ik <= 1983 'Range 4096 to 128k ( only )
            ' Refilled for each block, since the status poll below reads into datos(0).
            For m As Integer = 0 To 63
                datos(m) = &HFF
            Next
            iVal = 64
            ' Example: ik = 960 gives 0x1000 + 0xF000 = 0x10000, the first block with address bit
            ' 16 set.
            idir = &H1000 + (ik * 64)
            ' htempaddr is set to 256 once and never cleared. Addresses only rise, so every later
            ' block also carries the high-page flag.
            If idir >= &H10000 Then ' genera la comprobacion si es mas grande a la alta 
                htempaddr = 256 'Más grandes a esta
            End If
            ' Keeps only the low word, which the swap below turns from 0x0040 into 0x4000.
            idir = idir And &HFFFF

            Dim iStatusCommand As Byte = &H8F '10001111

            Dim iVerifyCommand As Integer = &H87 ' pagina buffer

            bres = False     'se va aplicar segun si en el feedback manda un 00 0 un 80
            bcont = 0
            ic = 0

            ' Only one send per block (bcont < 1) and one poll per send (ic < 1), so a busy reply
            ' leaves the block counted as checked without a retry.
            While Not bres And bcont < 1
                System.Windows.Forms.Application.DoEvents()
                rtextboxStatus.Text = sdatostemp & "0x" & Hex(&H1000 + (ik * 64))

                Dim iLength As Integer
                Dim stemp0, stemp1, sdato2 As String

                ' Same byte swap as fnProgramar. For block 0x1040 the low word "1040" becomes
                ' 0x4010.
                stemp0 = Microsoft.VisualBasic.Right("0000" & Hex(idir And &HFFFF), 4)
                sdato2 = Mid(stemp0, 3, 2)
                stemp1 = Mid(stemp0, 1, 2)
                stemp0 = sdato2 & stemp1

                idir = Val("&H" & sdato2) * 256 + Val("&H" & stemp1) 'direccion

                iLength = 64

                ' The 0xFF buffer is the expected content, so the device compares this block
                ' against all-0xFF bytes.
                If fnWinusb_ControlOut(iVerifyCommand, htempaddr, idir, iLength, datos) Then
                    Do While ic < 1 And Not bres
                        System.Windows.Forms.Application.DoEvents()

                        bok = fnWinusb_ControlIn(iStatusCommand, 0, 0, 1, datos)
                        If bDebugMode Then
                            datos(0) = 1
                        End If
                        If bok And datos(0) = 1 Then  'equivale a completado o no 0 =>busy..so its done in this situation  10000001
                            bres = True
                            ic = 0
                        Else
                            subPause(1)
                            bres = False

                        End If

                        ' 255 ends the check immediately with False, before the remaining blocks
                        ' are sent.
                        If datos(0) = 255 Then 'verdaderamente no esta en modo bootloader o queda hasta aqui
                            Return False
                        End If

                        ic = ic + 1
                    Loop

                    If ic >= 20 Then
                        subAddStatus("Timeout.")

                    End If


                Else
                    bok = False
                End If
                bcont = bcont + 1
                If bcont >= 2 Then
                    bok = True

                End If

            End While
            If bcont >= 3 Then
                Timer_blinkProgressBar.Enabled = False ' APAGUENME ESTE IMAGEBOX

            Else
                i = i + 1
                If bDebugMode Then
                    subPause(50)
                End If

                ' Progress uses i / 1984. For example, block 1000 gives Int(1000 / 1984 * 100) =
                ' 50%, which blinks the fourth LED.
                If bBlankCheck_Enabled1 Then
                    subProgressBlank(Int((i / (lineag)) * 100))
                End If

            End If
            If i >= 7251 And bBlankCheck_Enabled1 Then ' esta comparacion con 7251 se realiza para prevenir de que se cicle el If por desbordamiento
                txtpaso.Text = "" ' tambien por ser de 16bits?

                bres = True

            End If

            ik = ik + 1
        End While

        ' bceros starts True and is only ever set to True, so reaching this point always returns
        ' True.
        If Len(txtpaso.Text) < 2 And bres Then  'ya fin
            bceros = True
        End If

        Return bceros

    End Function


End Class
