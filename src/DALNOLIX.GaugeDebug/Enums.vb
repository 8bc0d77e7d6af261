''' <summary>
''' Enumerations shared by the gauge code: the kinds of value a gauge reports, message and mission
''' status, connection state and protocol kind. EnumDensityMeasureType is a Flags set, so HIMS and
''' HTG combine as 3.
''' </summary>
Public Enum EnumGaugeValueType
    level
    waterLevel
    temperature
    measureDensity
    V0
    V1
    V2
    V3
    V4
    V5
    V6
    V7
    V8
    V9
    VA
    VB
    VC
    VD
    VE
    VF
    P1
    _3A
End Enum

Public Enum EnumMessageStatus
    common
    success
    fail
    hasError
End Enum

Public Enum EnumGaugeMission
    measureProgress
    measureHalt
    manualCommandMeasureBegin
    manualCommandMeasureEnd
End Enum

Public Enum EMGaugeStatus
    disconnected
    connected
End Enum

Public Enum EnumProtocolType
    enraf
End Enum

<Flags()>
Public Enum EnumDensityMeasureType
    none = 0
    HIMS = 1
    HTG = 2
End Enum

Public Enum EnumPressMeasureType
    none
End Enum
