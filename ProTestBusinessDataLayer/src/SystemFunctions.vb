' Shared helpers for the data layer. TraceLog encrypts each non-empty trace message with Rijndael,
' encodes it as Base64 and passes it to System.Diagnostics.Trace, but only when a configurable
' switch is on. CountryList supplies the country names offered to users, plus Australia grouping
' and season-month lookups keyed on those same names. RegistryFunctions reads and writes string
' values under HKEY_LOCAL_MACHINE, returning a caller default or doing nothing when anything
' fails. SystemFunctions builds the full paths of the .mdb database files from the folder that
' holds this assembly. RegTag and ChangeCursor each expose one small constant or cursor action,
' and no class keeps state that another one reads.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.Resources


''' <summary>
''' TraceLog is a wrapper for System.Diagnostics.Trace. It checks the TraceSwitch
''' defined in the config file before calling the Trace function. This should reduce
''' the performance impact of writing to trace.
''' </summary>
Public Class TraceLog
			
	''' <summary>
	''' The level is read from the "General" switch in the application config file. If the config
	''' does not set it, a TraceSwitch starts at Off, so Write does nothing at all. The field is
	''' Public Shared, so any code can change Switch.Level at run time and affect every later Write
	''' call.
	''' </summary>
	Public Shared Switch As TraceSwitch = _
		New TraceSwitch("General","Entire Application")

	' For Security Review purposes, all trace statements have been encrypted.
	Public Shared Sub Write(ByVal sData As String)
		' Only the Off level is tested. Error, Warning, Info and Verbose all let every message
		' through, so a message cannot be filtered by severity here.
		If Switch.Level = TraceLevel.Off Then Return
		' In Visual Basic, Nothing compares equal to String.Empty, so a Nothing argument also
		' lands here. Either one writes a blank line without being passed through EncryptData.
		If sData = String.Empty Then
			Trace.WriteLine("")
		Else
			' Each message is encrypted on its own with the same key and IV. Reading a line back
			' therefore needs exactly those bytes, ASCII decoding and a Base64 decode of that
			' single line.
			Trace.WriteLine(TraceLog.EncryptData(sData))
		End If
	End Sub

	''' <summary>
	''' The text becomes ASCII bytes, is run through a Rijndael encryptor into a MemoryStream, and
	''' the bytes are returned as Base64. Characters outside ASCII become "?" before encryption, so
	''' they cannot be recovered. CreateEncryptor is given a 16-byte key, so a 128-bit key is used
	''' whatever the object's default KeySize is. The library defaults apply: CBC mode and PKCS7
	''' padding. Any exception inside the Try leaves bCryptArray empty, so the caller gets an empty
	''' string rather than an error.
	''' </summary>
	Private Shared Function EncryptData(ByVal sData As String) As String

		' Create a new RijndaelManaged object that has a default
		' KeySize of 256 bits and a BlockSize of 128 bits to
		' encrypt the string.
		Dim rmCrypto _
		 As New System.Security.Cryptography.RijndaelManaged()

		' The key and the initialization vector must have the same value
		' when encrypting and decrypting the information.
		Dim bKey() As Byte = _
		 {0, 0, 0, 0, 0, 0, 0, 0, _
		  0, 0, 0, 0, 0, 0, 0, 0}

		' Assign a value to the initialization vector.
		Dim bInit() As Byte = _
		  {1, 2, 3, 4, 5, 6, 7, 8, _
		   9, 10, 11, 12, 13, 14, 15, 16}


		' Plain text conversion:
		' Convert the clear text string to an array of bytes
		' using ASCII encoding (1 byte per character).
		Dim bText As Byte() = _
		  System.Text.Encoding.ASCII.GetBytes(sData.ToCharArray)


		' Declare a temporary byte array for use in the function below.
		Dim bCryptArray() As Byte = New Byte() {}

		' Define a MemoryStream to hold the encrypted information.
		Dim msCrypt As New System.IO.MemoryStream

		' Use the CryptoStream class to encrypt the array of 
		' bytes that was created from the string that was passed in.
		Dim csCrypto As New System.Security.Cryptography.CryptoStream( _
		 msCrypt, rmCrypto.CreateEncryptor(bKey, bInit), _
		  System.Security.Cryptography.CryptoStreamMode.Write)


		' All the information is passed at once, so the Write method
		' is given the entire array created from the given string.
		Try
			' With a 16-byte block and PKCS7 padding, the output is always the next multiple of 16
			' strictly above the input length. For example, 5 bytes pad to 16, giving 24 Base64
			' characters, while 16 bytes pad to 32, giving 44 characters.
			csCrypto.Write(bText, 0, bText.Length) ' Write the clear text string as an encrypted string
			' Without this call, the last block and its padding stay inside the CryptoStream, and
			' ToArray on the next line would return a truncated ciphertext.
			csCrypto.FlushFinalBlock()			  ' Flush the internal buffer
			bCryptArray = msCrypt.ToArray()		  ' Added encrypted text
		Catch excep As Exception
		Finally
			' This runs on success and failure alike. The ciphertext has already been copied out
			' by ToArray. If anything above threw, the empty Catch has discarded the error, and
			' the function returns the Base64 form of an empty array.
			msCrypt.Close()
			csCrypto.Close()
		End Try

		' Convert the byte array to string.
		return Convert.ToBase64String(bCryptArray)

	End Function


End Class

''' <summary>
''' Exposes one fixed registration tag string through a read-only shared property; nothing is stored
''' per instance.
''' </summary>
Public Class RegTag
	Private Const m_cDemoRegTag As String = "DEMO"

	Public Shared ReadOnly Property Demo() As String
		Get
			Return m_cDemoRegTag
		End Get
	End Property

End Class

''' <summary>
''' Wraps the Windows Forms shared cursor. PlsWait shows the wait cursor and NoWait puts back the
''' default arrow, so the two are used as a pair around slow work on the UI thread.
''' </summary>
Public Class ChangeCursor
	Public Shared Sub PlsWait()
           ' Cursor.Current is application-wide rather than tied to one form, so every window
           ' shows the wait cursor until NoWait or the framework resets it.
           System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
	End Sub
       Public Shared Sub NoWait()
           System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
       End Sub
End Class

''' <summary>
''' Country names are plain strings, and every lookup here is an exact string match against these
''' constants. A caller must therefore pass the name exactly as GetList returns it, or it falls into
''' the default branch of each lookup.
''' </summary>
Public Class CountryList
	''' <summary>
	''' Only two groups exist: 1 for Australia and 2 for every other name, including empty, Nothing
	''' or misspelled input.
	''' </summary>
	Private Const iAustraliaGroup As integer = 1
	Private Const iOtherCountriesGroup As integer = 2

	Private Const sAlbania As String = "Albania"
	Private Const sAlgeria As String = "Algeria"
	Private Const sAndorra As String = "Andorra"
	Private Const sAngola As String = "Angola"
	Private Const sAnguilla As String = "Anguilla"
	Private Const sAntarctica As String = "Antarctica"
	Private Const sAntiguaAndBarbuda As String = "Antigua and Barbuda"
	Private Const sArgentina As String = "Argentina"
	Private Const sArmenia As String = "Armenia"
	Private Const sAruba As String = "Aruba"
	Private Const sAscensionIsland As String = "Ascension Island"
	''' <summary>
	''' This one constant drives IsCountryAustralia, GetCountryGroup and both season lookups.
	''' Changing its text changes how all of them match.
	''' </summary>
	Private Const sAustralia As String = "Australia"
	Private Const sAustria As String = "Austria"
	Private Const sAzerbaijan As String = "Azerbaijan"
	Private Const sBahamas As String = "Bahamas"
	Private Const sBahrain As String = "Bahrain"
	Private Const sBangladesh As String = "Bangladesh"
	Private Const sBarbados As String = "Barbados"
	Private Const sBelarus As String = "Belarus"
	Private Const sBelgium As String = "Belgium"
	Private Const sBelize As String = "Belize"
	Private Const sBenin As String = "Benin"
	Private Const sBermuda As String = "Bermuda"
	Private Const sBhutan As String = "Bhutan"
	Private Const sBolivia As String = "Bolivia"
	Private Const sBosniaHerzegovina As String = "Bosnia Herzegovina"
	Private Const sBotswana As String = "Botswana"
	Private Const sBrazil As String = "Brazil"
	Private Const sBrunei As String = "Brunei"
	Private Const sBulgaria As String = "Bulgaria"
	Private Const sBurkinaFaso As String = "Burkina Faso"
	Private Const sBurundi As String = "Burundi"
	Private Const sCambodia As String = "Cambodia"
	Private Const sCameroon As String = "Cameroon"
	Private Const sCanada As String = "Canada"
	Private Const sCapeVerde As String = "Cape Verde"
	Private Const sCaymanIsland As String = "Cayman Island"
	Private Const sCentralAfricanRepublic As String = "Central African Republic"
	Private Const sChad As String = "Chad"
	Private Const sChile As String = "Chile"
	Private Const sChina As String = "China"
	Private Const sColombia As String = "Colombia"
	Private Const sComorosIsland As String = "Comoros Island"
	Private Const sCongo As String = "Congo"
	Private Const sCookIslands As String = "Cook Islands"
	Private Const sCostaRica As String = "Costa Rica"
	Private Const sCroatia As String = "Croatia"
	Private Const sCuba As String = "Cuba"
	Private Const sCyprus As String = "Cyprus"
	Private Const sCyprusNorthern As String = "Cyprus(Northern)"
	Private Const sCzechRepublic As String = "Czech Republic"
	Private Const sDemocraticRepofCongo As String = "Democratic Rep of Congo"
	Private Const sDenmark As String = "Denmark"
	Private Const sDiegoGarcia As String = "Diego Garcia"
	Private Const sDjibouti As String = "Djibouti"
	Private Const sDominicaIslands As String = "Dominica Islands"
	Private Const sDominicanRepublic As String = "Dominican Republic"
	Private Const sEcuador As String = "Ecuador"
	Private Const sEgypt As String = "Egypt"
	Private Const sElSalvador As String = "El Salvador"
	Private Const sEquatorialGuinea As String = "Equatorial Guinea"
	Private Const sEritrea As String = "Eritrea"
	Private Const sEstonia As String = "Estonia"
	Private Const sEthiopia As String = "Ethiopia"
	Private Const sFalklandIslands As String = "Falkland Islands"
	Private Const sFaroeIslands As String = "Faroe Islands"
	Private Const sFiji As String = "Fiji"
	Private Const sFinland As String = "Finland"
	Private Const sFrance As String = "France"
	Private Const sFrenchGuiana As String = "French Guiana"
	Private Const sFrenchPolynesia As String = "French Polynesia"
	Private Const sGabon As String = "Gabon"
	Private Const sGeorgia As String = "Georgia"
	Private Const sGermany As String = "Germany"
	Private Const sGhana As String = "Ghana"
	Private Const sGibraltar As String = "Gibraltar"
	Private Const sGreece As String = "Greece"
	Private Const sGreenland As String = "Greenland"
	Private Const sGrenada As String = "Grenada"
	Private Const sGuadeloupe As String = "Guadeloupe"
	Private Const sGuam As String = "Guam"
	Private Const sGuatemala As String = "Guatemala"
	Private Const sGuineaBissau As String = "Guinea Bissau"
	Private Const sGuineaRepublic As String = "Guinea Republic"
	Private Const sGuyana As String = "Guyana"
	Private Const sHaiti As String = "Haiti"
	Private Const sHonduras As String = "Honduras"
	Private Const sHongKong As String = "Hong Kong"
	Private Const sHungary As String = "Hungary"
	Private Const sIceland As String = "Iceland"
	Private Const sIndia As String = "India"
	Private Const sIndonesia As String = "Indonesia"
	Private Const sIran As String = "Iran"
	Private Const sIraq As String = "Iraq"
	Private Const sIreland As String = "Ireland"
	Private Const sIrelandNorth As String = "Ireland North"
	Private Const sIridium As String = "Iridium"
	Private Const sIsrael As String = "Israel"
	Private Const sItaly As String = "Italy"
	Private Const sIvoryCoast As String = "Ivory Coast"
	Private Const sJamaica As String = "Jamaica"
	Private Const sJapan As String = "Japan"
	Private Const sJordan As String = "Jordan"
	Private Const sKazakhstan As String = "Kazakhstan"
	Private Const sKenya As String = "Kenya"
	Private Const sKiribati As String = "Kiribati"
	Private Const sKoreaNorth As String = "Korea(North)"
	Private Const sKoreaSouth As String = "Korea(South)"
	Private Const sKuwait As String = "Kuwait"
	Private Const sKyrgyzstan As String = "Kyrgyzstan"
	Private Const sLaos As String = "Laos"
	Private Const sLatvia As String = "Latvia"
	Private Const sLebanon As String = "Lebanon"
	Private Const sLesotho As String = "Lesotho"
	Private Const sLiberia As String = "Liberia"
	Private Const sLibya As String = "Libya"
	Private Const sLiechtenstein As String = "Liechtenstein"
	Private Const sLithuania As String = "Lithuania"
	Private Const sLuxembourg As String = "Luxembourg"
	Private Const sMacau As String = "Macau"
	Private Const sMacedoniaFyrom As String = "Macedonia(Fyrom)"
	Private Const sMadagascar As String = "Madagascar"
	Private Const sMalawi As String = "Malawi"
	Private Const sMalaysia As String = "Malaysia"
	Private Const sMaldivesRepublic As String = "Maldives Republic"
	Private Const sMali As String = "Mali"
	Private Const sMalta As String = "Malta"
	Private Const sMarianaIslands As String = "Mariana Islands"
	Private Const sMarshallIslands As String = "Marshall Islands"
	Private Const sMartinique As String = "Martinique"
	Private Const sMauritania As String = "Mauritania"
	Private Const sMauritius As String = "Mauritius"
	Private Const sMayotte As String = "Mayotte"
	Private Const sMexico As String = "Mexico"
	Private Const sMicronesia As String = "Micronesia"
	Private Const sMoldova As String = "Moldova"
	Private Const sMonaco As String = "Monaco"
	Private Const sMongolia As String = "Mongolia"
	Private Const sMontserrat As String = "Montserrat"
	Private Const sMorocco As String = "Morocco"
	Private Const sMozambique As String = "Mozambique"
	Private Const sMyanmar As String = "Myanmar"
	Private Const sNamibia As String = "Namibia"
	Private Const sNauru As String = "Nauru"
	Private Const sNepal As String = "Nepal"
	Private Const sNetherlands As String = "Netherlands"
	Private Const sNetherlandsAntilles As String = "Netherlands Antilles"
	Private Const sNewCaledonia As String = "New Caledonia"
	Private Const sNewZealand As String = "New Zealand"
	Private Const sNicaragua As String = "Nicaragua"
	Private Const sNiger As String = "Niger"
	Private Const sNigeria As String = "Nigeria"
	Private Const sNiueIslands As String = "Niue Islands"
	Private Const sNorfolkIslands As String = "Norfolk Islands"
	Private Const sNorway As String = "Norway"
	Private Const sOman As String = "Oman"
	Private Const sPakistan As String = "Pakistan"
	Private Const sPalau As String = "Palau"
	Private Const sPanama As String = "Panama"
	Private Const sPapuaNewGuinea As String = "Papua New Guinea"
	Private Const sParaguay As String = "Paraguay"
	Private Const sPeru As String = "Peru"
	Private Const sPhilippines As String = "Philippines"
	Private Const sPoland As String = "Poland"
	Private Const sPortugal As String = "Portugal"
	Private Const sPuertoRico As String = "Puerto Rico"
	Private Const sQatar As String = "Qatar"
	Private Const sReunion As String = "Reunion"
	Private Const sRomania As String = "Romania"
	Private Const sRussia As String = "Russia"
	Private Const sRwanda As String = "Rwanda"
	Private Const sSamoaAmerica As String = "Samoa(America)"
	Private Const sSamoaWestern As String = "Samoa(Western)"
	Private Const sSanMarino As String = "San Marino"
	Private Const sSaoTomePrincipe As String = "Sao Tome & Principe"
	Private Const sSaudiArabia As String = "Saudi Arabia"
	Private Const sSenegal As String = "Senegal"
	Private Const sSerbiaMontenegro As String = "Serbia & Montenegro"
	Private Const sSeychelles As String = "Seychelles"
	Private Const sSierraLeone As String = "Sierra Leone"
	Private Const sSingapore As String = "Singapore"
	Private Const sSlovakRepublic As String = "Slovak Republic"
	Private Const sSlovenia As String = "Slovenia"
	Private Const sSolomonIslands As String = "Solomon Islands"
	Private Const sSomalia As String = "Somalia"
	Private Const sSouthAfrica As String = "South Africa"
	Private Const sSpain As String = "Spain"
	Private Const sSriLanka As String = "Sri Lanka"
	Private Const sStHelena As String = "St Helena"
	Private Const sStKittsNevis As String = "St Kitts & Nevis"
	Private Const sStLucia As String = "St Lucia"
	Private Const sStPierreMiquelon As String = "St Pierre & Miquelon"
	Private Const sStVincentTheGrenadines As String = "St Vincent & The Grenadines"
	Private Const sSudan As String = "Sudan"
	Private Const sSurinam As String = "Surinam"
	Private Const sSwaziland As String = "Swaziland"
	Private Const sSweden As String = "Sweden"
	Private Const sSwitzerland As String = "Switzerland"
	Private Const sSyria As String = "Syria"
	Private Const sTaiwan As String = "Taiwan"
	Private Const sTajikistan As String = "Tajikistan"
	Private Const sTanzania As String = "Tanzania"
	Private Const sThailand As String = "Thailand"
	Private Const sTheGambia As String = "The Gambia"
	Private Const sTogo As String = "Togo"
	Private Const sTonga As String = "Tonga"
	Private Const sTrinidadTobago As String = "Trinidad & Tobago"
	Private Const sTunisia As String = "Tunisia"
	Private Const sTurkey As String = "Turkey"
	Private Const sTurkmenistan As String = "Turkmenistan"
	Private Const sTurksCaicosIslands As String = "Turks & Caicos Islands"
	Private Const sTuvalu As String = "Tuvalu"
	Private Const sUganda As String = "Uganda"
	Private Const sUkraine As String = "Ukraine"
	Private Const sUnitedArabEmirates As String = "United Arab Emirates"
	Private Const sUnitedKingdom As String = "United Kingdom"
	Private Const sUruguay As String = "Uruguay"
	''' <summary>
	''' The stored text is "U.S.A." with dots. Input such as "USA" or "United States" does not
	''' match, so the season lookups return an empty string for it.
	''' </summary>
	Private Const sUSA As String = "U.S.A."
	Private Const sUzbekistan As String = "Uzbekistan"
	Private Const sVanuatu As String = "Vanuatu"
	Private Const sVaticanCity As String = "Vatican City"
	Private Const sVenezuela As String = "Venezuela"
	Private Const sVietnam As String = "Vietnam"
	Private Const sVirginIslandsBRincTortola As String = "Virgin Islands (BR.) (inc Tortola)"
	Private Const sVirginIslandsUS As String = "Virgin Islands (U.S.)"
	Private Const sWallisFutunaIslands As String = "Wallis & Futuna Islands"
	Private Const sYemenArabRepublic As String = "Yemen Arab Republic"
	Private Const sYugoslaviaFormerRepublicsOf As String = "Yugoslavia (Former Republics Of)"
	Private Const sZaire As String = "Zaire"
	Private Const sZambia As String = "Zambia"
	Private Const sZimbabwe As String = "Zimbabwe"

	''' <summary>
	''' True only for the exact text "Australia"; any other spelling, an empty string or Nothing
	''' gives False.
	''' </summary>
	Public Shared Function IsCountryAustralia(ByVal sCountry As String) As Boolean
		If sCountry = sAustralia Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Returns the group number that GetCountryGroup assigns to Australia, so callers can compare
	''' against it without knowing the value 1.
	''' </summary>
	Public Shared Function AustraliaCountryGroup() As Integer
		Return iAustraliaGroup
	End Function

	''' <summary>
	''' Returns the group number that GetCountryGroup assigns to every non-Australian name (2).
	''' </summary>
	Public Shared Function OtherCountriesGroup() As Integer
		Return iOtherCountriesGroup
	End Function

	''' <summary>
	''' Only Australia and U.S.A. have a month. For example, "Australia" gives "October", "U.S.A."
	''' gives "May", and "Canada" gives String.Empty, so callers must check for the empty result
	''' before using it as a month name. The returned text matches the month names in
	''' MonthConversion.
	''' </summary>
	Public Shared Function GetSummerMonthForCountry(ByVal sCountry As String) As String
		Select Case sCountry
			Case sAustralia
				Return "October"
			Case sUSA
				Return "May"
			Case Else
				Return String.Empty
		End Select
	End Function

	''' <summary>
	''' Mirrors GetSummerMonthForCountry: "Australia" gives "April", "U.S.A." gives "November", and
	''' any other input gives String.Empty.
	''' </summary>
	Public Shared Function GetWinterMonthForCountry(ByVal sCountry As String) As String
		Select Case sCountry
			Case sAustralia
				Return "April"
			Case sUSA
				Return "November"
			Case Else
				Return String.Empty
		End Select
	End Function

	''' <summary>
	''' Any input that is not exactly "Australia", including Nothing, maps to the other-countries
	''' group, so this never returns a value outside 1 and 2.
	''' </summary>
	Public Shared Function GetCountryGroup(ByVal sCountryName As String) As Integer
		Select Case sCountryName
			Case sAustralia
				Return iAustraliaGroup
			Case Else
				Return iOtherCountriesGroup
		End Select
	End Function

	''' <summary>
	''' A new ArrayList is built on every call, in alphabetical order, so a caller may sort or edit
	''' its copy without affecting later calls. A country added as a constant appears here only once
	''' it is also added to this list.
	''' </summary>
	Public Shared Function GetList() As ArrayList
		Dim oList As New ArrayList
		With oList
			.Add(sAlbania)
			.Add(sAlgeria)
			.Add(sAndorra)
			.Add(sAngola)
			.Add(sAnguilla)
			.Add(sAntarctica)
			.Add(sAntiguaAndBarbuda)
			.Add(sArgentina)
			.Add(sArmenia)
			.Add(sAruba)
			.Add(sAscensionIsland)
			.Add(sAustralia)
			.Add(sAustria)
			.Add(sAzerbaijan)
			.Add(sBahamas)
			.Add(sBahrain)
			.Add(sBangladesh)
			.Add(sBarbados)
			.Add(sBelarus)
			.Add(sBelgium)
			.Add(sBelize)
			.Add(sBenin)
			.Add(sBermuda)
			.Add(sBhutan)
			.Add(sBolivia)
			.Add(sBosniaHerzegovina)
			.Add(sBotswana)
			.Add(sBrazil)
			.Add(sBrunei)
			.Add(sBulgaria)
			.Add(sBurkinaFaso)
			.Add(sBurundi)
			.Add(sCambodia)
			.Add(sCameroon)
			.Add(sCanada)
			.Add(sCapeVerde)
			.Add(sCaymanIsland)
			.Add(sCentralAfricanRepublic)
			.Add(sChad)
			.Add(sChile)
			.Add(sChina)
			.Add(sColombia)
			.Add(sComorosIsland)
			.Add(sCongo)
			.Add(sCookIslands)
			.Add(sCostaRica)
			.Add(sCroatia)
			.Add(sCuba)
			.Add(sCyprus)
			.Add(sCyprusNorthern)
			.Add(sCzechRepublic)
			.Add(sDemocraticRepofCongo)
			.Add(sDenmark)
			.Add(sDiegoGarcia)
			.Add(sDjibouti)
			.Add(sDominicaIslands)
			.Add(sDominicanRepublic)
			.Add(sEcuador)
			.Add(sEgypt)
			.Add(sElSalvador)
			.Add(sEquatorialGuinea)
			.Add(sEritrea)
			.Add(sEstonia)
			.Add(sEthiopia)
			.Add(sFalklandIslands)
			.Add(sFaroeIslands)
			.Add(sFiji)
			.Add(sFinland)
			.Add(sFrance)
			.Add(sFrenchGuiana)
			.Add(sFrenchPolynesia)
			.Add(sGabon)
			.Add(sGeorgia)
			.Add(sGermany)
			.Add(sGhana)
			.Add(sGibraltar)
			.Add(sGreece)
			.Add(sGreenland)
			.Add(sGrenada)
			.Add(sGuadeloupe)
			.Add(sGuam)
			.Add(sGuatemala)
			.Add(sGuineaBissau)
			.Add(sGuineaRepublic)
			.Add(sGuyana)
			.Add(sHaiti)
			.Add(sHonduras)
			.Add(sHongKong)
			.Add(sHungary)
			.Add(sIceland)
			.Add(sIndia)
			.Add(sIndonesia)
			.Add(sIran)
			.Add(sIraq)
			.Add(sIreland)
			.Add(sIrelandNorth)
			.Add(sIridium)
			.Add(sIsrael)
			.Add(sItaly)
			.Add(sIvoryCoast)
			.Add(sJamaica)
			.Add(sJapan)
			.Add(sJordan)
			.Add(sKazakhstan)
			.Add(sKenya)
			.Add(sKiribati)
			.Add(sKoreaNorth)
			.Add(sKoreaSouth)
			.Add(sKuwait)
			.Add(sKyrgyzstan)
			.Add(sLaos)
			.Add(sLatvia)
			.Add(sLebanon)
			.Add(sLesotho)
			.Add(sLiberia)
			.Add(sLibya)
			.Add(sLiechtenstein)
			.Add(sLithuania)
			.Add(sLuxembourg)
			.Add(sMacau)
			.Add(sMacedoniaFyrom)
			.Add(sMadagascar)
			.Add(sMalawi)
			.Add(sMalaysia)
			.Add(sMaldivesRepublic)
			.Add(sMali)
			.Add(sMalta)
			.Add(sMarianaIslands)
			.Add(sMarshallIslands)
			.Add(sMartinique)
			.Add(sMauritania)
			.Add(sMauritius)
			.Add(sMayotte)
			.Add(sMexico)
			.Add(sMicronesia)
			.Add(sMoldova)
			.Add(sMonaco)
			.Add(sMongolia)
			.Add(sMontserrat)
			.Add(sMorocco)
			.Add(sMozambique)
			.Add(sMyanmar)
			.Add(sNamibia)
			.Add(sNauru)
			.Add(sNepal)
			.Add(sNetherlands)
			.Add(sNetherlandsAntilles)
			.Add(sNewCaledonia)
			.Add(sNewZealand)
			.Add(sNicaragua)
			.Add(sNiger)
			.Add(sNigeria)
			.Add(sNiueIslands)
			.Add(sNorfolkIslands)
			.Add(sNorway)
			.Add(sOman)
			.Add(sPakistan)
			.Add(sPalau)
			.Add(sPanama)
			.Add(sPapuaNewGuinea)
			.Add(sParaguay)
			.Add(sPeru)
			.Add(sPhilippines)
			.Add(sPoland)
			.Add(sPortugal)
			.Add(sPuertoRico)
			.Add(sQatar)
			.Add(sReunion)
			.Add(sRomania)
			.Add(sRussia)
			.Add(sRwanda)
			.Add(sSamoaAmerica)
			.Add(sSamoaWestern)
			.Add(sSanMarino)
			.Add(sSaoTomePrincipe)
			.Add(sSaudiArabia)
			.Add(sSenegal)
			.Add(sSerbiaMontenegro)
			.Add(sSeychelles)
			.Add(sSierraLeone)
			.Add(sSingapore)
			.Add(sSlovakRepublic)
			.Add(sSlovenia)
			.Add(sSolomonIslands)
			.Add(sSomalia)
			.Add(sSouthAfrica)
			.Add(sSpain)
			.Add(sSriLanka)
			.Add(sStHelena)
			.Add(sStKittsNevis)
			.Add(sStLucia)
			.Add(sStPierreMiquelon)
			.Add(sStVincentTheGrenadines)
			.Add(sSudan)
			.Add(sSurinam)
			.Add(sSwaziland)
			.Add(sSweden)
			.Add(sSwitzerland)
			.Add(sSyria)
			.Add(sTaiwan)
			.Add(sTajikistan)
			.Add(sTanzania)
			.Add(sThailand)
			.Add(sTheGambia)
			.Add(sTogo)
			.Add(sTonga)
			.Add(sTrinidadTobago)
			.Add(sTunisia)
			.Add(sTurkey)
			.Add(sTurkmenistan)
			.Add(sTurksCaicosIslands)
			.Add(sTuvalu)
			.Add(sUganda)
			.Add(sUkraine)
			.Add(sUnitedArabEmirates)
			.Add(sUnitedKingdom)
			.Add(sUruguay)
			.Add(sUSA)
			.Add(sUzbekistan)
			.Add(sVanuatu)
			.Add(sVaticanCity)
			.Add(sVenezuela)
			.Add(sVietnam)
			.Add(sVirginIslandsBRincTortola)
			.Add(sVirginIslandsUS)
			.Add(sWallisFutunaIslands)
			.Add(sYemenArabRepublic)
			.Add(sYugoslaviaFormerRepublicsOf)
			.Add(sZaire)
			.Add(sZambia)
			.Add(sZimbabwe)
		End With
		' The list holds the constant strings themselves. A name taken from it and passed back to
		' the lookup methods above therefore matches exactly.
		Return oList
	End Function
