' Holds drawing and interface preferences as one serializable object: nested enumerations give the
' choices, each private field backs one property, and the constructor seeds starting values.
' Read-write properties pass values straight to and from their fields. The read-only unit
' properties pick the inch or millimetre field on every read by testing DrawingUnit, so changing
' DrawingUnit at once changes what they return without touching either stored value. Constructing
' an instance also changes a process-wide Windows Forms setting.
#Region "Settings"

''' <summary>
''' Formatters that honour this attribute save the private fields by name, not the properties, so
''' renaming, removing or retyping a field can stop earlier saved data from loading; they also skip
''' the constructor when rebuilding an instance.
''' </summary>
<Serializable()> _
Public Class Settings
#Region "Enumerator"
	''' <summary>
	''' Numbered from 1, so the default value 0 matches no member; the Application property below is
	''' a free string, not this type.
	''' </summary>
	Enum EnumApplicationType
        kHyDraulics = 1
        kPneumatics = 2
		kElectricals = 3
    End Enum

    ''' <summary>
    ''' Only kOption0 is set explicitly and the rest count on from it, so kOption1 is 1 and
    ''' kISOStyle is 4; inserting a member shifts every later value and changes what stored numbers
    ''' mean.
    ''' </summary>
    Enum EnumNamingStyle
        kOption0 = 0
        kOption1
        kOption2
        kOption3
        kISOStyle
    End Enum

    ''' <summary>
    ''' Runs 1 to 4, with kBottomToTop as 4; 0 is not a member.
    ''' </summary>
    Enum EnumNamingPreference
        kLeftToRight = 1
        kRightToLeft
        kTopToBottom
        kBottomToTop
    End Enum

    ''' <summary>
    ''' kNone is 6, not 0, so a field holding 0 names no shape and is not the same as kNone.
    ''' </summary>
    Enum EnumBalloonType
        kCircle = 1
        kOval
        kRectangle
        kRoundedRectangle
        kHexagon
        kNone
    End Enum

    ''' <summary>
    ''' Numbers match EnumBalloonType only for kCircle, kOval and kRectangle (1 to 3); from the
    ''' fourth member on they differ, so casting between the two types by number changes meaning.
    ''' </summary>
    Enum EnumExternalPortSymbol
        kCircle = 1
        kOval
        kRectangle
        kSquare
        kDoubleLine 
    End Enum

    ''' <summary>
    ''' Starts at 0, so an unset field reads as kSmall; New picks kMedium instead.
    ''' </summary>
    Enum EnumConnectorSize
        kSmall
        kMedium
        kLarge
    End Enum

    ''' <summary>
    ''' kOff is 0 and kOn is 1; New starts the field at kOff.
    ''' </summary>
    Enum EnumConnectionPoint
        kOff
        kOn
    End Enum

    ''' <summary>
    ''' kMetric is 0 and kImperial is 1. Every unit property tests only for kImperial, so kMetric
    ''' and any undefined number both select the millimetre fields.
    ''' </summary>
    Enum EnumUnitType
        kMetric
        kImperial
    End Enum

    ''' <summary>
    ''' Here the inch member is 1 and millimetres 2, unlike EnumUnitType where imperial is 1 and
    ''' metric 0, so the two types must not be converted into each other by number.
    ''' </summary>
    Enum EnumDrawingLengthUnit
        kInch = 1
        kMm
    End Enum


    ''' <summary>
    ''' kNone is 0, kDot 1 and kDash 2; New picks kDash.
    ''' </summary>
    Enum EnumItemIDSeparator
        kNone
        kDot
        kDash
    End Enum

    ''' <summary>
    ''' kus is 0, so an unset field already reads as kus, the same value New assigns.
    ''' </summary>
    Enum EnumSolenoidNamingStyle
        kus
        kEurope
    End Enum
#End Region

