''' <summary>
''' Bundles four tunable threshold values with defaults; PaperConfig keeps one instance as
''' CriticalValue.
''' </summary>
Public Class CriticalValueSet

    Public NoiseReductionMaxLength As Integer = 15
    Public AlgoChangeCountMinChangePercentage As Integer = 30
    Public TimesOfMean As Single = 1.3
    Public MinimunPercent As Integer = 1
End Class
