Imports System.IO
Imports System.Xml.Serialization
''' <summary>
''' Exposed to COM under this ProgId. Each instance loads a PathConfig when it is created and keeps
''' it in PathConfiguration, and most settable properties write through to it. The path-related
''' setters then save the whole object back with SaveConfigFile. The SQL and first-use setters
''' change only the in-memory copy until some later save. Every file path is recomputed through
''' LocalSettingsPath each time it is read.
''' </summary>
<System.Runtime.InteropServices.ProgId("CUtility_NET.CUtility")>
Public Class CUtility
    Private mvarLockLicenseFileName As String
    Private mvarLockIsStandAlone As String
    Private mvarLockLicenseFilePath As String
    Private mvarLockComputerName As String
    Private mvarLockHyDrawFeatureName As String
    Private mvarLockHyDrawVersion As String
    Private mvarEmailAddressProductActivate As String
    Private mvarHyDrawPaymentPage As String
    ''' <summary>
    ''' Resource folders hang off LocalSettingsPath, so they follow the same common-or-per-user
    ''' choice and rerun its write probe on every read.
    ''' </summary>
    Public ReadOnly Property DefaultResourcePath() As String
        Get
            Return LocalSettingsPath & "\Resources\English"
        End Get
    End Property
    Public ReadOnly Property HyDrawResourcePath() As String
        Get
            Return LocalSettingsPath & "\Resources"
        End Get
    End Property
    Public ReadOnly Property HyDrawPaymentPage() As String
        Get
            Dim retVal As String
            retVal = "http://www.fabrikam.example/HyDrawV600Buy.asp"
            Return retVal
        End Get
    End Property
    Public ReadOnly Property EmailAddressProductActivate() As String
        Get
            Dim retVal As String
            retVal = "Support@fabrikam.example"
            Return retVal
        End Get
    End Property


    Public ReadOnly Property LockHyDrawVersion() As String
        Get
            Dim retVal As String
            retVal = "HLM2020"
            Return retVal
        End Get
    End Property
    Public ReadOnly Property LockHyDrawFeatureName() As String
        Get
            Dim retVal As String
            retVal = "HLM"
            Return retVal
        End Get
    End Property






    ''' <summary>
    ''' The getter reads the loaded PathConfig. The setter updates it and at once rewrites the
    ''' config file through SaveConfigFile, so a failure to open that file surfaces as an exception
    ''' from the setter.
    ''' </summary>
    Public Property LockComputerName() As String
        Get
            LockComputerName = PathConfiguration.LockComputerName
        End Get
        Set(ByVal value As String)
            PathConfiguration.LockComputerName = value
            SaveConfigFile()
        End Set
    End Property
    ''' <summary>
    ''' The LicCode folder sits beneath the machine-wide settings folder, never beneath the per-user
    ''' fallback chosen by LocalSettingsPath.
    ''' </summary>
    Public ReadOnly Property LockLicenseFilePath As String
        Get
            Dim retVal As String
            retVal = GlobalSettingsPath & "\LicCode"
            Return retVal
        End Get

    End Property


    ''' <summary>
    ''' Built from the machine-wide application data folder, so all users of the computer share it;
    ''' nothing here creates the folder.
    ''' </summary>
    Public ReadOnly Property GlobalSettingsPath() As String
        Get
            GlobalSettingsPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Fabrikam\Hydraw Library Manager 2020"
        End Get

    End Property
    ''' <summary>
    ''' Each call repeats the probe and, on the fallback path, the copy checks. Callers that read
    ''' several file properties in a row do this work each time.
    ''' </summary>
    Public ReadOnly Property LocalSettingsPath As String
        Get
            Dim CommonPath As String = GlobalSettingsPath
            Try
                ' The common folder when a file can be written there; else the user's own folder, where
                ' each missing file below is copied from the common folder or written with its default.
                Dim probe As New StreamWriter(CommonPath & "\DocSettings.xml")
                ' Opening the StreamWriter creates DocSettings.xml or empties an existing one, and
                ' closing it at once leaves an empty file. Reaching this line means the folder is
                ' writable.
                probe.Close()
                Return CommonPath
            Catch ex As Exception
                ' This is the per-user roaming application data folder, with the same subfolder
                ' names as the common one.
                Dim LocalPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Fabrikam\Hydraw Library Manager 2020"
                If Not System.IO.Directory.Exists(LocalPath) Then
                    ' CreateDirectory also creates any missing parent folders.
                    System.IO.Directory.CreateDirectory(LocalPath)
                End If

                ' Files already in the per-user folder are left as they are; only absent ones are
                ' filled, first by copy and then from the embedded resource text.
                ' PartsListSettings.xml, PortListSettings.xml and DocSettings.xml get no such
                ' seeding.
                If CopyFileToLocal("Config.xml", LocalPath, CommonPath) = False Then System.IO.File.WriteAllText(LocalPath & "\Config.xml", My.Resources.Config)
                If CopyFileToLocal("Settings.xml", LocalPath, CommonPath) = False Then System.IO.File.WriteAllText(LocalPath & "\Settings.xml", My.Resources.Settings)
                If CopyFileToLocal("ConnectionLineProperty.xml", LocalPath, CommonPath) = False Then System.IO.File.WriteAllText(LocalPath & "\ConnectionLineProperty.xml", My.Resources.ConnectionLineProperty)
                Return LocalPath
            End Try
        End Get

    End Property
    ''' <summary>
    ''' Returns True when the local file already exists, which is never overwritten, or when the
    ''' common copy was copied in. Returns False when neither file exists or any IO error occurs,
    ''' which makes the caller write the default content instead.
    ''' </summary>
    Private Function CopyFileToLocal(ByVal FileName As String, LocalPath As String, CommonPath As String) As Boolean
        Try
            If Not System.IO.File.Exists(LocalPath & "\" & FileName) Then
                If System.IO.File.Exists(CommonPath & "\" & FileName) Then
                    System.IO.File.Copy(CommonPath & "\" & FileName, LocalPath & "\" & FileName)
                    Return True
                End If
            Else
                Return True

            End If
        Catch ex As Exception

        End Try
        Return False

    End Function


    ''' <summary>
    ''' Points to PartsListSettings.xml in whichever settings folder LocalSettingsPath picks at the
    ''' moment of the call.
    ''' </summary>
    Public ReadOnly Property PartsLsitSettingsFile As String
        Get

            Return LocalSettingsPath & "\PartsListSettings.xml"
        End Get
    End Property
    Public ReadOnly Property PortsLsitSettingsFile As String
        Get

            Return LocalSettingsPath & "\PortListSettings.xml"
        End Get
    End Property
    ''' <summary>
    ''' ConfigFile is the default target of both ReadConfig and SaveConfigFile.
    ''' </summary>
    Public ReadOnly Property ConfigFile() As String
        Get
            ConfigFile = LocalSettingsPath & "\Config.xml"

        End Get
    End Property
    ''' <summary>
    ''' SettingsFile is the file ReadApplicationSetting deserializes.
    ''' </summary>
    Public ReadOnly Property SettingsFile() As String
        Get
            SettingsFile = LocalSettingsPath & "\Settings.xml"
        End Get

    End Property

    ''' <summary>
    ''' The String value converts to PathConfig's Integer field, so text that isn't a number throws
    ''' InvalidCastException before anything is saved.
    ''' </summary>
    Public Property LockServerPort() As String
        Get
            LockServerPort = PathConfiguration.LockServerPort
        End Get
        Set(ByVal value As String)
            PathConfiguration.LockServerPort = value
            SaveConfigFile()
        End Set
    End Property
    ''' <summary>
    ''' PathConfig stores this as an Integer, and the getter compares its trimmed text form. So 1
    ''' gives True, 0 gives False, and any other number, such as 2, also gives True, which matches
    ''' the PathConfig default of 1.
    ''' </summary>
    Public Property LockIsStandAlone() As Boolean
        Get
            Dim flag As String = PathConfiguration.LockIsStandAlone
            If Trim(flag) = "1" Then
                LockIsStandAlone = True

            ElseIf Trim(flag) = "0" Then
                LockIsStandAlone = False

            Else
                LockIsStandAlone = True

            End If


        End Get
        Set(ByVal value As Boolean)
            ' The setter writes "1" or "0", which converts back into the Integer field, then
            ' saves.
            Dim strVal As String
            If value Then
                strVal = "1"
            Else
                strVal = "0"
            End If
            PathConfiguration.LockIsStandAlone = strVal
            SaveConfigFile()

        End Set
    End Property

    Public ReadOnly Property LockLicenseFileName() As String
        Get
            LockLicenseFileName = "HLM Lic Code.txt"
        End Get
    End Property

    Public ReadOnly Property ProductName() As String
        Get
            ProductName = "Hydraw Library Manager"
        End Get
    End Property
    Public ReadOnly Property ProductVersion() As String
        Get
            ProductVersion = "HLM2020 SP1 - CAD"
        End Get
    End Property
    Public ReadOnly Property ProductBuildVersion() As String
        Get
            ProductBuildVersion = "HLM2020.0.1.4"
        End Get
    End Property


    Public ReadOnly Property IsRelease() As Boolean
        Get
            IsRelease = True
        End Get
    End Property
    Public ReadOnly Property HyDrawV500ReleaseData() As DateTime
        Get
            HyDrawV500ReleaseData = #4/9/2010 7:00:00 PM#
        End Get
    End Property
    Public ReadOnly Property CompanyName As String
        Get
            Return "Fabrikam, Inc."
        End Get
    End Property
    Public ReadOnly Property CopyRightInfo As String
        Get
            Return "2019 Fabrikam,Inc."
        End Get
    End Property
    Public ReadOnly Property LibraryName() As String
        Get
            Return "HyDrawData.mdb"
        End Get
    End Property
    Public ReadOnly Property SubsystemDatabaseName As String
        Get
            Return "MyStacksData.mdb"
        End Get
    End Property
    Public ReadOnly Property UserLibraryData() As String
        Get
            Return "ComponentData.mdb"
        End Get
    End Property
    Public ReadOnly Property PI() As String
        Get
            Return CStr(CPI)
        End Get
    End Property

    Public Property UseMDToolsData() As Boolean
        Get
            UseMDToolsData = PathConfiguration.UseMDToolsData
        End Get
        Set(ByVal value As Boolean)
            PathConfiguration.UseMDToolsData = value
            SaveConfigFile()
        End Set
    End Property

    Public Property QMUserName() As String
        Get
            QMUserName = PathConfiguration.QMUserName
        End Get
        Set(ByVal value As String)
            PathConfiguration.QMUserName = value
            SaveConfigFile()
        End Set
    End Property

    Public Property QMPassword() As String
        Get
            QMPassword = PathConfiguration.QMPassword
        End Get
        Set(ByVal value As String)
            PathConfiguration.QMPassword = value
            SaveConfigFile()
        End Set
    End Property

    Public Property MDToolLibraryPath() As String
        Get
            MDToolLibraryPath = PathConfiguration.MDToolsLibraryPath
        End Get
        Set(ByVal value As String)
            PathConfiguration.MDToolsLibraryPath = value
            SaveConfigFile()
        End Set
    End Property

    Public Property Language() As String
        Get
            Language = PathConfiguration.HLMLanguage
        End Get
        Set(ByVal value As String)
            PathConfiguration.HLMLanguage = value
            SaveConfigFile()
        End Set
    End Property
    Public Property DataPath() As String
        Get
            DataPath = PathConfiguration.DataLibraryPath
        End Get
        Set(ByVal value As String)
            PathConfiguration.DataLibraryPath = value
            SaveConfigFile()
        End Set
    End Property

    ''' <summary>
    ''' Both getter and setter go through PathConfig, which routes the value to its SQL or
    ''' file-based field according to UseSQLLibrary. Changing UseSQLLibrary first therefore changes
    ''' what this property reads and writes.
    ''' </summary>
    Public Property SymbolLibraryPath() As String
        Get
            Return PathConfiguration.SymbolLibraryPath
        End Get
        Set(ByVal value As String)
            PathConfiguration.SymbolLibraryPath = value
            SaveConfigFile()
        End Set
    End Property
    Public Property SubSystemDataPath() As String
        Get
            Return PathConfiguration.SubSystemDataPath
        End Get

        Set(ByVal Value As String)
            PathConfiguration.SubSystemDataPath = Value
            SaveConfigFile()
        End Set
    End Property

    Public Property ProductSerialNo() As String
        Get
            Dim f As String
            f = PathConfiguration.ProductSerialNumber
            Return f
        End Get
        Set(ByVal value As String)
            PathConfiguration.ProductSerialNumber = value
            SaveConfigFile()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the path setters, this setter, the other SQL setters and IsFirstUse do not call
    ''' SaveConfigFile. The change reaches disk only when a later save runs.
    ''' </summary>
    Public Property SQLEnableLibraryModification() As Boolean
        Get
            Return PathConfiguration.SQLEnableLibraryModification
        End Get
        Set(ByVal Value As Boolean)
            PathConfiguration.SQLEnableLibraryModification = Value
        End Set
    End Property

    Public Property SQLUserConfigurable() As Boolean
        Get
            Return PathConfiguration.SQLUserConfigurable
        End Get
        Set(ByVal Value As Boolean)
            PathConfiguration.SQLUserConfigurable = Value
        End Set
    End Property

    Public Property UseSQLLibrary() As Boolean
        Get
            Return PathConfiguration.UseSQLLibrary
        End Get
        Set(ByVal value As Boolean)
            PathConfiguration.UseSQLLibrary = value
        End Set
    End Property
    Public Property SQLUserName() As String
        Get
            SQLUserName = PathConfiguration.SQLUserName
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLUserName = value
        End Set
    End Property
    Public Property SQLPassword() As String
        Get
            SQLPassword = PathConfiguration.SQLPassword
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLPassword = value
        End Set
    End Property
    Public Property SQLServerName() As String
        Get
            SQLServerName = PathConfiguration.SQLServerName
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLServerName = value
        End Set
    End Property
    Public Property SQLSymbolLibrary() As String
        Get
            SQLSymbolLibrary = PathConfiguration.SQLSymbolLibrary
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLSymbolLibrary = value
        End Set
    End Property
    Public Property SQLSubSystemLibrary() As String
        Get
            SQLSubSystemLibrary = PathConfiguration.SQLSubSystemLibrary
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLSubSystemLibrary = value
        End Set
    End Property

    Public Property IsFirstUse() As Boolean
        Get
            IsFirstUse = PathConfiguration.UseFirstTime
        End Get
        Set(ByVal value As Boolean)
            PathConfiguration.UseFirstTime = value
        End Set
    End Property
    ''' <summary>
    ''' Checks the paths for the active mode. In SQL mode that is the server name plus the SQL
    ''' symbol and subsystem folders; otherwise it is the data, symbol and subsystem folders. Each
    ''' value must be non-blank and each folder must exist. A Nothing value throws on Trim, and the
    ''' catch turns that, like any other exception, into False.
    ''' </summary>
    Public Function IsValidLibraryPaths() As Boolean
        Try


            If UseSQLLibrary Then
                If SQLServerName.Trim = String.Empty Then Return False
                If SQLSymbolLibrary.Trim = String.Empty Then Return False
                If SQLSubSystemLibrary.Trim = String.Empty Then Return False

                ' The SQL library locations are checked as folders on disk, not as objects on the
                ' server.
                If Not (IO.Directory.Exists(SQLSymbolLibrary)) Then Return False
                If Not (IO.Directory.Exists(SQLSubSystemLibrary)) Then Return False


            Else
                If DataPath.Trim = String.Empty Then Return False
                If SymbolLibraryPath.Trim = String.Empty Then Return False
                If SubSystemDataPath.Trim = String.Empty Then Return False

                If Not (IO.Directory.Exists(DataPath)) Then Return False
                If Not (IO.Directory.Exists(SymbolLibraryPath)) Then Return False
                If Not (IO.Directory.Exists(SubSystemDataPath)) Then Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Property SQLComponentData() As String
        Get
            SQLComponentData = PathConfiguration.SQLComponentData
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLComponentData = value
        End Set
    End Property
    Public Property SQLGeometryData() As String
        Get
            SQLGeometryData = PathConfiguration.SQLGeometryData
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLGeometryData = value
        End Set
    End Property
    Public Property SQLHyDrawData() As String
        Get
            SQLHyDrawData = PathConfiguration.SQLHyDrawData
        End Get
        Set(ByVal value As String)
            PathConfiguration.SQLHyDrawData = value
        End Set
    End Property

    Public Function IsFileExist(ByVal FilePath As String) As Boolean
        Return IO.File.Exists(FilePath)
    End Function
    Public Function IsFolderExist(ByVal folderPath As String) As Boolean
        Return IO.Directory.Exists(folderPath)
    End Function

    ''' <summary>
    ''' Recursively strips every trailing backslash: "C:\Data\\" becomes "C:\Data\" and then
    ''' "C:\Data". A string with no trailing backslash is returned as is.
    ''' </summary>
    Public Function UnqualifyPath(ByVal strPath As String) As String
        If Right(strPath, 1) = "\" Then Return UnqualifyPath(Left(strPath, Len(strPath) - 1))
        Return strPath
    End Function
    ''' <summary>
    ''' Example: O'Brien becomes 'O''Brien', and an empty string gives ''.
    ''' </summary>
    Public Function AddQuotes(ByVal strVal As String) As String

        ' The function takes, as a parameter, a string containing a SQL column
        ' name or value, and adds single quotes to perform like to SQL statements.
        ' Single quotes contained in the original value are replaced, and
        '  replaced with two single quotes ('') to maintain SQL string validity.

        AddQuotes = "'" & Replace(strVal, "'", "''") & "'"

    End Function

    ''' <summary>
    ''' Reads Config.xml from the folder chosen by LocalSettingsPath. Read failures leave defaults
    ''' rather than failing construction.
    ''' </summary>
    Public Sub New()
        ReadConfig()
    End Sub
