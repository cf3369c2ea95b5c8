Imports System.Reflection
Imports System.Windows.Forms
Imports FENNERA.My

Public Class Form3Tests

    'Raises a control's own event through its protected On… method, as the window system does.
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' Looks the On… method up by name among non-public instance methods and invokes it with e,
        ' so the control's handlers run without a real mouse or scroll message.
        control.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' A one-step drag: press at from, one move to [to] with the left button held, release at [to].
    ''' </summary>
    Private Shared Sub Drag(ByVal box As PictureBox, ByVal from As Point, ByVal [to] As Point)
        Raise(box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, from.X, from.Y, 0))
        Raise(box, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, [to].X, [to].Y, 0))
        Raise(box, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, [to].X, [to].Y, 0))
    End Sub

    'Answers the dialogs that open next, one text each: types it into the dialog's edit box, if it
    'has one, and presses its accept button, or else closes it. Returns the dialogs' titles.
    Private Shared Function Answer(ByVal ParamArray texts As String()) As List(Of String)
        Dim titles As New List(Of String)
        ' The timer ticks on the UI thread, so it still fires while a modal dialog's message loop
        ' runs; the dialog to answer is taken as the last form opened.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                   For Each box In dialog.Controls.OfType(Of ComboBox).Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                       ' titles grows by one per answered dialog, so titles.Count
                                       ' indexes this dialog's text.
                                       box.Text = texts(titles.Count)
                                   Next
                                   titles.Add(dialog.Text)
                                   If titles.Count = texts.Length Then timer.Stop()
                                   If dialog.AcceptButton Is Nothing Then dialog.Close() Else CType(dialog.AcceptButton, Button).PerformClick()
                               End Sub
        timer.Start()
        ' The list is returned empty and filled by later ticks, so Answer must be called before
        ' the action that opens the dialogs, and read after it.
        Return titles
    End Function

    Private Shared Function Picture(ByVal x As Integer, ByVal y As Integer) As Color
        ' Gives each pixel of a picture up to 511 by 511 its own colour: red and green are x and y
        ' mod 256 and blue marks the 256 block, so (300, 260) becomes (44, 4, 150).
        Return Color.FromArgb(x Mod 256, y Mod 256, x \ 256 * 100 + y \ 256 * 50)
    End Function

    ''' <summary>
    ''' Passes only if crop is an unscaled copy of Picture whose top-left is at.
    ''' </summary>
    Private Shared Sub AssertCrop(ByVal crop As Bitmap, ByVal at As Point, ByVal size As Size)
        For y As Integer = 0 To size.Height - 1
            For x As Integer = 0 To size.Width - 1
                Assert.Equal(Picture(at.X + x, at.Y + y).ToArgb(), crop.GetPixel(x, y).ToArgb())
            Next
        Next
    End Sub

    <Fact>
    Public Sub 儲存_BacksUpOnceAndPutsTheCropsIntoForm1()
        Dim folder As String = NewGame("0")
        WriteGamePortraits(folder, 5)
        Dim backup As String = Path.Combine(ProgramFolder, "Backup")
        Directory.CreateDirectory(backup)
        ' Clearing earlier backups of portrait 5 leaves the planted 5_S.bmp as the only old one.
        For Each old As String In Directory.GetFiles(backup, "5_*")
            File.Delete(old)
        Next
        File.WriteAllText(Path.Combine(backup, "5_S.bmp"), "kept") 'an earlier backup
        Dim image As New Bitmap(400, 300)
        For y As Integer = 0 To 299
            For x As Integer = 0 To 399
                image.SetPixel(x, y, Picture(x, y))
            Next
        Next
        image.Save(Path.Combine(folder, "picture.png"), Imaging.ImageFormat.Png)

        Dim form1 As FENNERA.Form1 = MyProject.Forms.Form1
        form1.Show()
        form1.No.Text = "5"
        form1.Button1.PerformClick()
        form1.Button3.PerformClick()
        Assert.False(form1.Visible)
        Dim form3 As FENNERA.Form3 = MyProject.Forms.Form3
        ' Armed before the click, since the open dialog blocks PerformClick until the timer
        ' answers it.
        Answer(Path.Combine(folder, "picture.png"))
        form3.開啟OToolStripButton.PerformClick()
        Assert.Equal(New Size(400, 300), form3.PictureBox1.Image.Size)

        form3.HScrollBar1.Value = 320
        ' Scrolling to 320 scales the 400 by 300 picture by 320 / 400, giving 320 by 240.
        Raise(form3.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 400, 320))
        Assert.Equal(New Size(320, 240), form3.PictureBox1.Image.Size)
        Dim scaled As Image = form3.PictureBox1.Image
        ' Another scroll replaces the shown image, and the old one is expected to be disposed, so
        ' reading its Width throws.
        Raise(form3.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbTrack, 320, 320))
        Assert.Throws(Of ArgumentException)(Function() scaled.Width) 'the replaced picture is freed
        form3.重讀ToolStripButton.PerformClick()
        Assert.Equal(New Size(400, 300), form3.PictureBox1.Image.Size)
        Assert.StartsWith("變更後 / 原始圖寬：400 / 400", form3.PicSize.Text)

        Application.DoEvents() 'paints the frames at (0, 0)
        Drag(form3.PictureBox1, New Point(50, 50), New Point(200, 150)) 'inside L and M: M and S move
        Drag(form3.PictureBox1, New Point(30, 200), New Point(100, 40)) 'inside L alone
        form3.儲存SToolStripButton.PerformClick()

        Assert.True(form3.IsDisposed)
        Assert.True(form1.Visible)
        ' The L backup holds portrait 5's pixels at 240 by 240 and M's is 96 by 120, while the
        ' planted 5_S.bmp stays unchanged.
        AssertPortrait(New Bitmap(Path.Combine(backup, "5_L.bmp")), 240, 5)
        Assert.Equal(New Size(96, 120), New Bitmap(Path.Combine(backup, "5_M.bmp")).Size)
        Assert.Equal("kept", File.ReadAllText(Path.Combine(backup, "5_S.bmp")))
        ' Each crop's top-left is where the drag that last moved its frame ended: (100, 40) for L,
        ' (200, 150) for M.
        AssertCrop(form1.PictureBox1.Image, New Point(100, 40), New Size(240, 240))
        AssertCrop(form1.PictureBox2.Image, New Point(200, 150), New Size(96, 120))
        Dim small As Bitmap = form1.PictureBox3.Image
        Assert.Equal(New Size(64, 64), small.Size)
        ' S is 64 by 64 but not a plain crop: its corner is fully transparent while (30, 30) is
        ' opaque.
        Assert.Equal(0, small.GetPixel(0, 0).A)
        Assert.Equal(255, small.GetPixel(30, 30).A)
    End Sub

    <Fact>
    Public Sub 開啟_APictureWiderThan4000_GivesTheMessageAndStops()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        ' Call lets a method of a New expression run as a statement; 4001 is one past the widest
        ' picture the form accepts.
        Call New Bitmap(4001, 1).Save(file, Imaging.ImageFormat.Png)
        Dim form3 As FENNERA.Form3 = MyProject.Forms.Form3
        form3.Show()
        Dim dialogs As List(Of String) = Answer(file, Nothing)
        form3.開啟OToolStripButton.PerformClick()

        ' The file dialog and then the width message are answered, and afterwards nothing is
        ' loaded while saving and scrolling stay off.
        Assert.Equal(2, dialogs.Count)
        Assert.Null(form3.PictureBox1.Image)
        Assert.False(form3.儲存SToolStripButton.Enabled)
        Assert.False(form3.HScrollBar1.Enabled)
        form3.Close()
    End Sub

End Class
