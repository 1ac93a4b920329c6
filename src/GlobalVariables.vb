' Holds program-wide state as public module fields: string paths and names grouped by numeric
' suffix, plus Boolean flags for the same suffix groups. A Module's members are shared and can be
' used anywhere in the project without qualification, so any code can read or overwrite them. What
' each reader sees therefore depends on the order in which other code assigns them. Nothing here
' assigns a value, so every string starts as Nothing and every flag as False.
Option Explicit On
Option Strict On

Module GlobalVariables


    ''' <summary>
    ''' These four strings belong to no suffix group; code reading them before they are assigned
    ''' gets Nothing.
    ''' </summary>
    Public strNORVERIO_USER As String
    Public strODOTstd As String
    Public strHOMEV8i As String
    Public strPCF As String


    ''' <summary>
    ''' Each four-field group has one entry per suffix: 2, 3, 4 and 10.
    ''' </summary>
    Public strPathMS2 As String
    Public strPathMS3 As String
    Public strPathMS4 As String
    Public strPathMS10 As String

    Public strWSPathMS2 As String
    Public strWSPathMS3 As String
    Public strWSPathMS4 As String
    Public strWSPathMS10 As String

    Public strProgramPathMS2 As String
    Public strProgramPathMS3 As String
    Public strProgramPathMS4 As String
    Public strProgramPathMS10 As String

    Public strProgramNameMS2 As String
    Public strProgramNameMS3 As String
    Public strProgramNameMS4 As String
    Public strProgramNameMS10 As String

    Public strPathPG2 As String
    Public strPathPG3 As String
    Public strPathPG4 As String
    Public strPathPG10 As String


    Public strWSPathPG2 As String
    Public strWSPathPG3 As String
    Public strWSPathPG4 As String
    Public strWSPathPG10 As String

    Public strProgramPathPG2 As String
    Public strProgramPathPG3 As String
    Public strProgramPathPG4 As String
    Public strProgramPathPG10 As String

    Public strProgramNamePG2 As String
    Public strProgramNamePG3 As String
    Public strProgramNamePG4 As String
    Public strProgramNamePG10 As String

    ''' <summary>
    ''' The NAV5 group has a single suffix, and the VIEW groups have only 3 and 4.
    ''' </summary>
    Public strPathNAV5 As String
    Public strWSPathNAV5 As String
    Public strProgramPathNAV5 As String
    Public strProgramNameNAV5 As String

    Public strPathVIEW3 As String
    Public strPathVIEW4 As String
    Public strWSPathVIEW3 As String
    Public strWSPathVIEW4 As String
    Public strProgramPathVIEW3 As String
    Public strProgramPathVIEW4 As String
    Public strProgramNameVIEW3 As String
    Public strProgramNameVIEW4 As String

    ''' <summary>
    ''' The GK suffixes have only a program path, with no path, WS path or name field.
    ''' </summary>
    Public strProgramPathGK2 As String
    Public strProgramPathGK3 As String
    Public strProgramPathGK4 As String

    Public binMicroStationSS2 As Boolean
    Public binMicroStationSS3 As Boolean
    Public binMicroStationSS4 As Boolean
    Public binMicroStationSS10 As Boolean

    ''' <summary>
    ''' Unlike the flag groups on either side, this group has no suffix 10 entry.
    ''' </summary>
    Public binGEOPAKSS2 As Boolean
    Public binGEOPAKSS3 As Boolean
    Public binGEOPAKSS4 As Boolean

    Public binPowerGEOPAKSS2 As Boolean
    Public binPowerGEOPAKSS3 As Boolean
    Public binPowerGEOPAKSS4 As Boolean
    Public binPowerGEOPAKSS10 As Boolean

    Public binBentleyNavigator5 As Boolean

    Public binBentleyView3 As Boolean
    Public binBentleyView4 As Boolean


End Module
