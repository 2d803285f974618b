''' <summary>
''' Conversion short class for ChemicalUnit
''' </summary>
Public Class ChemicalUnitConversion

    ''' <summary>
    ''' TypeToAbbrevString returns these abbreviations and AbbrevStringToType matches them. Both
    ''' Select blocks must cover the same set for a round trip to give back the original unit.
    ''' </summary>
    Private Const GramsNameAbbrev As String = "g"
    Private Const KilogramsNameAbbrev As String = "kg"
    Private Const MillilitresNameAbbrev As String = "mL"
    Private Const LitresNameAbbrev As String = "L"
    ''' <summary>
    ''' Tablets and bags have no shorter form, so these abbreviations equal the full names below. As
    ''' a result, both StringToType and AbbrevStringToType accept "tablet(s)" and "bag(s)".
    ''' </summary>
    Private Const TabletsNameAbbrev As String = "tablet(s)"
    Private Const BagsNameAbbrev As String = "bag(s)"

    ''' <summary>
    ''' Ounces have one abbreviation for both Imperial and US Imperial, while pounds, pints and
    ''' gallons each have a separate US form.
    ''' </summary>
    Private Const OuncesNameAbbrev As String = "oz"
    Private Const PoundsNameAbbrev As String = "lb"
    Private Const USPoundsNameAbbrev As String = "US lb"
    Private Const PintsNameAbbrev As String = "pint"
    Private Const USPintsNameAbbrev As String = "US pint"
    Private Const GallonsNameAbbrev As String = "gal"
    Private Const USGallonsNameAbbrev As String = "US gal"

    ''' <summary>
    ''' These plural full names fill the lists from GetListFullNames and are returned by
    ''' TypeToFullString. StringToType parses this set.
    ''' </summary>
    Private Const GramsName As String = "gram(s)"
    Private Const KilogramsName As String = "kilogram(s)"
    Private Const MillilitresName As String = "millilitre(s)"
    Private Const LitresName As String = "litre(s)"
    Private Const TabletsName As String = "tablet(s)"
    Private Const BagsName As String = "bag(s)"

    ''' <summary>
    ''' OuncesName has no US counterpart, so both imperial lists show the same ounce entry, and that
    ''' entry always maps back to ChemicalUnit.Ounces.
    ''' </summary>
    Private Const OuncesName As String = "ounce(s)"
    Private Const PoundsName As String = "pound(s)"
    Private Const USPoundsName As String = "US pound(s)"
    Private Const PintsName As String = "pint(s)"
    Private Const USPintsName As String = "US pint(s)"
    Private Const GallonsName As String = "gallon(s)"
    Private Const USGallonsName As String = "US gallon(s)"

    ''' <summary>
    ''' Only TypeToFullStringSingle returns these singular names, and no method parses them. For
    ''' example, "Gram" passed to StringToType matches nothing and yields the ChemicalUnit value
    ''' zero.
    ''' </summary>
    Private Const GramsSingleName As String = "Gram"
    Private Const KilogramsSingleName As String = "Kilogram"
    Private Const MillilitresSingleName As String = "Millilitre"
    Private Const LitresSingleName As String = "Litre"
    Private Const TabletsSingleName As String = "Tablet"
    Private Const BagsSingleName As String = "Bag"
    ''' <summary>
    ''' The imperial singular names start in lower case while the metric ones above are capitalised.
    ''' Callers receive the casing exactly as stored here.
    ''' </summary>
    Private Const OuncesSingleName As String = "ounce"
    Private Const PoundsSingleName As String = "pound"
    Private Const USPoundsSingleName As String = "US pound"
    Private Const PintsSingleName As String = "pint"
    Private Const USPintsSingleName As String = "US pint"
    Private Const GallonsSingleName As String = "gallon"
    Private Const USGallonsSingleName As String = "US gallon"

    ''' <summary>
    ''' Creates a string ChemicalUnits (full format) Arraylist for a Combobox
    ''' </summary>
    ''' <param name="iUnitMeasureType">unit to convert to</param>
    ''' <returns>string values</returns>
    Public Shared Function GetListFullNames(ByVal iUnitMeasureType As UnitMeasureType) As ArrayList

        ' A new list is built on each call. An iUnitMeasureType that matches none of the cases
        ' below leaves the list empty rather than raising an error.
        Dim oUnitStrings As ArrayList = New ArrayList

        With oUnitStrings

            ' Each named measure system yields six entries, with tablets and bags appended last.
            ' Positions 0 to 3 therefore hold weight and volume units, and positions 4 and 5 hold
            ' the count units.
            Select Case iUnitMeasureType
                Case UnitMeasureType.Metric
                    .Add(GramsName)
                    .Add(KilogramsName)
                    .Add(MillilitresName)
                    .Add(LitresName)
                    .Add(TabletsName)
                    .Add(BagsName)

                ' Imperial offers only ounces, pounds, pints and gallons for weight and volume.
                ' The metric names are not listed here, although StringToType still accepts them.
                Case UnitMeasureType.Imperial
                    .Add(OuncesName)
                    .Add(PoundsName)
                    .Add(PintsName)
                    .Add(GallonsName)
                    .Add(TabletsName)
                    .Add(BagsName)

                ' US Imperial differs from Imperial only in the pound, pint and gallon entries,
                ' which use the US-prefixed names. The ounce entry is shared by both.
                Case UnitMeasureType.USImperial
                    .Add(OuncesName)
                    .Add(USPoundsName)
                    .Add(USPintsName)
                    .Add(USGallonsName)
                    .Add(TabletsName)
                    .Add(BagsName)
            End Select

        End With

        Return oUnitStrings

    End Function

    ''' <summary>
    ''' Converts a ChemicalUnit to a String (full name format, singular)
    ''' </summary>
    ''' <param name="iChemicalUnit">unit to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToFullStringSingle(ByVal iChemicalUnit As ChemicalUnit) As String

        ' This uses the same member-to-name mapping as TypeToFullString but draws on the singular
        ' constants. For example, ChemicalUnit.Litres gives "Litre" here and "litre(s)" there.
        Select Case iChemicalUnit
            Case ChemicalUnit.Grams
                Return GramsSingleName
            Case ChemicalUnit.Kilograms
                Return KilogramsSingleName
            Case ChemicalUnit.Millilitres
                Return MillilitresSingleName
            Case ChemicalUnit.Litres
                Return LitresSingleName
            Case ChemicalUnit.Tablets
                Return TabletsSingleName
            Case ChemicalUnit.Bags
                Return BagsSingleName
            Case ChemicalUnit.Ounces
                Return OuncesSingleName
            Case ChemicalUnit.Pounds
                Return PoundsSingleName
            Case ChemicalUnit.USPounds
                Return USPoundsSingleName
            Case ChemicalUnit.Pints
                Return PintsSingleName
            Case ChemicalUnit.USPints
                Return USPintsSingleName
            Case ChemicalUnit.Gallons
                Return GallonsSingleName
            Case ChemicalUnit.USGallons
                Return USGallonsSingleName
            ' Values outside the thirteen handled members give an empty string.
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a ChemicalUnit to a String (full name format)
    ''' </summary>
    ''' <param name="iChemicalUnit">unit to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToFullString(ByVal iChemicalUnit As ChemicalUnit) As String
        ' StringToType expects this method's output. Calling TypeToFullString and then
        ' StringToType returns the starting unit for each of the thirteen handled members, because
        ' all thirteen full names are distinct.
        Select Case iChemicalUnit
            Case ChemicalUnit.Grams
                Return GramsName
            Case ChemicalUnit.Kilograms
                Return KilogramsName
            Case ChemicalUnit.Millilitres
                Return MillilitresName
            Case ChemicalUnit.Litres
                Return LitresName
            Case ChemicalUnit.Tablets
                Return TabletsName
            Case ChemicalUnit.Bags
                Return BagsName
            Case ChemicalUnit.Ounces
                Return OuncesName
            Case ChemicalUnit.Pounds
                Return PoundsName
            Case ChemicalUnit.USPounds
                Return USPoundsName
            Case ChemicalUnit.Pints
                Return PintsName
            Case ChemicalUnit.USPints
                Return USPintsName
            Case ChemicalUnit.Gallons
                Return GallonsName
            Case ChemicalUnit.USGallons
                Return USGallonsName
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Converts a ChemicalUnit to a String (abbreviated name format)
    ''' </summary>
    ''' <param name="iChemicalUnit">unit to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToAbbrevString(ByVal iChemicalUnit As ChemicalUnit) As String

        ' AbbrevStringToType maps each of these back. For example, ChemicalUnit.USGallons gives
        ' "US gal", and "US gal" parses back to USGallons.
        Select Case iChemicalUnit
            Case ChemicalUnit.Grams
                Return GramsNameAbbrev
            Case ChemicalUnit.Kilograms
                Return KilogramsNameAbbrev
            Case ChemicalUnit.Millilitres
                Return MillilitresNameAbbrev
            Case ChemicalUnit.Litres
                Return LitresNameAbbrev
            Case ChemicalUnit.Tablets
                Return TabletsNameAbbrev
            Case ChemicalUnit.Bags
                Return BagsNameAbbrev
            Case ChemicalUnit.Ounces
                Return OuncesNameAbbrev
            Case ChemicalUnit.Pounds
                Return PoundsNameAbbrev
            Case ChemicalUnit.USPounds
                Return USPoundsNameAbbrev
            Case ChemicalUnit.Pints
                Return PintsNameAbbrev
            Case ChemicalUnit.USPints
                Return USPintsNameAbbrev
            Case ChemicalUnit.Gallons
                Return GallonsNameAbbrev
            Case ChemicalUnit.USGallons
                Return USGallonsNameAbbrev
            ' An unhandled value returns an empty string, which AbbrevStringToType does not
            ' recognise.
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a String (full name format) to a ChemicalUnit
    ''' </summary>
    ''' <param name="sChemicalUnit">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function StringToType(ByVal sChemicalUnit As String) As ChemicalUnit

        ' Only the full plural names parse here, plus "tablet(s)" and "bag(s)", which are
        ' identical in both forms. An abbreviation such as "kg" or a singular name leaves the
        ' Select without a Return and gives the ChemicalUnit value zero.
        Select Case sChemicalUnit
            Case GramsName
                Return ChemicalUnit.Grams
            Case KilogramsName
                Return ChemicalUnit.Kilograms
            Case MillilitresName
                Return ChemicalUnit.Millilitres
            Case LitresName
                Return ChemicalUnit.Litres
            Case TabletsName
                Return ChemicalUnit.Tablets
            Case BagsName
                Return ChemicalUnit.Bags
            Case OuncesName
                Return ChemicalUnit.Ounces
            Case PoundsName
                Return ChemicalUnit.Pounds
            Case USPoundsName
                Return ChemicalUnit.USPounds
            Case PintsName
                Return ChemicalUnit.Pints
            Case USPintsName
                Return ChemicalUnit.USPints
            Case GallonsName
                Return ChemicalUnit.Gallons
            Case USGallonsName
                Return ChemicalUnit.USGallons
        End Select

    End Function

    ''' <summary>
    ''' Converts a String (abbreviated name format) to a ChemicalUnit
    ''' </summary>
    ''' <param name="sChemicalUnit">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function AbbrevStringToType(ByVal sChemicalUnit As String) As ChemicalUnit

        ' This mirrors TypeToAbbrevString case by case. Text that matches none of the thirteen
        ' abbreviations exits the Select without a Return, giving the ChemicalUnit value zero.
        Select Case sChemicalUnit
            Case GramsNameAbbrev
                Return ChemicalUnit.Grams
            Case KilogramsNameAbbrev
                Return ChemicalUnit.Kilograms
            Case MillilitresNameAbbrev
                Return ChemicalUnit.Millilitres
            Case LitresNameAbbrev
                Return ChemicalUnit.Litres
            Case TabletsNameAbbrev
                Return ChemicalUnit.Tablets
            Case BagsNameAbbrev
                Return ChemicalUnit.Bags
            Case OuncesNameAbbrev
                Return ChemicalUnit.Ounces
            Case PoundsNameAbbrev
                Return ChemicalUnit.Pounds
            Case USPoundsNameAbbrev
                Return ChemicalUnit.USPounds
            Case PintsNameAbbrev
                Return ChemicalUnit.Pints
            Case USPintsNameAbbrev
                Return ChemicalUnit.USPints
            Case GallonsNameAbbrev
                Return ChemicalUnit.Gallons
            Case USGallonsNameAbbrev
                ' Matching is on the whole string, so "US gal" reaches this case and never the
                ' plain "gal" case above.
                Return ChemicalUnit.USGallons
        End Select

    End Function

End Class
