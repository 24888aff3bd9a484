' Maps a value linearly from ScaleLow..ScaleHigh onto Left..Left+Width; 50 on 0..100 with Left 1
' and Width 2 gives 2.
Option Strict On


<Serializable()> _
Public Class clsCalcLinear
	Implements ICalcFromScale
	Public Function CalcScale(ByVal Left As Double, ByVal Width As Double, ByVal UnitWidth As Double, ByVal ScaleHigh As Double, ByVal ScaleLow As Double, ByVal Value As Double) As Double Implements ICalcFromScale.CalcScale

		Dim X As Double
		CalcScale = CDbl(Width) * CDbl((Value - ScaleLow)) / CDbl((ScaleHigh - ScaleLow)) + Left
		X = CalcScale
		' Results left of Left are raised to Left, except for values below -900.
		If X < Left Then X = Left
		If Value < -900 Then X = Left - 0.1
		CalcScale = CDbl(X)
	End Function
End Class
