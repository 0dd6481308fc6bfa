''' <summary>
''' Shows an about dialog: loading fills four labels from MainModule.AppInfo and loads a logo from a
''' file path, and closing disposes that logo so the next opening reloads it. OK returns
''' DialogResult.OK, and the help link opens help.pdf from MainModule.CurrentDir.
''' </summary>
Public Class Dlg_Ver_Help

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close makes a ShowDialog caller receive OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dlg_Ver_Help_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each field gets its Japanese caption only when it has a value, so an empty field leaves
        ' a blank label instead of a bare caption.
        If MainModule.AppInfo.CompanyName = "" Then
            lbl_Company.Text = ""
        Else
            lbl_Company.Text = "会社名 ： " & MainModule.AppInfo.CompanyName
        End If

        If MainModule.AppInfo.ProductName = "" Then
            lbl_ProductName.Text = ""
        Else
            lbl_ProductName.Text = "製品名 ： " & MainModule.AppInfo.ProductName
        End If

        If MainModule.AppInfo.VerInfo = "" Then
            lbl_VerInfo.Text = ""
        Else
            lbl_VerInfo.Text = "バージョン ： " & MainModule.AppInfo.VerInfo
        End If

        If MainModule.AppInfo.Copyright = "" Then
            lbl_CopyRight.Text = ""
        Else
            lbl_CopyRight.Text = "著作権 ： " & MainModule.AppInfo.Copyright
        End If

        ' A missing or unreadable logo file only writes its message to the trace output, and the
        ' dialog still opens without an image.
        Try
            ' Image.FromFile keeps the logo file locked for as long as the image stays in use, that is
            ' until the dialog closes.
            LogoPictureBox.Image = System.Drawing.Image.FromFile(MainModule.AppInfo.HelpIconName)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
        End Try

    End Sub

    Private Sub Dlg_Ver_Help_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Load reads the logo again at the next opening, so its image and file are released here.
        If Not LogoPictureBox.Image Is Nothing Then LogoPictureBox.Image.Dispose()
        LogoPictureBox.Image = Nothing
    End Sub

    Private Sub llbl_help_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbl_help.LinkClicked
        ' Process.Start hands the path to the shell, which opens it with the default program for
        ' PDF files.
        Process.Start(MainModule.CurrentDir & "\help.pdf")
    End Sub
End Class
