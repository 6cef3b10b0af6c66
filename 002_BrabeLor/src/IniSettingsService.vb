' Reads and writes key values in one INI file through the Windows GetPrivateProfileString and
' WritePrivateProfileString calls. The file path is fixed at construction and must not be blank.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class IniSettingsService
    Private ReadOnly _filePath As String

    <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Auto)>
    Private Shared Function GetPrivateProfileString(section As String, key As String, defaultValue As String,
                                                    result As StringBuilder, size As Integer, filePath As String) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", CharSet:=CharSet.Auto)>
    Private Shared Function WritePrivateProfileString(section As String, key As String, value As String, filePath As String) As Boolean
    End Function

    Public Sub New(filePath As String)
        If String.IsNullOrWhiteSpace(filePath) Then
            Throw New ArgumentException("לא הוגדר נתיב לקובץ ההגדרות.", NameOf(filePath))
        End If

        _filePath = filePath
    End Sub

    Public Function Read(section As String, key As String, Optional defaultValue As String = "") As String
        ' The 255-character buffer caps reads, so longer values come back truncated; a missing key
        ' or section yields defaultValue.
        Dim result As New StringBuilder(255)
        GetPrivateProfileString(section, key, defaultValue, result, result.Capacity, _filePath)
        Return result.ToString()
    End Function

    Public Function Write(section As String, key As String, value As String) As Boolean
        ' Returns the API's success flag instead of throwing when the write fails.
        Return WritePrivateProfileString(section, key, value, _filePath)
    End Function
End Class
