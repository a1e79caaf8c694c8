' Collects fixed values shared across the utility: database file names, product and licensing
' identifiers, drawing defaults and a value for pi. All are Const, so each use is compiled in
' place, and changing one needs a rebuild of every project that reads it.
Option Strict On
Module MUtility
    ''' <summary>
    ''' Bare file names with no folder part, so whatever opens them must supply the location.
    ''' </summary>
    Public Const CLIBRARYNAME As String = "HyDrawData.mdb"
    Public Const CSUBSYSTEMDATABASENAME As String = "MyStacksData.mdb"
    Public Const CUserLibraryData As String = "ComponentData.mdb"
    Public Const ReleaseVersion As Boolean = True

    Public Const CFolderName As String = "Hydraw Library Manager 2020"
    Public Const CCompName As String = "Fabrikam"
    Public Const CProductName As String = "Hydraw Library Manager"
    Public Const CProductVersion As String = "HLM2020 SP1 - CAD"
    Public Const CProductBuildVersion As String = "HLM2020.0.1.4"

    Public Const CCompanyName As String = "Fabrikam, Inc."
    Public Const CCopyRightInfo As String = "2019 Fabrikam,Inc."
    Public Const CCompanyEmail As String = "support@fabrikam.example"
    Public Const CEmailAddressProductActivate As String = "support@fabrikam.example"
    Public Const CHyDrawPaymentPage As String = "http://www.fabrikam.example/HyDrawV600Buy.asp"
    ''' <summary>
    ''' Evaluated at compile time as 22 divided by 7, about 3.142857, a little above Math.PI (about
    ''' 3.141593).
    ''' </summary>
    Public Const CPI As Double = 22 / 7

    ''' <summary>
    ''' The drawing defaults below are text, not numbers, so readers must parse them; "0.125" reads
    ''' as intended only under a culture whose decimal separator is a period, such as the invariant
    ''' culture.
    ''' </summary>
    Public Const CAlignTextHorizontly As String = "1"
    Public Const CNamingStyle As String = "1"
    Public Const CPortAlignment As String = "1"
    ''' <summary>
    ''' Inch and millimetre values are set separately, not converted: 0.125 in is 3.175 mm, yet the
    ''' mm value is 3.
    ''' </summary>
    Public Const CDisplayTextSizeInch As String = "0.125"
    Public Const CDisplayTextSizeMM As String = "3"
    Public Const CDisplayItemNoTextInch As String = "0.125"
    Public Const CDisplayItemNoTextMM As String = "3"
    Public Const CInterLineGridSpacingInch As String = "0.2"
    Public Const CConnectorRadiusInch As String = "0.04"
    Public Const CJumperRadiusInch As String = "0.06"
    Public Const CInterLineGridSpacingMm As String = "6"
    Public Const CConnectorRadiusMm As String = "1"
    Public Const CJumperRadiusMm As String = "1.5"
    Public Const CDefaultLayerName As String = "0"
    Public Const CDefaultLayerColor As String = "0"
    Public Const CDefaultLineType As String = "Continuous"
    ''' <summary>
    ''' Carries its unit text, so it is not a plain number.
    ''' </summary>
    Public Const CDefaultLineWeight As String = "0.00 mm"
    Public Const CDefaultLineTypeScale As String = "1"

    Public Const CDefaultCompTypeDisplayName As String = "Miscellaneous"

    Public Const V500LibraryReleaseDate As Date = #4/9/2010 7:00:00 PM#
    Public Const CAD500LibraryReleaseDate As Date = #1/1/2011 7:00:00 PM#

    Public Const CLockLicenseFileName As String = "HLM Lic Code.txt"
    Public Const CLockHyDrawFeatureName As String = "HLM"
    Public Const CLockHyDrawVersion As String = "HLM2020"

End Module
