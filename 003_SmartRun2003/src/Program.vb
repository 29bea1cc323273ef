''' <summary>
''' Shows the command-line text in a notice, or the about window when no text is given.
''' </summary>
Module Program
    '命令行带文本时显示任务提示，直到提示关闭；不带时显示关于窗口。
    Sub Main()
        If Command() = "" Then
            Application.Run(New AboutFrm)
        Else
            Dim notice As New FrmMessage
            notice.TextShow.Text = Command()
            Application.Run(notice)
        End If
    End Sub
End Module
