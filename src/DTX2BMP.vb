''' <summary>
''' A form that copies a chosen file minus its first 64 bytes into a new file, then shows the new
''' file as a picture. The handlers run as a chain, with button enabling keeping the order. Load
''' sets the dialog defaults. Select fills LoadFile and SaveFile and enables Convert. Convert writes
''' the output and enables Display, and Display loads SaveFile into picDisplay. The Last* fields
''' carry folder and name choices between selections so each dialog reopens where the previous one
''' left off.
''' </summary>
Public Class DTX2BMP

    Public SystemDrive As String          ' システムドライブのパス
    Public DataDrive As String            ' データドライブのパス

    Public LoadPath As String             ' 読み込み用データドライブのパス
    Public SavePath As String             ' 保存用データドライブのパス

    Public LoadFile As String             ' 元ファイルのパス
    Public SaveFile As String             ' 新規ファイルのパス

    Public LastLoadName As String         ' 前回の元ファイル名
    Public LastLoadFolder As String       ' 前回の元フォルダ
    Public LastSaveFolder As String       ' 前回の新規フォルダ


    ' フォームロードルーチン

    Private Sub DTX2BMP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SystemDrive = Application.StartupPath
        ' Adds a trailing separator, e.g. C:\App becomes C:\App\, so the path reads as a folder.
        If SystemDrive.EndsWith(System.IO.Path.DirectorySeparatorChar) = False Then SystemDrive &= System.IO.Path.DirectorySeparatorChar
        DataDrive = SystemDrive

        ' Both action buttons start disabled because LoadFile and SaveFile are still unset.
        btnConvert.Enabled = False
        btnDisplay.Enabled = False

        ' A wildcard name makes the first dialog list .dtx files instead of proposing one file.
        LastLoadName = "*.dtx"
        LastLoadFolder = SystemDrive
        LastSaveFolder = SystemDrive

    End Sub


    ' "選択"ボタン処理ルーチン

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' Each selection starts over, and Convert is enabled only if both dialogs are confirmed,
        ' so cancelling either one leaves it disabled.
        btnConvert.Enabled = False
        btnDisplay.Enabled = False

        txtLoad.Text = ""
        txtSave.Text = ""


        ' 元ファイルの選択

        dlgLoad.Title = "変換元ファイルの指定"
        dlgLoad.DefaultExt = ".dtx"
        ' The first filter shows only names beginning with I.
        dlgLoad.Filter = "DTX FILES (I*.DTX)|I*.dtx|ALL FILES (*.*)|*.*"
        dlgLoad.FilterIndex = 1
        dlgLoad.InitialDirectory = LastLoadFolder
        dlgLoad.FileName = LastLoadName

        If dlgLoad.ShowDialog = DialogResult.OK Then

            LoadFile = dlgLoad.FileName
            txtLoad.Text = LoadFile
            ' LastLoadFolder keeps the folder without a trailing separator and LastLoadName keeps
            ' the file name; both become the next dialog's defaults.
            LastLoadFolder = LoadFile.Substring(0, LoadFile.LastIndexOf(System.IO.Path.DirectorySeparatorChar))
            LastLoadName = LoadFile.Substring(LoadFile.LastIndexOf(System.IO.Path.DirectorySeparatorChar) + 1)

            Dim NewFile As String
            ' The source name with its extension replaced (or added), e.g. I001.dtx becomes I001.bmp.
            NewFile = System.IO.Path.ChangeExtension(LastLoadName, ".bmp")


            ' 新規ファイルのパス

            dlgSave.Title = "変換先ファイルの指定"
            dlgSave.DefaultExt = ".bmp"
            dlgSave.Filter = "BMP FILES (I*.BMP)|I*.bmp|ALL FILES (*.*)|*.*"
            dlgSave.FilterIndex = 1
            dlgSave.InitialDirectory = LastSaveFolder
            dlgSave.FileName = NewFile

            If dlgSave.ShowDialog = DialogResult.OK Then

                SaveFile = dlgSave.FileName
                txtSave.Text = SaveFile
                LastSaveFolder = SaveFile.Substring(0, SaveFile.LastIndexOf(System.IO.Path.DirectorySeparatorChar))

                ' Only now are both paths set, so conversion may run.
                btnConvert.Enabled = True
                btnConvert.Focus()

            End If

        End If

    End Sub


    ' "変換"ボタン処理ルーチン

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click

        Dim readBuff() As Byte
        Dim buffSize As Integer = 8192
        Dim totSize As Long
        Dim bmpData As System.IO.Stream

        ' The source is opened first, and if the target cannot be created, the source is closed
        ' before the error is rethrown.
        bmpData = System.IO.File.Open(LoadFile, System.IO.FileMode.Open)
        Dim newData As System.IO.Stream
        Try
            newData = System.IO.File.Open(SaveFile, System.IO.FileMode.Create)
        Catch
            bmpData.Close()
            Throw
        End Try
        ' totSize counts the bytes still to copy.
        totSize = bmpData.Length


        Using bmpIn As New System.IO.BinaryReader(bmpData)
            ReDim readBuff(63)
            ' The first 64 bytes are read and dropped. For a file shorter than 64 bytes, totSize
            ' goes to zero or below, the loop never runs, and the output is empty.
            readBuff = bmpIn.ReadBytes(64)
            totSize = totSize - 64
            Using bmpOut As New System.IO.BinaryWriter(newData)
                ReDim readBuff(buffSize - 1)
                While totSize > 0
                    ' The last chunk shrinks to the remainder. For example, a 20000-byte file
                    ' leaves 19936 bytes, copied as 8192, 8192 and 3552.
                    If totSize < buffSize Then
                        buffSize = CInt(totSize)
                        ReDim readBuff(buffSize - 1)
                    End If
                    readBuff = bmpIn.ReadBytes(buffSize)
                    totSize = totSize - buffSize
                    bmpOut.Write(readBuff)
                End While
                bmpOut.Close()
            End Using
            bmpIn.Close()
        End Using

        bmpData.Close()
        bmpData.Dispose()
        newData.Close()
        newData.Dispose()

        ' Convert stays off until the next selection, and Display becomes available for the file
        ' just written.
        btnConvert.Enabled = False
        btnDisplay.Enabled = True
        btnDisplay.Focus()

    End Sub


    ' "表示"ボタン処理ルーチン

    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click

        ' The BMP is read whole, so SaveFile is not held open; the picture shown before is released.
        Dim shown As System.Drawing.Image = Me.picDisplay.Image
        Me.picDisplay.Image = New System.Drawing.Bitmap(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(SaveFile)))
        If shown IsNot Nothing Then shown.Dispose()

        btnDisplay.Enabled = False
        btnSelect.Focus()

    End Sub


    ' "終了"ボタン処理ルーチン

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Me.Dispose()
        Application.Exit()
    End Sub

End Class
