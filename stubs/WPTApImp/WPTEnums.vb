' Stand-in for the WorkPlace Tech application importer's enumerations (WorkPlace Tech is a host
' program that can't be had here): the members the program uses. No member is 0 or negative, as
' the program uses 0 for "no sensor" and -1 for "none".
Namespace WPTApImp

    Public Enum WPTControlObjectType
        ctAnalogIO = 1
        ctAnalogOutput
        ctBinaryOutput
        ctDigitalIO
        ctStatusPointGroup
    End Enum

    Public Enum WPTControllerModel
        MNB_1000 = 1
        MNB_300
        MNB_V1
        MNB_V2
        MNL_5RF3
        MNL_5RH3
        MNL_5RR3
        MNL_5RS3
        MNL_5RS4
        MNL_10RF3
        MNL_10RH3
        MNL_10RR3
        MNL_10RS3
        MNL_10RS4
        MNL_11RF3
        MNL_13RF3
        MNL_15RF3
        MNL_15RH3
        MNL_15RR3
        MNL_15RS3
        MNL_15RS4
        MNL_20RF3
        MNL_20RH3
        MNL_20RR3
        MNL_20RS3
        MNL_20RS4
        MNL_800_101
        MNL_V1RV3
        MNL_V2RV3
        MNL_V3RV3
    End Enum

    Public Enum WPTIOType
        ioUI = 1
        ioUO
        ioDI
        ioDO
        ioAO
        ioTO
    End Enum

    Public Enum WPTSensor
        MN_S1 = 1
        MN_S1HT
        MN_S2
        MN_S2HT
        MN_S3
        MN_S3HT
        MN_S4
        MN_S4FCS
        MN_S4HT
        MN_S4HTFCS
        MN_S5
        MN_S5HT
    End Enum

    Public Enum WPTAnalogInputType
        aitBalancedDamper = 1
        aitTemperature
        aitDamperActuator
        aitSupp4To20
        aitSupp0To5
        ait2PositionCharPlug
        ait2PositionCharSensor
    End Enum

    Public Enum WPTBinaryAction
        baTurnOn = 1
    End Enum

    Public Enum WPTBinaryInputType
        bitDryContact = 1
    End Enum

    Public Enum WPTPropertyID
        wpiLocation = 1
        wpiAiType
        wpiLowValue
        wpiHighValue
        wpiAction
    End Enum

End Namespace
