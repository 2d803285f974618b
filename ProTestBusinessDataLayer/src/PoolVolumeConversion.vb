Option Explicit On 

Public Class PoolVolumeConversion

	''' <summary>
	''' Non-metric volumes are taken as gallons and returned in litres. Example: 1000 Imperial
	''' gallons returns 4550. A measure type with no Case returns 0.
	''' </summary>
	Public Shared Function ConvertedVolumeToMetric(ByVal sngVolume As Single, ByVal iUnitMeasureType As UnitMeasureType) As Single
		Select Case iUnitMeasureType
			Case UnitMeasureType.Metric
				Return sngVolume
			Case UnitMeasureType.Imperial
				'need to multiply by 4.546 to convert from gallons to litres
				Return CSng(sngVolume * 4.55)
			Case UnitMeasureType.USImperial
				'need to multiply by 3.79 to convert from gallons to litres
				Return CSng(sngVolume * 3.79)
		End Select

	End Function

End Class
