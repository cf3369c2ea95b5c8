''' <summary>
''' Loads the portrait numbered in No through one shared GRP in all three sizes, from the original
''' archives (Button1) or the edited ones (Button2), then lists each size's file and byte position.
''' Button3 hides this form and opens Form3.
''' </summary>
Public Class Form1

    Dim GRP1 As New GRP '頭像檔讀取

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val turns text with no leading number into 0.
        GRP1.Get_NormalBMPL(Val(No.Text))
        GRP1.Get_NormalBMPM(Val(No.Text))
        GRP1.Get_NormalBMPS(Val(No.Text))
        顯示位置()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GRP1.Get_ExBMPL(Val(No.Text))
        GRP1.Get_ExBMPM(Val(No.Text))
        GRP1.Get_ExBMPS(Val(No.Text))
        顯示位置()
    End Sub

    '顯示L、M、S頭像所在的檔案與位置
    Private Sub 顯示位置()
        ' GRPF and GRPP are keyed by size letter, so this must run after all three loads to show
        ' their results.
        Label1.Text = "L：" & GRP1.GRPF("L") & "（" & GRP1.GRPP("L") & "）" & vbLf & _
                      "M：" & GRP1.GRPF("M") & "（" & GRP1.GRPP("M") & "）" & vbLf & _
                      "S：" & GRP1.GRPF("S") & "（" & GRP1.GRPP("S") & "）"
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Visible = False
        Form3.Show() '呼叫Form3並顯示該物件
    End Sub

End Class
