Option Explicit On 

''' <summary>
''' Converts chemical dose amounts and their units between metric, Imperial and US measures, and
''' maps unit measure types to and from their stored text.
''' </summary>
Public Class UnitMeasureTypeConversion

	'These consts represent the text strings held in the database - because they are also
	'displayed to the operator, their values may differ from the enumeration value names
	Private Const ImperialName As String = "Imperial"
	Private Const MetricName As String = "Metric"
	Private Const USImperialName As String = "US Imperial"

	''' <summary>
	''' Rewrites both the amount and its unit in place. Amounts already in the target system are
	''' left as they are, as are bags and tablets. Other amounts are first scaled to grams or
	''' millilitres, because DoseConversionFromSmallestMetricMeasure expects that as input and then
	''' picks the display unit.
	''' </summary>
	Public Shared Sub UnitConversion(ByRef sngAmt As Single, ByRef iUnits As ChemicalUnit, ByVal iUnitMeasureTypeToConvertTo As UnitMeasureType)
		Select Case (iUnits)
			Case ChemicalUnit.Bags, ChemicalUnit.Tablets
				' Bags and tablets are counts, so no measure system applies to them.
				Exit Sub
			Case ChemicalUnit.Grams
				'initially convert all metric amounts to grams
				Select Case (iUnitMeasureTypeToConvertTo)
					'keep the same units if a metric unit measure type
					Case UnitMeasureType.Metric
						Exit Sub
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial

						'peform the conversion
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Dry, iUnitMeasureTypeToConvertTo, False)
				End Select
			' Example: 2 kg becomes 2000 g, which is 70.5 oz. That is 16 oz or more, so it is
			' shown as 4.4 pounds.
			Case ChemicalUnit.Kilograms
				Select Case (iUnitMeasureTypeToConvertTo)
					'keep the same units if a metric unit measure type
					Case UnitMeasureType.Metric
						Exit Sub
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial

						'convert into grams
						sngAmt *= 1000

						'peform the conversion
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Dry, iUnitMeasureTypeToConvertTo, False)

				End Select
			Case ChemicalUnit.Litres
				Select Case (iUnitMeasureTypeToConvertTo)
					'keep the same units if a metric unit measure type
					Case UnitMeasureType.Metric
						Exit Sub
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial

						'convert into millilitres
						sngAmt *= 1000

						'peform the conversion
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Liquid, iUnitMeasureTypeToConvertTo, False)
				End Select
			Case ChemicalUnit.Millilitres
				Select Case (iUnitMeasureTypeToConvertTo)
					'keep the same units if a metric unit measure type
					Case UnitMeasureType.Metric
						Exit Sub
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial

						'peform the conversion
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Liquid, iUnitMeasureTypeToConvertTo, False)
				End Select
			Case ChemicalUnit.Ounces
				Select Case (iUnitMeasureTypeToConvertTo)
					' Example: 10 oz becomes 283.5 g, which stays in grams because it is under
					' 1000.
					Case UnitMeasureType.Metric
						'convert the ounce into grams
						sngAmt = sngAmt * 28.35

						'covert the amount into a metric amount
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Dry, iUnitMeasureTypeToConvertTo, False)
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial
						Exit Sub
				End Select
			Case ChemicalUnit.Pounds
				Select Case (iUnitMeasureTypeToConvertTo)
					Case UnitMeasureType.Metric
						'convert the pounds into grams
						sngAmt = sngAmt * 453.59

						'convert into metric
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Dry, iUnitMeasureTypeToConvertTo, False)

					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial
						Exit Sub
				End Select
			Case ChemicalUnit.USPounds
				Select Case (iUnitMeasureTypeToConvertTo)
					Case UnitMeasureType.Metric
						'convert the pounds into grams
						sngAmt = sngAmt * 453.51

						'convert into metric
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Dry, iUnitMeasureTypeToConvertTo, False)

					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial
						Exit Sub
				End Select
			Case ChemicalUnit.Pints
				Select Case (iUnitMeasureTypeToConvertTo)
					Case UnitMeasureType.Metric
						'convert the pints into millilitres
						sngAmt = sngAmt * 555.56

						'convert into metric
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Liquid, iUnitMeasureTypeToConvertTo, False)
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial
						Exit Sub
				End Select
			Case ChemicalUnit.USPints
				Select Case (iUnitMeasureTypeToConvertTo)
					Case UnitMeasureType.Metric
						'convert the pints into millilitres
						sngAmt = sngAmt * 476.2

						'convert into metric
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Liquid, iUnitMeasureTypeToConvertTo, False)
					Case UnitMeasureType.Imperial, UnitMeasureType.USImperial
						Exit Sub
				End Select
			Case ChemicalUnit.Gallons

				Select Case (iUnitMeasureTypeToConvertTo)
					'convert the gallons into millilitres
					Case UnitMeasureType.Metric, UnitMeasureType.USImperial
						sngAmt = sngAmt * 4545.45

						'convert into metric
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Liquid, iUnitMeasureTypeToConvertTo, False)
					Case UnitMeasureType.Imperial
						Exit Sub
				End Select
			Case ChemicalUnit.USGallons
				Select Case (iUnitMeasureTypeToConvertTo)
					Case UnitMeasureType.Metric, UnitMeasureType.Imperial
						'convert the gallons into millilitres
						sngAmt = sngAmt * 3846.15

						'convert into metric
						DoseConversionFromSmallestMetricMeasure(sngAmt, iUnits, ChemicalLiquidOrDry.Liquid, iUnitMeasureTypeToConvertTo, False)
					Case UnitMeasureType.USImperial
						Exit Sub
				End Select
		End Select
	End Sub

	''' <summary>
	''' sngDose must be in grams for dry chemicals or millilitres for liquids. Both the dose and
	''' iUnits are overwritten, and every branch rounds the result to one decimal place.
	''' bRoundForTmtDose has an effect only on the metric branch.
	''' </summary>
	Public Shared Sub DoseConversionFromSmallestMetricMeasure(ByRef sngDose As Single, ByRef iUnits As ChemicalUnit, ByVal iType As ChemicalLiquidOrDry, ByVal iUnitMeasureType As UnitMeasureType, ByVal bRoundForTmtDose As Boolean)
		'Convert Low TMT dose into Imperial or metric if preferred
		'Doses stored in metric - i.e. grams or ml (stored internally with 3 decimal places (i.e. 11.401))

		Select Case iUnitMeasureType
			'Convert into Imperial Measurement
			Case UnitMeasureType.Imperial
				'Convert into ounces if a dry measure or pints if a liquid measure
				If iType = ChemicalLiquidOrDry.Dry Then
					' Example: 500 g is 17.6 oz, which reaches the 16 oz threshold and is shown as
					' 1.1 pounds. The threshold is tested before rounding.
					sngDose = CSng(sngDose * 0.03527396194958)
					'convert up to pounds if ounces are more than 16
					If sngDose >= 16 Then
						'need to convert this into pounds for the tank - as in a 20kg bag it is OK - 
						iUnits = ChemicalUnit.Pounds
						sngDose = sngDose / 16
					Else
						iUnits = ChemicalUnit.Ounces
					End If

					sngDose = CSng(Math.Round(sngDose, 1)) 'to 1 decimal place
				Else
					sngDose = CSng(sngDose * 0.0017597544509)
					'convert up to gallons if pints are more than 8
					If sngDose >= 8 Then
						iUnits = ChemicalUnit.Gallons
						sngDose = sngDose / 8
					Else
						iUnits = ChemicalUnit.Pints
					End If

					sngDose = CSng(Math.Round(sngDose, 1)) 'to 1 decimal place
				End If

			'Convert into US Imperial Measurement
			Case UnitMeasureType.USImperial
				'Convert into ounces if a dry measure or pints if a liquid measure
				If iType = ChemicalLiquidOrDry.Dry Then
					' Dry US doses use the same ounce factor as Imperial ones and are labelled
					' Ounces or Pounds.
					sngDose = CSng(sngDose * 0.0352739619495804)
					'convert up to pounds if ounces are more than 16
					If sngDose >= 16 Then
						'need to convert this into pounds for the tank - as in a 20kg bag it is OK - 
						iUnits = ChemicalUnit.Pounds
						sngDose = sngDose / 16
					Else
						iUnits = ChemicalUnit.Ounces
					End If

					sngDose = CSng(Math.Round(sngDose, 1)) 'to 1 decimal place
				Else
					' Example: 5000 ml is 10.6 US pints, which is shown as 1.3 US gallons.
					sngDose = CSng(sngDose * 0.00211337641886519)
					'convert up to gallons if pints are more than 8
					If sngDose >= 8 Then
						iUnits = ChemicalUnit.USGallons
						sngDose = sngDose / 8
					Else
						iUnits = ChemicalUnit.USPints
					End If

					sngDose = CSng(Math.Round(sngDose, 1)) 'to 1 decimal place
				End If
			'Keep metric measurement
			Case Else
				'round the dose down - to the nearest 10
				If bRoundForTmtDose Then
					' CLng rounds to the nearest whole number, and integer division then cuts down
					' to tens, so 1234.6 becomes 1230. This happens before the 1000 test, so 1004
					' becomes 1000 and is shown as 1.0. CLng raises OverflowException for values
					' outside the Long range.
					sngDose = (CLng(sngDose) \ 10) * 10
				End If

				'if the dose is more than 1000 just convert it to kgs or l as is more useful on the tank
				If sngDose >= 1000 Then
					'convert to kg or l
					sngDose = CSng(sngDose * 0.001)

					' Rounding after scaling keeps one decimal place of the kilogram or litre
					' value. Example: 1234 g is shown as 1.2 kg.
					sngDose = CSng(Math.Round(sngDose, 1)) 'to 1 decimal place
					If iType = ChemicalLiquidOrDry.Dry Then
						iUnits = ChemicalUnit.Kilograms
					Else
						iUnits = ChemicalUnit.Litres
					End If
				Else
					sngDose = CSng(Math.Round(sngDose, 1)) 'to 1 decimal place
					If iType = ChemicalLiquidOrDry.Dry Then
						iUnits = ChemicalUnit.Grams
					Else
						iUnits = ChemicalUnit.Millilitres
					End If
				End If
		End Select

	End Sub

	''' <summary>
	''' These names are the stored text, in the order offered for selection.
	''' </summary>
	Public Shared Function GetList() As ArrayList
		'Add unit measure names to array list as required
		Dim clistEquipmentNames As New ArrayList
		With clistEquipmentNames
			.Add(ImperialName)
			.Add(MetricName)
			.Add(USImperialName)
		End With
		Return clistEquipmentNames
	End Function

	''' <summary>
	''' A value with no Case returns an empty string.
	''' </summary>
	Public Shared Function TypeToString(ByVal iUnitMeasureType As UnitMeasureType) As String

		Select Case iUnitMeasureType
			Case UnitMeasureType.Imperial
				Return ImperialName
			Case UnitMeasureType.Metric
				Return MetricName
			Case UnitMeasureType.USImperial
				Return USImperialName
			Case Else
				Return ""
		End Select
	End Function

	''' <summary>
	''' Unknown text falls out of the Select and returns the zero value of UnitMeasureType.
	''' </summary>
	Public Shared Function StringToType(ByVal sUnitMeasureType As String) As UnitMeasureType
		Select Case sUnitMeasureType
			Case ImperialName
				Return UnitMeasureType.Imperial
			Case MetricName
				Return UnitMeasureType.Metric
			Case USImperialName
				Return UnitMeasureType.USImperial
		End Select
	End Function

End Class
