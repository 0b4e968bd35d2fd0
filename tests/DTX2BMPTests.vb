' Drives the DTX2BMP form as the program runs it; WinForms needs a display (Xvfb).
Public Class DTX2BMPTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own random
    ''' temp folder, and files named I001.dtx or I001.bmp never meet across tests.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' This form belongs to the test alone. RunProgram tells it apart from the window that Main
    ''' opens by identity, since both are DTX2BMP.
    ''' </summary>
    Private ReadOnly Form As New DTX2BMP

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        ' True deletes the folder together with every DTX and BMP file the test wrote.
        Directory.Delete(Folder, True)
    End Sub

    ' Runs the program by its Main; atStart gets the main window once it shows.
    Private Sub RunProgram(atStart As Action(Of DTX2BMP))
        ' Main does not return until its window closes. The Tick handlers of this WinForms timer
        ' run on the same thread's message loop, so they are the only way to reach the window
        ' while Main runs.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim main = Application.OpenForms.OfType(Of DTX2BMP).FirstOrDefault(Function(f) f.Visible AndAlso f IsNot Form)
                                       If main Is Nothing Then Return
                                       ' The timer stops before atStart runs, so atStart is called
                                       ' once even if it takes longer than a tick.
                                       timer.Stop()
                                       atStart(main)
                                   End Sub
            timer.Start()
            ' This call blocks until the main window closes, so each atStart must close or finish
            ' the window, or the test hangs.
            Global.DTX2BMP.My.MyApplication.Main(New String() {})
        End Using
    End Sub

    ' Clicks 選択 and answers its dialogs in turn: a path is typed into the file name box and
    ' accepted, Nothing cancels. Returns the names that the dialogs offered.
    Private Function SelectFiles(ParamArray answers() As String) As List(Of String)
        Dim offered As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' Clicking 選択 blocks inside the modal dialog. The ticks
                                       ' still arrive there, and the first visible form that is
                                       ' not a DTX2BMP is treated as the open dialog.
                                       Dim dialog = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso TypeOf f IsNot DTX2BMP)
                                       ' Once every answer is used, later ticks do nothing. With
                                       ' {Nothing}, only the first dialog is answered.
                                       If dialog Is Nothing OrElse offered.Count = answers.Length Then Return
                                       ' Before anything is typed, the editable name box holds the
                                       ' name the dialog suggests, which is what gets recorded.
                                       Dim nameBox = dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                       offered.Add(nameBox.Text)
                                       ' The index points at the dialog just recorded: the first
                                       ' dialog takes answers(0) and the second takes answers(1).
                                       If answers(offered.Count - 1) Is Nothing Then
                                           CType(dialog.CancelButton, Button).PerformClick()
                                       Else
                                           nameBox.Text = answers(offered.Count - 1)
                                           CType(dialog.AcceptButton, Button).PerformClick()
                                       End If
                                   End Sub
            timer.Start()
            Form.btnSelect.PerformClick()
        End Using
        ' PerformClick returns only after the dialogs close, so the list holds one name for each
        ' dialog answered.
        Return offered
    End Function

    ' Writes a DTX file: a 64-byte header, then body; returns its path.
    Private Function WriteDtx(body() As Byte) As String
        Dim source = Path.Combine(Folder, "I001.dtx")
        ' The header is 64 copies of one byte. A conversion that drops exactly the first 64 bytes
        ' therefore gives back body unchanged.
        File.WriteAllBytes(source, Enumerable.Repeat(CByte(&HDD), 64).Concat(body).ToArray())
        Return source
    End Function

    ''' <summary>
    ''' This builds a real BMP, filled red, so the converted file can also be shown and checked
    ''' pixel by pixel.
    ''' </summary>
    Private Shared Function BmpBytes(width As Integer, height As Integer) As Byte()
        Using picture As New Bitmap(width, height), paint = Graphics.FromImage(picture), stream As New MemoryStream
            paint.Clear(Color.Red)
            picture.Save(stream, Imaging.ImageFormat.Bmp)
            Return stream.ToArray()
        End Using
    End Function

    ' Selects source and a target beside it, then clicks 変換; returns the target.
    Private Function Convert(source As String) As String
        Dim target = Path.Combine(Folder, "I001.bmp")
        SelectFiles(source, target)
        Form.btnConvert.PerformClick()
        Return target
    End Function

    <Fact>
    Public Sub Start_OpensMainWindowWithConvertAndDisplayDisabled()
        Dim title As String = Nothing, icon As Icon = Nothing, enabled As Boolean() = Nothing
        RunProgram(Sub(main)
                       title = main.Text
                       icon = main.Icon
                       enabled = {main.btnConvert.Enabled, main.btnDisplay.Enabled}
                       main.Close()
                   End Sub)
        Assert.Equal("DTX → BMP", title)
        Assert.Equal(16, icon.Width)
        Assert.Equal({False, False}, enabled)
    End Sub

    <Fact>
    Public Sub Select_ShowsBothPathsAndEnablesConvert()
        Dim source = WriteDtx({})
        Dim target = Path.Combine(Folder, "out.bmp")
        Dim offered = SelectFiles(source, target)
        ' The save dialog suggests the source name with a .bmp extension (I001.dtx gives
        ' I001.bmp), even though out.bmp is then chosen.
        Assert.Equal("I001.bmp", offered(1))
        Assert.Equal(source, Form.txtLoad.Text)
        Assert.Equal(target, Form.txtSave.Text)
        Assert.Equal({Folder, Folder}, {Form.LastLoadFolder, Form.LastSaveFolder})
        Assert.True(Form.btnConvert.Enabled)
    End Sub

    <Fact>
    Public Sub Select_CancellingEitherDialogLeavesConvertDisabled()
        Dim source = WriteDtx({})
        Dim target = Path.Combine(Folder, "out.bmp")
        SelectFiles(source, target)
        ' Cancelling the first dialog clears both paths, and the save dialog never opens.
        SelectFiles({Nothing})
        Assert.Equal({"", ""}, {Form.txtLoad.Text, Form.txtSave.Text})
        Assert.False(Form.btnConvert.Enabled)
        SelectFiles(source, target)
        ' Cancelling only the save dialog keeps the new load path but leaves the save path empty.
        SelectFiles(source, Nothing)
        Assert.Equal({source, ""}, {Form.txtLoad.Text, Form.txtSave.Text})
        Assert.False(Form.btnConvert.Enabled)
    End Sub

    <Fact>
    Public Sub Convert_WritesSourceLessFirst64Bytes()
        Dim body = BmpBytes(8, 8)
        Dim target = Convert(WriteDtx(body))
        Assert.Equal(body, File.ReadAllBytes(target))
        ' After a conversion, 変換 turns itself off and 表示 turns on.
        Assert.False(Form.btnConvert.Enabled)
        Assert.True(Form.btnDisplay.Enabled)
    End Sub

    ' Shorter than the header: an empty file; over 8,192 bytes: whole chunks, then the rest.
    <Theory>
    <InlineData(10)>
    <InlineData(10000)>
    Public Sub Convert_KeepsAllButTheFirst64BytesAtAnySize(size As Integer)
        Dim source = Path.Combine(Folder, "I001.dtx")
        ' Using i Mod 251 keeps the pattern from repeating every 256 bytes. Bytes that are shifted
        ' or out of order would then not match.
        Dim data = Enumerable.Range(0, size).Select(Function(i) CByte(i Mod 251)).ToArray()
        File.WriteAllBytes(source, data)
        ' For size 10, Skip(64) is empty, so the target must be an empty file. For size 10000,
        ' 9,936 bytes are expected: 8,192 and then 1,744.
        Assert.Equal(data.Skip(64), File.ReadAllBytes(Convert(source)))
    End Sub

    <Fact>
    Public Sub Display_ShowsWrittenBmp()
        Convert(WriteDtx(BmpBytes(120, 60)))
        Form.btnDisplay.PerformClick()
        ' This keeps the first picture so the test can later check that it was released.
        Dim shown = CType(Form.picDisplay.Image, Bitmap)
        Assert.Equal(New Size(120, 60), shown.Size)
        Assert.Equal(Color.Red.ToArgb(), shown.GetPixel(60, 30).ToArgb())
        ' The shown file is not held: it is converted again (replacing it, as if asked) and shown anew;
        ' the picture shown before is released.
        Form.dlgSave.OverwritePrompt = False
        ' With the overwrite prompt off, only the two dialogs that SelectFiles answers appear.
        Convert(WriteDtx(BmpBytes(30, 20)))
        Form.btnDisplay.PerformClick()
        Assert.Equal(New Size(30, 20), Form.picDisplay.Image.Size)
        ' A disposed Bitmap throws ArgumentException when its properties are read, which shows the
        ' earlier picture was disposed.
        Assert.Throws(Of ArgumentException)(Function() shown.Width)
    End Sub

    <Fact>
    Public Sub Finish_ClosesWindowAndEndsProgram()
        Dim closed As Boolean
        RunProgram(Sub(main)
                       main.btnFinish.PerformClick()
                       ' This is read inside the callback, while Main is still running its loop.
                       closed = main.IsDisposed
                       ' If the window stayed open, closing it here lets Main return so the test
                       ' does not hang.
                       If Not closed Then main.Close()
                   End Sub)
        Assert.True(closed)
    End Sub
End Class
