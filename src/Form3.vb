' Lets the user open an image, pad it onto a black canvas at least 240 by 240, rescale it with
' HScrollBar1 at a fixed aspect ratio, and drag three crop frames over it in PictureBox1.
' MouseMove writes the frame corners into PLx through PSy. The Paint handler turns those corners
' into rectL, rectM and rectS, and both the hit tests and the final crops read those rectangles,
' so they match what was last painted. BMP0 keeps the padded original, and the scaled view and the
' reloaded view are both made from it. Saving backs up Form1's current three images, replaces them
' with crops of the scaled view, and returns to Form1.
Imports System.Drawing.Imaging
Public Class Form3

    Public Sub New()
        InitializeComponent()
        ' Paint has no Handles clause, so it is attached here. Without it the frames are never
        ' drawn and the rectangles stay empty, so no click could hit them.
        AddHandler PictureBox1.Paint, AddressOf PictureBox1_Paint
    End Sub

    Private Sub Form3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.Visible = True '呼叫Form1並顯示該物件
    End Sub
    Private Sub Form3_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Keeps Panel1 100 pixels shorter than the form as the form is resized.
        Panel1.Height = Me.Height - 100
    End Sub


    ''' <summary>
    ''' MouseDown sets these flags, MouseMove reads them and MouseUp clears all three; more than one
    ''' can be true at once.
    ''' </summary>
    Dim dragL As Boolean = False
    Dim dragM As Boolean = False
    Dim dragS As Boolean = False
    ''' <summary>
    ''' Current display size: the padded size after loading or reloading, the scaled size after a
    ''' scroll.
    ''' </summary>
    Private W0 As Integer
    Private H0 As Integer
    ''' <summary>
    ''' Top-left corners of the L, M and S frames in PictureBox1 pixels; they start at 0, so all
    ''' three frames begin stacked at the origin.
    ''' </summary>
    Private PLx As Integer
    Private PLy As Integer
    Private PMx As Integer
    Private PMy As Integer
    Private PSx As Integer
    Private PSy As Integer
    ''' <summary>
    ''' Width 0 pens draw one-pixel outlines: red for L, blue for M and green for S.
    ''' </summary>
    Private Apen As New Pen(Color.Red, 0)
    Private Bpen As New Pen(Color.Blue, 0)
    Private Cpen As New Pen(Color.Green, 0)
    Private rectL As Rectangle
    Private rectM As Rectangle
    Private rectS As Rectangle

    '在各自的座標上畫出L、M、S的裁切框
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' These fixed sizes (L 240x240, M 96x120, S 96x96) are the crop sizes used when saving.
        ' Rebuilding the rectangles on every paint keeps them in step with the corner fields.
        rectL = New Rectangle(PLx, PLy, 240, 240)
        rectM = New Rectangle(PMx, PMy, 96, 120)
        rectS = New Rectangle(PSx, PSy, 96, 96)
        e.Graphics.DrawRectangle(Apen, rectL)
        e.Graphics.DrawRectangle(Bpen, rectM)
        e.Graphics.DrawRectangle(Cpen, rectS)
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Because the comparisons are strict, a frame's border does not count as a hit. When a
        ' click lies in both L and M, the M test runs second and wins. S has no hit test of its
        ' own: grabbing M also sets dragS, so M and S move together.
        If e.Button = Windows.Forms.MouseButtons.Left Then '只有按下滑鼠左鍵才動作
            '按下滑鼠時，如果按在圖形范圍內，就執行拖曳
            If e.X > rectL.Left And e.X < (rectL.Left + rectL.Width) And e.Y > rectL.Top And e.Y < (rectL.Top + rectL.Height) Then
                dragL = True '開始執行拖曳  
                dragM = False '開始執行拖曳  
                dragS = False  '開始執行拖曳
            End If
            If e.X > rectM.Left And e.X < (rectM.Left + rectM.Width) And e.Y > rectM.Top And e.Y < (rectM.Top + rectM.Height) Then
                dragM = True '開始執行拖曳  
                dragL = False '開始執行拖曳  
                dragS = True '開始執行拖曳  
            End If
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' The frame's top-left corner jumps to the pointer instead of keeping the click offset,
        ' and positions are not clamped to the image.
        If dragL Then
            PLx = e.X
            PLy = e.Y
            PictureBox1.Refresh() '重新顯示PictureBox1中的圖片  
        End If
        If dragM Then
            PMx = e.X
            PMy = e.Y
            PictureBox1.Refresh() '重新顯示PictureBox1中的圖片  
        End If
        If dragS Then
            PSx = e.X
            PSy = e.Y
            PictureBox1.Refresh() '重新顯示PictureBox1中的圖片  
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        dragL = False '放開滑鼠時，停止拖曳  
        dragM = False '放開滑鼠時，停止拖曳
        dragS = False '放開滑鼠時，停止拖曳
    End Sub

    ''' <summary>
    ''' bmp is the loaded file, BMP0 the unscaled padded original, and RateP BMP0's width-to-height
    ''' ratio, used to derive heights from scroll widths.
    ''' </summary>
    Dim bmp As Bitmap
    Dim BMP0 As Bitmap
    Private RateP As Double

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        W0 = HScrollBar1.Value
        ' Height comes from the ratio and is rounded to Integer. For example, a 480x320 BMP0 gives
        ' RateP 1.5, so a value of 360 yields H0 = 240.
        H0 = 1 / RateP * HScrollBar1.Value
        ' Every scale starts from BMP0 rather than the current view, so repeated scrolls do not
        ' compound resampling.
        Dim BmpCopy As New Bitmap(BMP0)
        Dim BmpMod As New Bitmap(BmpCopy, W0, H0)
        BmpCopy.Dispose()
        Dim OldImage As Image = PictureBox1.Image
        PictureBox1.Image = BmpMod
        ' BMP0 is kept for the next scroll and for 重讀; only a scaled copy is freed.
        If OldImage IsNot BMP0 Then OldImage.Dispose()
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        PicSize.Text = "變更後 / 原始圖寬：" & W0 & " / " & BMP0.Width & _
                       "　L座標：( " & rectL.Left & " , " & rectL.Top & " )　M座標：( " & rectM.Left & " , " & rectM.Top & " )　S座標：( " & rectS.Left & " , " & rectS.Top & " )"
    End Sub

    Private Sub 開啟OToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開啟OToolStripButton.Click
        If OpenFile1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Copying into a new Bitmap and then disposing the Image releases the file lock that
            ' Image.FromFile holds.
            Dim ImageFile As Image = Image.FromFile(OpenFile1.FileName)
            bmp = New Bitmap(ImageFile)
            ImageFile.Dispose()
            W0 = bmp.Width
            H0 = bmp.Height

            ' The check uses the unpadded width and exits before BMP0 or the view is changed.
            If W0 > HScrollBar1.Maximum Then
                MsgBox("圖檔太大，不想處理　" & vbLf & "→→→→囧←←←←　", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            HScrollBar1.Enabled = True
            ' Padding each side to at least 240 lets the 240x240 L frame fit; the picture sits at
            ' the top-left on black.
            If W0 < 240 Then W0 = 240
            If H0 < 240 Then H0 = 240
            BMP0 = New Bitmap(W0, H0)
            Dim gg0 As Graphics = Graphics.FromImage(BMP0)
            gg0.Clear(Color.FromArgb(255, 0, 0, 0))
            gg0.DrawImage(bmp, 0, 0)
            gg0.Dispose()
            PictureBox1.Image = BMP0
            RateP = BMP0.Width / BMP0.Height

            ' The minimum keeps both scaled sides at 240 or more. A 480x320 image has RateP 1.5
            ' and a minimum of 360, whose height is 240. For a tall image, the width is the
            ' limiting side.
            If W0 > H0 Then
                HScrollBar1.Minimum = RateP * 240
            Else
                HScrollBar1.Minimum = 240
            End If
            If W0 > 239 Then
                ' Setting Value in code raises ValueChanged but not Scroll, so the view stays at
                ' BMP0's full size.
                HScrollBar1.Value = W0
            End If
            PicSize.Text = "圖檔寬：" & W0 & " / " & BMP0.Width & _
                           "　L座標：( " & rectL.Left & " , " & rectL.Top & " )　M座標：( " & rectM.Left & " , " & rectM.Top & " )"
            儲存SToolStripButton.Enabled = True
            重讀ToolStripButton.Enabled = True
        End If
    End Sub

    Private Sub 儲存SToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 儲存SToolStripButton.Click

        ' First the images Form1 shows now are backed up. Each is drawn at 0,0 into a fixed canvas
        ' and saved as No_L, _M or _S .bmp under Backup beside the executable. Existing files are
        ' never overwritten, so the first backup for a given No is kept.
        Dim BmpL As New Bitmap(240, 240, PixelFormat.Format32bppArgb)
        Dim gg0 As Graphics = Graphics.FromImage(BmpL)
        Dim OriginalFilePath0 As String
        Dim OriginalFilePath2 As String
        Dim OriginalFilePath1 As String
        Dim F_Name0 As String
        Dim F_Name1 As String
        Dim F_Name2 As String

        gg0.DrawImage(Form1.PictureBox1.Image, 0, 0)
        OriginalFilePath0 = IO.Path.Combine(My.Application.Info.DirectoryPath, "Backup", Form1.No.Text) '定義指定資料夾名稱
        F_Name0 = OriginalFilePath0 & "_L.bmp" '定義指定檔案名稱 
        If System.IO.File.Exists(F_Name0) = False Then '判斷指定檔案是否存在。
            BmpL.Save(F_Name0, System.Drawing.Imaging.ImageFormat.Bmp) '檔案不存在就執行
        End If

        Dim Bmp2 As New Bitmap(96, 120, PixelFormat.Format32bppArgb)
        Dim gg1 As Graphics = Graphics.FromImage(Bmp2)
        gg1.DrawImage(Form1.PictureBox2.Image, 0, 0)
        OriginalFilePath1 = IO.Path.Combine(My.Application.Info.DirectoryPath, "Backup", Form1.No.Text) '定義指定資料夾名稱
        F_Name1 = OriginalFilePath1 & "_M.bmp" '定義指定檔案名稱 
        If System.IO.File.Exists(F_Name1) = False Then '判斷指定檔案是否存在。
            Bmp2.Save(F_Name1, System.Drawing.Imaging.ImageFormat.Bmp) '檔案不存在就執行
        End If

        Dim Bmp3 As New Bitmap(60, 60, PixelFormat.Format32bppArgb)
        Dim gg2 As Graphics = Graphics.FromImage(Bmp3)
        gg2.DrawImage(Form1.PictureBox3.Image, 0, 0)
        OriginalFilePath2 = IO.Path.Combine(My.Application.Info.DirectoryPath, "Backup", Form1.No.Text) '定義指定資料夾名稱
        F_Name2 = OriginalFilePath2 & "_S.bmp" '定義指定檔案名稱 
        If System.IO.File.Exists(F_Name2) = False Then '判斷指定檔案是否存在。
            Bmp3.Save(F_Name2, System.Drawing.Imaging.ImageFormat.Bmp) '檔案不存在就執行
        End If

        Dim G As Graphics
        ' Crops come from a copy of the scaled image on screen, where the rectangles are measured.
        ' Clone throws if a rectangle reaches outside it.
        Dim BmpShown As New Bitmap(PictureBox1.Image)
        ' The L crop goes to the top-left of a 256x256 black canvas, and the M crop likewise into
        ' a 128x128 one.
        Dim bmp00 As New Bitmap(256, 256)
        G = Graphics.FromImage(bmp00)
        G.Clear(Color.FromArgb(255, 0, 0, 0))
        G.DrawImage(BmpShown.Clone(rectL, Imaging.PixelFormat.Format32bppArgb), 0, 0)
        Form1.PictureBox1.Image = bmp00

        Dim G1 As Graphics
        Dim BMPM As Bitmap = BmpShown.Clone(rectM, Imaging.PixelFormat.Format32bppArgb)
        Dim bmp11 As New Bitmap(128, 128)
        G1 = Graphics.FromImage(bmp11)
        G1.Clear(Color.FromArgb(255, 0, 0, 0))
        G1.DrawImage(BMPM, 0, 0)
        Form1.PictureBox2.Image = bmp11

        Dim G2 As Graphics
        ' S is cut at 96x96 and resized to 60x60, then placed in a 64x64 canvas.
        Dim BMPS As New Bitmap(BmpShown.Clone(rectS, Imaging.PixelFormat.Format32bppArgb), 60, 60)
        Dim bmp12 As New Bitmap(64, 64)
        G2 = Graphics.FromImage(bmp12)
        G2.Clear(Color.FromArgb(255, 0, 0, 0))
        G2.DrawImage(BMPS, 0, 0)
        ' The white strokes mark stepped pixels at each corner of the 60x60 area, and
        ' MakeTransparent clears them to round the corners. Any pure white pixel from the picture
        ' also becomes transparent.
        Dim WhitePen As New Pen(Color.White, 0)
        G2.DrawLine(WhitePen, 0, 0, 4, 0)
        G2.DrawLine(WhitePen, 55, 0, 59, 0)
        G2.DrawLine(WhitePen, 0, 1, 2, 1)
        G2.DrawLine(WhitePen, 57, 1, 59, 1)
        G2.DrawLine(WhitePen, 0, 2, 1, 2)
        G2.DrawLine(WhitePen, 58, 2, 59, 2)
        G2.DrawLine(WhitePen, 0, 3, 0, 4)
        G2.DrawLine(WhitePen, 59, 3, 59, 4)
        G2.DrawLine(WhitePen, 0, 59, 4, 59)
        G2.DrawLine(WhitePen, 55, 59, 59, 59)
        G2.DrawLine(WhitePen, 0, 58, 2, 58)
        G2.DrawLine(WhitePen, 57, 58, 59, 58)
        G2.DrawLine(WhitePen, 0, 57, 1, 57)
        G2.DrawLine(WhitePen, 58, 57, 59, 57)
        G2.DrawLine(WhitePen, 0, 56, 0, 55)
        G2.DrawLine(WhitePen, 59, 56, 59, 55)
        bmp12.MakeTransparent(Color.White)
        Form1.PictureBox3.Image = bmp12
        ' Closing raises FormClosed, which shows Form1 as well.
        Me.Close()
        Form1.Visible = True '呼叫Form1並顯示該物件
    End Sub

    Private Sub 重讀_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重讀ToolStripButton.Click
        ' A copy is shown rather than BMP0 itself, so the next scroll can dispose what is shown.
        PictureBox1.Image = New Bitmap(BMP0)
        W0 = BMP0.Width
        H0 = BMP0.Height
        ' Resetting Value to the padded width refreshes the label through ValueChanged when the
        ' value differs.
        If W0 > 239 Then
            HScrollBar1.Value = W0
        End If
    End Sub

End Class