#Region "Declarations"

    ''' <summary>
    ''' A free string rather than EnumApplicationType; New sets "Hydraulic" and nothing checks later
    ''' values.
    ''' </summary>
    Private mvarApplication As String
    Private mvarBalloonType As EnumBalloonType
    Private mvarNameingStyle As EnumNamingStyle
    Private mvarSolinoidNameingStyle As EnumSolenoidNamingStyle
    Private mvarNamingPreference As EnumNamingPreference
    ''' <summary>
    ''' A single value with no inch and millimetre pair, so it is returned unchanged whatever
    ''' DrawingUnit holds.
    ''' </summary>
    Private mvarJumperRadius As Double
    Private mvarConnectorSize As EnumConnectorSize
    Private mvarConnectionPoint As EnumConnectionPoint
    Private mvarJumperOnIntersection As Boolean
    Private mvarPortSymbol As EnumExternalPortSymbol
    Private mvarPortAlignment As Boolean
    Private mvarPortBalloon As Boolean
    Private mvarDispAccessoryITemID As Boolean
    Private mvarDispAccessoryItemIDAsPerComp As Boolean
    Private mvarIsAccessoryItemIDNumeric As Boolean
    ''' <summary>
    ''' New assigns nothing here, so DefaultPortType returns Nothing until a value is set.
    ''' </summary>
    Private mvarDefaultPortType As String
    Private mvarEnvelopeLineColor As Integer
    Private mvarEnvelopeLineType As String
    Private mvarPropertyManagerLoadBehavior As Boolean
    Private mvarExplorerLoadBehavior As Boolean
    ''' <summary>
    ''' From here on, each length is kept twice, once per unit; the two are independent and a setter
    ''' updates only its own field. With New's values, 0.13 in is 3.302 mm while the millimetre
    ''' field holds 3.
    ''' </summary>
    Private mvarItemNoTextSizeIN As Double
    Private mvarItemNoTextSizeMM As Double
    Private mvarDisplayTextSizeIN As Double
    Private mvarDisplayTextSizeMM As Double
    Private mvarListTextSizeIN As Double
    Private mvarListTextSizeMM As Double
    Private mvarPortDistanceIN As Double
    Private mvarPortDistanceMM As Double
    Private mvarConnectionDistanceIN As Double
    Private mvarConnectionDistanceMM As Double
    ''' <summary>
    ''' Decides which field of each pair the read-only unit properties return.
    ''' </summary>
    Private mvarDrawingUnit As EnumUnitType
    Private mvarItemIDSeparator As EnumItemIDSeparator
    ''' <summary>
    ''' Read and written only through the ChangeSymbolColor property.
    ''' </summary>
    Private mvarMonochromeSymbols As Boolean
	Private mvarShowPortConfigDialouge As Boolean
    Private mvarSelectedLanguage As String
#End Region

