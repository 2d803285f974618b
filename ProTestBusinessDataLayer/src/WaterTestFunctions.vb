' Converts between the WaterTestType and Month enumerations and the display names shown to users.
' Each class also supplies its names in a fixed order through GetList. Conversion is by exact
' string match, and input that matches no case falls through to the function's default return
' value.
Option Strict On
Option Explicit On 
Imports System
Imports System.Data.SqlClient

Public Class WaterTestTypeConversion
	Public Const TestTypeName_Yellow As String = "Yellow"
	Public Const TestTypeName_Silver As String = "Silver"
	Public Const TestTypeName_Red As String = "Red"
	''' <summary>
	''' The stored name for BlackTest is "Liquid", not "Black", so StringToType must be given
	''' "Liquid".
	''' </summary>
	Public Const TestTypeName_Black As String = "Liquid"

	Public Const TestTypeDescription_Yellow As String = "AquaChek YELLOW Test Strips"
	Public Const TestTypeDescription_Silver As String = "AquaChek SILVER Test Strips"
	Public Const TestTypeDescription_Red As String = "AquaChek RED Test Strips"
	Public Const TestTypeDescription_Black As String = "Liquid Test Kit"


	''' <summary>
	''' A value with no matching Case falls out of the Select, and the function returns Nothing.
	''' </summary>
	Public Shared Function TypeToString(ByVal iType As WaterTestType) As String
		Select Case iType
			Case WaterTestType.YellowTest
				Return TestTypeName_Yellow
			Case WaterTestType.SilverTest
				Return TestTypeName_Silver
			Case WaterTestType.RedTest
				Return TestTypeName_Red
			Case WaterTestType.BlackTest
				Return TestTypeName_Black
		End Select
	End Function

	''' <summary>
	''' A name with no exact match returns the default value of WaterTestType, which is zero, rather
	''' than raising an error.
	''' </summary>
	Public Shared Function StringToType(ByVal sType As String) As WaterTestType
		Select Case sType
			Case TestTypeName_Yellow
				Return WaterTestType.YellowTest
			Case TestTypeName_Silver
				Return WaterTestType.SilverTest
			Case TestTypeName_Red
				Return WaterTestType.RedTest
			Case TestTypeName_Black
				Return WaterTestType.BlackTest
		End Select
	End Function

	''' <summary>
	''' Returns a new list each call, in the order Yellow, Silver, Red, Liquid. Every entry converts
	''' back through StringToType.
	''' </summary>
	Public Shared Function GetList() As ArrayList
		Dim oList As New ArrayList
		With oList
			.Add(TestTypeName_Yellow)
			.Add(TestTypeName_Silver)
			.Add(TestTypeName_Red)
			.Add(TestTypeName_Black)
		End With
		Return oList
	End Function

End Class

Public Class MonthConversion
	Private Const JanuaryName As String = "January"
	Private Const FebruaryName As String = "February" 
	Private Const MarchName As String = "March" 
	Private Const AprilName As String = "April" 
	Private Const MayName As String = "May" 
	Private Const JuneName As String = "June" 
	Private Const JulyName As String = "July" 
	Private Const AugustName As String = "August" 
	Private Const SeptemberName As String = "September" 
	Private Const OctoberName As String = "October" 
	Private Const NovemberName As String = "November" 
	Private Const DecemberName As String = "December" 

	''' <summary>
	''' A value outside the twelve Cases returns Nothing.
	''' </summary>
	Public Shared Function NumToString(ByVal iMonth As Month) As String
		Select Case iMonth
			Case Month.January
				Return JanuaryName
			Case Month.February
				Return FebruaryName
			Case Month.March
				Return MarchName
			Case Month.April
				Return AprilName
			Case Month.May
				Return MayName
			Case Month.June
				Return JuneName
			Case Month.July
				Return JulyName
			Case Month.August
				Return AugustName
			Case Month.September
				Return SeptemberName
			Case Month.October
				Return OctoberName
			Case Month.November
				Return NovemberName
			Case Month.December
				Return DecemberName
		End Select
	End Function

	''' <summary>
	''' Returns a new list of month names from January to December. These are the same strings that
	''' NumToString produces.
	''' </summary>
	Public Shared Function GetList() As ArrayList
		Dim oList As New ArrayList
		With oList
			.Add(JanuaryName)
			.Add(FebruaryName)
			.Add(MarchName)
			.Add(AprilName)
			.Add(MayName)
			.Add(JuneName)
			.Add(JulyName)
			.Add(AugustName)
			.Add(SeptemberName)
			.Add(OctoberName)
			.Add(NovemberName)
			.Add(DecemberName)
		End With
		Return oList
	End Function
End Class
