' Declares the unit-system enum for data-contract serialization, named Settings.EnumUnitType in
' the JalnoVikUtility contract namespace.
Option Strict On
Option Explicit On


Namespace JalnoVikDataService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Settings.EnumUnitType", [Namespace]:="http://schemas.datacontract.org/2004/07/JalnoVikUtility")>  _
    Public Enum SettingsEnumUnitType
        
        ''' <summary>
        ''' Without an explicit Value, EnumMember serializes each value by its member name, so
        ''' renaming a member breaks matching with the other side.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        kMetric = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        kImperial = 1
    End Enum
End Namespace
