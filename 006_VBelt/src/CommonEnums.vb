Namespace Common

    ''' <summary>
    ''' Belt spec IDs of the master file (Spec SpecID), one belt class each.
    ''' </summary>
    Public Enum SpecID
        SID_001 = 1     ' Standard
        SID_002 = 2     ' Red
        SID_003 = 3     ' Sgc
        SID_004 = 4     ' Sgi
        SID_005 = 5     ' Sgu
        SID_006 = 6     ' Narrow
        SID_007 = 7     ' MaxstarPower
        SID_008 = 8     ' MaxstarWedge
        SID_009 = 9     ' SuperWedge2
        SID_010 = 10    ' E_PowerCog
        SID_011 = 11    ' Triplex
        SID_012 = 12    ' NarrowCog
        SID_013 = 13    ' Supreme
        SID_014 = 14    ' MaxstarPowerEpX
        SID_015 = 15    ' MaxstarPowerRedPlus
        SID_016 = 16    ' MaxstarPowerBluePlus
        SID_017 = 17    ' E_PowerNotched
        SID_018 = 18    ' E_PowerNX
        SID_019 = 19    ' E_PowerWedge
    End Enum

    ''' <summary>
    ''' Input.InputMode: 1 is motor load input, where each pulley's load check is read.
    ''' </summary>
    Public Enum InputModeID
        IMID_002 = 1
    End Enum

    ''' <summary>
    ''' Load check of a pulley (Load.LoadChk) and pulley side (Layout.InOut): 0 and 1.
    ''' </summary>
    Public Enum DriveID
        DID_000 = 0
        DID_001 = 1
    End Enum

    ''' <summary>
    ''' Layout.InOut: 1 is a pulley on the inside of the belt.
    ''' </summary>
    Public Enum LayoutInOut
        LIO_IN = 1
    End Enum

End Namespace

''' <summary>
''' Belt types by spec ID; the values are the master file's SpecIDs (see Common.SpecID).
''' </summary>
Public Enum E_BELT_TYPE
    STANDARD = 1
    REDBAND = 2
    SUPERGOLD_C = 3
    SUPERGOLD_I = 4
    SUPERGOLD_U = 5
    NARROWSERIES = 6
    MAXSERIES_POWER = 7
    MAXSERIES_WEDGE = 8
    SUPERWEDGE2 = 9
    EPOWER_COG_R = 10
    EPOWER_COG_L = 10
    TRIPLEX = 11
    NARROWSERIES_COG = 12
    TIMINGCOMET = 13
    SUPERHMEX_POWER = 14
    EPOWER_NL = 17
    EPOWER_NR = 17
    EPOWER_NX = 18
    EPOWER_WEDGE = 19
End Enum

''' <summary>
''' Input.InputMode: 0 is actual load (power) input.
''' </summary>
Public Enum E_INPUT_MODE
    POWER = 0
End Enum

''' <summary>
''' BeltRecommend.ReCalc: 0 until the result has been recalculated.
''' </summary>
Public Enum Reculc
    Notdone = 0
End Enum