#Region "Properties"

    ''' <summary>
    ''' Every read-write property here stores the value exactly as given and returns it unchanged:
    ''' no range checks, no conversion between units and no change notification.
    ''' </summary>
    Public Property Application() As String
        Get
            Application = mvarApplication
        End Get
        Set(ByVal Value As String)
            mvarApplication = Value
        End Set
    End Property

    Public Property BalloonType() As EnumBalloonType
        Get
            BalloonType = mvarBalloonType
        End Get
        Set(ByVal Value As EnumBalloonType)
            mvarBalloonType = Value
        End Set
    End Property

    Public Property NamingStyle() As EnumNamingStyle
        Get
            NamingStyle = mvarNameingStyle
        End Get
        Set(ByVal Value As EnumNamingStyle)
            mvarNameingStyle = Value
        End Set
    End Property

    Public Property SolinoidNamingStyle() As EnumSolenoidNamingStyle
        Get
            SolinoidNamingStyle = mvarSolinoidNameingStyle
        End Get
        Set(ByVal Value As EnumSolenoidNamingStyle)
            mvarSolinoidNameingStyle = Value
        End Set
    End Property

    Public Property NamingPreference() As EnumNamingPreference
        Get
            NamingPreference = mvarNamingPreference
        End Get
        Set(ByVal Value As EnumNamingPreference)
            mvarNamingPreference = Value
        End Set
    End Property

    Public Property JumperRadius() As Double
        Get
            JumperRadius = mvarJumperRadius
        End Get
        Set(ByVal Value As Double)
            mvarJumperRadius = Value
        End Set
    End Property

    Public Property ConnectorSize() As EnumConnectorSize
        Get
            ConnectorSize = mvarConnectorSize
        End Get
        Set(ByVal Value As EnumConnectorSize)
            mvarConnectorSize = Value
        End Set
    End Property

    Public Property ConnectionPoint() As EnumConnectionPoint
        Get
            ConnectionPoint = mvarConnectionPoint
        End Get
        Set(ByVal Value As EnumConnectionPoint)
            mvarConnectionPoint = Value
        End Set
    End Property

    Public Property JumperOnIntersection() As Boolean
        Get
            JumperOnIntersection = mvarJumperOnIntersection
        End Get
        Set(ByVal Value As Boolean)
            mvarJumperOnIntersection = Value
        End Set
    End Property

    Public Property PortSymbol() As EnumExternalPortSymbol
        Get
            PortSymbol = mvarPortSymbol
        End Get
        Set(ByVal Value As EnumExternalPortSymbol)
            mvarPortSymbol = Value
        End Set
    End Property


    Public Property PortAlignment() As Boolean
        Get
            PortAlignment = mvarPortAlignment
        End Get
        Set(ByVal Value As Boolean)
            mvarPortAlignment = Value
        End Set
    End Property


    ''' <summary>
    ''' Backed by mvarMonochromeSymbols, which New sets to True.
    ''' </summary>
    Public Property ChangeSymbolColor() As Boolean
        Get
            ChangeSymbolColor = mvarMonochromeSymbols
        End Get
        Set(ByVal Value As Boolean)
            mvarMonochromeSymbols = Value
        End Set
    End Property

    Public Property Portballoon() As Boolean
        Get
            Portballoon = mvarPortBalloon
        End Get
        Set(ByVal Value As Boolean)
            mvarPortBalloon = Value
        End Set
    End Property

    Public Property DefaultPortType() As String
        Get
            DefaultPortType = mvarDefaultPortType
        End Get
        Set(ByVal Value As String)
            mvarDefaultPortType = Value
        End Set
    End Property

    Public Property EnvelopeLineColor() As Integer
        Get
            EnvelopeLineColor = mvarEnvelopeLineColor
        End Get
        Set(ByVal Value As Integer)
            mvarEnvelopeLineColor = Value
        End Set
    End Property

    Public Property EnvelopeLineType() As String
        Get
            EnvelopeLineType = mvarEnvelopeLineType
        End Get
        Set(ByVal Value As String)
            mvarEnvelopeLineType = Value
        End Set
    End Property

    Public Property PropertyManagerLoadAtStartup() As Boolean
        Get
            PropertyManagerLoadAtStartup = mvarPropertyManagerLoadBehavior
        End Get
        Set(ByVal Value As Boolean)
            mvarPropertyManagerLoadBehavior = Value
        End Set
    End Property

    Public Property ExplorerLoadAtStartup() As Boolean
        Get
            ExplorerLoadAtStartup = mvarExplorerLoadBehavior
        End Get
        Set(ByVal Value As Boolean)
            mvarExplorerLoadBehavior = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets only the inch value; ItemNoTextSizeMM keeps its own value, and ItemIDTextSize picks
    ''' between the two.
    ''' </summary>
    Public Property ItemNoTextSizeIN() As Double
        Get
            ItemNoTextSizeIN = mvarItemNoTextSizeIN
        End Get
        Set(ByVal Value As Double)
            mvarItemNoTextSizeIN = Value
        End Set
    End Property

    Public Property ItemNoTextSizeMM() As Double
        Get
            ItemNoTextSizeMM = mvarItemNoTextSizeMM
        End Get
        Set(ByVal Value As Double)
            mvarItemNoTextSizeMM = Value
        End Set
    End Property


    Public Property DisplayTextSizeMM() As Double
        Get
            DisplayTextSizeMM = mvarDisplayTextSizeMM
        End Get
        Set(ByVal Value As Double)
            mvarDisplayTextSizeMM = Value
        End Set
    End Property

    Public Property DisplayTextSizeIN() As Double
        Get
            DisplayTextSizeIN = mvarDisplayTextSizeIN
        End Get
        Set(ByVal Value As Double)
            mvarDisplayTextSizeIN = Value
        End Set
    End Property


    Public Property ListTextSizeMM() As Double
        Get
            ListTextSizeMM = mvarListTextSizeMM
        End Get
        Set(ByVal Value As Double)
            mvarListTextSizeMM = Value
        End Set
    End Property

    Public Property ListTextSizeIN() As Double
        Get
            ListTextSizeIN = mvarListTextSizeIN
        End Get
        Set(ByVal Value As Double)
            mvarListTextSizeIN = Value
        End Set
    End Property


    Public Property PortDistanceMM() As Double
        Get
            PortDistanceMM = mvarPortDistanceMM
        End Get
        Set(ByVal Value As Double)
            mvarPortDistanceMM = Value
        End Set
    End Property


    Public Property PortDistanceIN() As Double
        Get
            PortDistanceIN = mvarPortDistanceIN
        End Get
        Set(ByVal Value As Double)
            mvarPortDistanceIN = Value
        End Set
    End Property

    Public Property ConnectionDistanceMM() As Double
        Get
            ConnectionDistanceMM = mvarConnectionDistanceMM
        End Get
        Set(ByVal Value As Double)
            mvarConnectionDistanceMM = Value
        End Set
    End Property

    Public Property ConnectionDistanceIN() As Double
        Get
            ConnectionDistanceIN = mvarConnectionDistanceIN
        End Get
        Set(ByVal Value As Double)
            mvarConnectionDistanceIN = Value
        End Set
    End Property
    Public Property ItemIDSeparator() As EnumItemIDSeparator
        Get
            ItemIDSeparator = mvarItemIDSeparator
        End Get
        Set(ByVal Value As EnumItemIDSeparator)
            mvarItemIDSeparator = Value
        End Set
    End Property

    Public Property DrawingUnit() As EnumUnitType
        Get
            DrawingUnit = mvarDrawingUnit
        End Get
        Set(ByVal Value As EnumUnitType)
            mvarDrawingUnit = Value
        End Set
    End Property

    Public Property DisplayAccessoryItemID() As Boolean
        Get
            DisplayAccessoryItemID = mvarDispAccessoryITemID
        End Get
        Set(ByVal Value As Boolean)
            mvarDispAccessoryITemID = Value
        End Set
    End Property

    Public Property DisplayAccessoryItemIDAsPerComponent() As Boolean
        Get
            DisplayAccessoryItemIDAsPerComponent = mvarDispAccessoryItemIDAsPerComp
        End Get
        Set(ByVal Value As Boolean)
            mvarDispAccessoryItemIDAsPerComp = Value
        End Set
    End Property


    Public Property AccessoryItemIDNumeric() As Boolean
        Get
            AccessoryItemIDNumeric = mvarIsAccessoryItemIDNumeric
        End Get
        Set(ByVal Value As Boolean)
            mvarIsAccessoryItemIDNumeric = Value
        End Set
    End Property


    ''' <summary>
    ''' Chosen on each read: with New's values, kImperial gives 0.13 and kMetric gives 3.
    ''' </summary>
    Public ReadOnly Property DisplayTextSize() As Double
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                DisplayTextSize = mvarDisplayTextSizeIN
            Else
                DisplayTextSize = mvarDisplayTextSizeMM
            End If
        End Get
    End Property
    ''' <summary>
    ''' CStr formats with the current culture, so 0.13 becomes "0.13 in" where the decimal separator
    ''' is a period and "0,13 in" where it is a comma.
    ''' </summary>
    Public ReadOnly Property DisplayTextSizeWithUnitString() As String
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                DisplayTextSizeWithUnitString = CStr(mvarDisplayTextSizeIN) & " in"
            Else
                DisplayTextSizeWithUnitString = CStr(mvarDisplayTextSizeMM) & " mm"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same selection as DisplayTextSize, applied to the list text pair.
    ''' </summary>
    Public ReadOnly Property ListTextSize() As Double
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                ListTextSize = mvarListTextSizeIN
            Else
                ListTextSize = mvarListTextSizeMM
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same culture-dependent formatting as DisplayTextSizeWithUnitString; the suffix matches
    ''' UnitString, leading space included.
    ''' </summary>
    Public ReadOnly Property ListTextSizeWithUnitString() As String
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                ListTextSizeWithUnitString = CStr(mvarListTextSizeIN) & " in"
            Else
                ListTextSizeWithUnitString = CStr(mvarListTextSizeMM) & " mm"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads the ItemNoTextSize fields although its own name says ItemID, so search for both names
    ''' when changing either.
    ''' </summary>
    Public ReadOnly Property ItemIDTextSize() As Double
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                ItemIDTextSize = mvarItemNoTextSizeIN
            Else
                ItemIDTextSize = mvarItemNoTextSizeMM
            End If
        End Get
    End Property

    Public ReadOnly Property ItemIDTextSizeWithUnitString() As String
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                ItemIDTextSizeWithUnitString = CStr(mvarItemNoTextSizeIN) & " in"
            Else
                ItemIDTextSizeWithUnitString = CStr(mvarItemNoTextSizeMM) & " mm"
            End If
        End Get
    End Property

    ''' <summary>
    ''' With New's values, 0.13 for imperial and 3 for metric.
    ''' </summary>
    Public ReadOnly Property PortDistance() As Double
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                PortDistance = mvarPortDistanceIN
            Else
                PortDistance = mvarPortDistanceMM
            End If
        End Get
    End Property


    ''' <summary>
    ''' Metric with the default of 3 gives "3 mm".
    ''' </summary>
    Public ReadOnly Property PortDistanceWithUnitString() As String
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                PortDistanceWithUnitString = CStr(mvarPortDistanceIN) & " in"
            Else
                PortDistanceWithUnitString = CStr(mvarPortDistanceMM) & " mm"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Same selection pattern, applied to the connection distance pair.
    ''' </summary>
    Public ReadOnly Property ConnectionDistance() As Double
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                ConnectionDistance = mvarConnectionDistanceIN
            Else
                ConnectionDistance = mvarConnectionDistanceMM
            End If
        End Get
    End Property


    ''' <summary>
    ''' Imperial with the default of 0.13 gives "0.13 in" under a period-decimal culture.
    ''' </summary>
    Public ReadOnly Property ConnectionDistanceWithUnitString() As String
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                ConnectionDistanceWithUnitString = CStr(mvarConnectionDistanceIN) & " in"
            Else
                ConnectionDistanceWithUnitString = CStr(mvarConnectionDistanceMM) & " mm"
            End If
        End Get
    End Property

    ''' <summary>
    ''' New sets this to True.
    ''' </summary>
    Public Property ShowPortConfigDialouge() As Boolean
        Get
            ShowPortConfigDialouge = mvarShowPortConfigDialouge
        End Get
        Set(ByVal Value As Boolean)
            mvarShowPortConfigDialouge = Value
        End Set
    End Property


    ''' <summary>
    ''' A free string; New sets "English" and nothing checks later values.
    ''' </summary>
    Public Property SelectedLanguage() As String
        Get
            SelectedLanguage = mvarSelectedLanguage
        End Get
        Set(ByVal Value As String)
            mvarSelectedLanguage = Value
        End Set
    End Property


    ''' <summary>
    ''' Includes the leading space, so appending it to a number gives "3 mm" directly; it uses the
    ''' same kImperial test as the other unit properties, so its suffix agrees with theirs.
    ''' </summary>
    Public ReadOnly Property UnitString() As String
        Get
            If mvarDrawingUnit = EnumUnitType.kImperial Then
                UnitString = " in"
            Else
                UnitString = " mm"
            End If
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Seeds each field except mvarDefaultPortType. It runs only when an instance is created with
    ''' New, not when a formatter rebuilds one from saved data, so these values and the line at the
    ''' end are not applied then.
    ''' </summary>
    Public Sub New()
        mvarApplication = "Hydraulic"
        mvarBalloonType = EnumBalloonType.kCircle
        mvarNameingStyle = EnumNamingStyle.kOption1
        mvarSolinoidNameingStyle = EnumSolenoidNamingStyle.kus
        mvarNamingPreference = EnumNamingPreference.kLeftToRight
        ' Has no unit pair, so 0.667 is returned in whichever unit the drawing uses.
        mvarJumperRadius = 0.667
        mvarConnectorSize = EnumConnectorSize.kMedium
        mvarConnectionPoint = EnumConnectionPoint.kOff
        mvarJumperOnIntersection = True
        mvarPortSymbol = EnumExternalPortSymbol.kCircle
        mvarPortAlignment = True
        mvarPortBalloon = False
        mvarDispAccessoryITemID = True
        mvarDispAccessoryItemIDAsPerComp = False
        mvarIsAccessoryItemIDNumeric = True
        mvarEnvelopeLineColor = 0
        mvarEnvelopeLineType = "HIDDEN"
        mvarPropertyManagerLoadBehavior = True
        mvarExplorerLoadBehavior = True
        ' Every pair starts at 0.13 in and 3 mm, which are close to each other but not an exact
        ' conversion.
        mvarItemNoTextSizeIN = 0.13
        mvarItemNoTextSizeMM = 3
        mvarDisplayTextSizeIN = 0.13
        mvarDisplayTextSizeMM = 3

        mvarListTextSizeIN = 0.13
        mvarListTextSizeMM = 3

        mvarPortDistanceIN = 0.13
        mvarPortDistanceMM = 3


        mvarConnectionDistanceIN = 0.13
        mvarConnectionDistanceMM = 3

        ' Imperial by default, so the unit properties return the inch fields until DrawingUnit is
        ' changed.
        mvarDrawingUnit = EnumUnitType.kImperial
        mvarItemIDSeparator = EnumItemIDSeparator.kDash
        mvarMonochromeSymbols = True
		mvarShowPortConfigDialouge = True
		mvarSelectedLanguage = "English"

        ' A Shared property: once any Settings instance has been built, it holds for every Windows
        ' Forms control in the process, and touching a control from a thread other than its
        ' creator is no longer reported as an InvalidOperationException under a debugger.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
    End Sub


#End Region

End Class

#End Region
