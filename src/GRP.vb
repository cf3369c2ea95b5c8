' Reads portrait images out of the game's packed .n13 files and shows them in Form1's three
' picture boxes, using Config.ini beside the executable for settings. Each Get_ method builds a
' file path from a setting: Path for the stock files, MyDocPath for the EDIT_ files. It then
' computes a byte offset as a base plus a fixed stride times CG, reads a fixed-size block there,
' puts an embedded resource in front of it and decodes the result as a bitmap. The path and offset
' each method used are kept in shared fields, so GRPF and GRPP only report something useful after
' the matching Get_ method has run. Every read goes through file number 1.
Imports System.IO
Public Class GRP

    ''' <summary>
    ''' Built once from the executable's folder; every INI read and write in this class goes to this
    ''' file.
    ''' </summary>
    Private 設定檔路徑 As String = My.Application.Info.DirectoryPath & "\Config.ini" '設定檔位置

    '將遊戲目錄下的Config.ini中的資料提取出來
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As UInt32, ByVal lpFileName As String) As UInt32
    '將值紀錄在遊戲目錄下的Config.ini中
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As System.Text.StringBuilder, ByVal lpFileName As String) As UInt32

    ''' <summary>
    ''' Always reads from the GameInfo section. The 512-character buffer means longer values come
    ''' back cut short, and a missing key yields the empty default passed here.
    ''' </summary>
    Function 讀取設定(ByVal 項目 As String) As String
        Dim S As String = "GameInfo" 'plpApplicationName区域名
        Dim Res As System.Text.StringBuilder = New System.Text.StringBuilder(512)
        Dim ResS As UInt32 = 512
        GetPrivateProfileString(S, 項目, "", Res, ResS, 設定檔路徑)
        Return Res.ToString()
    End Function

    ''' <summary>
    ''' Writes into the same GameInfo section that 讀取設定 reads. The 512 given to the StringBuilder is
    ''' only its starting capacity and does not limit the value written.
    ''' </summary>
    Sub 寫入設定(ByVal 項目 As String, ByVal 寫入值 As String)
        Dim S As String = "GameInfo"
        Dim Res As System.Text.StringBuilder = New System.Text.StringBuilder(512)
        Res.Append(寫入值)
        WritePrivateProfileString(S, 項目, Res, 設定檔路徑)
    End Sub
    ''**********************GRPL Part******************************************************
    Dim GPL, GPM, GPS As String
    ''' <summary>
    ''' GNowL/M/S and GPL/M/S (declared above) keep the path and offset of the last L, M and S read,
    ''' for GRPF and GRPP.
    ''' </summary>
    Dim GNowL, GNowM, GNowS As String
    Sub Get_NormalBMPL(ByVal CG As Integer)  'L頭像

        GNowL = 讀取設定("Path") & "\Grp\KAO_L.n13"
        If File.Exists(GNowL) = True Then
            Dim CGFileSize As Integer = 256 * 1024 '定義CG檔案大小
            Dim CGBytes(CGFileSize - 1) As Byte   '定義記憶體暫存檔
            Dim BMPTotalSize As Integer
            ' Only the exact text "0" picks 31927; any other PK value, including a missing one,
            ' picks 32089.
            If 讀取設定("PK") = "0" Then
                BMPTotalSize = 31927
            Else
                BMPTotalSize = 32089
            End If
            '不同model的不同色調的位置區別，需要自訂
            GPL = BMPTotalSize + 262208 * CG
            ' GPL is the 1-based byte position for FileGet. For example, PK "0" and CG 2 give
            ' 31927 + 262208*2 = 556343. The stride is 262144 + 64, so 64 bytes of each record lie
            ' past the 256 KiB block that is read.
            FileOpen(1, GNowL, OpenMode.Binary)
            FileGet(1, CGBytes, GPL)
            '讀取所需要的圖片
            Dim lbmp1 As New System.IO.MemoryStream(My.Resources.NB12BMPL)
            Dim lbmp2 As New System.IO.MemoryStream(CGBytes)
            Dim lbmp3 As New System.IO.MemoryStream
            ' The resource bytes go first and the file block follows, so the decoded bitmap
            ' depends on the resource fitting this block size.
            lbmp1.WriteTo(lbmp3)
            lbmp2.WriteTo(lbmp3)
            Form1.PictureBox1.Image = System.Drawing.Bitmap.FromStream(lbmp3)
            ' Closes file 1 only after the image has been built, so the next Get_ method can open
            ' it again.
            FileClose()

        Else
            MsgBox("頭像檔讀取失敗", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Sub Get_ExBMPL(ByVal CG As Integer) 'L頭像
        GNowL = 讀取設定("MyDocPath") & "\Koei\Nobunaga13 Tc\GRP\EDIT_KAO_L.n13"
        If File.Exists(GNowL) = True Then
            ' Setting only Archive replaces any existing attributes, such as read-only, before the
            ' file is opened.
            File.SetAttributes(GNowL, FileAttributes.Archive)
            Dim CGFileSize As Integer = 256 * 1024 '定義CG檔案大小
            Dim CGBytes(CGFileSize - 1) As Byte   '定義記憶體暫存檔
            Dim BMPTotalSize As Integer
            ' Here the base depends on CG, not PK. CG 999 gives 22093 + 262208*999, while CG 1000
            ' gives 22105 + 262208000 = 262230105.
            If CG < 1000 Then
                BMPTotalSize = 22093
            Else
                BMPTotalSize = 22105
            End If

            '不同model的不同色調的位置區別，需要自訂
            GPL = BMPTotalSize + 262208 * CG
            FileOpen(1, GNowL, OpenMode.Binary)
            FileGet(1, CGBytes, GPL)

            '讀取所需要的圖片
            Dim lbmp1 As New System.IO.MemoryStream(My.Resources.NB12BMPL)
            Dim lbmp2 As New System.IO.MemoryStream(CGBytes)
            Dim lbmp3 As New System.IO.MemoryStream
            lbmp1.WriteTo(lbmp3)
            lbmp2.WriteTo(lbmp3)
            Form1.PictureBox1.Image = System.Drawing.Bitmap.FromStream(lbmp3)
            FileClose()
        Else
            MsgBox("頭像檔讀取失敗", MsgBoxStyle.Exclamation)
        End If
    End Sub

    '***************************************************************************************

    Sub Get_NormalBMPM(ByVal CG As Integer) 'M頭像
        GNowM = 讀取設定("Path") & "\Grp\KAO_M.n13"
        If File.Exists(GNowM) = True Then
            ' The M block is 64 KiB. Its stride of 65600 is 65536 + 64, the same 64-byte gap as
            ' the L records.
            Dim CGFileSize As Integer = 64 * 1024 '定義CG檔案大小
            Dim CGBytes(CGFileSize - 1) As Byte   '定義記憶體暫存檔
            Dim BMPTotalSize As Integer
            '不同model的不同色調的位置區別，需要自訂
            If 讀取設定("PK") = "0" Then
                BMPTotalSize = 31927
            Else
                BMPTotalSize = 32089
            End If
            ' For example, PK "1" and CG 3 give 32089 + 65600*3 = 228889.
            GPM = BMPTotalSize + 65600 * CG
            FileOpen(1, GNowM, OpenMode.Binary)
            FileGet(1, CGBytes, GPM)

            '讀取所需要的圖片
            Dim lbmp1 As New System.IO.MemoryStream(My.Resources.NB12BMPM)
            Dim lbmp2 As New System.IO.MemoryStream(CGBytes)
            Dim lbmp3 As New System.IO.MemoryStream
            lbmp1.WriteTo(lbmp3)
            lbmp2.WriteTo(lbmp3)
            Form1.PictureBox2.Image = System.Drawing.Bitmap.FromStream(lbmp3)
            FileClose()
        Else
            MsgBox("頭像檔讀取失敗", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Sub Get_ExBMPM(ByVal CG As Integer) 'M頭像
        GNowM = 讀取設定("MyDocPath") & "\Koei\Nobunaga13 Tc\GRP\EDIT_KAO_M.n13"
        If File.Exists(GNowM) = True Then
            File.SetAttributes(GNowM, FileAttributes.Archive)
            Dim CGFileSize As Integer = 64 * 1024 '定義CG檔案大小
            Dim CGBytes(CGFileSize - 1) As Byte   '定義記憶體暫存檔
            Dim BMPTotalSize As Integer

            '不同model的不同色調的位置區別，需要自訂
            If CG < 1000 Then
                BMPTotalSize = 22093
            Else
                BMPTotalSize = 22105
            End If
            GPM = BMPTotalSize + 65600 * CG
            FileOpen(1, GNowM, OpenMode.Binary)
            FileGet(1, CGBytes, GPM)

            '讀取所需要的圖片
            Dim lbmp1 As New System.IO.MemoryStream(My.Resources.NB12BMPM)
            Dim lbmp2 As New System.IO.MemoryStream(CGBytes)
            Dim lbmp3 As New System.IO.MemoryStream
            lbmp1.WriteTo(lbmp3)
            lbmp2.WriteTo(lbmp3)
            Form1.PictureBox2.Image = System.Drawing.Bitmap.FromStream(lbmp3)
            FileClose()
        Else
            MsgBox("頭像檔讀取失敗", MsgBoxStyle.Exclamation)
        End If
    End Sub

    '**********************************************************************************************

    Sub Get_NormalBMPS(ByVal CG As Integer) 'S頭像
        GNowS = 讀取設定("Path") & "\Grp\KAO_S.n13"
        If File.Exists(GNowS) = True Then
            ' The S block is 16 KiB, and its stride of 16448 is 16384 + 64.
            Dim CGFileSize As Integer = 16 * 1024 '定義CG檔案大小
            Dim CGBytes(CGFileSize - 1) As Byte   '定義記憶體暫存檔
            Dim BMPTotalSize As Integer
            '不同model的不同色調的位置區別，需要自訂
            If 讀取設定("PK") = "0" Then
                BMPTotalSize = 31927
            Else
                BMPTotalSize = 32089
            End If
            ' For example, PK "0" and CG 10 give 31927 + 164480 = 196407.
            GPS = BMPTotalSize + 16448 * CG

            FileOpen(1, GNowS, OpenMode.Binary)
            FileGet(1, CGBytes, GPS)

            '讀取所需要的圖片
            Dim lbmp1 As New System.IO.MemoryStream(My.Resources.NB12BMPS)
            Dim lbmp2 As New System.IO.MemoryStream(CGBytes)
            Dim lbmp3 As New System.IO.MemoryStream
            lbmp1.WriteTo(lbmp3)
            lbmp2.WriteTo(lbmp3)
            Form1.PictureBox3.Image = System.Drawing.Bitmap.FromStream(lbmp3)
            FileClose()
        Else
            MsgBox("頭像檔讀取失敗", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Sub Get_ExBMPS(ByVal CG As Integer) 'S頭像
        GNowS = 讀取設定("MyDocPath") & "\Koei\Nobunaga13 Tc\GRP\EDIT_KAO_S.n13"
        If File.Exists(GNowS) = True Then
            File.SetAttributes(GNowS, FileAttributes.Archive)
            Dim CGFileSize As Integer = 16 * 1024 '定義CG檔案大小
            Dim CGBytes(CGFileSize - 1) As Byte   '定義記憶體暫存檔
            Dim BMPTotalSize As Integer
            '不同model的不同色調的位置區別，需要自訂
            If CG < 1000 Then
                BMPTotalSize = 22093
            Else
                BMPTotalSize = 22105
            End If
            ' For example, CG 1200 gives 22105 + 16448*1200 = 19759705.
            GPS = BMPTotalSize + 16448 * CG
            FileOpen(1, GNowS, OpenMode.Binary)
            FileGet(1, CGBytes, GPS)

            '讀取所需要的圖片
            Dim lbmp1 As New System.IO.MemoryStream(My.Resources.NB12BMPS)
            Dim lbmp2 As New System.IO.MemoryStream(CGBytes)
            Dim lbmp3 As New System.IO.MemoryStream
            lbmp1.WriteTo(lbmp3)
            lbmp2.WriteTo(lbmp3)
            Form1.PictureBox3.Image = System.Drawing.Bitmap.FromStream(lbmp3)
            FileClose()
        Else
            MsgBox("頭像檔讀取失敗", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Returns the path stored by the last Get_ call of the given size. Any letter other than L, M
    ''' or S leaves GNow as it was and returns that earlier value.
    ''' </summary>
    Function GRPF(ByVal LMS As String) As String
        Select Case LMS
            Case "L"
                GNow = GNowL
            Case "M"
                GNow = GNowM
            Case "S"
                GNow = GNowS
        End Select
        GRPF = GNow
    End Function

    Dim GP, GNow As String
    ''' <summary>
    ''' Returns the offset as text, stored the same way and with the same fallback to the previous
    ''' GP for an unknown letter.
    ''' </summary>
    Function GRPP(ByVal LMS As String) As String
        Select Case LMS
            Case "L"
                GP = GPL
            Case "M"
                GP = GPM
            Case "S"
                GP = GPS
        End Select
        GRPP = GP
    End Function

End Class
