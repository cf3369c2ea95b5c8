Imports FENNERA.My

Public Class Form1Tests

    <Fact>
    Public Sub 讀取原版頭像_LoadsTheTypedIndexIntoTheThreeBoxes()
        Dim folder As String = NewGame("0")
        ' Puts portrait 2 into all three original archives at the positions GRP uses when PK is
        ' "0".
        WriteGamePortraits(folder, 2)
        Dim form As FENNERA.Form1 = MyProject.Forms.Form1
        form.Show()
        form.No.Text = "2"
        form.Button1.PerformClick()

        AssertPortrait(form.PictureBox1.Image, 256, 2)
        AssertPortrait(form.PictureBox2.Image, 128, 2)
        AssertPortrait(form.PictureBox3.Image, 64, 2)
        ' 556343 is 31927 + (256 * 256 * 4 + 64) * 2, the 1-based start of portrait 2 in
        ' KAO_L.n13; M and S work the same way with 128 and 64, giving 163127 and 64823.
        Assert.Contains(folder & "\Grp\KAO_L.n13（556343）", form.Label1.Text)
        Assert.Contains(folder & "\Grp\KAO_M.n13（163127）", form.Label1.Text)
        Assert.Contains(folder & "\Grp\KAO_S.n13（64823）", form.Label1.Text)
    End Sub

    <Fact>
    Public Sub 讀取修改頭像_LoadsFromTheEditedArchivesAndClearsReadOnly()
        Dim folder As String = NewGame("0")
        For Each size In {("L", 256), ("M", 128), ("S", 64)}
            WritePortrait(EditedArchive(folder, size.Item1), 22093, size.Item2, 3)
        Next
        ' Marking the edited L archive read-only lets the last assertion check that loading
        ' through Button2 removes the flag.
        File.SetAttributes(EditedArchive(folder, "L"), FileAttributes.ReadOnly)
        Dim form As FENNERA.Form1 = MyProject.Forms.Form1
        form.Show()
        form.No.Text = "3"
        form.Button2.PerformClick()

        AssertPortrait(form.PictureBox1.Image, 256, 3)
        AssertPortrait(form.PictureBox2.Image, 128, 3)
        AssertPortrait(form.PictureBox3.Image, 64, 3)
        ' 808717 = 22093 + 262208 * 3, the edited archive's start plus three L records.
        Assert.Contains("EDIT_KAO_L.n13（808717）", form.Label1.Text)
        Assert.False(File.GetAttributes(EditedArchive(folder, "L")).HasFlag(FileAttributes.ReadOnly))
    End Sub

End Class
