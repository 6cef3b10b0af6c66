Imports System.Threading

Public Class FrmCheckUpdate
    ''' <summary>
    ''' Cancelled when the window closes, so a check still waiting for the server is dropped
    ''' rather than writing to a closed form.
    ''' </summary>
    Private ReadOnly checkCancellation As New CancellationTokenSource()
    ''' <summary>
    ''' Set only when the server offers a newer version; the update button hands it to the updater.
    ''' </summary>
    Private availableVersion As String

    Private Async Sub FrmCheckUpdate_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        LblCurrentVersion.Text = ProductInformation.ProductVersion
        LblStatus.Text = "בודק אם קיימת גרסה חדשה..."

        Try
            Dim updateInfo = Await AppServices.SoftwareUpdates.GetInfoAsync(checkCancellation.Token)

            If updateInfo Is Nothing Then
                LblStatus.Text = "לא נמצא מידע על גרסאות בשרת העדכונים."
                Return
            End If

            LblNewVersion.Text = updateInfo.Version
            TxtMessages.Text = updateInfo.Messages

            ' Maintenance 1 is the same signal that keeps MDI's update notice hidden.
            If updateInfo.Maintenance = 1 Then
                LblStatus.Text = "שרת העדכונים נמצא בתחזוקה. נסה שוב מאוחר יותר."
                Return
            End If

            ' Versions compare as in MDI's silent check: field by field, so 1.10.0 is newer than
            ' 1.9.0, and a version that does not parse offers no update.
            Dim currentVersion As Version = Nothing
            Dim newVersion As Version = Nothing
            If Not Version.TryParse(ProductInformation.ProductVersion, currentVersion) OrElse
               Not Version.TryParse(updateInfo.Version, newVersion) Then
                LblStatus.Text = "לא ניתן להשוות את מספרי הגרסאות."
                Return
            End If

            If newVersion > currentVersion Then
                availableVersion = updateInfo.Version
                LblStatus.Text = "קיימת גרסה חדשה. לחץ על 'עדכן' כדי להתקין אותה."
                BtnUpdate.Enabled = True
            Else
                LblStatus.Text = "התוכנה מעודכנת. אין גרסה חדשה."
            End If
        Catch ex As OperationCanceledException
        Catch ex As UpdateServerUnavailableException
            LblStatus.Text = ex.Message
        Catch ex As Exception
            LblStatus.Text = "שגיאה בבדיקת העדכונים: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' AlretixUpdater replaces the program's files, so BrabeLor ends as soon as the updater has
    ''' started; the updater starts the new version when it is done. Each argument is quoted, so a
    ''' store name with spaces stays one argument.
    ''' </summary>
    Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles BtnUpdate.Click
        Dim updaterPath As String = IO.Path.Combine(AppConfiguration.ApplicationDirectory, "AlretixUpdater.exe")
        Dim arguments As String = String.Join(" ", {AppConfiguration.UpdateZipUrl, ProductInformation.ProductVersion, availableVersion, AppServices.LibraryOptions.StoreName}.
                                                    Select(Function(value) """" & Convert.ToString(value) & """"))

        Try
            Process.Start(New ProcessStartInfo(updaterPath, arguments) With {.WorkingDirectory = AppConfiguration.ApplicationDirectory})
        Catch ex As Exception
            MSG("שגיאה בהפעלת תוכנת העדכונים: " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return
        End Try

        UiHelpers.CloseAndExitApplication(Me)
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Close()
    End Sub

    Private Sub FrmCheckUpdate_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        checkCancellation.Cancel()
        checkCancellation.Dispose()
    End Sub
End Class
