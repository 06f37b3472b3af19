Namespace My

    ' Mono saves a setting that still holds its default value as empty text, so the next start
    ' reads "" (the language falls back, the paths are lost). Marking every value as set first
    ' makes Save write the real values.
    Partial Friend NotInheritable Class MySettings
        Public Overrides Sub Save()
            For Each v As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                v.PropertyValue = v.PropertyValue
            Next
            MyBase.Save()
        End Sub
    End Class

End Namespace