#Region "Initialize using user specified path"
    'used when user specifying the path for command line switch eg, <prog> /path <path value>
    Public Sub New(ByVal UserSpecifiedPath As String)
        ' Falls back to ConfigFile when the given path is empty or names no existing file. Later
        ' setters still save to ConfigFile, not to this path, because they call SaveConfigFile
        ' without an argument.
        ReadConfig(UserSpecifiedPath)
    End Sub
#End Region

#Region " Path Related Functions "

    ''' <summary>
    ''' Splits on backslash and keeps the last piece. "C:\Dir\Part.ipt" gives "Part.ipt", a string
    ''' with no backslash comes back whole, and a path ending in a backslash gives "". Forward
    ''' slashes are not treated as separators.
    ''' </summary>
    Public Function GetFileName(ByVal FilePath As String) As String
        If Trim(FilePath) = "" Then
            GetFileName = ""
        Else
            Dim f As String() = Split(FilePath, "\")
            GetFileName = f(UBound(f))
        End If

    End Function
    ''' <summary>
    ''' Removes exactly the characters GetFileExt reports. For "a.b.txt" that is ".txt", leaving
    ''' "a.b"; a name with no dot is returned unchanged.
    ''' </summary>
    Public Function GetFileNameWithOutExt(ByVal FileName As String) As String

        Dim strExt As String

        If Trim(FileName) = "" Then
            GetFileNameWithOutExt = ""
            Exit Function
        End If

        strExt = GetFileExt(FileName)

        GetFileNameWithOutExt = Left(FileName, Len(FileName) - Len(strExt))

        ' By using the Len function from above, we are dynamically
        '  specifying the length of characters which we want to chop
        '  off the end of the FileName parameter.

    End Function
    ''' <summary>
    ''' Rejoins every piece but the last, each followed by a backslash, so "C:\Dir\Part.ipt" gives
    ''' "C:\Dir\". With no backslash the loop never runs and the result is "".
    ''' </summary>
    Public Function GetFolderPath(ByVal FilePath As String) As String
        If Trim(FilePath) = "" Then
            GetFolderPath = ""
        Else
            Dim f As String() = Split(FilePath, "\")
            Dim Result As String = ""
            For i As Integer = 0 To UBound(f) - 1
                Result = Result & f(i) & "\"
            Next i
            GetFolderPath = Result
        End If

    End Function
    ''' <summary>
    ''' Splits the whole string on dots and returns the last piece with a dot in front:
    ''' "report.v2.xml" gives ".xml", and "README" gives "".
    ''' </summary>
    Public Function GetFileExt(ByVal FileName As String) As String
        If Trim(FileName) = "" Then
            GetFileExt = ""
            Exit Function
        End If

        Dim f As String() = Split(FileName, ".")

        If UBound(f) > 0 Then
            GetFileExt = "." & f(UBound(f))
        Else

            GetFileExt = ""

        End If

    End Function
    Public Function isNullThenBlank(ByVal strVal As Object) As String

        ' The function takes, as a parameter, a variant value.
        ' The function checks the value for the occurance of a NULL value.
        ' If a NULL is found, then a blank string is returned, else the
        ' parameter is returned as a string

        If IsDBNull(strVal) Then
            isNullThenBlank = ""
        Else
            isNullThenBlank = CStr(strVal)
        End If

    End Function
#End Region

    ''' <summary>
    ''' Formats with the en-US number format, so the decimal separator is always a period: 1234.5
    ''' gives "1234.5" whatever the current culture.
    ''' </summary>
    Public Function ConvertToEnUSLocale(ByVal strVal As Double) As String

        'this function to convert any currency value to en-US locale
        Dim enUS As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Return strVal.ToString(enUS.NumberFormat)

    End Function

    Public Function ConvertToCurrentLocale(ByVal strVal As String) As Double

        Dim f As Double
        Dim oldCI As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        ' Val reads the leading numeric part, always with a period as the decimal separator, and
        ' stops at the first character it cannot use: "12.5kg" gives 12.5 and "abc" gives 0.
        f = Val(strVal)
        Return f.ToString(oldCI.NumberFormat)
    End Function

    ''' <summary>
    ''' Reads Settings.xml from the settings folder; one that can't be parsed gives the defaults.
    ''' </summary>
    Public Shared Function ReadApplicationSetting() As Settings
        ' A new CUtility is built to resolve the settings path, and building it also runs
        ' ReadConfig.
        Dim oUtility As New CUtility
        Dim serializer As New XmlSerializer(GetType(Settings))
        ' The reader is opened outside the Try, so an exception from opening it reaches the
        ' caller. Only deserialization errors fall back to a new Settings.
        Dim settingsReader As New StreamReader(oUtility.SettingsFile)
        Try
            Return CType(serializer.Deserialize(settingsReader), Settings)
        Catch ex As Exception
            Return New Settings()
        Finally
            ' Finally closes the reader on both the success path and the fallback path.
            settingsReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads the file SaveConnectionSettings writes: two flag fields and a run of binary digits,
    ''' separated by semicolons. Returns True only when every step succeeds. On any exception, such
    ''' as a missing file or too few fields, it returns False, possibly after some ByRef arguments
    ''' have already been set.
    ''' </summary>
    Public Function ReadProxySettings(ByRef host As String, ByRef port As String, ByRef username As String, ByRef password As String, ByRef IsProxyConnection As Boolean, ByRef IsAuthRequired As Boolean) As Boolean
        Dim ProxySettingsPath As String = LocalSettingsPath & "\ProxySettings.dat"
        Try
            Dim sp As New StreamReader(ProxySettingsPath)
            Dim SettingsString As String = sp.ReadToEnd
            sp.Close()
            Dim vals As String() = SettingsString.Split(";")
            ' Each flag field is compared with 0 after conversion, so "0" means False and any
            ' other number means True.
            If vals(0) = 0 Then
                IsAuthRequired = False
            Else
                IsAuthRequired = True
            End If
            If vals(1) = 0 Then
                IsProxyConnection = False
            Else
                IsProxyConnection = True
            End If
            ' Turns the digits back into text, eight per character. The trailing line breaks
            ' written by SaveConnectionSettings leave a short final chunk. Its Substring fails,
            ' and decoding ends with the text gathered so far.
            SettingsString = ConvertBinaryToHex(vals(2))
            ' The decoded text has the form host;port;user;password*, so this split yields the
            ' four fields.
            vals = SettingsString.Split(";")
            host = vals(0)
            port = vals(1)
            username = vals(2)
            Dim strtmp As String = vals(3)
            ' Only the part before the first asterisk is kept, which drops the end marker and
            ' anything after it.
            vals = strtmp.Split("*")
            password = vals(0)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes ProxySettings.dat in the settings folder as "auth;proxy;" followed by host, port,
    ''' user name and password. These four are joined by semicolons, ended by an asterisk, and each
    ''' character is written as eight binary digits. Returns True once the file is written and False
    ''' if writing fails.
    ''' </summary>
    Public Function SaveConnectionSettings(ByVal IsAuTh As Boolean, ByVal IsProxy As Boolean, ByVal Host As String, ByVal Port As String, ByVal UserName As String, ByVal Password As String)
        Dim ProxySettingsPath As String = LocalSettingsPath & "\ProxySettings.dat"
        Dim settings As String = String.Empty
        If IsAuTh Then
            settings += 1 & ";"
        Else
            settings += 0 & ";"
        End If
        If IsProxy Then
            settings += 1 & ";"
        Else
            settings += 0 & ";"
        End If
        Const SEPARATOR_CHR As Char = "*"
        Const SEPARATOR_STR As String = SEPARATOR_CHR & ""

        ' The asterisk marks where the password ends, so ReadProxySettings can cut off whatever
        ' follows it.
        Dim password2 As String = Host & ";" & Port & ";" & UserName & ";" & Password & SEPARATOR_STR
        Dim EncryptedMail As String = String.Empty
        Dim i As Integer
        Dim value As String
        For i = 0 To password2.Length - 1
            ' LongToBinary gives 64 digits grouped into bytes with spaces, and the last eight
            ' characters are the low byte. So "A" (code 65) becomes "01000001", and a character
            ' code above 255 keeps only its low eight bits.
            value = LongToBinary(Asc(password2.Substring(i, 1)))
            EncryptedMail &= value.Substring(value.Length - 8)
        Next i
        settings += EncryptedMail
        Try
            ' False overwrites any existing file.
            Using sw As New StreamWriter(ProxySettingsPath, False)  ' False means create new file, don't append
                ' WriteLine after appending vbNewLine leaves two line breaks at the end of the
                ' file.
                sw.WriteLine(settings & vbNewLine)
                sw.Close()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Each eight-digit group is read as a number through BinaryToLong and turned into a character
    ''' with Chr, so "0100000101000010" gives "AB". A final group shorter than eight throws inside
    ''' the Try, and the text decoded so far is returned.
    ''' </summary>
    Private Function ConvertBinaryToHex(ByVal Str As String) As String
        Dim RetVal As String = String.Empty
        Try
            Dim Lng As Long
            Dim Index As Integer
            Dim HexStr As String

            For Index = 0 To Str.Length - 1 Step 8
                HexStr = Str.Substring(Index, 8)
                Lng = BinaryToLong(HexStr)
                RetVal &= Chr(Lng)
            Next Index
            Return RetVal
        Catch ex As Exception
            Return RetVal
        End Try

    End Function
    ''' <summary>
    ''' Takes the 16-digit uppercase hex form of the value and expands each digit to four bits by
    ''' testing the weights 8, 4, 2 and 1. So 65 gives 56 zeros followed by 01000001. With
    ''' separate_bytes, the 64 digits become eight groups joined by single spaces, 71 characters in
    ''' all.
    ''' </summary>
    Private Function LongToBinary(ByVal long_value As Long, _
Optional ByVal separate_bytes As Boolean = True) As String
        ' Convert to binary.
        Dim hex_string As String = long_value.ToString("X")
        ' A negative value already prints as 16 hex digits of its two's complement, so the padding
        ' only affects non-negative values.
        hex_string = hex_string.PadLeft(16, "0")
        Dim result As String = ""
        ' Process each digit.
        For i As Integer = 0 To 15
            ' Get the next hex digit.
            Dim dig As Integer = Integer.Parse( _
                hex_string.Substring(i, 1), _
                Globalization.NumberStyles.HexNumber)

            ' Convert the hex digit to binary.
            Dim val As Integer = 8
            Dim bin_dig As String = ""
            For j As Integer = 0 To 3
                If (dig And val) <> 0 Then
                    bin_dig &= "1"
                Else
                    bin_dig &= "0"
                End If
                val \= 2
            Next

            ' Add the value to the result.
            result &= bin_dig
        Next

        ' See if we should add spaces between bytes.
        If separate_bytes Then
            Dim temp As String = ""
            For i As Integer = 0 To result.Length - 8 Step 8
                temp &= result.Substring(i, 8) & " "
            Next

            ' Drops the space added after the last group.
            result = temp.Substring(0, temp.Length - 1)
        End If

        Return result
    End Function
    ''' <summary>
    ''' Accepts digits with or without spaces and with an optional &amp;B prefix, then left-pads
    ''' them with zeros to 64. It reads 16 groups of four bits, weighting each group's digits 8, 4,
    ''' 2, 1 from the left, into a hex string for Long.Parse. So "01000001" becomes
    ''' "0000000000000041", which is 65.
    ''' </summary>
    Private Function BinaryToLong(ByVal binary_value As String) As Long
        ' Remove spaces.
        binary_value = binary_value.Trim.ToUpper
        If binary_value.StartsWith("&B") Then
            binary_value = binary_value.Substring(2)
        End If
        ' Spaces are removed after the prefix check, so "&B 0100" is also accepted.
        binary_value = binary_value.Replace(" ", "")

        ' Pad to a multiple of 8 bits.
        binary_value = binary_value.PadLeft(64, "0")

        ' Process each group of 4 bits.
        Dim hex_string As String = ""
        For i As Integer = 0 To 15
            ' Get the next 4 bits as a hex digit.
            Dim val As Integer = 1
            Dim dig As Integer = 0
            For j As Integer = 3 To 0 Step -1
                If binary_value.Substring(i * 4 + j, 1).Equals("1") Then _
                    dig += val
                val *= 2
            Next

            ' Add the value to the hex string.
            hex_string &= dig.ToString("X")
        Next

        ' Convert the hex string to a long.
        Return Long.Parse(hex_string, Globalization.NumberStyles.HexNumber)
    End Function
    ''' <summary>
    ''' Produces the ID that follows CurrentID. A blank ID gives "1", and a whole integer is
    ''' incremented: "12" gives "13" and "-3" gives "-2". Otherwise SplitText separates the longest
    ''' numeric tail, so "PUMP9" gives "PUMP10". A negative tail moves further from zero, so "A-3"
    ''' gives "A-4".
    ''' </summary>
    Public Shared Function GetNewItemID(ByVal CurrentID As String) As String
        Dim intPart As Integer
        Dim intVal As Integer
        Dim strFirstPart, strSecondpart As String

        If CurrentID.Trim = String.Empty Then Return "1"
        If Int32.TryParse(CurrentID, intVal) Then
            intVal = intVal + 1
            Return intVal.ToString
        Else
            strSecondpart = String.Empty
            strFirstPart = String.Empty
            ' A one-character ID skips SplitText and becomes the tail with an empty prefix. So "B"
            ' gives "C", and "Z" gives "A" because ChangeFirstPart returns the empty prefix
            ' unchanged.
            If CurrentID.Length > 1 Then
                SplitText(CurrentID, strFirstPart, strSecondpart)
            Else
                strSecondpart = CurrentID
                strFirstPart = String.Empty
            End If

            If Int32.TryParse(strSecondpart, intPart) Then
                If intPart < 0 Then
                    intPart = intPart - 1
                    Return strFirstPart & intPart.ToString
                Else
                    intPart = intPart + 1
                    Return strFirstPart & intPart.ToString
                End If
            Else
                ' A tail that is not a number is always a single character and is taken by its
                ' character code. Any character other than Z or z steps to the next code, so "AB"
                ' gives "AC" and "b" gives "c".
                intPart = Convert.ToInt32(Convert.ToChar(strSecondpart))
                If Char.ToUpper(CChar(strSecondpart), New Globalization.CultureInfo("en-US")) <> "Z" Then
                    intPart = intPart + 1
                    Return strFirstPart & Convert.ToChar(intPart)
                Else
                    ' Subtracting 25 wraps Z to A and z to a, and the carry moves into the prefix:
                    ' "AZ" gives "BA" and "ZZ" gives "ZAA".
                    intPart = intPart - 25
                    Return ChangeFirstPart(strFirstPart) & Convert.ToChar(intPart)
                End If

            End If

        End If

    End Function
    ''' <summary>
    ''' Advances the prefix's last character by one within A–Y or a–y. A final Z or z is kept and a
    ''' new A or a is appended after it, so "Z" becomes "ZA". A blank prefix, or one ending in any
    ''' other character such as a digit, comes back unchanged.
    ''' </summary>
    Private Shared Function ChangeFirstPart(ByVal FPart As String) As String
        If FPart.Trim <> String.Empty Then
            Dim i As Integer
            Dim tmpchar As String
            tmpchar = FPart.Substring(FPart.Length - 1)
            i = Convert.ToInt32(Convert.ToChar(tmpchar))
            If i > 64 And i < 90 Then
                Return FPart.Substring(0, FPart.Length - 1) & Convert.ToChar(i + 1)

            ElseIf i = 90 Then
                Return FPart & "A"
            ElseIf i > 96 And i < 122 Then
                Return FPart.Substring(0, FPart.Length - 1) & Convert.ToChar(i + 1)

            ElseIf i = 122 Then
                Return FPart & "a"
            End If
        End If


        Return FPart

    End Function
    ''' <summary>
    ''' Grows the suffix one character at a time from the end while Int32.TryParse accepts it, and
    ''' at the first failure keeps the previous split: "AB12" gives "AB" and "12". If the last
    ''' character is not numeric, the loop exits with that one character as Secondpart. If the whole
    ''' text parses, the loop runs out with the entire text as Secondpart and an empty FisrtPart.
    ''' </summary>
    Public Shared Sub SplitText(ByVal TextToSplit As String, ByRef FisrtPart As String, ByRef Secondpart As String)
        Dim totlen, i, j As Integer
        totlen = TextToSplit.Length
        For i = 1 To totlen
            Secondpart = TextToSplit.Substring(totlen - i)
            FisrtPart = TextToSplit.Substring(0, totlen - i)
            ' TryParse also accepts a leading sign and surrounding spaces, so "A-3" splits as "A"
            ' and "-3", with the sign kept on the number.
            If Int32.TryParse(Secondpart, j) = False Then
                If i > 1 Then
                    Secondpart = TextToSplit.Substring(totlen - (i - 1))
                    FisrtPart = TextToSplit.Substring(0, totlen - (i - 1))
                Else
                    Exit For

                End If
                Exit For

            End If


        Next


    End Sub
