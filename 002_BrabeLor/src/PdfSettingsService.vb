Imports System.Drawing

Public Class PdfSettingsService

    Private ReadOnly _settings As IniSettingsService

    Public Sub New(settings As IniSettingsService)

        If settings Is Nothing Then Throw New ArgumentNullException(NameOf(settings))

        _settings = settings

    End Sub


    ''' <summary>
    ''' When keys are missing, the result has a white highlight, no border and the given offset. Any
    ''' border value other than "True" or "False" (case ignored) means no border, and an unreadable
    ''' colour string makes FromHtml throw.
    ''' </summary>
    Public Function LoadBookSettings(
        defaultVerticalOffset As Decimal
        ) As PdfUserSettings

        Dim colorValue As String =
            _settings.Read(
                "Colors",
                "SelectedColor",
                "#FFFFFF"
            )

        Dim checkBoxValue As String =
            _settings.Read(
                "Settings",
                "CheckBox1_Checked",
                "False"
            )

        Dim parsedCheckBox As Boolean = False

        Boolean.TryParse(
           checkBoxValue,
           parsedCheckBox
           )

        Return New PdfUserSettings With {
                .DrawBorder = parsedCheckBox,
                .VerticalOffset = LoadVerticalOffset(defaultVerticalOffset),
                .HighlightColor = ColorTranslator.FromHtml(colorValue)
                }

    End Function


    ''' <summary>
    ''' The offset is written and parsed with the current culture, so it reads back as saved under
    ''' the same regional settings. An unparsable value falls back to defaultValue.
    ''' </summary>
    Public Function LoadVerticalOffset(
        defaultValue As Decimal
        ) As Decimal

        Dim numericValue As String =
            _settings.Read(
                "Settings",
                "NumericUpDown1_Value",
                defaultValue.ToString()
            )

        Dim parsed As Decimal = defaultValue

        If Not Decimal.TryParse(
            numericValue,
            parsed
            ) Then parsed = defaultValue

        Return parsed

    End Function

    ''' <summary>
    ''' Writes the same sections and keys that the load methods read. ToHtml produces a colour name
    ''' or #RRGGBB, and FromHtml accepts both.
    ''' </summary>
    Public Sub SaveBookSettings(settings As PdfUserSettings)

        If settings Is Nothing Then Throw New ArgumentNullException(NameOf(settings))

        _settings.Write(
            "Settings",
            "CheckBox1_Checked",
            settings.DrawBorder.ToString()
            )

        _settings.Write(
            "Settings",
            "NumericUpDown1_Value",
            settings.VerticalOffset.ToString()
            )

        _settings.Write(
            "Colors",
            "SelectedColor",
            ColorTranslator.ToHtml(settings.HighlightColor)
            )

    End Sub

End Class
