' Declares program-wide integer codes and a set of public switches that any module can read or
' change. The VER_ constants are fixed integer codes, each with a distinct value, so an equality
' test picks out exactly one of them. The VRZ_ variables are mutable globals typed Object that
' start out holding Boolean values. Their state is shared by every caller and lasts until other
' code reassigns them.
Option Strict Off
Option Explicit On
Module DeklVer

	''' <summary>
	''' Values run from 0 to 8, but no constant here uses 6. The numeric order also differs from the
	''' declaration order, so a range test over these codes would not follow the order in which they
	''' are listed.
	''' </summary>
	Public Const VER_BASIC As Integer = 1
	Public Const VER_FAKT As Integer = 2
	Public Const VER_BUSINESS As Integer = 3
	Public Const VER_FULL As Integer = 4
	Public Const VER_EXPERT As Integer = 5
	Public Const VER_FAKT0 As Integer = 0
	Public Const VER_RENT As Integer = 7
	Public Const VER_ECONOMIC As Integer = 8


	''' <summary>
	''' Because these are typed Object, a test such as If VRZ_PRIMKE Then depends on late-bound
	''' conversion to Boolean, which Option Strict Off permits. A non-Boolean value assigned later
	''' fails only when it is converted.
	''' </summary>
	Public VRZ_POCSTANJE As Object = True
	Public VRZ_PRIMKE As Object = True
	Public VRZ_MEDJUSKLADISNICE As Object = True
	Public VRZ_POVRATNICE As Object = True
	Public VRZ_INTIZD As Object = True
	Public VRZ_ZAKLJ As Object = True
	Public VRZ_BRISIGOD As Object = True
	Public VRZ_OTPREMNICE As Object = True
	Public VRZ_INVENTUREB As Object = True
	Public VRZ_NIVELACIJE As Object = True
	Public VRZ_ZAPOSLENI As Object = True
	Public VRZ_SKLADISTA As Object = True
	Public VRZ_OTPIS As Object = True
	Public VRZ_ULNAR As Object = True
	Public VRZ_PREDRACUNI As Object = True
	Public VRZ_INVENTURE As Object = True
	Public VRZ_TRGKNJ As Object = True
	Public VRZ_REKRUC As Object = True
	Public VRZ_REKPROD As Object = True
	Public VRZ_IZLKALK As Object = True
	Public VRZ_ULKALK As Object = True
	Public VRZ_ARHIVIRANJE As Object = True
	Public VRZ_IZLNARUDZB As Object = True
	Public VRZ_PORAVNANJE As Object = True
	Public VRZ_VALUTE As Object = True
	Public VRZ_IZVODI As Object = True
	Public VRZ_LOGIN As Object = True
	Public VRZ_BLOKADA As Object = True
	Public VRZ_SPOLJNIPROMET As Object = True
	Public VRZ_LISTZAVTR As Object = True
	Public VRZ_LISTKOMERC As Object = True
	Public VRZ_OBRACUNPRODAJEUFIN As Object = True
	Public VRZ_PROMETPOKUPDOB As Object = True
	Public VRZ_SKLADISTE As Object = True
	Public VRZ_KARTICE As Object = True
	Public VRZ_DNEVNIK As Object = True
	Public VRZ_KOPIJA As Object = True
	Public VRZ_SNIMIXML As Object = True
	Public VRZ_SNIMIZIP As Object = True
	Public VRZ_SNIMILISTART As Object = True
	Public VRZ_GRUPE As Object = True
	Public VRZ_BARKOD As Object = True
	Public VRZ_LISTAUSLUGA As Object = True
	Public VRZ_TIPARTROBUSL As Object = True
	Public VRZ_NORMATIV As Object = True
	Public VRZ_PRODCENE As Object = True
	Public VRZ_DEVIZNAKALK As Object = True
	Public VRZ_STANJEULA As Object = True
	Public VRZ_MINKOL As Object = True
	Public VRZ_AUTOM As Object = True
	Public VRZ_TIPOVIDATUMA As Object = True
	Public VRZ_NABCENE As Object = True
	Public VRZ_BPDV As Object = True
	Public VRZ_ULRN As Object = True
	Public VRZ_RABAT As Object = True
	Public VRZ_TIPPOR As Object = True
	Public VRZ_TIPOVIRACUNA As Object = True
	Public VRZ_NABCENETRGKNJ As Object = True
	Public VRZ_OPCIJE As Object = True
	''' <summary>
	''' Starts False, unlike the switches above it.
	''' </summary>
	Public VRZ_WEBSERVIS As Object = False

    Public VRZ_NOVIKUPDOB As Object = True
    Public VRZ_SNIMIKUPDOB As Object = True

    ''' <summary>
    ''' Together with VRZ_WEBSERVIS, these two are the only switches that start False.
    ''' </summary>
    Public VRZ_ZLATAR As Object = False
	Public VRZ_POVRATNANAKNADA As Object = False

End Module