#Region "Ballon Type"

    ''' <summary>
    ''' Compares the display text with each localized name from ResManager in the order listed, and
    ''' the first equal name wins. Text that matches none of them maps to kNone, the same as the
    ''' "None" entry.
    ''' </summary>
    Public Shared Function GetBalloonTypeIndex(ByVal BalloonTypeString As String) As Settings.EnumBalloonType
        Dim oResManager As New VestLocalization.ResManager

        Select Case BalloonTypeString
            Case oResManager.GetString("None")
                Return Settings.EnumBalloonType.kNone
            Case oResManager.GetString("Circle")
                Return Settings.EnumBalloonType.kCircle

            Case oResManager.GetString("Oval")
                Return Settings.EnumBalloonType.kOval

            Case oResManager.GetString("Rectangle")
                Return Settings.EnumBalloonType.kRectangle
            Case oResManager.GetString("Rounded Rectangle")
                Return Settings.EnumBalloonType.kRoundedRectangle

            Case oResManager.GetString("Hexagon")
                Return Settings.EnumBalloonType.kHexagon

            Case Else
                Return Settings.EnumBalloonType.kNone

        End Select
    End Function

#End Region

#Region "CaxPath"

    Private Const TotalSymbolsAllowedIndemo As Integer = 10
    Private Const TotalComponentsAllowedIndemo As Integer = 5
    ''' <summary>
    ''' ReadConfig fills this in each constructor, and every failure path there assigns a new
    ''' PathConfig, so later property calls always have an object to use.
    ''' </summary>
    Private PathConfiguration As PathConfig
    ''' <summary>
    ''' XmlSerializer writes it to and reads it from Config.xml through its public read/write
    ''' properties; the private fields are only their storage.
    ''' </summary>
    Public Class PathConfig
        Private mvarDataLibraryPath As String
        Private mvarLockComputerName As String
        Private mvrIsStandAlone As Integer
        Private mvrLockServerPort As Integer
        Private mvrProductSerialNumber As String
        Private mvrSolenoidNamingStyle As String
        Private mvrSymbolLibraryPath As String
        Private mvrsubSystemDataPath As String
        Private mvrLockAppId As String
        Private mvrMDToolsLibraryPath As String
        Private bolUseMDToolsData As Boolean
        Private strQMPassword As String
        Private strQMUserName As String
        Private mvrHLMLanguage As String
        Private mvarUseSQLLibrary As Boolean
        Private mvarSQLServerName As String
        Private mvarSQLUserName As String
        Private mvarSQLPwd As String
        Private mvarUseFirstTime As Boolean
        Private mvarSQLSymbolLibraryPath As String
        Private mvarSQLSubSystemDataPath As String
        Private mvarSQLUserConfigurable As Boolean
        Private mvarSQLEnableLibModification As Boolean
        Private mvarComponentData As String
        Private mvarGeometryData As String
        Private mvarHyDrawData As String
        Public Property QMUserName() As String
            Get
                Return strQMUserName
            End Get
            Set(ByVal value As String)
                strQMUserName = value
            End Set
        End Property
        ' Note: the password is stored in plain text.

        Public Property QMPassword() As String
            Get
                Return strQMPassword
            End Get
            Set(ByVal value As String)
                strQMPassword = value
            End Set
        End Property

        Public Property UseMDToolsData() As Boolean
            Get
                Return bolUseMDToolsData
            End Get
            Set(ByVal value As Boolean)
                bolUseMDToolsData = value
            End Set
        End Property

        Public Property MDToolsLibraryPath() As String
            Get
                Return mvrMDToolsLibraryPath
            End Get
            Set(ByVal value As String)
                mvrMDToolsLibraryPath = value
            End Set
        End Property

        Public Property DataLibraryPath() As String
            Get
                DataLibraryPath = mvarDataLibraryPath
            End Get
            Set(ByVal value As String)
                mvarDataLibraryPath = value
            End Set
        End Property


        Public Property LockComputerName() As String
            Get
                LockComputerName = mvarLockComputerName
            End Get
            Set(ByVal value As String)
                mvarLockComputerName = value
            End Set
        End Property

        Public Property LockIsStandAlone() As Integer
            Get
                LockIsStandAlone = mvrIsStandAlone
            End Get
            Set(ByVal value As Integer)
                mvrIsStandAlone = value
            End Set
        End Property

        Public Property LockServerPort() As Integer
            Get
                LockServerPort = mvrLockServerPort
            End Get
            Set(ByVal value As Integer)
                mvrLockServerPort = value
            End Set
        End Property


        Public Property HLMLanguage() As String
            Get
                Return mvrHLMLanguage
            End Get
            Set(ByVal value As String)
                mvrHLMLanguage = value
            End Set
        End Property

        Public Property ProductSerialNumber() As String
            Get
                ProductSerialNumber = mvrProductSerialNumber
            End Get
            Set(ByVal value As String)
                mvrProductSerialNumber = value
            End Set
        End Property

        Public Property SolenoidNamingStyle() As String
            Get
                SolenoidNamingStyle = mvrSolenoidNamingStyle
            End Get
            Set(ByVal value As String)
                mvrSolenoidNamingStyle = value
            End Set
        End Property

        ''' <summary>
        ''' Shares storage with SQLSubSystemLibrary when UseSQLLibrary is True and uses its own
        ''' field otherwise. The value read or written therefore depends on UseSQLLibrary at the
        ''' moment of access.
        ''' </summary>
        Public Property SubSystemDataPath() As String
            Get
                If UseSQLLibrary = True Then
                    SubSystemDataPath = mvarSQLSubSystemDataPath
                Else
                    SubSystemDataPath = mvrsubSystemDataPath
                End If
            End Get
            Set(ByVal value As String)
                If UseSQLLibrary = True Then
                    mvarSQLSubSystemDataPath = value
                Else
                    mvrsubSystemDataPath = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Switches the same way as SubSystemDataPath, sharing storage with SQLSymbolLibrary when
        ''' UseSQLLibrary is True.
        ''' </summary>
        Public Property SymbolLibraryPath() As String
            Get
                If UseSQLLibrary = True Then
                    SymbolLibraryPath = mvarSQLSymbolLibraryPath
                Else
                    SymbolLibraryPath = mvrSymbolLibraryPath
                End If
            End Get
            Set(ByVal value As String)
                If UseSQLLibrary = True Then
                    mvarSQLSymbolLibraryPath = value
                Else
                    mvrSymbolLibraryPath = value
                End If
            End Set
        End Property

        Public Property LockAppId() As String
            Get
                LockAppId = mvrLockAppId
            End Get
            Set(ByVal value As String)
                mvrLockAppId = value
            End Set
        End Property

        Public Property UseSQLLibrary() As Boolean
            Get
                Return mvarUseSQLLibrary
            End Get
            Set(ByVal value As Boolean)
                mvarUseSQLLibrary = value
            End Set
        End Property

        Public Property SQLServerName() As String
            Get
                SQLServerName = mvarSQLServerName
            End Get
            Set(ByVal value As String)
                mvarSQLServerName = value
            End Set
        End Property
        Public Property SQLUserName() As String
            Get
                SQLUserName = mvarSQLUserName
            End Get
            Set(ByVal value As String)
                mvarSQLUserName = value
            End Set
        End Property

        Public Property SQLPassword() As String
            Get
                SQLPassword = mvarSQLPwd
            End Get
            Set(ByVal value As String)
                mvarSQLPwd = value
            End Set
        End Property
        Public Property UseFirstTime() As Boolean
            Get
                UseFirstTime = mvarUseFirstTime
            End Get
            Set(ByVal value As Boolean)
                mvarUseFirstTime = value
            End Set
        End Property
        Public Property SQLSymbolLibrary() As String
            Get
                SQLSymbolLibrary = mvarSQLSymbolLibraryPath
            End Get
            Set(ByVal value As String)
                mvarSQLSymbolLibraryPath = value
            End Set
        End Property
        Public Property SQLSubSystemLibrary() As String
            Get
                SQLSubSystemLibrary = mvarSQLSubSystemDataPath
            End Get
            Set(ByVal value As String)
                mvarSQLSubSystemDataPath = value
            End Set
        End Property

        Public Property SQLEnableLibraryModification() As Boolean
            Get
                Return mvarSQLEnableLibModification
            End Get
            Set(ByVal Value As Boolean)
                mvarSQLEnableLibModification = Value
            End Set
        End Property

        Public Property SQLUserConfigurable() As Boolean
            Get
                Return mvarSQLUserConfigurable
            End Get
            Set(ByVal Value As Boolean)
                mvarSQLUserConfigurable = Value
            End Set
        End Property

        Public Property SQLComponentData() As String
            Get
                Return mvarComponentData
            End Get
            Set(ByVal value As String)
                mvarComponentData = value
            End Set
        End Property

        Public Property SQLGeometryData() As String
            Get
                Return mvarGeometryData
            End Get
            Set(ByVal value As String)
                mvarGeometryData = value
            End Set
        End Property

        Public Property SQLHyDrawData() As String
            Get
                Return mvarHyDrawData
            End Get
            Set(ByVal value As String)
                mvarHyDrawData = value
            End Set
        End Property

        ''' <summary>
        ''' These defaults apply whenever no config can be read: stand-alone flag 1, serial
        ''' "000000", library modification enabled and all three SQL database names "HyDrawData".
        ''' The server port stays 0, and every other setting is empty, Nothing or False.
        ''' </summary>
        Public Sub New()
            mvarDataLibraryPath = Nothing
            mvarLockComputerName = Nothing
            mvrIsStandAlone = 1
            mvrProductSerialNumber = "000000"
            mvrSolenoidNamingStyle = Nothing
            mvrSymbolLibraryPath = Nothing
            mvrsubSystemDataPath = Nothing
            mvrLockAppId = Nothing
            mvrMDToolsLibraryPath = Nothing
            bolUseMDToolsData = False
            mvrHLMLanguage = String.Empty
            mvarUseSQLLibrary = False
            mvarUseFirstTime = False
            mvarSQLSymbolLibraryPath = Nothing
            mvarSQLSubSystemDataPath = Nothing
            mvarSQLUserConfigurable = False
            mvarSQLEnableLibModification = True
            mvarComponentData = "HyDrawData"
            mvarGeometryData = "HyDrawData"
            mvarHyDrawData = "HyDrawData"
        End Sub
    End Class
    ''' <summary>
    ''' With a path, writes there only if its parent folder exists and otherwise does nothing;
    ''' without one, writes ConfigFile. Opening the writer truncates the target, and any exception
    ''' propagates to the caller, including through the property setters.
    ''' </summary>
    Public Sub SaveConfigFile(Optional ByVal UserSpecifiedPath As String = "")
        Dim configWriter As StreamWriter

        If UserSpecifiedPath <> String.Empty Then
            If IsFolderExist(IO.Directory.GetParent(UserSpecifiedPath).FullName) Then
                configWriter = New StreamWriter(UserSpecifiedPath)
            Else
                Exit Sub
            End If
        Else
            configWriter = New StreamWriter(ConfigFile)
        End If

        Dim serializer As New XmlSerializer(GetType(PathConfig))
        ' The whole PathConfiguration is written each time, so a save from one setter also
        ' persists earlier unsaved SQL and first-use changes.
        serializer.Serialize(configWriter, PathConfiguration)
        configWriter.Close()
    End Sub
    ''' <summary>
    ''' Deserializes a PathConfig from the given existing file or from ConfigFile, replacing
    ''' whatever PathConfiguration held.
    ''' </summary>
    Private Sub ReadConfig(Optional ByVal UserSpecifiedPath As String = "")
        Try
            Dim serializer As New XmlSerializer(GetType(PathConfig))
            Dim configReader As StreamReader

            ' A path naming a missing file is replaced by ConfigFile without notice.
            If UserSpecifiedPath <> String.Empty AndAlso IsFileExist(UserSpecifiedPath) Then
                configReader = New StreamReader(UserSpecifiedPath)
            Else
                configReader = New StreamReader(ConfigFile)
            End If

            Try
                PathConfiguration = CType(serializer.Deserialize(configReader), PathConfig)
            Catch ex As Exception
                ' Malformed XML yields the defaults without any message.
                PathConfiguration = New PathConfig
            End Try

            configReader.Close()
        Catch ex As Exception
            ' Failures outside deserialization, such as a Config.xml that cannot be opened, also
            ' yield the defaults but show a message box, which blocks until it is dismissed.
            PathConfiguration = New PathConfig
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "ReadConfig")
        End Try

    End Sub
#End Region
End Class
