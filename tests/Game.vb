Imports System.Text.RegularExpressions

''' <summary>
''' Lays out a small game folder for a test: Config.ini beside the program (through GRP's own
''' 寫入設定), and archives that hold one portrait at the positions GRP reads.
''' </summary>
Module Game

    Public ReadOnly ProgramFolder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Points Path and MyDocPath at a new empty folder and sets PK; returns the folder.</summary>
    Function NewGame(ByVal pk As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim settings As New FENNERA.GRP
        settings.寫入設定("Path", folder)
        settings.寫入設定("MyDocPath", Path.Combine(folder, "MyDoc"))
        settings.寫入設定("PK", pk)
        Return folder
    End Function

    ''' <summary>The edited archive of that letter, in the sub-folder that GRP.vb names.</summary>
    Function EditedArchive(ByVal folder As String, ByVal letter As String) As String
        Dim grp As String = File.ReadAllText(Path.Combine(ProgramFolder, "..", "..", "..", "..", "src", "GRP.vb"))
        Dim subFolder As String = Regex.Match(grp, """MyDocPath""\) & ""\\(.*)\\EDIT_KAO_L\.n13""").Groups(1).Value
        Return Path.Combine(folder, "MyDoc", subFolder.Replace("\"c, Path.DirectorySeparatorChar), "EDIT_KAO_" & letter & ".n13")
    End Function

    ''' <summary>
    ''' Writes portrait index of size n at the 1-based position start + (n*n*4 + 64) * index: rows
    ''' bottom first, each pixel blue = x, green = y from the top, red = 40 * index.
    ''' </summary>
    Sub WritePortrait(ByVal archive As String, ByVal start As Integer, ByVal n As Integer, ByVal index As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(archive))
        Dim pixels(n * n * 4 - 1) As Byte
        For y As Integer = 0 To n - 1
            For x As Integer = 0 To n - 1
                Dim at As Integer = ((n - 1 - y) * n + x) * 4
                pixels(at) = x : pixels(at + 1) = y : pixels(at + 2) = (40 * index) Mod 256 : pixels(at + 3) = 255
            Next
        Next
        Using f As New FileStream(archive, FileMode.OpenOrCreate)
            f.Position = start - 1 + CLng(n * n * 4 + 64) * index
            f.Write(pixels, 0, pixels.Length)
        End Using
    End Sub

    ''' <summary>Writes portrait index into the game's three archives, where PK "0" puts them.</summary>
    Sub WriteGamePortraits(ByVal folder As String, ByVal index As Integer)
        For Each size In {("L", 256), ("M", 128), ("S", 64)}
            WritePortrait(Path.Combine(folder, "Grp", "KAO_" & size.Item1 & ".n13"), 31927, size.Item2, index)
        Next
    End Sub

    Sub AssertPortrait(ByVal image As Image, ByVal n As Integer, ByVal index As Integer)
        Dim bmp As Bitmap = image
        Assert.Equal(New Size(n, n), bmp.Size)
        For y As Integer = 0 To n - 1
            For x As Integer = 0 To n - 1
                Dim c As Color = bmp.GetPixel(x, y)
                If c.B <> x OrElse c.G <> y OrElse c.R <> (40 * index) Mod 256 Then
                    Assert.Fail(String.Format("pixel ({0}, {1}) of index {2} is {3}", x, y, index, c))
                End If
            Next
        Next
    End Sub

End Module
