Imports FENNERA.My

Public Class GRPTests

    <Fact>
    Public Sub 設定_ReadsBackWhatWasWritten_AndAMissingKeyAsEmpty()
        Dim settings As New FENNERA.GRP
        settings.寫入設定("PK", "7")
        settings.寫入設定("Path", "C:\Game")
        Assert.Equal("7", settings.讀取設定("PK"))
        Assert.Equal("C:\Game", settings.讀取設定("Path"))
        ' A key that was never written reads back as an empty string.
        Assert.Equal("", settings.讀取設定("NoSuchKey"))
    End Sub

    <Fact>
    Public Sub NormalLoad_WithPKOtherThan0_StartsAt32089()
        Dim folder As String = NewGame("1")
        ' With PK "1" the L archive's portraits start at 32089 instead of 31927, so 556505 = 32089
        ' + 262208 * 2.
        WritePortrait(Path.Combine(folder, "Grp", "KAO_L.n13"), 32089, 256, 2)
        Dim grp As New FENNERA.GRP
        grp.Get_NormalBMPL(2)

        ' A separate GRP instance still draws into the default Form1's boxes.
        AssertPortrait(MyProject.Forms.Form1.PictureBox1.Image, 256, 2)
        Assert.Equal(folder & "\Grp\KAO_L.n13", grp.GRPF("L"))
        Assert.Equal("556505", grp.GRPP("L"))
    End Sub

    <Fact>
    Public Sub EditedLoad_From1000Up_Starts12BytesLater()
        Dim folder As String = NewGame("0")
        ' From index 1000 the edited S start moves from 22093 to 22105, so 16470105 = 22105 + (64
        ' * 64 * 4 + 64) * 1000.
        WritePortrait(EditedArchive(folder, "S"), 22105, 64, 1000)
        Dim grp As New FENNERA.GRP
        grp.Get_ExBMPS(1000)

        AssertPortrait(MyProject.Forms.Form1.PictureBox3.Image, 64, 1000)
        Assert.Equal("16470105", grp.GRPP("S"))
    End Sub

End Class
