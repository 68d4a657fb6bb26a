' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library), which is not
' on these machines: only the members the project calls, handing on to Visual Basic's runtime.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ' A pixel is 15 twips at the 96 dots per inch that these forms are laid out for.
        Private Const TwipsPerPixel As Double = 1440 / 96

        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Return Strings.Format(Expression, Style)
        End Function

        Public Function GetItemString(ByVal LB As System.Windows.Forms.ComboBox, ByVal Index As Integer) As String
            Return LB.GetItemText(LB.Items(Index))
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixel
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixel
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixel
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixel
        End Function
    End Module

End Namespace
