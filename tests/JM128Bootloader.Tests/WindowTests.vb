''' <summary>
''' The window's own jobs: the recent-files list, the open-file dialog, quick help and Close.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub RecentFilesListThoseThatStillExistAndChoosingOneSelectsIt()
        Dim kept As String = WriteS19(S3(&H1000, 1))
        Dim gone As String = WriteS19(S3(&H1000, 2))
        Dim goneLater As String = WriteS19(S3(&H1000, 3))
        ' The file is deleted before the form reads Lof10.txt, so it is dropped from the list.
        File.Delete(gone)
        Dim form As Bootloader = OpenForm(gone, kept, goneLater)

        ' The remaining files keep their order from Lof10.txt.
        Assert.Equal(New Object() {kept, goneLater}, form.comboLastfile.Items.Cast(Of Object)().ToArray())
        form.comboLastfile.SelectedIndex = 0
        Assert.Equal("File Selected: [" & kept & "]" & vbNewLine, form.rtextboxStatus.Text)

        ' A listed file deleted since the start is not taken, so Program asks for a file.
        File.Delete(goneLater)
        ' goneLater is still listed even though its file no longer exists.
        form.comboLastfile.SelectedIndex = 1
        Assert.Single(Answering(AddressOf form.btnProgram.PerformClick))
        Assert.EndsWith("No .S19 file selected", form.rtextboxStatus.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub OpenFileDialogSelectsAFileThatHeadsTheRecentList()
        Dim recent As New List(Of String)
        ' Ten files fill the list, so adding one more pushes the tenth off the end.
        For i As Integer = 1 To 10
            recent.Add(WriteS19(S3(&H1000, CByte(i))))
        Next
        Dim form As Bootloader = OpenForm(recent.ToArray())
        Dim chosen As String = WriteS19(S3(&H1000, 11))

        Dim windows = Answering(Sub() form.btnOpenfile.PerformClick(), chosen)

        ' Answering records the dialog's title and then the text of its S19 filter box.
        Assert.Equal({"Open", "S19 files (*.s19)"}, windows)
        Assert.Equal("File Selected: [" & chosen & "]" & vbNewLine, form.rtextboxStatus.Text)
        Dim listed = form.comboLastfile.Items.Cast(Of String)().ToArray()
        Assert.Equal({chosen}.Concat(recent.Take(9)), listed)
        ' Lof10.txt is rewritten to match the list, in the same order.
        Assert.Equal(listed, File.ReadAllLines(Path.Combine(Folder, "Lof10.txt")))

        ' Choosing a listed file again moves it to the head, listed once.
        Answering(Sub() form.btnOpenfile.PerformClick(), recent(3))
        listed = form.comboLastfile.Items.Cast(Of String)().ToArray()
        Assert.Equal(recent(3), listed(0))
        ' The file moves to the head of the list and appears only once.
        Assert.Single(listed, Function(f) f = recent(3))
        Assert.Equal(listed, File.ReadAllLines(Path.Combine(Folder, "Lof10.txt")))
        form.Close()
    End Sub

    <Fact>
    Public Sub QuickHelpFollowsTheMouseAndTheHelpButtonTurnsItOffAndOn()
        Dim form As Bootloader = OpenForm()

        Cursor.Position = form.btnErase.PointToScreen(New Point(4, 3))
        Pump(1000, Function() form.txtHelp.Text = "Click to Erase Memory")
        Assert.True(form.txtHelp.Visible)
        ' The help box sits 15 pixels right of and 10 pixels below the pointer, offset from
        ' btnErase's own position.
        Assert.Equal(New Point(form.btnErase.Left + 4 + 15, form.btnErase.Top + 3 + 10), form.txtHelp.Location)

        ' Button13 turns quick help off.
        form.Button13.PerformClick()
        Dim offPicture As Image = form.Button13.Image
        ' The pointer moves off any button, so the help box hides.
        Cursor.Position = form.PictureBox1.PointToScreen(New Point(300, 550))
        Pump(1000, Function() Not form.txtHelp.Visible)
        Cursor.Position = form.btnErase.PointToScreen(New Point(4, 3))
        ' After 300 ms over the button, the help box is still hidden, so help really is off.
        Pump(300)
        Assert.False(form.txtHelp.Visible)

        form.Button13.PerformClick()
        ' Turning help back on changes Button13's picture, checked by one pixel.
        Assert.NotEqual(CType(offPicture, Bitmap).GetPixel(5, 5), CType(form.Button13.Image, Bitmap).GetPixel(5, 5))
        ' This point differs from the one set last, so the pointer really moves over the button.
        Cursor.Position = form.btnErase.PointToScreen(New Point(6, 3))
        Pump(1000, Function() form.txtHelp.Visible)
        Assert.Equal("Click to Erase Memory", form.txtHelp.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub TheProgramStartsOnTheWindowAndCloseEndsIt()
        Dim shown As Form = Nothing
        ' Once Run has shown the window, the idle handler clicks Close. Run then returns, and the
        ' finally block removes the handler.
        Dim closeIt As EventHandler = Sub()
                                          If Application.OpenForms.Count = 0 Then Return
                                          shown = Application.OpenForms(0)
                                          CType(shown, Bootloader).btnClose.PerformClick()
                                      End Sub
        AddHandler Application.Idle, closeIt
        Try
            Call New JM128Bootloader.My.MyApplication().Run(New String() {})
        Finally
            RemoveHandler Application.Idle, closeIt
        End Try
        Assert.Equal("Galmevan JM128 Bootloader V1.0", shown.Text)
        ' Close disposes the window instead of hiding it.
        Assert.True(shown.IsDisposed)
    End Sub

End Class
