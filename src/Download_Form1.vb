Imports System.Net
Imports System.IO

Public Class Download_Form1
    Dim indir As WebClient

    Private Sub Download_Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim kontrol As HttpWebRequest = HttpWebRequest.Create(My.Settings.Server & "loader.php")
            Dim kontrol2 As HttpWebResponse = kontrol.GetResponse()
            Dim sr As New StreamReader(kontrol2.GetResponseStream())
            Dim oku As String = sr.ReadToEnd()
            sr.Close()
            kontrol2.Close()
            Dim versiyon As String = Application.ProductVersion

            If oku.Contains(versiyon) Then
                indir = New WebClient
                Timer_Kontrol.Enabled = True
            Else
                Process.Start("https://link.example/update")
                Application.Exit()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Timer_Kontrol_Tick(sender As Object, e As EventArgs) Handles Timer_Kontrol.Tick
        Try
            If (File.Exists(Path.Combine("Resources", Loader_Form1.Text_Select.Text))) Then
                Timer_Kontrol.Enabled = False
                Process.Start("Resources\" & Loader_Form1.Text_Select.Text)
                Application.Exit()
            Else
                Progress_Status.Style = ProgressBarStyle.Blocks
                Progress_Status.MarqueeAnimationSpeed = 100
                Timer_Kontrol.Enabled = False
                Timer_Bekle.Enabled = True
                Timer_Download.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer_Download_Tick(sender As Object, e As EventArgs) Handles Timer_Download.Tick
        Timer_Download.Enabled = False
        AddHandler indir.DownloadProgressChanged, AddressOf ProgChanged
        AddHandler indir.DownloadFileCompleted, AddressOf DownloadCompleted
        indir.DownloadFileAsync(New Uri(My.Settings.Server & "Download/" & Loader_Form1.Text_Select.Text), "Resources\" & Loader_Form1.Text_Select.Text)
    End Sub

    Private Sub ProgChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        Progress_Status.Value = e.ProgressPercentage
        Label_Download.Text = String.Format("{0} MB / {1} MB", Decimal.Divide(Decimal.Divide(e.BytesReceived, 1024), 1024).ToString("0.00"), Decimal.Divide(Decimal.Divide(e.TotalBytesToReceive, 1024), 1024).ToString("0.00"))
    End Sub

    Private Sub DownloadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ' A failed download brings the download-problem prompt, as one that shows nothing does.
        If e.Error IsNot Nothing Then
            Label_Download.Text = "0,00 MB / 0,00 MB"
            Timer_Error.Enabled = True
        End If
    End Sub

    Private Sub Timer_Bekle_Tick(sender As Object, e As EventArgs) Handles Timer_Bekle.Tick
        If Progress_Status.Value = Progress_Status.Maximum AndAlso Not indir.IsBusy Then
            Timer_Bekle.Enabled = False
            System.Threading.Thread.Sleep(500)
            Process.Start("Resources\" & Loader_Form1.Text_Select.Text)
            Application.Exit()
        End If
    End Sub

    Private Sub Download_Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Application.Exit()
    End Sub

    Private Sub Timer_Error_Tick(sender As Object, e As EventArgs) Handles Timer_Error.Tick
        If Label_Download.Text = "0,00 MB / 0,00 MB" Then
            Timer_Error.Enabled = False
            If (Login_Form1.Text_Language.Text = "turkish") Then
                If (MessageBox.Show("Download sorunu var gibi, sorun çözülsün mü?", "", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles("Resources\", Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.exe"})
                        If My.Computer.FileSystem.FileExists(foundFile) Then
                            File.Delete(foundFile)
                        End If
                    Next
                    System.Threading.Thread.Sleep(500)
                    MsgBox("Program kapandıktan sonra lütfen tekrar çalıştırıp deneyin.", MsgBoxStyle.Information, "")
                    Application.Exit()
                End If
            Else
                If (MessageBox.Show("As the download issue is present, would you like to solve it?", "", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles("Resources\", Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.exe"})
                        If My.Computer.FileSystem.FileExists(foundFile) Then
                            File.Delete(foundFile)
                        End If
                    Next
                    System.Threading.Thread.Sleep(500)
                    MsgBox("After the program closes, please run it again and try.", MsgBoxStyle.Information, "")
                    Application.Exit()
                End If
            End If
        End If
    End Sub
End Class