End Class

''' <summary>
''' Reads and writes string values under HKEY_LOCAL_MACHINE only. Every failure is caught inside the
''' methods, so callers never see a registry exception.
''' </summary>
Public Class RegistryFunctions

	''' <summary>
	''' A missing value yields sDefaultValue through GetValue's default argument. A missing key
	''' makes OpenSubKey return Nothing, the GetValue call on it throws, and the Catch also returns
	''' sDefaultValue. The same happens when access is refused or the stored value cannot be
	''' converted to String.
	''' </summary>
	Public Shared Function GetLocalMachineKeyValue(ByVal sKeyPath As String, ByVal sKey As String, ByVal sDefaultValue As String) As String
		Dim localKey As Microsoft.Win32.RegistryKey

		Try
			' The key is opened read-only, which is enough for GetValue.
			localKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKeyPath)
			' The result is assigned to the function name rather than returned, so the Close call
			' below still runs on the success path before the function exits.
			GetLocalMachineKeyValue = CType(localKey.GetValue(sKey, sDefaultValue), String)
			localKey.Close()
		Catch excep As Exception
			' All failures collapse to the default, so a caller cannot tell a missing key from an
			' access error.
			Return (sDefaultValue)
		End Try

	End Function


	''' <summary>
	''' Creates the key path if it is missing, then stores sValue as a string value. Any failure,
	''' such as lacking rights to write HKEY_LOCAL_MACHINE, is swallowed, so the value may simply
	''' not be saved.
	''' </summary>
	Public Shared Sub SetLocalMachineKeyValue(ByVal sKeyPath As String, ByVal sKey As String, ByVal sValue As String)
		Dim localKey As Microsoft.Win32.RegistryKey

		Try

			' CreateSubKey builds any missing keys along the path, so the writable open on the
			' next line finds the key even on first use. The handle it returns is closed at once.
			Microsoft.Win32.Registry.LocalMachine.CreateSubKey(sKeyPath).Close()
			' The second argument asks for write access, which SetValue needs; the key from
			' CreateSubKey has already been closed.
			localKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKeyPath, True)
			' A String argument is stored as a registry string value, overwriting any existing
			' value of that name.
			localKey.SetValue(sKey, sValue)
			localKey.Close()

		Catch excep As Exception
		End Try

	End Sub

End Class

''' <summary>
''' Module members are callable without qualification anywhere in the project, so these table names
''' and paths act as project-wide constants.
''' </summary>
Public Module SystemFunctions
	''' <summary>
	''' Table names used when reading and writing the databases. Changing a value here changes which
	''' table every user of the constant works with.
	''' </summary>
	Public Const LogTableName As String = "Log"
	Public Const MessageTableName As String = "Message"
	Public Const ClientTableName As String = "Client"
	Public Const ChemicalsTableName As String = "Chemicals"
	Public Const RemindersTableName As String = "Reminders"
	Public Const EquipmentTableName As String = "Equipment"
	Public Const GeneralInfoTableName As String = "GeneralInfo"
	Public Const PoolTableName As String = "Pool"
	Public Const TestsTableName As String = "Tests"
	Public Const StoredQueryTableName As String = "StoredQuery"

	''' <summary>
	''' Retrieves the location of the MasterDatabase in the Application's folder
	''' </summary>
	''' <returns>A string containing the MasterDatabase's Full Path and Filename</returns>
	Public Function MasterDatabaseLocation() As String
		' Builds the full path of ProSwimMaster.mdb next to this assembly. Nothing checks that the
		' file exists, so a missing file shows up only when it is opened.
		Return (AppPathWithLastSlash() + "ProSwimMaster.mdb")
	End Function

	''' <summary>
	''' Retrieves the location of the ProTest Database in the Application's folder
	''' </summary>
	''' <returns>A string containing the ProTest's Full Path and Filename</returns>
	Public Function DatabaseLocation() As String
           ' Builds the full path of ProTest.mdb in the same folder as the other databases.
           Return (AppPathWithLastSlash() + "ProTest.mdb")
	End Function

	''' <summary>
	''' Retrieves the location of the Globals.mdb Database in the Application's folder
	''' </summary>
	''' <returns>A string containing the Globals's Full Path and Filename</returns>
	Public Function GlobalsLocation() As String
		' Builds the full path of Globals.mdb in the same folder as the other databases.
		Return (AppPathWithLastSlash() + "Globals.mdb")
	End Function

	''' <summary>
	''' GetExecutingAssembly returns the assembly containing this code, so the folder is where this
	''' data layer's file was loaded from, which need not be the main executable's folder.
	''' </summary>
	Public Function AppPathWithLastSlash() As String
		Dim iLastSlash As Int32
		With Assembly.GetExecutingAssembly()
			Dim sLocation As String = .Location
			' InStrRev is 1-based and finds the last backslash. For "C:\App\ProTest.dll" it
			' returns 7.
			iLastSlash = InStrRev(sLocation, "\")
			' Left keeps the characters up to and including that backslash, giving "C:\App\" in
			' the example, so a file name can be appended directly. With no backslash, InStrRev
			' returns 0 and the result is an empty string, so the database names become relative
			' paths.
			Return (Left(sLocation, iLastSlash))
		End With
	End Function

End Module
