Imports System.IO
Public Class BackupService

    Private Const MaxBackups As Integer = 5

    Public Function CreateBackup(databaseFile As String, backupFolder As String) As String

        ' נבדוק שהקובץ הראשי שבו משתמשת המערכת אכן זמין לגיבוי.
        If Not File.Exists(databaseFile) Then _
            Throw New FileNotFoundException("קובץ בסיס הנתונים לא נמצא.", databaseFile)

        ' אם התיקיה לגיבויים עוד לא קיימת, ניצור אותה אוטומטית לפני שמבצעים את ההעתקה.
        Directory.CreateDirectory(backupFolder)

        ' לפני יצירת גיבוי חדש נשמור שסה"כ הגיבויים לא יעלה על 5.
        DeleteOldestBackupIfNeeded(backupFolder)

        ' שם הגיבוי נבנה לפי תבנית קבועה שמכילה את התאריך והשעה המדויקים.
        Dim backupFileName As String =
            "Alretix_" &
            DateTime.Now.ToString("dd_MM_yyyy H_mm_ss") &
            ".mdb"

        Dim backupPath As String = Path.Combine(backupFolder, backupFileName)

        ' כאן מתבצעת הפעולה הפשוטה של גיבוי: העתקת קובץ המערכת המקורי.
        File.Copy(databaseFile, backupPath, False)

        Return backupPath

    End Function

    Private Sub DeleteOldestBackupIfNeeded(backupFolder As String)

        If Not Directory.Exists(backupFolder) Then Exit Sub

        Dim backupFiles As String() = Directory.GetFiles(backupFolder, "*.mdb")

        ' כל עוד מספר הגיבויים הקיים גדול או שווה ל-5, ימחקו קבצים ישנים עד להשארת מקום לגיבוי חדש.
        While backupFiles.Length >= MaxBackups

            Dim oldestFile As String = backupFiles(0)
            Dim oldestTime As DateTime = File.GetLastWriteTime(oldestFile)

            ' כאן אין חיפוש ממוקד לפי שם הקובץ, כי הקריטריון הוא זמן השינוי האחרון של הקובץ.
            For Each backupFile In backupFiles

                Dim fileTime As DateTime = File.GetLastWriteTime(backupFile)

                If fileTime < oldestTime Then
                    oldestTime = fileTime
                    oldestFile = backupFile
                End If

            Next

            ' מחיקת הקובץ הישן ביותר לפי זמן השינוי האחרון שנקבע עבורו במערכת הקבצים.
            File.Delete(oldestFile)

            backupFiles = Directory.GetFiles(backupFolder, "*.mdb")

        End While

    End Sub

End Class
